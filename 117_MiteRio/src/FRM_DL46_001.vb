' Lists purchase orders that match the chosen issue status, update-date range, order-number range,
' supplier and office in a Spread sheet, and writes each selected order to its own Excel workbook
' built from a template. A search runs FncErrCheck, then ReadData to rebuild the DataSet, then
' ShowData to copy m_dtDenpyo into the sheet. F11 (SubF11Syori) copies the selected rows into
' m_dtPrintOn and loads their detail lines. PrintData then calls PrintDenpyo and MakeNewPage for
' each order, saves the workbook and sets the order's issued flag. The criteria in m_Joken, the
' data tables and the progress form m_frmSyori are shared across these steps, so F11 only makes
' sense after a search has filled the list. When started with a 発注即伝 parameter the form stays
' hidden, searches for one order, prints it and closes.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Public Class FRM_DL46_001

    '一覧スプレッドの列挙
    Private Enum enmCol
        ''' <summary>
        ''' Each member is used through CInt as a zero-based sheet column index, so the order here
        ''' must match the column order of spdBody_Sheet1. HtuNo is column 0 and InpmanRm is column
        ''' 7.
        ''' </summary>
        HtuNo
        DenYmd
        JyuNo
        NoukiYmd
        SirskNm1
        ChokusoNm1
        TanNm
        InpmanRm
        ''' <summary>
        ''' ListEnd comes after the last data column, so its value of 8 equals the number of columns
        ''' listed above it.
        ''' </summary>
        ListEnd
    End Enum

    'スプレッドのスタイル定義
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' SetSpdDefine registers these names as styles on spdBody, and ShowData then assigns them to
    ''' cell ranges by name. A name must therefore be registered before any cell refers to it.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    ''' <summary>
    ''' Sheet name passed to Page.Start when MakeNewPage opens the first page of each workbook.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "PURCHASE ORDER"
    ''' <summary>
    ''' Row count passed to Page.Repeat at the start of every page in MakeNewPage.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 70
    ''' <summary>
    ''' Item lines per page when each item takes two sheet rows. With PrintDenpyo's break rule, 13
    ''' items land on rows 0 to 24.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_2 As Integer = 13
    ''' <summary>
    ''' Item lines per page when the product code or the second name is printed and each item takes
    ''' three rows. Nine items fill rows 0 to 24.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_3 As Integer = 9

    '画面状態
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the list panel and takes F5 to F11 out of use. It is set when Load fails
        ''' and at the start of the hidden one-shot print.
        ''' </summary>
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Written only at the end of SubChangeMode, so it always holds the last mode requested there.
    ''' </summary>
    Private m_mode As MyMode   '画面モード
    ''' <summary>
    ''' Set to True only on the one-shot print path in Load. While it is True, the progress form is
    ''' closed without calling FK01_FncToTopGamen, because the form itself is hidden.
    ''' </summary>
    Private m_sokuden As Boolean = False
    ''' <summary>
    ''' ReadData disposes and replaces this DataSet on every search. SubF11Syori passes the same
    ''' instance to GetData_Meisai, so the detail lines are loaded into the DataSet that holds the
    ''' current search result.
    ''' </summary>
    Private m_ds As DataSet   'データセット
    ''' <summary>
    ''' Paths of the workbooks written by PrintData, in the order they were written. SubF11Syori
    ''' clears the list at the start of each run and opens each entry for preview.
    ''' </summary>
    Private m_fileArr As New List(Of String) 'エクセル即伝用のファイル名配列
    ''' <summary>
    ''' Built in the constructor as "FkHb_ListFmt" + program ID + "_" + program name + ".xlsx".
    ''' SubF11Syori checks that this file exists under gstrXlsDirNm, and PrintDenpyo opens it as the
    ''' report template.
    ''' </summary>
    Public m_ExcelTemplateNm As String 'エクセルテンプレートファイル名

    ''' <summary>
    ''' The setup order matters: the saved window state is applied before the size, the criteria are
    ''' initialized before ReadIni writes the sort flag into them, and the sheet styles are defined
    ''' before any default values are set.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' strRtn collects the error text. The Finally block shows it and sets DialogResult to
        ' Abort, so an exception anywhere in setup is both reported and marks the form as aborted.
        Dim strRtn As String = ""
        Dim strWk As String = ""

        ' strWk is reused across all settings reads below. Each value is applied only when
        ' Com05_IniGet returns 0 and gives back non-empty text.
        Try

            '初期処理
            '-----------------------------------
            '画面タイトルセット
            Me.Text = Me.lblFrmTitle.Text
            'パネルレイアウト
            pnl1.Visible = False    'スプレッドを隠す(スプレッド初期処理中無粋な描画をしないため)
            ' The panel fills the client area. It becomes visible only when SubChangeMode switches
            ' to Init or Hyoji.
            pnl1.Dock = DockStyle.Fill


            '最後の画面状態を復元 ※WindowStateを設定するとサイズ再設定が行われてしまうので先
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0 And strWk <> "" Then
                ' FormClosing saves WindowState with CStr(CInt(...)), so the comparison is against
                ' CStr of the enum, which is its number. A stored Maximized restores only the
                ' state and ignores the saved size and position. A stored Minimized skips
                ' everything, so the form keeps its designer size and state.
                If strWk = CStr(FormWindowState.Maximized) Then
                    'WindowStateがMaximized(2)
                    Me.WindowState = FormWindowState.Maximized

                ElseIf strWk <> CStr(FormWindowState.Minimized) Then
                    'WindowStateがMinimized(1)は不正な値なので何もしない

                    '最後の画面サイズを復元
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0 And strWk <> "" Then
                        ' A stored value that is not numeric makes CInt throw. The Catch below
                        ' then reports the error and the form is marked Abort.
                        Me.Width = CInt(strWk)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0 And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If

                    '画面は見えてる範囲で開いて
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0 And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If

                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0 And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If
            'プレビューオプション復元
            chkPreview.Checked = True    'デフォルト値
            ' Only a stored value of exactly "0" clears the preview option. A missing key or any
            ' other text keeps the default of checked.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWk)
            If strWk = "0" Then
                chkPreview.Checked = False
            End If

            'エクセルテンプレートファイル名設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '出力条件初期化
            m_Joken.Initialize()

            'フォーム項目初期化処理
            Call ReadIni()

            'パネルの前後関係セット
            pnl1.SendToBack()
            ' The panels are sent to the back in the order pnl1, pnlFoot, pnlTitle, which decides
            ' the docking order among them.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The list stays hidden until btnSearch_Click has filled it with at least one row.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            '一覧項目初期処理
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message by this point. Exit Sub skips the
                ' rest of setup, but it leaves strRtn empty, so the Finally block does not set
                ' DialogResult to Abort in this case.
                Exit Sub
            End If

            ' The form opens on the unissued filter with empty ranges and no supplier code. With
            ' the unissued filter, a later search selects every row it finds.
            Me.rdoHakkoYet.Checked = True
            Me.txtChgYmdFr.Text = ""
            Me.txtChgYmdTo.Text = ""
            Me.txtHtuNoFr.Text = ""
            Me.txtHtuNoTo.Text = ""
            Me.txtSirskCd.Text = ""
            ' Runs the code box's own check on the now empty code so that its state matches the
            ' blank field.
            Call Me.txtSirskCd.CdCheck()

            Me.txtSirskCd.m_GaikokuCheckOn = 2
            Me.txtSirskCd.m_GaikokuLockOn = 1

            'init時の初期表示にデフォルト事業所
            FK04.FK04_SetCombo_Jigyou(True, strRtn, Me.cboJigyou)
            ' Selects the office item that matches m_Joken.JigyouCd as left by Initialize.
            ' ReadData later reads the selected item's Tag back into the criteria.
            FK04.FK04_GetComboSelectIndex(Me.cboJigyou, m_Joken.JigyouCd, True, -1, 0)

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the frame of the method running this line. The
            ' message therefore names this form's type and the method that caught the exception,
            ' not the method that threw it. The same pattern is used in every Catch below.
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Only set when strRtn is non-empty, which is an exception or an error text filled
                ' by a called routine.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Load either opens the form normally in Init mode or, when a 発注即伝 parameter is given, runs
    ''' the whole search-and-print cycle hidden and closes the form.
    ''' </summary>
    Private Sub FRM_DL46_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strRtn As String = ""

        Try
            '共通初期処理
            '実行中プログラムリストに自分をセット
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strRtn) < 0 Then
                ' Exit Sub still runs the Finally block. It shows a message and switches to
                ' InitErr only if FK01_UpdateActivePG filled strRtn.
                Exit Sub
            End If

            'ショートカットキー初期処理
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' gstrAddParam must have at least four elements, with element 2 equal to 発注即伝 and
            ' element 3 holding the order data number. AndAlso stops element 2 from being read
            ' when the array is shorter.
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "発注即伝" Then
                'Pg起動から指示された発注Noの発注即伝データ作成
                If FK01.gstrAddParam(3).Trim = "" Then
                    ' A blank number stops here. The Finally block shows this text and switches to
                    ' InitErr, and the form stays open.
                    strRtn = "即伝発行する発注データNoが指定されていません"
                    Exit Sub
                End If

                '即伝
                SubChangeMode(MyMode.InitErr)
                ' Set before the search so that every progress-form close on this path skips
                ' FK01_FncToTopGamen.
                m_sokuden = True
                Me.Visible = False
                ' ReadData never assigns HDataNo, so the value set here reaches GetData_Denpyo
                ' through m_Joken.
                m_Joken.HDataNo = FK01.gstrAddParam(3)
                ' The all-status filter also finds an order that is already issued. Because it is
                ' not the unissued filter, btnSearch_Click selects only row 0, and F11 then prints
                ' that single row.
                Me.rdoHakkoAll.Checked = True
                ' Preview is forced on so that the written workbook is opened. The user's previous
                ' value is restored before Close, so FormClosing saves the user's own choice and
                ' not the forced one.
                Dim bolPreview As Boolean = Me.chkPreview.Checked
                Me.chkPreview.Checked = True
                ' The handler never reads sender or e, so passing Nothing is enough. If the search
                ' finds nothing, F11 then reports an empty selection.
                Me.btnSearch_Click(Nothing, Nothing)
                ' F11 is called directly, which does not depend on SubChangeMode having enabled
                ' the key.
                Call SubF11Syori()
                Me.chkPreview.Checked = bolPreview
                ' Close raises FormClosing, which logs the exit and saves the window state and
                ' settings even on this hidden path.
                Me.Close()
            Else
                ' Normal start: the list panel is shown with F11 out of use until a search
                ' succeeds.
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any Load error the form is left in InitErr, so F11 stays out of use.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close, including the one-shot path.
    ''' </summary>
    Private Sub FRM_DL46_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        '画面状態保存
        FK01.FK01_WriteOpeLog("終了", "")
        ' Size and position are saved even when the form is maximized. The constructor ignores
        ' them in that case.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Stored as "1" or "0". The constructor clears the option only for "0".
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        ' Persists SortSirskCd, which ReadIni reads back on the next start.
        Call WriteIni()

    End Sub


    ''' <summary>
    ''' キーボードイベント用プロシージャ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_DL46_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        'コンボのドロップ中はキーを無視する
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            ' btnSearch_Click and SubF11Syori disable the form while they run, and the Enabled
            ' check above then stops F1 from starting a second search during that time.
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    '検索
                    Me.btnSearch_Click(Nothing, Nothing)

                Case Else

            End Select
        End If

    End Sub

    ''' <summary>
    ''' 一覧スプレッド初期処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>戻り値は 0=正常</remarks>
    Private Function SetSpdDefine() As Integer

        ' The function returns 0 only after all four styles have been added. A failing
        ' AddNamedStyle call leaves -255 and its own error text in strRtn, which the Finally block
        ' shows.
        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            ' The sheet tabs are placed at the bottom of the control.
            spdBody.TabStripPlacement = Spread.TabStripPlacement.Bottom
            '全列のフォーカスインジケータ非表示
            Call SpdComm.SetFocusIndicator(spdBody)

            '入力パッドON、,キー押下時の1000区切の既定動作を抑止
            Call SpdComm.ChangeInputmap(spdBody)

            '列幅変更可、行高変更不可
            spdBody_Sheet1.Columns.Default.Resizable = True
            ' Users can widen columns, but row heights stay fixed.
            spdBody_Sheet1.Rows.Default.Resizable = False

            '一覧スプレッドの選択モード
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            'Col0は常時表示
            spdBody_Sheet1.FrozenColumnCount = CType(enmCol.HtuNo, Integer) + 1

            '行ヘッダ非表示
            spdBody_Sheet1.RowHeader.Visible = False

            'スタイル定義
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strRtn, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try skips the remaining styles and the success code, so a single failed
                ' style makes the constructor stop setup.
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strRtn, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strRtn, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' The currency style is defined with 0 decimals and a range of plus or minus
            ' 99,999,999,999,999.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strRtn, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If
            ' Reached only when all four style calls returned 0.
            intRtn = 0

        Catch ex As Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Opens the detail-settings dialog. Only an OK result reruns the search with the changed
    ''' conditions.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strRtn As String = ""
        Dim frmBrkPnt As FRM_DL46_002 = Nothing

        Try

            ' Disposed in the Finally block on every path, including the early Exit Sub when the
            ' result is not OK.
            frmBrkPnt = New FRM_DL46_002()

            '詳細設定画面でOK以外なら何もしない
            If frmBrkPnt.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            '変わった条件でもう一度検索
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

            'マウスをもどす
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally

            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If Not (frmBrkPnt Is Nothing) Then
                frmBrkPnt.Dispose()
                frmBrkPnt = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 検索処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Search flow: validate the inputs, read the data, fill the sheet, select rows, then
        ' switch to Hyoji, which enables F11.
        Dim strRtn As String = ""
        Dim strHakkoKbn As String

        Try

            ' The form is disabled and the list hidden for the whole search. The Finally block
            ' re-enables the form and restores the cursor on every exit, including each early Exit
            ' Sub and the zero-hit case.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Panel2.Visible = False
            spdBody.Visible = False

            '検索条件をログ
            Select Case True
                ' The first checked radio button wins. If none of the three is checked, the log
                ' falls back to the 未発行 label. This text is used only for the log.
                Case rdoHakkoAlready.Checked
                    strHakkoKbn = "発行済"
                Case rdoHakkoAll.Checked
                    strHakkoKbn = "全て"
                Case Else
                    strHakkoKbn = "未発行"
            End Select
            ' The log records the status and the update-date range only, as currently typed,
            ' before any validation.
            FK01.FK01_WriteOpeLog("検索", "発行区分: " & strHakkoKbn _
                & ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text)

            '検索時エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck shows its own message, so strRtn stays empty and no second message
                ' appears.
                Exit Sub
            End If

            '処理中フォーム
            If m_frmSyori Is Nothing Then
                ' Created only if no progress form is open. It has two stages: ReadData advances
                ' stage 0 and ShowData advances stage 1, and both check CancelClicked.
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '発注データを読込
            If ReadData() < 0 Then
                ' ReadData returns a negative value on an error or a cancel and has already shown
                ' the reason.
                Exit Sub
            End If

            ' With zero rows, focus goes back to the checked status radio button. The spread stays
            ' hidden, and the Finally block shows the zero-hit message.
            If m_dtDenpyo.Rows.Count < 1 Then

                Select Case True
                    Case Me.rdoHakkoAlready.Checked
                        Me.ActiveControl = Me.rdoHakkoAlready
                    Case Me.rdoHakkoAll.Checked
                        Me.ActiveControl = Me.rdoHakkoAll
                    Case Else
                        Me.ActiveControl = Me.rdoHakkoYet
                End Select

                strRtn = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_dtDenpyo.Rows.Count <> 0 Then
                ' For example, 1234 rows display as "1,234 件".
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                If Not m_frmSyori Is Nothing Then
                    ' The bar is sized to the row count because ShowData calls CountUp(1) once per
                    ' row.
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                'データ表示
                If ShowData() < 0 Then
                    ' A cancel or an error in ShowData exits before the spread is made visible, so
                    ' a partly filled sheet is never shown.
                    Exit Sub
                End If

                spdBody.Visible = True


                'アクティブセルのセット
                Me.spdBody.ActiveSheet.SetActiveCell(0, 1)
                'アクティブセルのスクロール
                Me.spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)


                ' The sheet is first scrolled to its top-left corner, and then the active cell is
                ' placed on the first cell, in column 0, without scrolling further.
                Me.spdBody.ActiveSheet.SetActiveCell(0, 0)
                '先頭行のスクロール
                Me.spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            End If

            If Not m_frmSyori Is Nothing Then
                ' In the hidden one-shot mode the form is not brought to the front.
                If m_sokuden = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, strRtn)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' An unissued search selects every row, so F11 outputs all unissued orders at once.
            ' The other filters start with only row 0 selected.
            If Me.rdoHakkoYet.Checked Then
                '未発行検索は全て選択状態で表示
                Call Me.btnAllChoose_Click(Nothing, Nothing)
            Else
                '初期表示
                Me.spdBody.ActiveSheet.AddSelection(0, CInt(enmCol.HtuNo), 1, CInt(enmCol.InpmanRm))
            End If

            'マウスをもどす
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji is what makes F11 usable, so output needs a search that ended with rows shown.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally

            ' The inner Try makes sure that a failure while closing the progress form does not
            ' stop the form from being re-enabled or the error message from being shown.
            Try
                If Not m_frmSyori Is Nothing Then
                    If m_sokuden = False Then
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'マウスをもどす
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        ' Returns 0 when the ranges are acceptable. It returns -255 after showing a message that
        ' names the bad range, with focus already moved to its upper bound.
        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Before the check, a non-blank update-date To that is below the trimmed From is
            ' overwritten with From. A reversed date pair is usually corrected here rather than
            ' rejected.
            Call txtDenYmdFr_Validated(Nothing, Nothing)

            '更新日の範囲指定不正
            If Trim(Me.txtChgYmdFr.Text) <> "" And Trim(Me.txtChgYmdTo.Text) <> "" Then
                ' This is a text comparison. Two eight-digit yyyyMMdd values, the form that
                ' rdoHakkoAlready writes, compare the same as text as they do as dates.
                If Me.txtChgYmdFr.Text > Me.txtChgYmdTo.Text Then
                    Me.ActiveControl = Me.txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '発注No範囲指定不正
            If Trim(Me.txtHtuNoFr.Text) <> "" And Trim(Me.txtHtuNoTo.Text) <> "" Then
                ' This is also a text comparison. It works because the Validated handlers
                ' right-align the numbers to width 9. For example, "42" becomes seven spaces plus
                ' "42" and "100" becomes six spaces plus "100", and since a space sorts before a
                ' digit, 42 < 100. Unpadded, "42" > "100". Values longer than 9 characters are
                ' left unpadded.
                If Me.txtHtuNoFr.Text > Me.txtHtuNoTo.Text Then
                    Me.ActiveControl = Me.txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            intRtn = 0

        Catch ex As Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' 発注データ読込処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer

        ' Copies the screen inputs into m_Joken and rebuilds m_ds. The caller reads m_dtDenpyo
        ' right after this returns 0.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            '条件セット
            '------------------------------------------
            Select Case True
                ' If no status radio button is checked, HakkoKbn keeps its previous value.
                Case Me.rdoHakkoAll.Checked         'チェックされている
                    m_Joken.HakkoKbn = enmHakkoKbn.All
                Case Me.rdoHakkoYet.Checked         'チェックされている
                    m_Joken.HakkoKbn = enmHakkoKbn.Yet
                Case Me.rdoHakkoAlready.Checked     'チェックされている
                    m_Joken.HakkoKbn = enmHakkoKbn.Already
            End Select

            ' The update dates are trimmed, but the order numbers below are not.
            m_Joken.ChgYmdFr = Me.txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = Me.txtChgYmdTo.Text.Trim
            ' Copied untrimmed so that the width-9 alignment from the Validated handlers is kept.
            ' A field left blank can arrive here as nine spaces.
            m_Joken.HtuNoFr = Me.txtHtuNoFr.Text
            m_Joken.HtuNoTo = Me.txtHtuNoTo.Text
            m_Joken.SirskCd = Me.txtSirskCd.Text.Trim
            ' The office code comes from the Tag of the selected combo item, not from its display
            ' text.
            m_Joken.JigyouCd = CStr(Me.cboJigyou.SelectedItem.Tag).Trim

            If Not m_frmSyori Is Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Each search starts from a fresh DataSet. The previous one is disposed first.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet()

            ' GetData_Denpyo reads the criteria from m_Joken. Its error text comes back in
            ' strErrMsg and is shown by the Finally block.
            If GetData_Denpyo(m_ds, strErrMsg) < 0 Then
                Exit Try
            End If


            If Not m_frmSyori Is Nothing Then
                'フォームにカウントアップを通知し、キャンセルボタンクリックの有無をチェック
                m_frmSyori.CountUp(0)

                ' DoEvents lets the progress form process a Cancel click before CancelClicked is
                ' read.
                System.Windows.Forms.Application.DoEvents()
                '処理中フォームでキャンセルボタンがクリックされた場合
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            intRtn = 0

        Catch ex As Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' 発注データ表示処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer

        ' Precondition: m_dtDenpyo has at least one row. With zero rows, the style ranges would
        ' end at row -1. btnSearch_Click returns before calling this in that case.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            Dim drTable As DataRow

            With spdBody_Sheet1
                ' Sheet row i is written from m_dtDenpyo.Rows(i) and the sheet is not re-sorted.
                ' SubF11Syori relies on this to map selected sheet rows back to data rows.
                .RowCount = m_dtDenpyo.Rows.Count
                ' Every cell first gets the left-aligned text style. The order-number and
                ' sales-order-number columns are then overridden with the right-aligned style, so
                ' this order of assignment matters.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, CInt(enmCol.HtuNo), .RowCount - 1, CInt(enmCol.HtuNo)).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, CInt(enmCol.JyuNo), .RowCount - 1, CInt(enmCol.JyuNo)).StyleName = C_STYLENAME_TEXT_RIGHT

                For i As Integer = 0 To m_dtDenpyo.Rows.Count - 1

                    drTable = m_dtDenpyo.Rows(i)

                    .Cells(i, CInt(enmCol.HtuNo)).Text = drTable.Item("HTU_NO").ToString
                    ' Both date columns pass through Com06_DayFmt. The other columns show the
                    ' field text as it is.
                    .Cells(i, CInt(enmCol.DenYmd)).Text = Com06.Com06_DayFmt(drTable.Item("DEN_YMD").ToString)
                    .Cells(i, CInt(enmCol.JyuNo)).Text = drTable.Item("JYU_NO").ToString
                    .Cells(i, CInt(enmCol.NoukiYmd)).Text = Com06.Com06_DayFmt(drTable.Item("NOUKI_YMD").ToString)
                    .Cells(i, CInt(enmCol.SirskNm1)).Text = drTable.Item("SIRSK_NM1").ToString
                    .Cells(i, CInt(enmCol.ChokusoNm1)).Text = drTable.Item("CHOKUSO_NM1").ToString
                    ' This column shows the TAN_RM field.
                    .Cells(i, CInt(enmCol.TanNm)).Text = drTable.Item("TAN_RM").ToString
                    .Cells(i, CInt(enmCol.InpmanRm)).Text = drTable.Item("INPMAN_RM").ToString


                    '処理中フォームでキャンセルボタンがクリックされた場合
                    If Not m_frmSyori Is Nothing Then
                        ' One CountUp(1) per row. A cancel leaves the rows written so far and
                        ' returns -255.
                        m_frmSyori.CountUp(1)

                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next i
            End With

            ' Hyoji is set here and again by btnSearch_Click after the rows are selected.
            SubChangeMode(MyMode.Hyoji)

            intRtn = 0

        Catch ex As Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' モード設定
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' F5 to F10 are out of use in every mode. Only Hyoji enables F11, and only Init and Hyoji
        ' show the list panel.
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' Only pnl1 is hidden here. Panel2 and spdBody keep whatever visibility they had
                ' before.
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Panel2 is hidden and focus goes to the unissued radio button, ready for a new
                ' search.
                Case MyMode.Init

                    Me.pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                    Panel2.Visible = False
                    Me.ActiveControl = rdoHakkoYet

                ' Panel2 and the list are shown, and focus moves to the list so that rows can be
                ' selected with the keyboard.
                Case MyMode.Hyoji

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Panel2.Visible = True

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                ' Reached only for a value outside MyMode. m_mode still takes that value below.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf & _
                        "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' Set after the Select, so it is also assigned when an error text was built.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally

            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' F5, F6, F8, F9 and F10 do nothing on this form. Output is only on F11.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub
    Protected Overrides Sub SubF10Syori()
    End Sub
    ''' <summary>
    ''' F11 output: copy the selected rows, load their detail lines, write one workbook per order,
    ''' then preview the files or confirm.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strRtn As String = ""

        Try
            ' One CellRange per selected block. ExtendedSelect allows several separate blocks.
            Dim selectCells() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()

            ' Exit Sub still runs the Finally block, which shows this text and re-enables the
            ' form.
            If selectCells.Length = 0 Then
                strRtn = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim PrintDir As String = ""
            ' The output folder comes from the ZenkaiDir setting. If that is empty, gstrMyTmpDirNm
            ' is used instead.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiDir", PrintDir)
            If PrintDir = "" Then
                PrintDir = FK01.gstrMyTmpDirNm
            Else
                ' A stored folder that no longer exists stops the output with a message. It does
                ' not fall back to the temporary folder.
                If System.IO.Directory.Exists(PrintDir) = False Then
                    'ディレクトリがあるか
                    strRtn = "指定されたフォルダがありません" & ControlChars.CrLf & _
                        "(" & PrintDir & ")"
                    Exit Try
                End If
            End If

            ' Cleared before any checks, so a failed run leaves nothing to preview.
            m_fileArr.Clear()

            'デザインファイルがあるか
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The template is checked before any rows are copied or files are written.
                strRtn = "デザインファイルがありません" & ControlChars.CrLf & _
                    "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '選択行のみを印字側に写す
            m_dtPrintOn = m_dtDenpyo.Clone()
            ' m_dtPrintOn was created by Clone, which copies only the columns, so it starts empty.
            ' ImportRow then appends one copy per selected row. For example, blocks covering rows
            ' 2–4 and row 7 give four rows. If two blocks overlap, a shared row is imported once
            ' for each block.
            For i As Integer = 0 To selectCells.Length - 1 Step 1

                For cnt As Integer = 0 To selectCells(i).RowCount - 1 Step 1

                    ' The sheet row index equals the m_dtDenpyo row index because of how ShowData
                    ' fills the sheet.
                    Dim selectRow As Integer = selectCells(i).Row + cnt
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(selectRow))

                Next
            Next

            ' Must run before PrintData, whose PrintDenpyo filters m_dtMeisai by HDATA_NO for each
            ' order.
            If GetData_Meisai(m_ds, strRtn) < 0 Then
                Exit Try
            End If

            ' The log records the first selected order number and the total number of orders.
            FK01.FK01_WriteOpeLog("エクセル", "1行目の発注No: " & CStr(m_dtPrintOn.Rows(0)("HTU_NO")).Trim & _
                      ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)


            ' If PrintData fails or is cancelled, the workbooks already written stay on disk but
            ' are not previewed, because control leaves here.
            If PrintData(PrintDir, strRtn) < 0 Then
                Exit Try
            End If

            'プレビュー
            If chkPreview.Checked Then
                ' Every written file is opened in the order it was written.
                For i As Integer = 0 To m_fileArr.Count - 1 Step 1
                    COM08_OpenFile(m_fileArr(i))
                Next
            Else
                MessageBox.Show("出力しました", "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally

            ' Closes the progress form that PrintData may have left open when it exited early.
            Try
                If Not m_frmSyori Is Nothing Then
                    If m_sokuden = False Then
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try



    End Sub

    ''' <summary>
    ''' Returns 0 when every order has been written and flagged. Otherwise it returns -255 with the
    ''' reason in PO_ErrMsg, which the caller shows.
    ''' </summary>
    Protected Function PrintData(ByVal PI_Dir As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        ' One preview object is reused for every order in the loop and is disposed in the Finally
        ' block.
        Dim AxPreview As New FRM_COM01_Preview("", "", "")

        Try


            PO_ErrMsg = ""

            Dim dataArr() As DataRow

            ' A new one-stage progress form with the bar sized to the number of orders.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            'ソート 
            If m_Joken.SortSirskCd Then
                ' The output order follows the sort, not the order of selection. Orders on the
                ' same date are written highest HDATA_NO first, so data numbers 8 and 5 are
                ' written as 8 then 5.
                dataArr = m_dtPrintOn.Select("", "SIRSK_CD ASC, DEN_YMD DESC, HDATA_NO DESC ")
            Else
                dataArr = m_dtPrintOn.Select("", "DEN_YMD DESC, HDATA_NO DESC ")
            End If

            '印字
            For i As Integer = 0 To dataArr.Length - 1 Step 1

                Dim strHtuNo As String = CStr(dataArr(i).Item("HTU_NO")).Trim()
                ' HDATA_NO links the order to its detail lines. HTU_NO and SIRSK_NM1 go into the
                ' file name.
                Dim intDenHDataNo As Integer = CInt(dataArr(i).Item("HDATA_NO"))
                Dim strSirskNm1 As String = CStr(dataArr(i).Item("SIRSK_NM1")).Trim()

                '伝票単位でブックを作成する
                If PrintDenpyo(intDenHDataNo) < 0 Then
                    ' PrintDenpyo shows its own message. The loop stops, and the workbooks written
                    ' earlier remain.
                    Exit Try
                End If
                'ファイル名に使えない文字を抜く
                strSirskNm1 = strSirskNm1.Replace("\", "")
                ' Strips the characters that Windows does not allow in file names: \ / : * ? " < >
                ' |.
                strSirskNm1 = strSirskNm1.Replace("/", "")
                strSirskNm1 = strSirskNm1.Replace(":", "")
                strSirskNm1 = strSirskNm1.Replace("*", "")
                strSirskNm1 = strSirskNm1.Replace("?", "")
                strSirskNm1 = strSirskNm1.Replace("""", "")
                strSirskNm1 = strSirskNm1.Replace("<", "")
                strSirskNm1 = strSirskNm1.Replace(">", "")
                strSirskNm1 = strSirskNm1.Replace("|", "")
                Dim its As String = ""
                ' The file name is "PURCHASE ORDER(" + supplier name + "_発注No" + order number +
                ' ").xlsx", placed in the output folder.
                Com05.Com05_PathBuild(PI_Dir, "PURCHASE ORDER(" & strSirskNm1 & "_発注No" & strHtuNo & ").xlsx", its)
                Dim itsSub As Integer = 0
                ' An existing file is never overwritten. If "...123).xlsx" exists, the name
                ' becomes "..._1.xlsx". If that also exists, "_1.xlsx" is replaced by "_2.xlsx",
                ' and so on until a free name is found.
                Do While System.IO.File.Exists(its)
                    itsSub += 1
                    If itsSub = 1 Then
                        its = its.Replace(".xlsx", "_" & CStr(itsSub) & ".xlsx")
                    Else
                        its = its.Replace("_" & CStr(itsSub - 1) & ".xlsx", "_" & CStr(itsSub) & ".xlsx")
                    End If
                Loop
                ' Takes the document that the last PrintDenpyo call built in XlsxReport1 and saves
                ' it directly to the chosen path, with no progress dialog.
                AxPreview.SetDocument(XlsxReport1.GetDocument("海外文書(発注)"))
                AxPreview.ViewerControl1.ShowProgressDialog = False
                AxPreview.ViewerControl1.SaveFileName = its
                AxPreview.ExcelOutDirect()

                '発行済フラグをON
                If UpdateFl_DenhaGaiFl(intDenHDataNo, PO_ErrMsg) < 0 Then
                    ' The issued flag is set only after the file has been written. If setting the
                    ' flag fails, the file exists but is not added to m_fileArr.
                    Exit Try
                End If

                m_fileArr.Add(its)

                If Not m_frmSyori Is Nothing Then
                    '1件出力するごとにフォームにカウントアップを通知し、キャンセルボタンクリックの有無をチェック
                    m_frmSyori.CountUp(0)

                    ' Cancel is checked after each finished order. Orders already written keep
                    ' both their files and their issued flags.
                    System.Windows.Forms.Application.DoEvents()

                    '処理中フォームでキャンセルボタンがクリックされた場合
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                End If

            Next

            ' On success the progress form is closed here. On an early exit, SubF11Syori closes
            ' it.
            If Not m_frmSyori Is Nothing Then
                If m_sokuden = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            intRtn = 0

        Catch ex As System.Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                sf.GetMethod.Name

        Finally
            ' Disposal is wrapped so that an error there cannot replace the result or the error
            ' text.
            Try
                AxPreview.Dispose()
                AxPreview = Nothing
            Catch ex As Exception

            End Try

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Builds one workbook in XlsxReport1 from the template for a single order. It returns 0 on
    ''' success; any exception returns -255 after a message.
    ''' </summary>
    Private Function PrintDenpyo(PI_HDataNo As Integer) As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        ' Counts the detail lines processed. Nothing in the code reads this counter.
        Dim SyoriNEndCnt As Integer '処理済明細カウンタ

        Try
            Dim drMeisais() As DataRow

            Dim cnt As Integer
            ' The detail row offset on the current page. It starts at 0 because of the default
            ' Integer value.
            Dim intRowLine As Integer           '1伝票内の行番号:エクセルに印字する行番号
            Dim intAllLine As Integer           'ページ番号
            Dim intDet1LineUse As Integer       '明細１行使用数
            Dim intDet1LineMax As Integer       '明細最大行数
            Dim decGokeiKin As Decimal          '合計金額
            Dim strKinForm As String            '編集フォーマット

            ' The header values for page 1 come from the first detail line, and the header for
            ' each later page comes from the line that starts it. The detail rows must therefore
            ' carry the supplier, ship-to and order fields.
            With XlsxReport1

                ' Precondition: the order has at least one detail line. Otherwise drMeisais(0)
                ' below throws, the Catch reports it and -255 is returned.
                drMeisais = m_dtMeisai.Select("HDATA_NO =" & PI_HDataNo, "LINE_NO ASC")

                ' Printing the product code or the second name adds a third row to each item and
                ' lowers the number of items per page from 13 to 9.
                If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                    intDet1LineUse = 3
                    intDet1LineMax = C_DSN_MEISAI_CNT_3
                Else
                    intDet1LineUse = 2
                    intDet1LineMax = C_DSN_MEISAI_CNT_2
                End If

                'ファイルセット
                '********************************************************************************************************
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'START
                '********************************************************************************************************
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "海外文書(発注)")

                'テンプレート選択
                .Report.File()

                'ページセット
                '********************************************************************************************************
                intAllLine = 1

                'ページスタート
                '********************************************************************************************************
                Call MakeNewPage(intAllLine, drMeisais(0))
                ' The format for the order total comes from the first line's KIN_KETA. For
                ' example, 2 gives "#,##0.00" and 0 gives "#,##0".
                If CInt(drMeisais(0).Item("KIN_KETA")) = 0 Then
                    strKinForm = "#,##0"
                Else
                    strKinForm = "#,##0." & New String("0"c, CInt(drMeisais(0).Item("KIN_KETA")))
                End If

                decGokeiKin = 0

                ' cnt numbers only the printed goods lines. SyoriNEndCnt counts every line.
                cnt = 1
                SyoriNEndCnt = 1

                'ループ
                For col As Integer = 0 To drMeisais.Length - 1

                    ' The loop variable named col walks the detail lines in LINE_NO order.
                    Dim drMeisai As DataRow = drMeisais(col)

                    ' The first item always sits on row 0 of page 1, so the break check starts
                    ' from the second item. For example, 30 items in two-row mode end up as 13, 13
                    ' and 4 items on pages 1 to 3.
                    If col <> 0 Then
                        ' Page-break rule: the last item row is lines per item times (items per
                        ' page - 1). In two-line mode that is 12 × 2 = 24. Items land at rows 0,
                        ' 2, …, 24, and the item after the one at row 24 opens the next page at
                        ' row 0. In three-line mode it is 8 × 3 = 24, with rows 0, 3, …, 24.
                        If intRowLine >= ((intDet1LineMax - 1) * intDet1LineUse) Then
                            '改ページ
                            '********************************************************************************************************
                            intAllLine += 1
                            ' The new page's header is filled from the item that opens it.
                            Call MakeNewPage(intAllLine, drMeisai)
                            intRowLine = 0
                        Else
                            intRowLine += intDet1LineUse
                        End If
                    End If

                    '明細行
                    '********************************************************************************************************

                    If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then    '2018追加項目

                        ' The combined text is the code padded to 20 characters, then a space and
                        ' the second name. When only the second name is printed, it starts with a
                        ' space.
                        Dim strHinCdHinnm2 As String = ""
                        '商品コードが条件ONならば出力
                        If m_Joken.InjiHinCd Then
                            ' A blank OUTHIN_CD falls back to HIN_CD. The same blank-falls-back
                            ' rule applies to the second name (KIKAKU) and the first name
                            ' (HIN_NM1).
                            If CStr(drMeisai.Item("OUTHIN_CD")).Trim = "" Then
                                strHinCdHinnm2 = CStr(drMeisai.Item("HIN_CD"))
                            Else
                                strHinCdHinnm2 = CStr(drMeisai.Item("OUTHIN_CD"))
                            End If
                            strHinCdHinnm2 = strHinCdHinnm2.PadRight(20)
                        End If
                        '次に海外品名２が条件ONならば追加
                        If m_Joken.InjiHinNm2 Then
                            If CStr(drMeisai.Item("OUTHIN_NM2")).Trim = "" Then
                                strHinCdHinnm2 = strHinCdHinnm2 & " " & CStr(drMeisai.Item("KIKAKU"))
                            Else
                                strHinCdHinnm2 = strHinCdHinnm2 & " " & CStr(drMeisai.Item("OUTHIN_NM2"))
                            End If
                        End If

                        .Cell("**商品コード＋品名２", 0, intRowLine).Value = strHinCdHinnm2

                    End If

                    If CStr(drMeisai.Item("OUTHIN_NM1")).Trim = "" Then
                        .Cell("**品名１", 0, intRowLine).Value = CStr(drMeisai.Item("HIN_NM1"))
                    Else
                        .Cell("**品名１", 0, intRowLine).Value = CStr(drMeisai.Item("OUTHIN_NM1"))
                    End If


                    ' Lines with DENKU_CD "090" print no quantity, weight, price, amount or line
                    ' number, but their GAI_KIN is still added to the total.
                    If CStr(drMeisai.Item("DENKU_CD")) <> "090" Then
                        ' Zero quantity, weight, price and amount values leave their cells empty
                        ' instead of showing 0.
                        If CDec(drMeisai.Item("SUR")) <> 0 Then
                            ' The decimal places come from FK01.gKetaSUR_SYOSU_DISP, and
                            ' m_Joken.SurInjiDecZero decides whether an all-zero fraction is kept.
                            .Cell("**数量", 0, intRowLine).Value = DecimalFormatString(CDec(drMeisai.Item("SUR")), FK01.gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                            .Cell("**単位", 0, intRowLine).Value = CStr(drMeisai.Item("TANI_NM"))
                        End If
                        If CDec(drMeisai.Item("JUR")) <> 0 Then
                            .Cell("**重量", 0, intRowLine).Value = DecimalFormatString(CDec(drMeisai.Item("JUR")), FK01.gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                        End If

                        If CDec(drMeisai.Item("GAI_TANKA")) <> 0 Then
                            ' The price unit label follows G_TANKA_FL: "C" gives per case, "K"
                            ' gives per kg, and any other value gives per pcs.
                            Select Case CStr(drMeisai.Item("G_TANKA_FL"))
                                Case "C"
                                    .Cell("**単価区分名", 0, intRowLine).Value = "/ case"
                                Case "K"
                                    .Cell("**単価区分名", 0, intRowLine).Value = "/ kg"
                                Case Else
                                    .Cell("**単価区分名", 0, intRowLine).Value = "/ pcs"
                            End Select
                            .Cell("**単価", 0, intRowLine).Value = DecimalFormatString(CDec(drMeisai.Item("GAI_TANKA")), CInt(drMeisai.Item("TANKA_KETA")), m_Joken.TankaInjiDecZero)

                        End If
                        If CDec(drMeisai.Item("GAI_KIN")) <> 0 Then
                            ' The amount uses the line's own KIN_KETA. It follows the price's
                            ' zero-fraction option, TankaInjiDecZero.
                            .Cell("**金額", 0, intRowLine).Value = DecimalFormatString(CDec(drMeisai.Item("GAI_KIN")), CInt(drMeisai.Item("KIN_KETA")), m_Joken.TankaInjiDecZero)
                        End If
                    End If

                    '合計金額計算(消費税なし)
                    decGokeiKin += CDec(drMeisai.Item("GAI_KIN"))

                    If CStr(drMeisai.Item("DENKU_CD")) <> "090" Then
                        ' Line numbers count only non-090 lines. For example, lines goods, 090,
                        ' goods are numbered 1 and 2.
                        .Cell("**連番", 0, intRowLine).Value = cnt
                        cnt += 1
                    End If

                    SyoriNEndCnt += 1
                Next

                ' The total is written once, on the first-page cell, using the format built from
                ' the first line.
                .Cell("**合計金額", 0, 0).Attr.Format = strKinForm
                .Cell("**合計金額", 0, 0).Value = decGokeiKin

                'ページエンド
                '********************************************************************************************************
                .Page.End()

                '帳票終了
                '********************************************************************************************************
                .Report.End()
            End With

            ' Reached only after the page and the report have been closed above.
            intRtn = 0

        Catch ex As System.Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name

        Finally
            ' Closing the page and the report again in the Finally block covers an exception in
            ' the middle of the report. Each close sits in its own Try, so a second close after a
            ' normal end cannot raise an error.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function


    ''' <summary>
    ''' ページスタート～ヘッダ項目までの生成
    ''' </summary>
    ''' <returns>False(戻り値不使用)</returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(PI_PageNo As Integer, PI_dr As DataRow) As Boolean

        ' Always returns False. Callers ignore the result.
        MakeNewPage = False

        Dim strWk As String
        Dim strSheetNm As String
        Dim intPageLine As Integer


        With Me.XlsxReport1


            '初期パラメータセット
            '***********************************************************************
            'シート名セット
            strSheetNm = C_XLS_SHEET_NM
            '１ページの行数セット
            intPageLine = C_DSN_PAGEROW

            'ページスタート
            '***********************************************************************
            If PI_PageNo = 1 Then
                ' Page 1 starts on the named sheet. Later pages use Page.Next, so one workbook
                ' holds every page of the order.
                .Page.Start(strSheetNm, "1")
            Else
                '2ページ目以降は
                .Page.[Next](True)
            End If

            ' Applied on every page, with the row count from C_DSN_PAGEROW.
            .Page.Repeat(1, intPageLine)

            'ページNo
            .Cell("**Page", 0, 0).Value = "Page : " & PI_PageNo

            '仕入先名１
            .Cell("**仕入先名１", 0, 0).Value = CStr(PI_dr.Item("SIRSK_NM1"))

            '仕入先名２
            .Cell("**仕入先名２", 0, 0).Value = CStr(PI_dr.Item("SIRSK_NM2"))

            '仕入先住所１
            .Cell("**仕入先住所１", 0, 0).Value = CStr(PI_dr.Item("SIRSK_ADR1"))

            '仕入先住所２
            .Cell("**仕入先住所２", 0, 0).Value = CStr(PI_dr.Item("SIRSK_ADR2"))

            '仕入先住所３
            .Cell("**仕入先住所３", 0, 0).Value = CStr(PI_dr.Item("SIRSK_ADR3"))

            '仕入先住所４
            .Cell("**仕入先住所４", 0, 0).Value = CStr(PI_dr.Item("SIRSK_ADR4"))

            strWk = ""
            ' A blank phone and fax give an empty cell. A fax alone gives "  FAX: …" with the two
            ' leading spaces.
            If CStr(PI_dr.Item("SIRSK_TEL")).Trim <> "" Then
                strWk = "TEL: " & CStr(PI_dr.Item("SIRSK_TEL"))
            End If
            If CStr(PI_dr.Item("SIRSK_FAX")).Trim <> "" Then
                strWk = strWk & "  FAX: " & CStr(PI_dr.Item("SIRSK_FAX"))
            End If

            '仕入先TEL_FAX
            .Cell("**仕入先TEL_FAX", 0, 0).Value = strWk

            strWk = ""
            If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
                strWk = "Attn: " & CStr(PI_dr.Item("GOTANTOU"))
            End If
            '仕入先ご担当者名
            .Cell("**仕入先ご担当者名", 0, 0).Value = strWk

            ' A blank CHOKUSO_NM1 switches every ship-to cell to the Consignnee_ values from
            ' m_Joken, not just the name.
            If CStr(PI_dr.Item("CHOKUSO_NM1")).Trim = "" Then
                '直送データが空欄の場合、条件指定欄の印字

                '直送先名１
                .Cell("**直送先名１", 0, 0).Value = m_Joken.Consignnee_Nm1

                '直送先名２
                .Cell("**直送先名２", 0, 0).Value = m_Joken.Consignnee_Nm2

                '直送先住所１
                .Cell("**直送先住所１", 0, 0).Value = m_Joken.Consignnee_Adr1

                '直送先住所２
                .Cell("**直送先住所２", 0, 0).Value = m_Joken.Consignnee_Adr2

                '直送先住所３
                .Cell("**直送先住所３", 0, 0).Value = m_Joken.Consignnee_Adr3

                '直送先住所４
                .Cell("**直送先住所４", 0, 0).Value = m_Joken.Consignnee_Adr4

                strWk = ""
                If m_Joken.Consignnee_Tel.Trim <> "" Then
                    strWk = "TEL: " & m_Joken.Consignnee_Tel
                End If
                If m_Joken.Consignnee_Fax.Trim <> "" Then
                    strWk = strWk & "  FAX: " & m_Joken.Consignnee_Fax
                End If
                '直送先TEL_FAX
                .Cell("**直送先TEL_FAX", 0, 0).Value = strWk
            Else
                '直送先名１
                .Cell("**直送先名１", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_NM1"))

                '直送先名２
                .Cell("**直送先名２", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_NM2"))

                '直送先住所１
                .Cell("**直送先住所１", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_ADR1"))

                '直送先住所２
                .Cell("**直送先住所２", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_ADR2"))

                '直送先住所３
                .Cell("**直送先住所３", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_ADR3"))

                '直送先住所４
                .Cell("**直送先住所４", 0, 0).Value = CStr(PI_dr.Item("CHOKUSO_ADR4"))

                strWk = ""
                If CStr(PI_dr.Item("CHOKUSO_TEL")).Trim <> "" Then
                    strWk = "TEL: " & CStr(PI_dr.Item("CHOKUSO_TEL"))
                End If
                If CStr(PI_dr.Item("CHOKUSO_FAX")).Trim <> "" Then
                    strWk = strWk & "  FAX: " & CStr(PI_dr.Item("CHOKUSO_FAX"))
                End If
                '直送先TEL_FAX
                .Cell("**直送先TEL_FAX", 0, 0).Value = strWk
            End If

            '伝票担当者名
            strWk = ""
            ' The person in charge prints as "Attn: …" only when ALPHA_NM is not blank. Otherwise
            ' the cell is emptied.
            If CStr(PI_dr.Item("ALPHA_NM")).Trim <> "" Then
                strWk = "Attn: " & CStr(PI_dr.Item("ALPHA_NM"))
            End If
            .Cell("**伝票担当者名", 0, 0).Value = strWk

            '発注No
            .Cell("**発注No", 0, 0).Value = "PO " & CStr(PI_dr.Item("HTU_NO"))

            '発注日
            .Cell("**発注日", 0, 0).Value = Com06.Com06_AlphaDayFmt(CStr(PI_dr.Item("DEN_YMD")), Nothing)

            ' SHIP_VIA is split on CRLF, and up to five lines fill Ship_Via_1 to Ship_Via_5. Extra
            ' lines are dropped. With fewer lines the remaining cells are not written.
            Dim strShipviaX() As String = Split(CStr(PI_dr.Item("SHIP_VIA")), vbCrLf)
            For i As Integer = 0 To 4
                If strShipviaX.Length <= i Then
                    Exit For
                End If
                'Ship_Via_
                .Cell("**Ship_Via_" & (i + 1), 0, 0).Value = strShipviaX(i)
            Next

            '摘要１
            .Cell("**摘要１", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM1"))

            '摘要２
            .Cell("**摘要２", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM2"))

            '通貨コード
            .Cell("**通貨コード", 0, 0).Value = CStr(PI_dr.Item("TUKA_CD"))

            '納期
            .Cell("**納期", 0, 0).Value = Com06.Com06_AlphaDayFmt(CStr(PI_dr.Item("NOUKI_YMD")), Nothing)

            'サイン画像
            '************************************************************


            If m_Joken.UseSignGazo Then
                ' The signature image is added only when the option is on, a file name is present
                ' and Com05_CheckFileExist returns 0 for the built path. Otherwise the cell is
                ' left as it is in the template.
                If CStr(PI_dr.Item("GAZO_FILE_NM")).Trim <> "" Then
                    Dim strGazoPath As String = ""
                    Com05.Com05_PathBuild(FK01.gstrImgDirNm, CStr(PI_dr.Item("GAZO_FILE_NM")).Trim, strGazoPath)
                    If Com05.Com05_CheckFileExist(strGazoPath, False) = 0 Then
                        Call .Cell("**サイン画像", 0, 0).Drawing.AddImage(strGazoPath)
                    End If
                End If
            End If
        End With

        Return MakeNewPage

    End Function


    ''' <summary>
    ''' Formats a value with a fixed number of decimals. Unless the style is Zero, an all-zero
    ''' fraction is dropped.
    ''' </summary>
    Private Function DecimalFormatString(PI_dec As Decimal, PI_syosuKeta As Integer, PI_zeroStyle As enmInjiDecimalZero) As String

        Dim strRtn As String = ""

        ' "F" gives exactly PI_syosuKeta decimals. For example, 12.5 with 2 gives "12.50".
        Dim strDecString As String = PI_dec.ToString("F" & PI_syosuKeta)

        If PI_syosuKeta = 0 Then
            strRtn = Com06.ToCurrency(strDecString)
        Else
            ' The fraction is taken as the last PI_syosuKeta characters of the fixed-point text.
            Dim strSyosu As String = strDecString.Substring(strDecString.Length - PI_syosuKeta, PI_syosuKeta)
            Select Case PI_zeroStyle
                Case enmInjiDecimalZero.Zero
                    strRtn = Com06.ToCurrency(strDecString)
                Case Else
                    ' Example: 12 with 2 decimals gives "12.00". The fraction "00" is 0, so the
                    ' separator and the fraction are cut off, leaving "12" before ToCurrency.
                    ' "12.50" keeps its fraction.
                    If CDec(strSyosu) = 0 Then
                        strRtn = Com06.ToCurrency(Com06.ToCurrency(strDecString.Substring(0, strDecString.Length - (PI_syosuKeta + 1))))
                    Else
                        strRtn = Com06.ToCurrency(strDecString)
                    End If
            End Select
        End If

        DecimalFormatString = strRtn

    End Function


    ''' <summary>
    ''' All report-engine errors are handed to Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        Call Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)

    End Sub

    ''' <summary>
    ''' Only a stored "1" turns on sorting by supplier code. A missing key or any other value turns
    ''' it off.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim strRtn As String = ""
        Dim strWk As String = ""
        Dim intRtn As Integer = -255

        Try
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", strWk)
            If strWk = "1" Then
                m_Joken.SortSirskCd = True
            Else
                m_Joken.SortSirskCd = False
            End If
            intRtn = 0

        Catch ex As System.Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Saves the sort flag as "1" or "0", which ReadIni reads back on the next start.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strRtn As String = ""
        Dim intRtn As Integer = -255

        Try
            If m_Joken.SortSirskCd Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "0")
            End If

            intRtn = 0

        Catch ex As System.Exception

            Dim trace As New StackTrace()
            Dim sf As StackFrame = trace.GetFrame(0)
            strRtn = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name

        Finally
            'エラー発生時
            If (strRtn <> "") Then
                MessageBox.Show(strRtn, "海外文書(発注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Selects every row from column HtuNo on in one block, so F11 outputs all listed orders.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click

        Call Me.spdBody.ActiveSheet.AddSelection(0, CInt(enmCol.HtuNo), Me.spdBody_Sheet1.Rows.Count, CInt(enmCol.InpmanRm))

    End Sub

    ''' <summary>
    ''' Removes all selected blocks. F11 then reports that nothing is selected.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click

        Call Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()

    End Sub

    ''' <summary>
    ''' Fires for both checking and unchecking, but it acts only when the radio button becomes
    ''' checked.
    ''' </summary>
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged

        '発行済 選択時に更新日From未入力なら1か月前をセットする
        If Me.rdoHakkoAlready.Checked Then
            If Me.txtChgYmdFr.Text.Trim = "" Then
                ' Only a blank From is filled. The date is written as invariant yyyyMMdd text so
                ' that it compares correctly as text in FncErrCheck. AddMonths(-1) moves to the
                ' last valid day when the previous month is shorter.
                Me.txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If

    End Sub


    ''' <summary>
    ''' 発注No入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHtuNoFr_Validated(sender As Object, e As EventArgs) Handles txtHtuNoFr.Validated

        ' The value is trimmed first so that the width-9 format below counts only the real
        ' characters. A blank field becomes nine spaces.
        Me.txtHtuNoFr.Text = Trim(Me.txtHtuNoFr.Text)

        '右寄せにする

        Me.txtHtuNoFr.Text = String.Format("{0, 9}", Me.txtHtuNoFr.Text)

        ' Text comparison on the aligned values. An empty To is below any padded From, so leaving
        ' the field after entering a From copies it into To.
        If Me.txtHtuNoTo.Text < Me.txtHtuNoFr.Text Then
            Me.txtHtuNoTo.Text = Me.txtHtuNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' 発注No入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHtuNoTo_Validated(sender As Object, e As EventArgs) Handles txtHtuNoTo.Validated

        ' The same alignment as From, so that FncErrCheck and the search compare numbers of equal
        ' width. No cross-check is done from this side.
        Me.txtHtuNoTo.Text = Trim(Me.txtHtuNoTo.Text)

        '右寄せにする

        Me.txtHtuNoTo.Text = String.Format("{0, 9}", Me.txtHtuNoTo.Text)

    End Sub

    ''' <summary>
    ''' 日付入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated

        ' Despite its name, this handler runs when the update-date From field is validated.
        ' FncErrCheck also calls it directly.
        With Me.txtChgYmdFr
            ' Inside this inner With, .Text refers to the update-date To field.
            With Me.txtChgYmdTo
                '前後比較
                If .Text.Trim <> "" Then
                    ' A non-blank To that is below the trimmed From is raised to From, so the
                    ' range can never end before it starts.
                    If .Text < Trim(Me.txtChgYmdFr.Text) Then
                        .Text = Me.txtChgYmdFr.Text
                    End If

                End If
            End With
        End With

    End Sub
End Class
