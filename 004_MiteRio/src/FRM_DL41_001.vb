' Searches quotation slips, lists them in a FarPoint Spread grid and writes each selected
' quotation to its own .xlsx file, built from an Excel template with VBReport. The constructor
' restores window geometry, the preview choice and the sort setting from the ini file. Load either
' enters Init mode or, when started with a 見積即伝 parameter, runs the search and export unattended
' and closes. A search (button or F1) validates the input, loads slips into m_ds, fills the grid
' and switches to Hyoji mode, the only mode that enables F11. F11 copies the selected rows into
' m_dtPrintOn and loads their detail rows; PrintData then loops over the slips, calling
' PrintDenpyo and MakeNewPage, saving each file and updating its flag. m_Joken holds the
' conditions, m_frmSyori is a progress form opened and closed across several methods, and
' m_fileArr lists the files written.
Option Explicit On
Option Strict On

Imports AdvanceSoftware.VBReport
Imports MiteRio.QuotationQueries

''' <summary>
''' Quotation output screen built on the common FRM_COM01_001 form; of the overridden F-key hooks
''' only SubF11Syori does work, and the base function-key buttons are switched through SyoriBtnChg
''' according to MyMode.
''' </summary>
Public Class FRM_DL41_001
    Inherits FRM_COM01_001

#Region "定数定義 部品ID"

    '定数を定義する。
    '【検索データコンボボックス用】
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named Spread styles registered by SetSpdDefine; ShowData gives every cell C_STYLENAME_TEXT
    ''' and then gives the quotation number column C_STYLENAME_TEXT_RIGHT.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    '_2 明細1 + 明細2
    '_3 明細1 + 明細2 + 明細3
    Private Const C_XLS_SHEET_NM As String = "QUOTATION"
    ''' <summary>
    ''' Row count passed to Page.Repeat on every page that MakeNewPage opens.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 71
    ''' <summary>
    ''' Per-page detail limits: PrintDenpyo uses _3 when item code or name 2 is printed (three sheet
    ''' rows per detail) and _2 otherwise, and compares the running row offset against limit times
    ''' rows per detail, e.g. 11 * 3 = 33.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_2 As Integer = 16    '16行/ページ (71-2)\2
    Private Const C_DSN_MEISAI_CNT_3 As Integer = 11    '11行/ページ (71-2)\3

    ''' <summary>
    ''' Memo image read from gstrImgDirNm and placed only on page 1 of each quotation by
    ''' MakeNewPage; if the file is absent, no image is added.
    ''' </summary>
    Private Const C_FILE_NM_GAZO_MEMO As String = "QUOTATION_MEMO.bmp"

#End Region

#Region "列挙定数 部品ID"
    'フォーム状態（内部利用オリジナル処理モード)
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the condition panel and disables the function keys; Load sets it when
        ''' startup fails and at the start of an unattended run.
        ''' </summary>
        InitErr = 0     '初期異常時
        Init = 1            '初期状態
        ''' <summary>
        ''' Hyoji is the only mode in which F11 (export) is enabled.
        ''' </summary>
        Hyoji = 2           '検索終了明細表示中
    End Enum

    ''' <summary>
    ''' 明細用スプレッドの列定義
    ''' </summary>
    Private Enum enmCol
        ''' <summary>
        ''' Column indexes of spdBody, matching the cell assignments in ShowData; ListEnd is one
        ''' past the last data column, not a displayed column.
        ''' </summary>
        DenYmd = 0
        MitNo
        TokskNm1
        Kenmei
        TanNm
        InpmanRm
        ListEnd
    End Enum

#End Region

#Region "変数定義"
    'フォーム状態（内部利用オリジナル処理モード)
    Private m_mode As MyMode
    ''' <summary>
    ''' True only during an unattended run started from Load; it stops the hidden form from being
    ''' brought to the front when the progress form closes.
    ''' </summary>
    Private m_sokuden As Boolean = False
    ''' <summary>
    ''' Query results for the current search; ReadData disposes and recreates it on each search, and
    ''' SubF11Syori passes the same set to GetData_Meisai.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Paths of the files written by the latest export; cleared at the start of each F11 run and
    ''' opened one by one when preview is checked.
    ''' </summary>
    Private m_fileArr As List(Of String) = New List(Of String)

    ''' <summary>
    ''' Template file name built in the constructor from gstrPgID and gstrPgNm; SubF11Syori and
    ''' PrintDenpyo look it up in gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String  'アクティブフォーム毎専用定義

#End Region

#Region "フォームイベント（Public）"
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' The constructor reports errors through strErrMsg in Finally and sets DialogResult to
        ' Abort instead of throwing.
        Dim strErrMsg As String = ""
        'レジストリ関連
        Dim strWrkBuf As String = ""

        Try
            ''初期処理
            'フォームタイトル設定
            Me.Text = lblFrmTitle.Text

            ' The condition panel stays hidden until SubChangeMode(Init) shows it, so a failed
            ' startup never exposes it.
            Me.pnl1.Visible = False             '表示開始時点まで非表示
            Me.pnl1.Dock = DockStyle.Fill       'フォームサイズに変更時に追随させる

            'フォームの位置レジストリより取得 
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWrkBuf) = 0) And (strWrkBuf <> "") Then
                ' The stored state is compared with the integer text of FormWindowState; a stored
                ' Minimized value restores nothing, so the form opens at its default size and
                ' position.
                If strWrkBuf = CStr(CInt(FormWindowState.Maximized)) Then
                    'レジストリに前回の状態が最大化で記録されていた場合
                    Me.WindowState = FormWindowState.Maximized

                ElseIf strWrkBuf = CStr(CInt(FormWindowState.Minimized)) Then
                    '前回起動した時に異常終了した場合を考慮する
                Else
                    'レジストリに前回の状態が最小、最大でない場合
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWrkBuf) = 0) And (strWrkBuf <> "") Then Me.Width = CInt(strWrkBuf)     'レジストリより読込
                    ' Each saved dimension is applied only when its key is read successfully and
                    ' is not empty; one buffer is reused, so each read replaces the previous
                    ' value.
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWrkBuf) = 0) And (strWrkBuf <> "") Then Me.Height = CInt(strWrkBuf)
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWrkBuf) = 0) And (strWrkBuf <> "") Then Me.Top = CInt(strWrkBuf)
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWrkBuf) = 0) And (strWrkBuf <> "") Then Me.Left = CInt(strWrkBuf)      'レジストリより読込
                End If
            End If

            ' Preview stays on unless the key holds exactly 0, so a missing key or any other value
            ' checks it.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWrkBuf) = 0) And (strWrkBuf = "0") Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'アクティブフォーム毎専用定義(エクセルテンプレート)
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '出力条件のレジストリ情報取得
            m_Joken.Initialize()
            '前回出力条件
            ReadIni()

            '前面から隠す
            pnl1.SendToBack()

            pnlFoot.SendToBack()
            pnlTitle.SendToBack()                   'タイトル枠
            ' The grid stays hidden until a search fills it; btnSearch_Click and SubChangeMode
            ' show it again.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill       'フォームサイズ変更に追随

            ' If style registration fails, the rest of the setup is skipped; SetSpdDefine has
            ' already shown its message.
            If SetSpdDefine() <> 0 Then Exit Sub

            ' The default search is for unissued slips, with every range field empty.
            rdoHakkoYet.Checked = True
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtMitNoFr.Text = ""
            txtMitNoTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""

            '数字8、9桁目を事業所CDから得意先CDに移すための設定
            '国内表記を内部に記憶するため
            txtTokskCd.m_GaikokuCheckOn = 2
            txtTokskCd.m_GaikokuLockOn = 1

            '前回のパラメータを設定
            FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)
            ' Fills the office combo and selects the entry whose code equals m_Joken.JigyouCd
            ' restored by m_Joken.Initialize; ReadData later reads the code back from the selected
            ' item's Tag.
            FK04.FK04_GetComboSelectIndex(CObj(cboJigyou), m_Joken.JigyouCd, True, -1, 0)
        Catch ex As Exception
            ' The error text joins the exception message with the class and method of the current
            ' stack frame; every handler below builds it the same way.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks the failed construction for the caller; the form is not closed here.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    '''   フォームLoadイベントプロシージャ
    ''' </summary>
    Private Sub FRM_DL41_001_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles Me.Load
        ' Registers the active program, sets shortcuts and then either enters Init mode or
        ' performs the unattended run requested in the startup parameters; any message from either
        ' path puts the form in InitErr mode.
        Dim strErrMsg As String = ""

        Try
            ''初期処理
            'アクティブなPG情報 更新
            If FK01.FK01_UpdateActivePG(gstrPgID, Handle, strErrMsg) < 0 Then
                ' Registration failed; the strErrMsg filled by FK01_UpdateActivePG is shown in
                ' Finally and the mode becomes InitErr.
                Exit Sub
            End If

            ' ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '連続自動起動
            If gstrAddParam.Length > 3 Then
                ' An unattended run needs at least four startup parameters: index 2 must be the
                ' keyword 見積即伝 and index 3 the data number; a blank number is reported as an
                ' error.
                If gstrAddParam(2) = "見積即伝" Then
                    If gstrAddParam(3).Trim = "" Then
                        strErrMsg = "即伝発行する見積データNoが指定されていません"
                        Exit Sub
                    End If

                    '初期モード確定
                    SubChangeMode(MyMode.InitErr)

                    ' The form is hidden and the data number goes into m_Joken.MDataNo before the
                    ' search runs, so the search conditions carry it.
                    m_sokuden = True
                    Me.Visible = False
                    m_Joken.MDataNo = gstrAddParam(3)
                    ' With the all-slips option the search selects only its first result row, and
                    ' that selection is what SubF11Syori exports.
                    rdoHakkoAll.Checked = True
                    ' Preview is forced on so the exported files open, then the user's setting is
                    ' restored before Close so that FormClosing saves the user's choice rather
                    ' than the forced one.
                    Dim bwork As Boolean = chkPreview.Checked
                    chkPreview.Checked = True
                    btnSearch_Click(Nothing, Nothing)
                    SubF11Syori()
                    chkPreview.Checked = bwork

                    ' Closing here ends the run; SubChangeMode(Init) below is not reached in
                    ' unattended mode.
                    Me.Close()
                    Exit Sub
                End If
            End If
            '初期モード確定
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '初期モード確定
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' FormClosingイベントハンドラ
    ''' </summary>
    ''' <remarks> フォームがアプリケーション終了時に呼ばれる
    ''' </remarks>
    Private Sub FRM_DL41_001_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Saves window geometry, the preview choice and the sort setting so the constructor and
        ' ReadIni can restore them next time.
        FK01.FK01_WriteOpeLog("終了", "")

        'フォームの位置をレジストリに保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' When the form is maximized, the stored size and position are those of the maximized
        ' window; the constructor ignores them in that case and only restores the maximized state.
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If


        ' WriteIni persists m_Joken.SortTokskCd for ReadIni.
        WriteIni()

    End Sub

    ''' <summary>
    '''   キーダウンイベントプロシージャ
    ''' </summary>
    Private Sub FRM_DL41_001_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' F1 is ignored while a custom dropdown is open, so the key stays with the dropdown, and
        ' while the form is disabled during processing, so a second search cannot start.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub    'custom control のドロップダウン中は対象外
        If Me.Enabled = False Then Exit Sub            '画面ロック（処理中など）の場合は、下記処理を行わない

        Select Case e.KeyCode

            Case Keys.F1
                'F1キー

                e.Handled = True
                ' F1 takes the same path as the search button; Handled stops further processing of
                ' the key.
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

#End Region

#Region "Spread定義"

    ''' <summary>
    ''' Configures spdBody and registers the named styles; returns 0 on success and -255 after
    ''' showing a message on any failure.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""

        Const FUNCTION_ERROR As Integer = -255

        Dim intRtn As Integer

        Try

            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom   'シート見出し
            SpdComm.SetFocusIndicator(spdBody)
            SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True  '列サイズ変更　許可

            spdBody_Sheet1.Rows.Default.Resizable = False    '行サイズ変更　不許可

            ' 操作モードをアクティブセルの変更を許可にする
            spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect

            ' ExtendedSelect allows several row ranges, which SubF11Syori reads back through
            ' GetSelections; the date column stays frozen while scrolling.
            spdBody_Sheet1.FrozenColumnCount = 1

            spdBody_Sheet1.RowHeader.Visible = False

            ' Each AddNamedStyle call returns non-zero with strErrMsg filled on failure; Exit Try
            ' skips the success return, so Finally shows the message and -255 is returned.
            intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.General, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try

            intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try

            intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try

            intRtn = SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
            If intRtn <> 0 Then Exit Try

            ' Exit Function leaves before the trailing error return; Finally still runs, but
            ' strErrMsg is empty.
            SetSpdDefine = 0
            Exit Function

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FUNCTION_ERROR
    End Function


