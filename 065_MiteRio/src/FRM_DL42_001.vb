' Lists order records filtered by issue status, change-date range, order-number range, customer
' and branch, and writes one Excel workbook for each selected record as an order confirmation or a
' proforma invoice. btnSearch_Click validates the inputs through FncErrCheck, copies them into
' m_Joken in ReadData, fetches into m_ds and fills the grid in ShowData. SubF11Syori copies the
' selected grid rows into m_dtPrintOn, loads their detail lines and calls PrintData. For each
' record, PrintData runs PrintDenpyo and MakeNewPage on XlsxReport1, saves the file and sets the
' record's print flag. SubChangeMode keeps the F11 output key usable only after a search has shown
' rows. When started with the quick-issue parameters, Load runs the search and output itself and
' then closes the form.
Imports FarPoint.Win.Spread
Imports MiteRio.FKDef
Imports GrapeCity.Win.Editors

Public Class FRM_DL42_001

    ''' <summary>
    ''' Screen states applied by SubChangeMode. InitErr hides the condition panel and disables F5 to
    ''' F11. Init shows the panel with those keys still off. Hyoji shows the grid and enables only
    ''' F11.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' Holds the last mode passed to SubChangeMode; it is assigned after the buttons and panels
    ''' have been switched.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' True only on the quick-issue path started from Load. While it is set, every place that
    ''' closes the progress window skips the FK01_FncToTopGamen call.
    ''' </summary>
    Private m_sokuden As Boolean = False    '即伝の直帰し対応用

    ''' <summary>
    ''' Grid column order. ShowData writes cells by these values, and ListEnd minus one is the
    ''' column argument used when rows are selected.
    ''' </summary>
    Private Enum enmCol
        DenYmd
        JyuNo
        TokskNm1
        NounyuNm1
        TanNm
        InpmanRm
        ListEnd
    End Enum
    ''' <summary>
    ''' Named cell styles registered on spdBody by SetSpdDefine and applied by name. ShowData
    ''' applies only the left-aligned and right-aligned text styles.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"       'テキスト
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '右詰めテキスト
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter" 'センタリング
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter" '通貨

    ''' <summary>
    ''' Filled by MDL_DL42_001.GetData_Denpyo on each search and passed again to GetData_Meisai at
    ''' output time. ReadData disposes the previous dataset before creating a new one.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Paths of the workbooks written by the last PrintData run, in output order. SubF11Syori
    ''' clears this list before printing and opens each entry when preview is on.
    ''' </summary>
    Private m_fileArr As New List(Of String)

    ''' <summary>
    ''' Template workbook name, built in New. SubF11Syori checks that it exists under
    ''' FK01.gstrXlsDirNm, and PrintDenpyo loads it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String


    '伝票パターン(発行済)
    Private Const C_XLS_SHEET_NM_ORDER As String = "ORDER CONFIRMATION"
    ''' <summary>
    ''' This constant and the sheet name above it are the template sheets that MakeNewPage starts on
    ''' page 1, chosen by the record's print-type flag.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_PROFORMA As String = "PROFORMA INVOICE"

    '出荷依頼書1ページ目ヘッダー開始行
    Private Const C_DSN_PAGEROW_ORDER As Integer = 71
    '明細数(品目コード入力100%時)
    Private Const C_DSN_MEISAI_CNT_ORDER_3 As Integer = 14
    '明細数(品目コード入力抜け有り)
    Private Const C_DSN_MEISAI_CNT_ORDER_4 As Integer = 10
    '出荷依頼書1ページ目ヘッダー開始行
    Private Const C_DSN_PAGEROW_PROFORMA As Integer = 71
    '明細数(品目コードOR摘要OFF時)
    Private Const C_DSN_MEISAI_CNT_PROFORMA_2 As Integer = 16
    '明細数(品目コードON時)
    Private Const C_DSN_MEISAI_CNT_PROFORMA_3 As Integer = 11

    ''' <summary>
    ''' Restores the window geometry and preview choice from the INI file, loads the sort flag,
    ''' prepares the grid, sets default conditions and fills the branch combo. Any failure shows a
    ''' message and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim iniRtn As String = ""
        Dim iniVal As String = ""

        Try

            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            ' pnl1 fills the client area but starts hidden; SubChangeMode(Init), called from Load,
            ' shows it.
            pnl1.Dock = DockStyle.Fill

            'ウィンドウサイズを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", iniVal) = 0 And iniVal <> "" Then
                If iniVal = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf iniVal = CStr(FormWindowState.Minimized) Then
                    '何もしない
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", iniVal) = 0 And iniVal <> "" Then
                        Me.Width = CInt(iniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", iniVal) = 0 And iniVal <> "" Then
                        Me.Height = CInt(iniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", iniVal) = 0 And iniVal <> "" Then
                        Me.Top = CInt(iniVal)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", iniVal) = 0 And iniVal <> "" Then
                        Me.Left = CInt(iniVal)
                    End If
                End If
            End If

            'プレビュー指定(初期プレビューON)
            chkPreview.Checked = True
            ' Preview stays on unless the stored value is exactly "0". FormClosing writes "1" or
            ' "0" back.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", iniVal)
            If iniVal = "0" Then chkPreview.Checked = False

            ' Example: with program ID X and program name Y, the template is FkHb_ListFmtX_Y.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            m_Joken.Initialize()       '抽出条件パラメータ初期化
            ' ReadIni runs after m_Joken.Initialize, so the stored SortTokskCd value replaces the
            ' default that Initialize set.
            Call ReadIni()

            ' These SendToBack calls set the z-order of the docked panels, which decides how they
            ' share the form's client area with the docked grid.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until a search returns at least one row.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message, so the form is only marked Abort. The rest of the
            ' setup, including the default conditions and the branch combo, is skipped.
            If SetSpdDefine() <> 0 Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If

            ' Default conditions are unissued records with every text range and the customer code
            ' left blank.
            rdoHakkoYet.Checked = True
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtJyuNoFr.Text = ""
            txtJyuNoTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""

            txtTokskCd.m_GaikokuCheckOn = 2   '外国チェックON(区分 国内)
            txtTokskCd.m_GaikokuLockOn = 1   '外国Lock on

            '事業所
            FK04.FK04_SetCombo_Jigyou(True, iniRtn, cboJigyou)
            ' Selects the combo entry that matches m_Joken.JigyouCd. ReadData later reads the code
            ' back from the selected item's Tag.
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)

            'デフォルトはボタン初期化後に表示される
        Catch ex As Exception
            ' The message joins the exception text with the type and method name taken from the
            ' current stack frame. Finally shows it and marks the form Abort.
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            iniRtn = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If iniRtn <> "" Then
                MessageBox.Show(iniRtn, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this form as the active program and sets up the function keys. It then either
    ''' enters Init mode or, with quick-issue parameters, runs the whole search and output without
    ''' user input.
    ''' </summary>
    Private Sub FRM_DL42_001_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim rtnCode As String = ""
        Try

            ' A negative result leaves the method early; a message appears only if the call filled
            ' rtnCode.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, rtnCode) < 0 Then Exit Sub

            '全ボタン初期化
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The quick-issue path needs more than three parameters, with the third equal to 受注即伝
            ' and a non-blank fourth, which becomes m_Joken.JDataNo.
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "受注即伝" Then
                If FK01.gstrAddParam(3).Trim = "" Then
                    rtnCode = "即伝発行する受注データNoが指定されていません"
                    Exit Sub
                End If

                SubChangeMode(MyMode.InitErr)
                m_sokuden = True        '直帰し対応
                ' The form is hidden and m_sokuden is set before the search, so the search and
                ' output steps run without the form on screen.
                Visible = False

                m_Joken.JDataNo = FK01.gstrAddParam(3)
                ' With the all-status radio checked, btnSearch_Click selects only the first grid
                ' row instead of every row, and SubF11Syori outputs exactly that selection.
                rdoHakkoAll.Checked = True
                ' Preview is forced on so SubF11Syori opens the created file. The user's own
                ' setting is restored before Close, so FormClosing saves it instead of the forced
                ' value.
                Dim bufForm As Boolean = chkPreview.Checked
                chkPreview.Checked = True
                btnSearch_Click(Nothing, Nothing)        '検索処理
                SubF11Syori()

                chkPreview.Checked = bufForm
                Me.Close()
            Else
                SubChangeMode(MyMode.Init)                 ' ''フォームがアクティブになったタイミングは　初期モードへ

            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Logs the exit and saves the window state, geometry, preview choice and sort flag. Geometry
    ''' is saved even when the form is maximized, but New reads it back only for a normal window
    ''' state.
    ''' </summary>
    Private Sub FRM_DL42_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'ログ書き込み
        FK01.FK01_WriteOpeLog("終了", "")

        'Gamen表示設定記録
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        'プレビュー指定
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'INIファイルにフォームの設定を書き込む
        Call WriteIni()

    End Sub
    Private Sub FRM_DL42_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a dropdown control is open and while the form is disabled during
        ' processing.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)        '検索処理

        End Select
    End Sub

    ''' <summary>
    ''' Sets grid behaviour and registers the named styles. It returns 0 only when every style call
    ''' returns 0; otherwise it returns -255, and Finally shows any message the failing call placed
    ''' in errMsg.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim errMsg As String = ""
        SetSpdDefine = -255
        Try
            '画面レイアウト(縦)
            spdBody.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)

            SpdComm.SetFocusIndicator(spdBody)
            SpdComm.ChangeInputmap(spdBody)     'Enter仕様変更
            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False

            ' ExtendedSelect lets the user pick several row ranges. Each range becomes one entry
            ' of GetSelections in SubF11Syori.
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            '凍結
            spdBody_Sheet1.FrozenColumnCount = 1

            '左端タイトル行
            spdBody_Sheet1.RowHeader.Visible = False

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, errMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, errMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, errMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function

            '通貨スタイル
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, errMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Function

            SetSpdDefine = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens FRM_DL42_002 modally. Only an OK result triggers a new search, and the dialog is
    ''' disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim rtnCode As String = ""
        Dim frm As FRM_DL42_002 = Nothing
        Try

            frm = New FRM_DL42_002
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not (frm Is Nothing) Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs one search: validation, logging, fetch, grid fill, row selection and the switch to
    ''' Hyoji. The form is disabled during the run and re-enabled in Finally on every path,
    ''' including early exits.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim rtnCode As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Panel2.Visible = False
            spdBody.Visible = False

            ' hakkoKbnStr is used only for the operation log line below.
            Dim hakkoKbnStr As String
            Select Case True
                Case rdoHakkoAlready.Checked : hakkoKbnStr = "発行済"
                Case rdoHakkoAll.Checked : hakkoKbnStr = "全て"
                Case Else : hakkoKbnStr = "未発行"
            End Select

            'ログ書き込み
            FK01.FK01_WriteOpeLog("検索", "発行区分: " & hakkoKbnStr & ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text)

            ' FncErrCheck shows its own message, so this exit leaves rtnCode empty and Finally
            ' shows nothing more.
            If FncErrCheck() < 0 Then Exit Sub

            '処理中画面起動
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            If ReadData() < 0 Then Exit Sub
            ' With zero rows, focus goes back to the checked status radio and Finally shows the
            ' zero-result message. The grid stays hidden.
            If m_dtDenpyo.Rows.Count < 1 Then
                Select Case True
                    Case rdoHakkoAlready.Checked : Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked : Me.ActiveControl = rdoHakkoAll
                    Case Else : Me.ActiveControl = rdoHakkoYet
                End Select
                rtnCode = "集計結果は０件でした。"
                Exit Sub
            End If

            'データ件数 1件以上
            If m_dtDenpyo.Rows.Count <> 0 Then
                ' Example: 1234 rows are shown as 1,234 件.
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")

                If Not m_frmSyori Is Nothing Then
                    ' Passes the row count to the progress window before ShowData counts up once
                    ' per row.
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                If ShowData() < 0 Then Exit Sub

                spdBody.Visible = True
                ' Activating column 1 and then column 0 leaves the first cell active and scrolled
                ' into view.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            '処理中画面終了
            If Not m_frmSyori Is Nothing Then
                ' Closes the progress window on success. The same close in Finally covers the
                ' early exits.
                If m_sokuden = False Then FK01.FK01_FncToTopGamen(Me.Handle, rtnCode)        '直帰し対応
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' For unissued records every row is preselected; otherwise only the first row is. An
            ' F11 right after the search therefore prints all unissued records or just the top
            ' one.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, enmCol.ListEnd - 1)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            ' Errors while closing the progress window are swallowed, so the form is still
            ' re-enabled and any message is still shown.
            Try
                If Not m_frmSyori Is Nothing Then
                    If m_sokuden = False Then FK01.FK01_FncToTopGamen(Me.Handle, "")        '直帰し対応
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the Validated handlers to normalise the inputs, then checks that each filled From value
    ''' is not greater than its To value. It returns 0 on success, or -255 after focusing the To
    ''' field and showing the range message.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim rtnCode As String = ""
        FncErrCheck = -255
        Try

            '変更時Error解除を行わない時の対応(Validateイベントは発生しないとのこと)
            txtDenYmdFr_Validated(Nothing, Nothing)
            txtJyuNoFr_Validated(Nothing, Nothing)
            txtJyuNoTo_Validated(Nothing, Nothing)
            txtTokskCd.CdCheck()

            ' Dates are compared as strings. With yyyyMMdd text, as set in
            ' rdoHakkoAlready_CheckedChanged, string order matches date order.
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If

            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                ' Example: 99 and 100, padded to "       99" and "      100", compare in numeric
                ' order, whereas unpadded "99" sorts after "100".
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If


            FncErrCheck = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    'データ取得
    Private Function ReadData() As Integer
        ' Copies the screen conditions into m_Joken, replaces m_ds with a new dataset and fetches
        ' the list. It returns 0 on success, or -255 on a fetch error or cancel, with the reason
        ' shown from Finally.
        Dim rtnCode As String = ""
        ReadData = -255
        Try
            '検索条件
            Select Case True
                Case rdoHakkoAll.Checked : m_Joken.HakkoKbn = MDL_DL42_001.enmHakkoKbn.All
                Case rdoHakkoYet.Checked : m_Joken.HakkoKbn = MDL_DL42_001.enmHakkoKbn.Yet
                Case rdoHakkoAlready.Checked : m_Joken.HakkoKbn = MDL_DL42_001.enmHakkoKbn.Already
            End Select
            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim
            ' Order numbers keep the width-9 padding added by their Validated handlers, unlike the
            ' trimmed values around them.
            m_Joken.JyuNoFr = txtJyuNoFr.Text
            m_Joken.JyuNoTo = txtJyuNoTo.Text
            m_Joken.TokskCd = txtTokskCd.Text.Trim
            ' If the combo has no selected item, this line throws, and the catch turns the
            ' exception into the shown message.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim

            If Not m_frmSyori Is Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データセットクリア
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            ' A negative result exits with the message that the call placed in rtnCode.
            If MDL_DL42_001.GetData_Denpyo(m_ds, rtnCode) < 0 Then Exit Function

            If Not m_frmSyori Is Nothing Then
                ' DoEvents lets the progress window handle its cancel button before CancelClicked
                ' is read.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then			'処理中断が押され処理中止
                    rtnCode = "処理を中止しました。"
                    Exit Function
                End If
            End If


            ReadData = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '結果表示
    Private Function ShowData() As Integer
        ' Sizes the grid to m_dtDenpyo, applies the text styles with the order number
        ' right-aligned, and copies six fields row by row, checking for cancel after each row.
        Dim rtnCode As String = ""
        ShowData = -255
        Try

            With spdBody_Sheet1

                '各列PROP
                .RowCount = m_dtDenpyo.Rows.Count
                ' Every cell first gets the left-aligned text style; the order-number column is
                ' then given the right-aligned style.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT   '受注No

                For rIdx As Integer = 0 To m_dtDenpyo.Rows.Count - 1
                    Dim dr As DataRow = m_dtDenpyo.Rows(rIdx)

                    .Cells(rIdx, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr("DEN_YMD").ToString)
                    .Cells(rIdx, enmCol.JyuNo).Text = dr("JYU_NO").ToString
                    .Cells(rIdx, enmCol.TokskNm1).Text = dr("TOKSK_NM1").ToString
                    .Cells(rIdx, enmCol.NounyuNm1).Text = dr("NOUNYU_NM1").ToString
                    ' The TanNm column is filled from the TAN_RM field.
                    .Cells(rIdx, enmCol.TanNm).Text = dr("TAN_RM").ToString
                    .Cells(rIdx, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString

                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then			'処理中断が押され処理中止
                            rtnCode = "処理を中止しました。"
                            Exit Function
                        End If
                    End If

                Next
            End With

            ' Hyoji is applied here, so the later SubChangeMode call in btnSearch_Click repeats a
            ' mode that is already set.
            SubChangeMode(MyMode.Hyoji)
            ShowData = 0

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Applies one of the three screen modes. Every mode disables F5 to F10, and F11 is usable only
    ''' in Hyoji.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim rtnCode As String = ""
        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = False

                    Me.ActiveControl = rdoHakkoYet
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
                Case Else
                    rtnCode = "入力パラメータが不正です。" & vbCrLf & _
                            "PI_Mode = " & CInt(PI_Mode) & "  " & _
                        "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode 'Mod終了後にセット

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' The F5, F6, F8, F9 and F10 overrides do nothing; SubChangeMode also keeps those keys out of
    ''' use in every mode.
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


    'エクセル出力
    Protected Overrides Sub SubF11Syori()
        ' F11 output needs a grid selection. It resolves the output folder, checks the template,
        ' copies the selected rows, loads the detail lines, writes the workbooks, and then either
        ' opens them or reports completion.
        Dim rtnCode As String = ""
        Try

            Dim selRow As FarPoint.Win.Spread.Model.CellRange()
            selRow = spdBody_Sheet1.GetSelections
            ' GetSelections returns ranges, not rows; an empty array means nothing is selected.
            If selRow.Length = 0 Then
                rtnCode = "出力対象データが選択されていません" & ChrW(12288) & _
                                "一覧から出力したいデータを選択してください"
                Exit Sub
            End If

            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            '出力先確認
            Dim prvDir As String = ""
            ' ZenkaiDir is only read here. A blank value sends output to the temporary folder, and
            ' a non-blank path that does not exist stops the output with a message.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiDir", prvDir)
            If prvDir = "" Then
                '一時ファイルへ出力
                prvDir = FK01.gstrMyTmpDirNm		'Gamen用一時フォルダ
            Else
                'チェック
                If IO.Directory.Exists(prvDir) = False Then
                    rtnCode = "指定されたフォルダがありません" & vbCrLf & "(" & prvDir & ")"
                    Exit Sub
                End If
            End If

            ' The list is cleared before the template check, so a failed run leaves no earlier
            ' paths behind to open.
            m_fileArr.Clear()

            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                rtnCode = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' Clone copies only the columns. ImportRow then adds each selected row by its grid
            ' index, which matches its m_dtDenpyo index because ShowData writes the rows in the
            ' same order.
            m_dtPrintOn = m_dtDenpyo.Clone			' スキーマをコピー
            For selIdx As Integer = 0 To selRow.Length - 1
                '選択された行数分ループ（初期は0行目を選択）
                For rIdx As Integer = 0 To selRow(selIdx).RowCount - 1
                    ' Example: a range with Row 3 and RowCount 2 imports rows 3 and 4.
                    Dim rowIdx As Integer = selRow(selIdx).Row + rIdx
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(rowIdx))
                Next
            Next

            '明細データ取得
            If MDL_DL42_001.GetData_Meisai(m_ds, rtnCode) < 0 Then
                Exit Sub
            End If

            'ExcelOutログ書込み（使用した一覧の1行目に表示されている伝票の番号）
            FK01.FK01_WriteOpeLog("エクセル", "1行目の受注No: " & CStr(m_dtPrintOn.Rows(0)("JYU_NO")).Trim & _
                                    ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            ' PrintData returns its own message in rtnCode, and Finally shows it.
            If PrintData(prvDir, rtnCode) < 0 Then
                Exit Sub
            End If

            If chkPreview.Checked Then
                ' COM08_OpenFile opens each file with the program associated with .xlsx.
                For fIdx As Integer = 0 To m_fileArr.Count - 1
                    'ファイルは最終的に処理されるので破棄処理いらない
                    COM08_OpenFile(m_fileArr(fIdx))
                Next
            Else
                MessageBox.Show("出力しました", "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally

            ' PrintData normally closes its progress window; this closes it if an early exit left
            ' one open.
            Try
                If Not m_frmSyori Is Nothing Then
                    If m_sokuden = False Then FK01.FK01_FncToTopGamen(Me.Handle, "")        '直帰し対応
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True : Me.Cursor = Cursors.Default
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Excel帳票出力
    ''' </summary>
    ''' <param name="PI_Dir">excelファイル作成するフォルダ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功,-255:失敗</returns>
    ''' <remarks></remarks>
    Protected Function PrintData(ByVal PI_Dir As String, ByRef PO_ErrMsg As String) As Integer
        ' The result stays -255 unless the loop finishes. The reason is in PO_ErrMsg, except when
        ' PrintDenpyo has already shown its own message.
        PrintData = -255

        ' One preview form is reused for every record and disposed in Finally.
        Dim frmPreview As New FRM_COM01_Preview("", "", "")
        Try
            PO_ErrMsg = ""

            Dim selSort() As DataRow

            ' A new progress window is assigned here, replacing any reference still held in
            ' m_frmSyori.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            'ソート条件
            If m_Joken.SortTokskCd Then
                ' Output order puts the newest voucher date first and the highest data number
                ' first within a date. When SortTokskCd is set, records are first grouped by
                ' customer code.
                selSort = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, JDATA_NO DESC ")
            Else
                selSort = m_dtPrintOn.Select("", "DEN_YMD DESC, JDATA_NO DESC ")
            End If

            For sIdx As Integer = 0 To selSort.Length - 1

                Dim jyuNo As String = CStr(selSort(sIdx)("JYU_NO")).Trim
                ' JDATA_NO selects the detail rows and the record for the flag update; JYU_NO and
                ' the customer name only shape the file name.
                Dim jDataNo As Integer = CInt(selSort(sIdx)("JDATA_NO"))
                Dim tskName As String = CStr(selSort(sIdx)("TOKSK_NM1")).Trim		' 取引先名１がタイトルバーに表示されるため

                'EXCEL出力
                If PrintDenpyo(jDataNo) < 0 Then
                    Exit Function
                End If

                'ファイル名に利用できない文字列 \ / : * ? " < > |
                tskName = tskName.Replace("\", "")
                tskName = tskName.Replace("/", "")
                tskName = tskName.Replace(":", "")
                tskName = tskName.Replace("*", "")
                tskName = tskName.Replace("?", "")
                tskName = tskName.Replace(Chr(34), "")
                tskName = tskName.Replace("<", "")
                tskName = tskName.Replace(">", "")
                tskName = tskName.Replace("|", "")

                '「発行済」ファイル名・ログ用出力先設定
                Dim fNm2 As String = ""		'起動ファイル名

                ' A flag value of 1 gives an ORDER CONFIRMATION file name, and any other value
                ' gives PROFORMA INVOICE. PrintDenpyo picks the sheet from the same field of the
                ' first detail row.
                If CInt(selSort(sIdx)("GAI_JYU_PRN_FL")) = 1 Then
                    Com05.Com05_PathBuild(PI_Dir, "ORDER CONFIRMATION(" & tskName & "_受注No" & jyuNo & ").xlsx", fNm2)
                Else
                    Com05.Com05_PathBuild(PI_Dir, "PROFORMA INVOICE(" & tskName & "_受注No" & jyuNo & ").xlsx", fNm2)
                End If

                Dim bfCnt As Integer = 0
                ' Example: if X.xlsx exists, it tries X_1.xlsx, then X_2.xlsx, replacing the
                ' previous suffix each time until the name is free.
                Do While IO.File.Exists(fNm2) = True
                    bfCnt = bfCnt + 1
                    If bfCnt = 1 Then
                        fNm2 = fNm2.Replace(".xlsx", "_" & bfCnt & ".xlsx")
                    Else
                        fNm2 = fNm2.Replace("_" & CStr(bfCnt - 1) & ".xlsx", "_" & bfCnt & ".xlsx")
                    End If
                Loop

                'プレビュー/ファイル
                frmPreview.SetDocument(XlsxReport1.GetDocument("海外文書(受注)"))

                frmPreview.ViewerControl1.ShowProgressDialog = False    'ImportRow時のエラーのため追加
                frmPreview.ViewerControl1.SaveFileName = fNm2

                frmPreview.ExcelOutDirect()

                '外国初回印字フラグを立てる
                If MDL_DL42_001.UpdateFl_DenGaiFl(jDataNo, PO_ErrMsg) < 0 Then
                    Exit Function
                End If

                ' Only files whose flag update succeeded are added to the list of files to open.
                m_fileArr.Add(fNm2)

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()
                    ' Cancel takes effect after the current file; files already written stay on
                    ' disk.
                    If m_frmSyori.CancelClicked Then			'処理中断が押され処理中止
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End If

            Next

            If Not m_frmSyori Is Nothing Then
                If m_sokuden = False Then FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)        '直帰し対応
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            PrintData = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            Try
                frmPreview.Dispose()
                frmPreview = Nothing
            Catch ex As Exception
            End Try
        End Try
    End Function


    ''' <summary>
    ''' 伝票出力
    ''' </summary>
    ''' <param name="PI_JDataNo">伝票データ番号</param>
    ''' <returns>0:正常終了、-255:エラー終了</returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo(ByVal PI_JDataNo As Integer) As Integer
        ' Builds the workbook for one data number. It picks the layout from the print type and
        ' print options, fills page headers through MakeNewPage, writes the line items with
        ' paging, and then writes the totals.
        Dim rtnCode As String = ""
        PrintDenpyo = -255
        Try
            'Excel設定
            With XlsxReport1

                ' Detail rows for this number, in LINE_NO order. If there are none, drMeisai(0)
                ' throws and the catch reports the exception.
                Dim drMeisai() As DataRow = m_dtMeisai.Select("JDATA_NO =" & CStr(PI_JDataNo), "LINE_NO ASC")       '印字データ取得

                'シート選択・ページ設定(Excel対応)
                Dim prtHeadRow As Integer = 0		'ヘッダー位置
                Dim prtDetCount As Integer = 0		'明細数
                Dim GaiJyuPrnFl As genmGaiJyuPrnFl = CType(drMeisai(0)("GAI_JYU_PRN_FL"), genmGaiJyuPrnFl)

                ' Here prtHeadRow is the row step for each line item and prtDetCount is the number
                ' of lines per page. Order confirmations use step 4 with 10 lines or step 3 with
                ' 14; proformas use step 3 with 11 or step 2 with 16. The larger step applies when
                ' the item code or second name is printed.
                If GaiJyuPrnFl = genmGaiJyuPrnFl.OrderConfirmation Then
                    If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                        prtHeadRow = 4
                        prtDetCount = C_DSN_MEISAI_CNT_ORDER_4
                    Else
                        prtHeadRow = 3
                        prtDetCount = C_DSN_MEISAI_CNT_ORDER_3
                    End If
                Else
                    If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                        prtHeadRow = 3
                        prtDetCount = C_DSN_MEISAI_CNT_PROFORMA_3
                    Else
                        prtHeadRow = 2
                        prtDetCount = 16
                    End If
                End If

                ' The template, Report.Start and Report.File must come before MakeNewPage, which
                ' starts the first page on the template sheet.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), "海外文書(受注)")
                .Report.File()

                Dim gmsKenKetGen As String
                ' Example: KIN_KETA 2 gives #,##0.00, and KIN_KETA 0 gives #,##0.
                If CInt(drMeisai(0)("KIN_KETA")) = 0 Then
                    gmsKenKetGen = "#,##0"
                Else
                    gmsKenKetGen = "#,##0." & New String("0"c, CInt(drMeisai(0)("KIN_KETA")))
                End If
                Dim gamt As Decimal = 0				'外貨金額計算用
                Dim lineNo As Integer = 1
                Dim CntNo As Integer = 1
                Dim Pageno As Integer = 1
                Dim rowNo As Integer = 0
                ' The page 1 header is filled from the first detail row.
                MakeNewPage(GaiJyuPrnFl, Pageno, drMeisai(0))

                'ForeignAMT計算
                For Each dr As DataRow In drMeisai
                    gamt += CDec(dr("GAI_KIN"))
                Next

                ' The top total is written only on order confirmations; the bottom total is
                ' written for both types.
                If GaiJyuPrnFl = genmGaiJyuPrnFl.OrderConfirmation Then
                    .Cell("**先頭合計通貨コード", 0, 0).Value = CStr(drMeisai(0)("TUKA_CD"))
                    .Cell("**先頭合計金額", 0, 0).Attr.Format = gmsKenKetGen
                    .Cell("**先頭合計金額", 0, 0).Value = gamt
                End If

                For drIdx As Integer = 0 To drMeisai.Length - 1
                    Dim dr As DataRow = drMeisai(drIdx)

                    '２件目以降
                    If drIdx <> 0 Then
                        ' Each line moves the offset by prtHeadRow. With a step of 3 and 14 lines,
                        ' a new page starts once the next offset would reach 42, and the offset
                        ' then resets to 0.
                        If rowNo + prtHeadRow >= prtDetCount * prtHeadRow Then
                            ' Proforma example: a step of 2 with 16 lines gives offsets 0 to 30,
                            ' and the seventeenth line starts page 2 at offset 0 with a header
                            ' taken from that line's row.
                            Pageno = Pageno + 1
                            MakeNewPage(GaiJyuPrnFl, Pageno, dr)
                            rowNo = 0
                        Else
                            rowNo = rowNo + prtHeadRow
                        End If
                    End If

                    ' With item-code printing on, the text is OUTHIN_CD, or HIN_CD when that is
                    ' blank, padded to 20 characters. With second-name printing on, a space and
                    ' OUTHIN_NM2, or KIKAKU when that is blank, are appended. With only the second
                    ' name on, the text starts with that space.
                    If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                        Dim syouhin As String = ""
                        If m_Joken.InjiHinCd Then
                            If CStr(dr("OUTHIN_CD")).Trim = "" Then
                                syouhin = CStr(dr("HIN_CD"))
                            Else
                                syouhin = CStr(dr("OUTHIN_CD"))        '外貨品番	
                            End If
                            syouhin = syouhin.PadRight(20)
                        End If
                        If m_Joken.InjiHinNm2 Then
                            If CStr(dr("OUTHIN_NM2")).Trim = "" Then
                                syouhin = syouhin & " " & CStr(dr("KIKAKU"))        '規格
                            Else
                                syouhin = syouhin & " " & CStr(dr("OUTHIN_NM2"))    '外貨品名２	
                            End If

                        End If
                        .Cell("**商品コード＋品名２", 0, rowNo).Value = syouhin
                    End If

                    If CStr(dr("OUTHIN_NM1")).Trim = "" Then
                        .Cell("**品名１", 0, rowNo).Value = CStr(dr("HIN_NM1"))		'品名１
                    Else
                        .Cell("**品名１", 0, rowNo).Value = CStr(dr("OUTHIN_NM1"))	'外貨品名１	
                    End If

                    ' Lines with DENKU_CD 490 get only the item texts: no quantity, weight, price,
                    ' amount, due date or line number. They still take a row offset.
                    If CStr(dr("DENKU_CD")) <> "490" Then '予定数量チェック
                        ' Zero values leave their cells blank instead of printing 0.
                        If CDec(dr("SUR")) <> 0 Then
                            .Cell("**数量", 0, rowNo).Value = DecimalFormatString(CDec(dr("SUR")), gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                            .Cell("**単位", 0, rowNo).Value = CStr(dr("TANI_NM"))
                        End If

                        If CDec(dr("JUR")) <> 0 Then
                            .Cell("**重量", 0, rowNo).Value = DecimalFormatString(CDec(dr("JUR")), gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                        End If

                        If CDec(dr("GAI_TANKA")) <> 0 Then
                            Select Case CStr(dr("TANKA_FL"))
                                Case "C" : .Cell("**単価区分名", 0, rowNo).Value = "/ case"
                                Case "K" : .Cell("**単価区分名", 0, rowNo).Value = "/ kg"
                                Case Else : .Cell("**単価区分名", 0, rowNo).Value = "/ pcs"
                            End Select

                            ' Unit-price decimals come from TANKA_KETA and amount decimals from
                            ' KIN_KETA. Quantity and weight use gKetaSUR_SYOSU_DISP and
                            ' gKetaJUR_SYOSU_DISP.
                            .Cell("**単価", 0, rowNo).Value = DecimalFormatString(CDec(dr("GAI_TANKA")), CInt(dr("TANKA_KETA")), m_Joken.TankaInjiDecZero)
                        End If

                        If CDec(dr("GAI_KIN")) <> 0 Then
                            .Cell("**金額", 0, rowNo).Value = DecimalFormatString(CDec(dr("GAI_KIN")), CInt(dr("KIN_KETA")), m_Joken.TankaInjiDecZero)
                        End If

                        .Cell("**明細納期", 0, rowNo).Value = Com06.Com06_AlphaDayFmt(CStr(dr("MEI_NOUKI_YMD")).Trim, Nothing)
                    End If

                    ' Example: lines of type normal, 490 and normal are numbered 1, blank and 2.
                    If CStr(dr("DENKU_CD")) <> "490" Then '予定数量チェック
                        .Cell("**連番", 0, rowNo).Value = (lineNo)
                        lineNo = lineNo + 1
                    End If
                    CntNo = CntNo + 1

                Next

                ' The bottom total takes its currency code and decimal format from the first
                ' detail row.
                .Cell("**合計通貨コード", 0, 0).Value = CStr(drMeisai(0)("TUKA_CD"))
                .Cell("**合計金額", 0, 0).Attr.Format = gmsKenKetGen
                .Cell("**合計金額", 0, 0).Value = gamt

                ' Finally calls Page.End and Report.End again and ignores any exception from them,
                ' so the report is also ended after an error.
                .Page.End()
                .Report.End()
            End With
            PrintDenpyo = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Starts a page on the sheet for the given type and sets the rows to repeat. It fills the page
    ''' number and the customer, delivery, order, shipping and remark fields from the given row.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_GaiJyuPrnFl As genmGaiJyuPrnFl, ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        MakeNewPage = False

        With XlsxReport1

            Dim workStr As String
            Dim sheetNm As String
            Dim prtHeadRow As Integer

            If PI_GaiJyuPrnFl = genmGaiJyuPrnFl.OrderConfirmation Then
                sheetNm = C_XLS_SHEET_NM_ORDER
                prtHeadRow = C_DSN_PAGEROW_ORDER
            Else
                sheetNm = C_XLS_SHEET_NM_PROFORMA
                prtHeadRow = C_DSN_PAGEROW_PROFORMA
            End If
            ' Page 1 starts the named sheet; later pages call Page.Next.
            If PI_PageNo = 1 Then
                .Page.Start(sheetNm, "1")
            Else
                .Page.Next(True)
            End If

            ' Here prtHeadRow holds C_DSN_PAGEROW_ORDER or C_DSN_PAGEROW_PROFORMA, not the line
            ' step used in PrintDenpyo.
            .Page.Repeat(1, prtHeadRow)

            .Cell("**Page", 0, 0).Value = "Page : " & PI_PageNo

            '得意先名
            .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr("TOKSK_NM1"))
            .Cell("**得意先名２", 0, 0).Value = CStr(PI_dr("TOKSK_NM2"))
            .Cell("**得意先住所１", 0, 0).Value = CStr(PI_dr("TOKSK_ADR1"))
            .Cell("**得意先住所２", 0, 0).Value = CStr(PI_dr("TOKSK_ADR2"))
            .Cell("**得意先住所３", 0, 0).Value = CStr(PI_dr("TOKSK_ADR3"))
            .Cell("**得意先住所４", 0, 0).Value = CStr(PI_dr("TOKSK_ADR4"))

            workStr = ""
            ' Example: with both values the cell reads "TEL: t  FAX: f". With only a fax it reads
            ' "  FAX: f" with two leading spaces. With neither, the cell is empty.
            If CStr(PI_dr("TOKSK_TEL")).Trim <> "" Then
                workStr = "TEL: " & CStr(PI_dr("TOKSK_TEL"))
            End If
            If CStr(PI_dr("TOKSK_FAX")).Trim <> "" Then
                workStr = workStr & "  FAX: " & CStr(PI_dr("TOKSK_FAX"))
            End If
            .Cell("**得意先TEL_FAX", 0, 0).Value = workStr

            workStr = ""
            If CStr(PI_dr("GOTANTOU")).Trim <> "" Then
                workStr = "Attn: " & CStr(PI_dr("GOTANTOU"))
            End If
            .Cell("**得意先ご担当者名", 0, 0).Value = workStr


            '納入先名
            If CStr(PI_dr("NOUNYU_NM1")).Trim = "" Then
                .Cell("**納入先名１", 0, 0).Value = CStr(PI_dr("TOKSK_NM1"))
                .Cell("**納入先名２", 0, 0).Value = CStr(PI_dr("TOKSK_NM2"))
                .Cell("**納入先住所１", 0, 0).Value = CStr(PI_dr("TOKSK_ADR1"))
                .Cell("**納入先住所２", 0, 0).Value = CStr(PI_dr("TOKSK_ADR2"))
                .Cell("**納入先住所３", 0, 0).Value = CStr(PI_dr("TOKSK_ADR3"))
                .Cell("**納入先住所４", 0, 0).Value = CStr(PI_dr("TOKSK_ADR4"))

                workStr = ""
                If CStr(PI_dr("TOKSK_TEL")).Trim <> "" Then
                    workStr = "TEL: " & CStr(PI_dr("TOKSK_TEL"))
                End If
                If CStr(PI_dr("TOKSK_FAX")).Trim <> "" Then
                    workStr = workStr & "  FAX: " & CStr(PI_dr("TOKSK_FAX"))
                End If
                .Cell("**納入先TEL_FAX", 0, 0).Value = workStr

                workStr = ""
                If CStr(PI_dr("GOTANTOU")).Trim <> "" Then
                    workStr = "Attn: " & CStr(PI_dr("GOTANTOU"))
                End If
                .Cell("**納入先ご担当者名", 0, 0).Value = workStr
            Else

                .Cell("**納入先名１", 0, 0).Value = CStr(PI_dr("NOUNYU_NM1"))
                .Cell("**納入先名２", 0, 0).Value = CStr(PI_dr("NOUNYU_NM2"))
                .Cell("**納入先住所１", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR1"))
                .Cell("**納入先住所２", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR2"))
                .Cell("**納入先住所３", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR3"))
                .Cell("**納入先住所４", 0, 0).Value = CStr(PI_dr("NOUNYU_ADR4"))

                workStr = ""
                If CStr(PI_dr("NOUNYU_TEL")).Trim <> "" Then
                    workStr = "TEL: " & CStr(PI_dr("NOUNYU_TEL"))
                End If
                If CStr(PI_dr("NOUNYU_FAX")).Trim <> "" Then
                    workStr = workStr & "  FAX: " & CStr(PI_dr("NOUNYU_FAX"))
                End If
                .Cell("**納入先TEL_FAX", 0, 0).Value = workStr

                workStr = ""
                If CStr(PI_dr("NOUNYU_GOTANTOU")).Trim <> "" Then
                    workStr = "Attn: " & CStr(PI_dr("NOUNYU_GOTANTOU"))
                End If
                .Cell("**納入先ご担当者名", 0, 0).Value = workStr

            End If

            'Order No.
            .Cell("**受注No", 0, 0).Value = CStr(PI_dr("JYU_NO"))

            '受注日
            .Cell("**受注日", 0, 0).Value = Com06.Com06_AlphaDayFmt(CStr(PI_dr("DEN_YMD")), Nothing)


            '得意先注番
            .Cell("**得意先注番", 0, 0).Value = CStr(PI_dr("TOKSK_TNO"))

            'Ship_Via 改行コードで分割し記載
            Dim sPPL() As String
            ' SHIP_VIA is split on CR LF, and at most five lines go to Ship_Via_1 through
            ' Ship_Via_5. Example: seven lines write only the first five.
            sPPL = Split(CStr(PI_dr("SHIP_VIA")), vbCrLf)
            Dim rowIndex As Integer = 0
            While (rowIndex < sPPL.Length)
                .Cell("**Ship_Via_" & CStr(rowIndex + 1), 0, 0).Value = CStr(sPPL(rowIndex))
                rowIndex = rowIndex + 1
                If rowIndex > 4 Then Exit While					'最大件数を超えたら処理中止
            End While

            '船名等がありの場合
            .Cell("**船名等タイトル", 0, 0).Value = CStr(PI_dr("VESSEL_NAME_TITLE"))
            '船名等
            Dim sVsl() As String
            ' The vessel text follows the same rule: split on CR LF, with at most five lines
            ' written to 船名等_1 through 船名等_5.
            sVsl = Split(CStr(PI_dr("VESSEL_NAME")), vbCrLf)
            Dim rowVslIndex As Integer = 0
            While (rowVslIndex < sVsl.Length)
                .Cell("**船名等_" & CStr(rowVslIndex + 1), 0, 0).Value = CStr(sVsl(rowVslIndex))
                rowVslIndex = rowVslIndex + 1
                If rowVslIndex > 4 Then Exit While					'最大件数を超えたら処理中止
            End While

            '摘要１/２
            .Cell("**摘要１", 0, 0).Value = CStr(PI_dr("TEKI_NM1"))			'摘要１
            .Cell("**摘要２", 0, 0).Value = CStr(PI_dr("TEKI_NM2"))			'摘要２
            .Cell("**通貨コード", 0, 0).Value = CStr(PI_dr("TUKA_CD"))		'通貨コード
            .Cell("**摘要１＋２", 0, 0).Value = CStr(PI_dr("TEKI_NM1")) & CStr(PI_dr("TEKI_NM2"))  '摘要１摘要２連結（幅を超えた分も自動改行するため複数行利用可）

            '納期
            .Cell("**納期", 0, 0).Value = Com06.Com06_AlphaDayFmt(CStr(PI_dr("NOUKI_YMD")), Nothing)

            ' The sign image is added only when UseSignGazo is on, GAZO_FILE_NM is not blank, and
            ' the file exists under FK01.gstrImgDirNm. Otherwise the cell is left as the template
            ' has it.
            If m_Joken.UseSignGazo AndAlso CStr(PI_dr("GAZO_FILE_NM")).Trim <> "" Then
                '印鑑画像
                Dim ImgFilePath As String = ""
                Com05.Com05_PathBuild(FK01.gstrImgDirNm, CStr(PI_dr("GAZO_FILE_NM")).Trim, ImgFilePath)
                If Com05.Com05_CheckFileExist(ImgFilePath, False) = 0 Then
                    .Cell("**サイン画像", 0, 0).Drawing.AddImage(ImgFilePath)
                End If
            End If

        End With
    End Function

    ''' <summary>
    ''' Formats a value to PI_syosuKeta decimals and passes the text to Com06.ToCurrency. Unless the
    ''' style is Zero, an all-zero fraction is dropped.
    ''' </summary>
    Private Function DecimalFormatString(
                    ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As MDL_DL42_001.enmInjiDecimalZero) As String
        DecimalFormatString = ""

        ' Example: 12.5 with 3 decimals gives 12.500.
        Dim numAft100Par As String = PI_dec.ToString("F" & CStr(PI_syosuKeta))

        ' With 0 decimals there is no fraction to test, so the F0 text goes straight to
        ' ToCurrency.
        If PI_syosuKeta = 0 Then
            'カンマ区切り、負号
            DecimalFormatString = Com06.ToCurrency(numAft100Par)
            Exit Function
        End If

        ' The last PI_syosuKeta characters are the fraction digits; for example, 12.500 gives 500.
        Dim decAftStr As String = numAft100Par.Substring(numAft100Par.Length - PI_syosuKeta, PI_syosuKeta)

        Select Case PI_zeroStyle
            Case MDL_DL42_001.enmInjiDecimalZero.Zero
                'すべてのケースで小数点以下桁をセット
                DecimalFormatString = Com06.ToCurrency(numAft100Par)
            Case Else
                ' Example with 3 decimals: 12.000 loses its last four characters and becomes 12,
                ' while 12.500 stays 12.500. A negative value such as -12.000 becomes -12.
                If CDec(decAftStr) = 0 Then
                    '小数点以下がすべて0の場合
                    DecimalFormatString = Com06.ToCurrency(Com06.ToCurrency(numAft100Par.Substring(0, numAft100Par.Length - (PI_syosuKeta + 1))))
                Else
                    '小数点以下が0でない場合
                    DecimalFormatString = Com06.ToCurrency(numAft100Par)
                End If
        End Select
    End Function


    ''' <summary>
    ''' Report errors are passed to Com02_JudgeVBReportError along with the report object.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Reads SortTokskCd; only the value "1" turns customer-code grouping on, and a missing or
    ''' other value turns it off.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim rtnCode As String = ""
        Dim iniRtn As String = ""
        ReadIni = -255
        Try

            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", iniRtn)
            If iniRtn = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If


            ReadIni = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Writes the current sort flag back as "1" or "0"; FormClosing calls this after saving the
    ''' window settings.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim rtnCode As String = ""
        WriteIni = -255
        Try

            If m_Joken.SortTokskCd Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If

            WriteIni = 0
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            rtnCode = ex.Message & vbCrLf & vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                sf.GetMethod.Name
        Finally
            If rtnCode <> "" Then
                MessageBox.Show(rtnCode, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub btnAllChoose_Click(sender As System.Object, e As System.EventArgs) Handles btnAllChoose.Click
        ' The selection starts at row 0 and spans the grid's row count. SubF11Syori uses only each
        ' range's Row and RowCount to pick records.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)
    End Sub

    Private Sub btnAllCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnAllCancel.Click
        ' After clearing, GetSelections is empty, so F11 reports that nothing is selected.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    Private Sub rdoHakkoAlready_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdoHakkoAlready.CheckedChanged
        'ラジオ処理
        If rdoHakkoAlready.Checked Then
            '発行済みにチェックが入った場合、更新日に初期値を入れる
            If txtChgYmdFr.Text.Trim = "" Then
                ' Only a blank From date is filled, with the date one month before today as
                ' invariant yyyyMMdd text; a date the user entered is kept.
                txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

        End If

    End Sub
    ''' <summary>
    ''' If To is filled and earlier than From, To takes From's text. FncErrCheck also calls this
    ''' handler directly.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtChgYmdFr.Validated
        Dim fromCtl As Ctl_GcColorDate = txtChgYmdFr
        Dim toCtl As Ctl_GcColorDate = txtChgYmdTo

        If toCtl.Text.Trim <> "" AndAlso toCtl.Text < Trim(fromCtl.Text) Then
            toCtl.Text = fromCtl.Text
        End If

    End Sub

    ''' <summary>
    ''' Trims the From order number and right-aligns it to width 9, so string comparisons follow
    ''' numeric order for up to nine digits. Example: 123 becomes six spaces followed by 123.
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As System.Object, e As System.EventArgs) Handles txtJyuNoFr.Validated
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)

        '各々後方詰め
        txtJyuNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtJyuNoFr.Text)

        ' A To value that sorts below From, including an empty To, is replaced by the padded From
        ' value.
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then
            txtJyuNoTo.Text = txtJyuNoFr.Text
        End If
    End Sub
    ''' <summary>
    ''' Applies the same trimming and width-9 padding to To, without adjusting the range.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As System.Object, e As System.EventArgs) Handles txtJyuNoTo.Validated
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)

        '各々後方詰め
        txtJyuNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtJyuNoTo.Text)
    End Sub

End Class