#End Region

#Region "画面ボタンイベント"

    ''' <summary>
    '''   「詳細設定」イベントプロシージャ
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        ' Opens the detail settings dialog modally; only OK triggers a new search, and the dialog
        ' is disposed in Finally whatever the result.
        Dim strErrMsg As String = ""
        Dim frmSyosai As FRM_DL41_002 = Nothing

        Try
            'インスタンス化
            frmSyosai = New FRM_DL41_002

            '詳細設定画面(FRM_DL41_002)表示
            If frmSyosai.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '再度検索
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

            'セル編集を終了
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frmSyosai IsNot Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F1検索処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Validates the input, loads slips through ReadData, fills the grid with ShowData and
        ' selects rows; the form is locked for the duration and unlocked in Finally on every path.
        Dim strErrMsg As String = ""
        Dim strHakkoKbn As String
        Dim blnCheck As Boolean

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Comparing True with each option's Checked finds the selected option; the log label
            ' falls back to unissued.
            blnCheck = True

            If blnCheck = rdoHakkoAlready.Checked Then
                strHakkoKbn = "発行済"
            ElseIf blnCheck = rdoHakkoAll.Checked Then
                strHakkoKbn = "全て"
            Else
                strHakkoKbn = "未発行"
            End If

            ' The conditions are logged before validation, so invalid searches are logged too.
            FK01.FK01_WriteOpeLog("検索", "発行区分: " & strHakkoKbn & ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            '検索結果一覧を非表示にする
            Panel2.Visible = False
            ' The previous result list is hidden first, so a failed or empty search leaves no
            ' stale list on screen.
            spdBody.Visible = False

            ''エラーチェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck shows its own message; strErrMsg stays empty, so no second box
                ' appears.
                Exit Sub
            End If

            '－＝新処理画面 start＝－
            If m_frmSyori Is Nothing Then
                ' Progress form with two stages, used by ReadData (stage 0) and ShowData (stage
                ' 1); it is created only if none is open.
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            '－＝新処理画面 end＝－

            'データ読込
            If ReadData() < 0 Then
                Exit Sub
            End If

            'データチェック
            If m_dtDenpyo.Rows.Count < 1 Then
                ' No rows: focus returns to the selected issue-state option, the message is shown
                ' in Finally, and the mode is left unchanged.
                Select Case True
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = rdoHakkoAll
                    Case Else
                        Me.ActiveControl = rdoHakkoYet
                End Select

                '戻り値なし
                strErrMsg = "集計結果は０件でした。"
                Exit Sub

            ElseIf m_dtDenpyo.Rows.Count > 0 Then
                ' The count is shown with a thousands separator, e.g. 1234 rows becomes 1,234 件.
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")


                '－＝新処理画面 start＝－

                If m_frmSyori IsNot Nothing Then
                    ' The bar is resized to the row count before ShowData counts up once per row.
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                '－＝新処理画面 end＝－

                '検索結果一覧に表示
                If ShowData() < 0 Then
                    Exit Sub
                End If

                spdBody.Visible = True

                ' Activating the quotation number cell aligned top and left scrolls the grid back
                ' to the origin; the date cell is then made active without scrolling away.
                spdBody.ActiveSheet.SetActiveCell(0, enmCol.MitNo)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, enmCol.DenYmd)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            ' The progress form is closed here on success; Finally repeats this for early exits
            ' and failures.
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    ' Bringing this form to the front is skipped in unattended mode because the
                    ' form is hidden.
                    FK01_FncToTopGamen(Me.Handle, strErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Unissued searches start with every row selected for export; other searches select
            ' only the first row.
            If rdoHakkoYet.Checked = True Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, enmCol.DenYmd, 1, enmCol.ListEnd - 1)
            End If

            'セル編集を終了
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '初期モード確定
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally
            ' Progress-form cleanup has its own Try so that a failure while closing cannot skip
            ' the unlock below.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'ロックは最後に解除
            'コントロールが使用禁止状態（Enable=False）にされている時、コントロールにフォーカスは設定されない
            'コントロールのEnabledプロパティとフォーカス - Windows Forms .NET Framework 4.x | Microsoft Docs
            'https://docs.microsoft.com/ja-jp/previous-versions/dotnet/netframework-4.0/ms229836(v=vs.100)?redirectedfrom=MSDN#control-enabled-property-and-focus
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    '''   エラーチェック処理
    ''' </summary>
    ''' <returns>
    ''' </returns>
    Private Function FncErrCheck() As Integer
        ' Normalizes the range fields through their Validated handlers, refreshes the customer
        ' name, then checks both ranges; returns 0 when valid and -255 after a message otherwise.
        Dim strErrMsg As String = ""

        Const FUNCTION_ERROR As Integer = -255

        Try
            ' Calling the handlers directly applies the same adjustments as leaving the fields:
            ' the update-date To is raised to From, and the quotation-number To is right-aligned
            ' to width 9.
            txtDenYmdFr_Validated(Nothing, Nothing)
            txtMitNoTo_Validated(Nothing, Nothing)

            '名称設定
            txtTokskCd.CdCheck()

            '---------------------------------------------------------------------------------
            '更新日の範囲指定チェック
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                ' Dates are compared as strings; for equal-length digit strings such as yyyyMMdd
                ' this matches date order.
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Exit Try skips Return 0 and reaches the error return with strErrMsg empty,
                    ' so only the specific message is shown.
                    Exit Try
                End If
            End If
            '---------------------------------------------------------------------------------
            '見積Noの範囲指定チェック
            If Trim(txtMitNoFr.Text) <> "" And Trim(txtMitNoTo.Text) <> "" Then
                ' Numbers are compared as integers on the padded text; non-numeric input makes
                ' CInt throw, and the Catch reports it.
                If CInt(txtMitNoFr.Text) > CInt(txtMitNoTo.Text) Then
                    Me.ActiveControl = txtMitNoTo
                    MessageBox.Show("見積Noの範囲指定が不正です", "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '正常に処理が終了した場合は、０を返し終了
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FUNCTION_ERROR
    End Function

    ''' <summary>
    '''   検索データ読込処理
    ''' </summary>
    ''' <returns>
    ''' </returns>
    Private Function ReadData() As Integer
        ' Copies the on-screen conditions into m_Joken and fetches the slips into a fresh m_ds
        ' through GetData_Denpyo; btnSearch then reads the rows from m_dtDenpyo. Returns 0, or
        ' -255 on failure or cancel.
        Dim strErrMsg As String = ""

        Const FUNCTION_ERROR As Integer = -255

        Try
            '出力条件設定
            Select Case True
                Case rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.All
                Case rdoHakkoYet.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.Yet
                Case rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.Already
            End Select

            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim

            ' Quotation numbers keep the width-9 padding from the Validated handlers, unlike the
            ' trimmed dates and customer code.
            m_Joken.MitNoFr = txtMitNoFr.Text
            m_Joken.MitNoTo = txtMitNoTo.Text
            m_Joken.TokskCd = txtTokskCd.Text.Trim

            ' The office code comes from the selected item's Tag; with no item selected this line
            ' throws and the Catch reports it.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim()

            'メイン検索
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If
            ' The previous DataSet is disposed before a new one replaces it.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' GetData_Denpyo fills strErrMsg on failure; GoTo leaves through Finally, which shows
            ' the message, and then returns -255.
            If GetData_Denpyo(m_ds, strErrMsg) < 0 Then
                GoTo Function_Error
            End If

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)

                ' DoEvents lets the progress form process a cancel click before CancelClicked is
                ' read.
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    strErrMsg = "処理を中止しました。"
                    GoTo Function_Error
                End If
            End If

            '正常に処理が終了した場合は、０を返し終了
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Function_Error:
        Return FUNCTION_ERROR
    End Function

    ''' <summary>
    '''   スプレット用データ設定処理
    ''' </summary>
    ''' <returns>
    ''' </returns>
    Private Function ShowData() As Integer
        ' Sizes the grid to m_dtDenpyo, styles it and copies six columns per row; the style ranges
        ' use intRows - 1, and btnSearch calls this only when there is at least one row.
        Dim strErrMsg As String = ""

        Const FUNCTION_ERROR As Integer = -255
        Try

            'スプレッドへのデータ設定
            Dim curSheet As FarPoint.Win.Spread.SheetView = Me.spdBody_Sheet1

            'データセット
            Dim intRows As Integer = m_dtDenpyo.Rows.Count

            'スプレッドに行追加
            curSheet.RowCount = intRows

            ' All cells first get the left-aligned text style, then the quotation number column is
            ' given the right-aligned style.
            curSheet.Cells(0, 0, intRows - 1, curSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            curSheet.Cells(0, enmCol.MitNo, intRows - 1, enmCol.MitNo).StyleName = C_STYLENAME_TEXT_RIGHT

            For intRow As Integer = 0 To m_dtDenpyo.Rows.Count - 1
                With m_dtDenpyo.Rows(intRow)
                    ' DEN_YMD is passed through Com06_DayFmt for display; the other columns are
                    ' copied as text.
                    curSheet.Cells(intRow, enmCol.DenYmd).Text = Com06.Com06_DayFmt(.Item("DEN_YMD").ToString)    '見積日
                    curSheet.Cells(intRow, enmCol.MitNo).Text = .Item("MIT_NO").ToString                               '見積No
                    curSheet.Cells(intRow, enmCol.TokskNm1).Text = .Item("TOKSK_NM1").ToString                         '名前１
                    curSheet.Cells(intRow, enmCol.Kenmei).Text = .Item("KENMEI").ToString                              '件名
                    curSheet.Cells(intRow, enmCol.TanNm).Text = .Item("TAN_RM").ToString                               '営業担当者
                    curSheet.Cells(intRow, enmCol.InpmanRm).Text = .Item("INPMAN_RM").ToString                         '入力担当者
                End With

                '－＝新処理画面 start＝－

                If m_frmSyori IsNot Nothing Then
                    ' Counts up the second progress stage for each row and checks for cancel; a
                    ' cancel leaves the grid partly filled and returns -255.
                    m_frmSyori.CountUp(1)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strErrMsg = "処理を中止しました。"
                        GoTo Function_Error
                    End If
                End If

                '－＝新処理画面 end＝－
            Next

            'ステータス変更
            SubChangeMode(MyMode.Hyoji)

            '正常に処理が終了した場合は、０を返し終了
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Function_Error:
        Return FUNCTION_ERROR
    End Function

    ''' <summary>
    '''   モードチェンジ処理
    ''' </summary>
    ''' <param name="PI_Mode">
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Applies a MyMode by setting panel visibility, function-key states and focus, then stores
        ' the mode in m_mode. F5 to F10 are out of use in every mode, and F11 is enabled only in
        ' Hyoji.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    ' After a startup failure the condition panel stays hidden, so no search can
                    ' be entered.
                    pnl1.Visible = False

                    '■ボタン管理
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True

                    '■ボタン管理
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    '--20120131
                    Panel2.Visible = False

                    ' Init puts focus on the unissued option, the default search type.
                    Me.ActiveControl = rdoHakkoYet
                Case MyMode.Hyoji
                    '■ボタン管理
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    ' F11 becomes usable only once a result list is shown, so the key-driven
                    ' export needs a displayed list.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
                    '--20120131
                    Panel2.Visible = True

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf & "PI_Mode = " & PI_Mode _
                                        & "  SubChangeModeプロシージャ"
            End Select

            '状態遷移結果を設定
            m_mode = PI_Mode

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "F_KEY ボタン関連処理"

    ''' <summary>
    '''   F5ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    '''   F6ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    '''   F8ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    '''   F9ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    '''   F10ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    '''   F11ボタン押下時処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        'ローカル定数を定義する。
        Dim strForlderPath As String = ""
        ' Collects the selected grid rows into m_dtPrintOn, loads their detail rows and writes one
        ' .xlsx per quotation through PrintData, then opens the files or reports completion.
        Dim strErrMsg As String = ""

        Try
            Dim Selections() As FarPoint.Win.Spread.Model.CellRange
            Selections = spdBody_Sheet1.GetSelections

            ' Nothing is selected: the message is shown from Finally, and the form was never
            ' locked.
            If Selections.Length = 0 Then
                '行が１行も選択されていない場合
                strErrMsg = "出力対象データが選択されていません" _
                                & ChrW(12288) _
                                & "一覧から出力したいデータを選択してください"
                Exit Try
            End If

            ' The form is locked from here; Finally unlocks it on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            'レジストリより、前回出力先保存フォルダーの位置を取得 "C:\Temp"
            strForlderPath = ""
            ' The output folder is the one saved under ZenkaiDir; an empty value means
            ' gstrMyTmpDirNm, and a saved folder that no longer exists stops the export.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiDir", strForlderPath)

            If strForlderPath = "" Then
                strForlderPath = gstrMyTmpDirNm
            Else
                If System.IO.Directory.Exists(strForlderPath) = False Then
                    strErrMsg = "指定されたフォルダがありません" _
                                    & ControlChars.CrLf _
                                    & "(" & strForlderPath & ")"
                    ' GoTo jumps to the label at the end of the Try, so Finally unlocks the form
                    ' and shows the message.
                    GoTo Control_Exit_Sub
                End If
            End If

            ' Only files from this run are listed, so preview opens just those.
            m_fileArr.Clear()

            ''帳票定義テンプレートファイルの存在確認
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" _
                            & ControlChars.CrLf _
                            & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Control_Exit_Sub
            End If

            ' Clone copies the table structure without rows; ImportRow then adds copies of the
            ' selected rows.
            m_dtPrintOn = m_dtDenpyo.Clone()

            ' Each selected range contributes rows Row to Row + RowCount - 1, e.g. a range
            ' starting at row 3 with 2 rows imports rows 3 and 4; these index m_dtDenpyo directly
            ' because ShowData filled the grid in table order.
            For ii As Integer = 0 To Selections.Length - 1
                For jj As Integer = 0 To Selections(ii).RowCount - 1
                    Dim rowIndex As Integer = Selections(ii).Row + jj
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(rowIndex))
                Next
            Next

            'データベースを検索し、データセットを作成
            If GetData_Meisai(m_ds, strErrMsg) < 0 Then
                ' On failure, the strErrMsg from GetData_Meisai is shown by Finally.
                Exit Sub
            End If

            ' Logs the first exported quotation number and the number of slips.
            FK01.FK01_WriteOpeLog("エクセル", "1行目の見積No: " & CStr(m_dtPrintOn.Rows(0).Item("MIT_NO")).Trim() & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            'EXCEL出力処理
            If PrintData(strForlderPath, strErrMsg) < 0 Then
                ' PrintData returns its message through strErrMsg, which Finally shows; files
                ' written before the failure stay in the folder.
                Exit Sub
            End If

            ' With preview on, each written file is opened; otherwise a completion message
            ' appears.
            If chkPreview.Checked Then
                For ii As Integer = 0 To m_fileArr.Count - 1
                    COM08_OpenFile(m_fileArr(ii))
                Next
            Else
                '帳票出力処理を終了しました
                MessageBox.Show("出力しました", "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

' Target of the GoTo jumps above; control falls through to the end of the Try.
Control_Exit_Sub:
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' Closes a progress form left open by an early return from PrintData, in its own Try
            ' so that the unlock still runs.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            'セル編集を終了
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 出力処理（1ページに1見積書）
    ''' </summary>
    ''' <param name="PI_Dir"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintData(
                                                ByVal PI_Dir As String,
                                                ByRef PO_ErrMsg As String) As Integer

        '------------------------------
        'データの集計・作表
        '------------------------------
        Const FUNCTION_ERROR As Integer = -255


        ' Writes one workbook per row of m_dtPrintOn: for each slip, PrintDenpyo fills XlsxReport1
        ' from the template, the document is saved to a unique path, and Update_DenGaiFl marks the
        ' quotation. The preview helper is reused for every slip and disposed in Finally. Returns
        ' 0, or -255 with PO_ErrMsg set or the message already shown.
        Dim FPreview As New FRM_COM01_Preview(C_XLS_SHEET_NM, "", "")   'シート名で連続する帳票の境界を見分けます。

        Try

            PO_ErrMsg = ""

            ' One-stage progress form sized to the number of slips; after an early return or
            ' exception it is left open and closed by the Finally in SubF11Syori.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            Dim filePath As String
            Dim denpyoRows As DataRow()
            ' Output order is by customer code first when SortTokskCd is set (restored by
            ' ReadIni), then newest date and highest data number first.
            If m_Joken.SortTokskCd Then
                denpyoRows = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, MDATA_NO DESC ")     '伝票毎にループ
            Else
                denpyoRows = m_dtPrintOn.Select("", "DEN_YMD DESC, MDATA_NO DESC ")     '伝票毎にループ
            End If
            Dim version As Integer
            For ii As Integer = 0 To denpyoRows.Length - 1
                ' MIT_NO names the file and drives the flag update; MDATA_NO selects the detail
                ' rows in PrintDenpyo.
                Dim mitNo As Integer = CInt(denpyoRows(ii).Item("MIT_NO"))
                Dim mdataNo As Integer = CInt(denpyoRows(ii).Item("MDATA_NO"))                       '１．常に「印刷」ボタンからの出力である。
                Dim tokskNm1 As String

                tokskNm1 = CStr(denpyoRows(ii).Item("TOKSK_NM1")).Trim()

                ' PrintDenpyo shows its own error message, so PO_ErrMsg stays empty here.
                If PrintDenpyo(CInt(mdataNo)) < 0 Then
                    Return FUNCTION_ERROR
                End If

                'ファイル名に不適切な文字を除外する。
                tokskNm1 = tokskNm1.Replace("\", "")
                ' Characters not allowed in Windows file names are removed, e.g. a customer name
                ' A/B*C becomes ABC.
                tokskNm1 = tokskNm1.Replace("/", "")
                tokskNm1 = tokskNm1.Replace(":", "")
                tokskNm1 = tokskNm1.Replace("*", "")
                tokskNm1 = tokskNm1.Replace("?", "")
                tokskNm1 = tokskNm1.Replace("""", "")
                tokskNm1 = tokskNm1.Replace("<", "")
                tokskNm1 = tokskNm1.Replace(">", "")
                tokskNm1 = tokskNm1.Replace("|", "")

                filePath = ""
                ' The file name follows the pattern QUOTATION(<name>_見積No<number>).xlsx inside the
                ' chosen folder.
                Com05_PathBuild(PI_Dir, "QUOTATION(" & tokskNm1 & "_見積No" & mitNo & ").xlsx", filePath)

                '指定したフォルダに同名ファイルがある場合、ファイル名を変更後保存する。
                version = 0
                ' Existing files are not overwritten: the first clash appends _1 before .xlsx and
                ' later clashes replace _n with _n+1, e.g. X.xlsx, X_1.xlsx, X_2.xlsx, until a
                ' free name is found.
                Do While System.IO.File.Exists(filePath)
                    version += 1
                    If version = 1 Then
                        filePath = filePath.Replace(".xlsx", "_" & version & ".xlsx")
                    Else
                        filePath = filePath.Replace("_" & version - 1 & ".xlsx", "_" & version & ".xlsx")
                    End If
                Loop

                'プレビュー起動
                FPreview.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                ' The document built in XlsxReport1 is written straight to filePath without
                ' showing the viewer or its progress dialog.
                FPreview.ViewerControl1.ShowProgressDialog = False
                FPreview.ViewerControl1.SaveFileName = filePath
                FPreview.ExcelOutDirect()

                '外貨データのエクセル出力フラグ更新
                If Update_DenGaiFl(mitNo, PO_ErrMsg) < 0 Then
                    ' The flag is updated per quotation after its file is saved; a failure stops
                    ' the loop with the earlier files already written and flagged.
                    Return FUNCTION_ERROR
                End If

                ' Recorded so that SubF11Syori can open it when preview is on.
                m_fileArr.Add(filePath)

                '－＝新処理画面 start＝－

                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.CountUp(0)

                    System.Windows.Forms.Application.DoEvents()
                    ' Cancel is checked after each file, so a cancel keeps the files written so
                    ' far.
                    If m_frmSyori.CancelClicked = True Then
                        PO_ErrMsg = "処理を中止しました。"
                        Return FUNCTION_ERROR
                    End If
                End If

                '－＝新処理画面 end＝－
            Next

            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            Return 0

        Catch ex As Exception
            ' PO_ErrMsg carries the exception text back to SubF11Syori, which shows it.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            Try
                ' Dispose runs on every exit, including the early returns inside the loop, and any
                ' exception from it is ignored.
                FPreview.Dispose()
                FPreview = Nothing
            Catch ex As Exception

            End Try
        End Try

        Return FUNCTION_ERROR
    End Function

    ''' <summary>
    ''' Builds one quotation in XlsxReport1 from the template: the detail rows of the given
    ''' MDATA_NO, in LINE_NO order, are laid out across pages, with page headers from MakeNewPage
    ''' and a total that leaves out CA1 to CA4 rows. Returns 0, or -255 after showing a message.
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_MitNo As Integer) As Integer
        Dim strErrMsg As String = ""

        Const FUNCTION_ERROR As Integer = -255

        Dim meisaiRows As DataRow()

        Try
            '見積書作表（XLSXの練習で作る）

            With XlsxReport1


                'ここから作表
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Opens the report on the template sheet; every later Cell call writes into the
                ' current page.
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)
                .Report.File()
                '----------------------------------------------------------------------------

                '件数
                Dim meisaiCnt As Integer
                ' meisaiCnt is the sheet-row offset of the current detail within its page and
                ' starts at 0; meisaiMax and meisaiKeta decide when a page break occurs.
                Dim meisaiMax As Integer
                Dim page As Integer
                Dim sumExclude As Decimal

                Dim syoKen As Integer   '承認印欄

                '####################################################################
                '見積書 ヘッダー
                '####################################################################
                meisaiRows = m_dtMeisai.Select("MDATA_NO =" & PI_MitNo, "LINE_NO ASC")

                ' Three sheet rows per detail when item code or name 2 is printed, otherwise two.
                Dim meisaiKeta As Integer

                If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                    meisaiKeta = 3
                    meisaiMax = C_DSN_MEISAI_CNT_3
                Else
                    meisaiKeta = 2
                    meisaiMax = C_DSN_MEISAI_CNT_2
                End If

                page = 1

                ' The page 1 header is taken from the first detail row; if no detail row has this
                ' MDATA_NO, the index throws and the Catch reports it.
                MakeNewPage(1, meisaiRows(0))

                Dim strMeisaiKINKeta As String
                ' The total's format comes from KIN_KETA of the first row: 0 gives #,##0, and 2
                ' gives #,##0.00.
                If CInt(meisaiRows(0).Item("KIN_KETA")) = 0 Then        '海外タイプ2/2018誤記
                    strMeisaiKINKeta = "#,##0"
                Else
                    strMeisaiKINKeta = "#,##0." & New String("0"c, CInt(meisaiRows(0).Item("KIN_KETA")))     '金額
                End If


                '「#,##0.00」とformatを指定すると、「1」と表示されていたものが「1.00」と自動的に表示される
                '　　つまり、表示される小数点以下の桁数は、format指定に従って調整される。
                '　　「0.000」というformatの指定は、「.」以下、常に３桁表示ということ。

                '＝＝＝＝合計金額(CA1,CA2,CA3,CA4,を除く、金額の合計)
                sumExclude = 0D     '初期化
                ' iRank numbers only priced lines; CA1 to CA4 and 490 rows get no number.
                Dim iRank As Integer = 1
                Dim drow As DataRow = Nothing
                ' The total sums GAI_KIN over every row except CA1 to CA4, so 490 rows are
                ' included; e.g. amounts 100 and 50 plus a CA1 row give 150.
                For ikenCnt As Integer = 0 To meisaiRows.Length - 1
                    drow = meisaiRows(ikenCnt)
                    Select Case CStr(drow.Item("DENKU_CD")).Trim
                        Case "CA1", "CA2", "CA3", "CA4"                 'コメント行は含めない
                            'None
                        Case Else
                            sumExclude += CDec(drow.Item("GAI_KIN"))
                    End Select
                Next

                '-----------------------------------------------------------------------------------------------
                '見積明細の転記処理
                '-----------------------------------------------------------------------------------------------
                For ikenCnt As Integer = 0 To meisaiRows.Length - 1

                    drow = meisaiRows(ikenCnt)
                    ' For rows after the first, a new page starts when the offset has already
                    ' reached meisaiMax * meisaiKeta or when the previous row was CA2 or CA4. With
                    ' two-line details the threshold is 32, so offsets 0, 2, …, 32 fit on one page
                    ' before the next detail opens a new one.
                    If ikenCnt <> 0 Then
                        '接続には行数計算上不必要な行(CA1,2,3,4,490:摘要)はモレなく含めること
                        If meisaiCnt >= meisaiMax * meisaiKeta _
                            OrElse CStr(meisaiRows(ikenCnt - 1).Item("DENKU_CD")) = "CA2" _
                            OrElse CStr(meisaiRows(ikenCnt - 1).Item("DENKU_CD")) = "CA4" Then
                            page += 1
                            ' A new page takes its header from the current detail row and restarts
                            ' the offset at 0.
                            MakeNewPage(page, drow)
                            meisaiCnt = 0
                        Else
                            meisaiCnt += meisaiKeta
                        End If
                    End If

                    '商品コード＋品名２
                    If m_Joken.InjiHinCd OrElse m_Joken.InjiHinNm2 Then
                        '商品コード検索
                        '（OUTHIN_CD)常に海外品目コード
                        Dim itemCodeOutput As String = ""
                        ' The item code uses OUTHIN_CD and falls back to HIN_CD when it is blank;
                        ' padding to 20 characters makes the name 2 part start in a fixed column.
                        If m_Joken.InjiHinCd Then
                            If CStr(drow.Item("OUTHIN_CD")).Trim = "" Then
                                itemCodeOutput = CStr(drow.Item("HIN_CD"))
                            Else
                                itemCodeOutput = CStr(drow.Item("OUTHIN_CD"))
                            End If
                            itemCodeOutput = itemCodeOutput.PadRight(20)
                        End If

                        ' Name 2 uses OUTHIN_NM2 and falls back to KIKAKU, joined with one space;
                        ' when only name 2 is printed, the text starts with that space.
                        If m_Joken.InjiHinNm2 Then
                            If CStr(drow.Item("OUTHIN_NM2")).Trim = "" Then
                                itemCodeOutput += " " & CStr(drow.Item("KIKAKU"))
                            Else
                                itemCodeOutput += " " & CStr(drow.Item("OUTHIN_NM2"))
                            End If
                        End If
                        .Cell("**商品コード＋品名２", 0, meisaiCnt).Value = itemCodeOutput
                    End If

                    '品名１
                    If CStr(drow.Item("OUTHIN_NM1")).Trim = "" Then
                        ' Name 1 uses OUTHIN_NM1 and falls back to HIN_NM1 when it is blank.
                        .Cell("**品名１", 0, meisaiCnt).Value = CStr(drow.Item("HIN_NM1"))
                    Else
                        .Cell("**品名１", 0, meisaiCnt).Value = CStr(drow.Item("OUTHIN_NM1"))
                    End If

                    '数量
                    '単価
                    '金額
                    If CStr(drow.Item("DENKU_CD")) <> "490" Then
                        ' 490 rows print no quantity, price or amount; for other rows, each zero
                        ' value leaves its cell blank.
                        If CDec(drow.Item("SUR")) <> 0 Then
                            ' Quantity uses the global display decimals gKetaSUR_SYOSU_DISP, and
                            ' the unit name appears only with a non-zero quantity.
                            .Cell("**数量", 0, meisaiCnt).Value = DecimalFormatString(CDec(drow.Item("SUR")), gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                            .Cell("**単位", 0, meisaiCnt).Value = CStr(drow.Item("TANI_NM"))
                        End If

                        If CDec(drow.Item("JUR")) <> 0 Then
                            .Cell("**重量", 0, meisaiCnt).Value = DecimalFormatString(CDec(drow.Item("JUR")), gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                        End If

                        If CDec(drow.Item("GAI_TANKA")) <> 0 Then
                            ' Price unit label from TANKA_FL: C gives / case, K gives / kg, and
                            ' any other value gives / pcs.
                            Select Case CStr(drow.Item("TANKA_FL"))
                                Case "C"
                                    .Cell("**単価区分名", 0, meisaiCnt).Value = "/ case"
                                Case "K"
                                    .Cell("**単価区分名", 0, meisaiCnt).Value = "/ kg"
                                Case Else
                                    .Cell("**単価区分名", 0, meisaiCnt).Value = "/ pcs"
                            End Select
                            ' Unit-price decimals come from the row's TANKA_KETA and amount
                            ' decimals from KIN_KETA, both with the TankaInjiDecZero zero style.
                            .Cell("**単価", 0, meisaiCnt).Value = DecimalFormatString(CDec(drow.Item("GAI_TANKA")), CInt(drow.Item("TANKA_KETA")), m_Joken.TankaInjiDecZero)
                        End If

                        If CDec(drow.Item("GAI_KIN")) <> 0 Then
                            .Cell("**金額", 0, meisaiCnt).Value = DecimalFormatString(CDec(drow.Item("GAI_KIN")), CInt(drow.Item("KIN_KETA")), m_Joken.TankaInjiDecZero)
                        End If
                    End If

                    'アルファベットを除いた連番の出力
                    Select Case CStr(drow.Item("DENKU_CD")).Trim
                        Case "CA1", "CA2", "CA3", "CA4", "490"
                            'None
                        Case Else
                            ' Running number on priced lines only, e.g. rows 490, item, CA1, item
                            ' are numbered -, 1, -, 2.
                            .Cell("**連番", 0, meisaiCnt).Value = iRank
                            iRank += 1
                    End Select

                    syoKen += 1     '承認印欄
                Next

                ' The total is written on the last page, using the format chosen from KIN_KETA.
                .Cell("**合計金額", 0, 0).Attr.Format = strMeisaiKINKeta
                .Cell("**合計金額", 0, 0).Value = sumExclude


                ' Closes the last page and then the report, so PrintData can fetch the finished
                ' document.
                .Page.End()

                '=========== End =====================================================

                .Report.End()

            End With
            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' The page and the report are ended again on every exit; each call is wrapped so that
            ' any exception from it is ignored.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FUNCTION_ERROR
    End Function


    ''' <summary>
    ''' 改ページ処理を実行します。
    ''' </summary>
    ''' <returns>処理の成否</returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean

        ' Opens page PI_PageNo of the current report and writes the header from PI_dr: customer
        ' name and address lines, contact, quotation number and date, terms, shipping lines and
        ' images.
        Dim FUNCTION_RETURN As Boolean = False
        Dim phone As String

        With XlsxReport1

            ' Page 1 starts the sheet and later pages use Page.Next, so the first call for each
            ' report must pass 1.
            If PI_PageNo = 1 Then
                .Page.Start(C_XLS_SHEET_NM, "1")        '帳票名(シートの種類)
            Else
                .Page.Next(True)
            End If

            'add 0426 テーブル不使用の為追加。
            .Page.Repeat(1, C_DSN_PAGEROW)      ' テーブル行（クリア条件の指定は無し　データが無くてもクリアする）

            ' Page label, e.g. Page : 2.
            .Cell("**Page", 0, 0).Value = "Page : " & CStr(PI_PageNo)
            .Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1"))
            .Cell("**得意先名２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM2"))
            .Cell("**得意先住所１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR1"))      'zipNo
            .Cell("**得意先住所２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR2"))      'adr1
            .Cell("**得意先住所３", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR3"))      'adr2
            .Cell("**得意先住所４", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR4"))      'adr3(country)

            '電話Fax
            phone = ""
            ' TEL and FAX are added only when not blank; with both the text reads TEL: x  FAX: y,
            ' and with fax alone it starts with two spaces.
            If CStr(PI_dr.Item("TOKSK_TEL")).Trim <> "" Then
                phone = "TEL: " & CStr(PI_dr.Item("TOKSK_TEL"))
            End If
            If CStr(PI_dr.Item("TOKSK_FAX")).Trim <> "" Then
                phone += "  FAX: " & CStr(PI_dr.Item("TOKSK_FAX"))
            End If
            .Cell("**得意先TEL_FAX", 0, 0).Value = phone


            phone = ""
            ' The contact line gets the Attn: prefix only when a contact name exists; otherwise
            ' the cell is set to empty text.
            If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
                phone = "Attn: " & CStr(PI_dr.Item("GOTANTOU"))
            End If
            .Cell("**得意先ご担当者名", 0, 0).Value = phone
            .Cell("**見積No", 0, 0).Value = CStr(PI_dr.Item("MIT_NO"))
            ' The quotation date is formatted by Com06_AlphaDayFmt.
            .Cell("**見積日", 0, 0).Value = Com06_AlphaDayFmt(CStr(PI_dr.Item("DEN_YMD")), Nothing)  '2011/05/27修正

            .Cell("**納入期限", 0, 0).Value = CStr(PI_dr.Item("NOUNYUKIGEN_NM")).Trim
            .Cell("**納入場所", 0, 0).Value = CStr(PI_dr.Item("NOUNYUBASYO_NM")).Trim
            .Cell("**取引方法", 0, 0).Value = CStr(PI_dr.Item("TORIHIKI_NM")).Trim
            .Cell("**有効期限", 0, 0).Value = CStr(PI_dr.Item("YUKOKIGEN_NM")).Trim

            Dim strWorks() As String
            ' SHIP_VIA is split on CR LF into cells Ship_Via_1 to Ship_Via_5; lines after the
            ' fifth are dropped.
            strWorks = Split(CStr(PI_dr.Item("SHIP_VIA")), vbCrLf)
            For ii As Integer = 0 To strWorks.Length - 1
                .Cell("**Ship_Via_" & (ii + 1), 0, 0).Value = strWorks(ii)
                If ii = 4 Then Exit For
            Next

            .Cell("**船名等タイトル", 0, 0).Value = CStr(PI_dr.Item("VESSEL_NAME_TITLE"))

            ' VESSEL_NAME is split the same way into 船名等_1 to 船名等_5, and extra lines are dropped.
            strWorks = Split(CStr(PI_dr.Item("VESSEL_NAME")), vbCrLf)
            For ii As Integer = 0 To strWorks.Length - 1
                .Cell("**船名等_" & (ii + 1), 0, 0).Value = strWorks(ii)
                If ii = 4 Then Exit For
            Next

            .Cell("**摘要１", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM1"))
            .Cell("**摘要２", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM2"))
            .Cell("**通貨コード", 0, 0).Value = CStr(PI_dr.Item("TUKA_CD"))

            'マーク等の画像
            If m_Joken.UseSignGazo AndAlso CStr(PI_dr.Item("GAZO_FILE_NM")).Trim <> "" Then
                ' The sign image is added only when the option is on, the row names a file and
                ' that file exists in gstrImgDirNm; a missing file adds no image.
                Dim strGazoFullFileNm As String = ""
                Com05_PathBuild(gstrImgDirNm, CStr(PI_dr.Item("GAZO_FILE_NM")).Trim, strGazoFullFileNm)

                If Com05_CheckFileExist(strGazoFullFileNm, False) = 0 Then    'コモン関数はエラーのとき0以外が返される。
                    .Cell("**サイン画像", 0, 0).Drawing.AddImage(strGazoFullFileNm)
                End If
            End If

            '見積書のメモ画像を1ページのみ表示させる
            'この段階で画像を追加する。
            If PI_PageNo = 1 Then
                ' The memo image goes on page 1 only, placed at a row offset of -9 from its marker
                ' cell with size 200 by 30.
                Dim strGazoFullFileNm As String = ""
                Com05_PathBuild(gstrImgDirNm, C_FILE_NM_GAZO_MEMO, strGazoFullFileNm)

                If Com05_CheckFileExist(strGazoFullFileNm, False) = 0 Then    'コモン関数はエラーのとき0以外が返される。
                    .Cell("**QUOTATION_MEMO画像", 0, -9).Drawing.AddImage(strGazoFullFileNm, 200, 30)
                End If
                'レポートの左上隅にB2セルの左上隅を合わせ、幅200t,高さ30tで表示
            End If

        End With

        Return FUNCTION_RETURN

    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="PI_dec"></param>
    ''' <param name="PI_syosuKeta">小数点以下の桁数</param>
    ''' <param name="PI_zeroStyle">常に小数点以下PI_syosuKeta桁で表示するか、小数点以下の値が０の時省略表示にするか</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DecimalFormatString(ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As enmInjiDecimalZero) As String
        ' Formats PI_dec with PI_syosuKeta decimals using the fixed-point F format and passes the
        ' result through ToCurrency; unless the style is Zero, an all-zero fraction is removed
        ' together with its decimal separator. E.g. 12.5 with 2 gives 12.50, and 12 with 2 gives
        ' 12.00 in Zero style and 12 otherwise.
        Dim str As String = ""
        Dim strWrk As String
        ' F rounds to the requested number of places, e.g. F2 of 3.456 is 3.46.
        strWrk = PI_dec.ToString("F" & CStr(PI_syosuKeta))
        If PI_syosuKeta = 0 Then
            str = ToCurrency(strWrk)
        Else
            ' The last PI_syosuKeta characters are the fraction digits, e.g. 00 from 12.00.
            Dim strDecimal As String = strWrk.Substring(strWrk.Length - PI_syosuKeta, PI_syosuKeta)

            Select Case PI_zeroStyle
                Case enmInjiDecimalZero.Zero    '常に小数点以下PI_syosuKeta桁で表示する
                    str = ToCurrency(strWrk)
                Case Else                       '小数点以下が０（ゼロ）の場合、、、、表示省略
                    If CDec(strDecimal) = 0 Then
                        ' Drops the fraction and the separator (PI_syosuKeta + 1 characters), so
                        ' 12.00 becomes 12.
                        str = ToCurrency(ToCurrency(strWrk.Substring(0, strWrk.Length - (PI_syosuKeta + 1))))
                    Else
                        str = ToCurrency(strWrk)
                    End If
            End Select
        End If

        Return str
    End Function


    ''' <summary>
    ''' Errors raised by XlsxReport1 are passed, with the event arguments, to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error

        'エラー内容をログに保存
        Com02_JudgeVBReportError(XlsxReport1, e)

    End Sub

    ''' <summary>
    ''' Restores SortTokskCd from the ini file; only the text 1 turns it on, so a missing key means
    ''' no customer-code sort. Called from the constructor after m_Joken.Initialize.
    ''' </summary>
    Private Function ReadIni() As Integer

        'ローカル定数定義
        Const FUNCTION_NORMAL_END As Integer = 0
        Const FUNCTION_ERROR As Integer = -255

        Dim strErrMsg As String = ""
        Dim strWork As String = ""

        Try
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", strWork)
            If strWork = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If


            Return FUNCTION_NORMAL_END
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FUNCTION_ERROR
    End Function

    ''' <summary>
    ''' Writes SortTokskCd as 1 or 0, the values ReadIni expects; called from FormClosing.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""


        'ローカル定数定義
        Const FUNCTION_ERROR As Integer = -255

        Try
            If m_Joken.SortTokskCd Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If

            Return 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return FUNCTION_ERROR
    End Function

#End Region

    ''' <summary>
    ''' Selects every grid row across the first ListEnd - 1 columns; SubF11Syori uses only the row
    ''' span of each selection.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)     'ListEndは見出し項目数として利用
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' After the selection is cleared, the next F11 run reports that nothing is selected.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    ''' <summary>
    ''' Switching to issued slips fills an empty update-date From with the date one month before
    ''' today as yyyyMMdd; invariant format info keeps the digits independent of the user's calendar
    ''' settings.
    ''' </summary>
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        If rdoHakkoAlready.Checked = True Then
            If txtChgYmdFr.Text.Trim = "" Then
                txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Validated of the update-date From field and is also called from FncErrCheck: a
    ''' non-blank To that is earlier than From, compared as text, is set to From.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated
        Dim fr As Ctl_GcColorDate = txtChgYmdFr
        Dim t As Ctl_GcColorDate = txtChgYmdTo
        If t.Text.Trim <> "" Then
            If t.Text < fr.Text.Trim Then
                t.Text = fr.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right-aligns From to width 9 so that text comparison follows numeric order: 123 becomes six
    ''' spaces plus 123, which sorts before five spaces plus 1000, while bare 123 would sort after
    ''' 1000. A To that sorts lower, including an empty To, is set to From, so entering one number
    ''' gives an exact range.
    ''' </summary>
    Private Sub txtMitNoFr_Validated(sender As Object, e As EventArgs) Handles txtMitNoFr.Validated
        txtMitNoFr.Text = Trim(txtMitNoFr.Text)
        txtMitNoFr.Text = String.Format("{0, " & 9 & "}", txtMitNoFr.Text)
        If txtMitNoTo.Text < txtMitNoFr.Text Then
            txtMitNoTo.Text = txtMitNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Applies the same width-9 padding to To; blank input becomes nine spaces, which FncErrCheck
    ''' treats as empty after Trim.
    ''' </summary>
    Private Sub txtMitNoTo_Validated(sender As Object, e As EventArgs) Handles txtMitNoTo.Validated
        txtMitNoTo.Text = Trim(txtMitNoTo.Text)
        txtMitNoTo.Text = String.Format("{0, " & 9 & "}", txtMitNoTo.Text)
    End Sub
End Class
