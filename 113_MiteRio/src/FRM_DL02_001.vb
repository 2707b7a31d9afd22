' Searches order slips, lists them in a FarPoint grid and prints the selected ones through a
' VBReport Excel template, as a shipping instruction sheet and a per-warehouse shipping
' instruction sheet. A search copies the screen conditions into m_Joken, rebuilds m_ds through
' OrderSlipQueries.GetData_Denpyo and shows m_dtDenpyo in spdBody. F10 copies the selected grid
' rows into m_dtPrintOn, calls GetData_Meisai and reads m_dtMeisai. It then builds, previews or
' prints, and flags each checked report with OrderSlipQueries.Update_DENHA_FL. Window layout,
' preview and print switches come from the program INI file at construction and are written back
' on closing. With the 受注即伝 start parameter the form stays hidden, searches one order data number,
' runs F10 and closes itself.
Imports FarPoint.Win.Spread
Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

''' <summary>
''' Overrides the SubFnSyori procedures of FRM_COM01_001; only SubF10Syori does work, and
''' SubChangeMode enables only the F10 button through SyoriBtnChg.
''' </summary>
Public Class FRM_DL02_001
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>
    ''' テキスト関係スタイル
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                'テキスト
    ''' <summary>
    ''' ShowData applies C_STYLENAME_TEXT and C_STYLENAME_TEXT_RIGHT to grid cells; SetSpdDefine
    ''' registers the center and currency styles alongside them.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     'テキスト(右寄せ)
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    ''' <summary>
    ''' Each sheet-name constant is also the VBReport document name used through m_nowDocNm, and
    ''' C_XLS_SHEET_NM_SYUKKA is the caption of every message box in the form.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SYUKKA As String = "出荷指示書"
    Private Const C_XLS_SHEET_NM_SYUKKA_SOUKO As String = "倉庫別出荷指示書"
    ''' <summary>
    ''' Passed to Page.Repeat as the height, in rows, of one printed page of the template.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 66             'ページの行数
    ''' <summary>
    ''' Detail lines per printed page; each line takes three template rows, so 11 lines fill row
    ''' offsets 0 to 30 below the first detail cell.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 11
#End Region

#Region "列挙体定義"
    ''' <summary>
    ''' Screen states applied by SubChangeMode and stored in m_mode: InitErr hides the condition
    ''' panel, Init shows the conditions only, Hyoji shows the result list with F10 enabled.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0         '初期化エラー
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>
    ''' Column indexes of spdBody_Sheet1 in display order; NoukiYmd is column 0 and stays in view
    ''' because SetSpdDefine freezes one column.
    ''' </summary>
    Private Enum enmCol
        NoukiYmd = 0
        JyuNo
        DenYmd
        TokskNm1
        NounyuNm1
        TanNm
        InpmanRm
        ListEnd
    End Enum

#End Region

#Region "メンバー変数定義"

    '画面の状態
    Private m_mode As MyMode
    ''' <summary>
    ''' True only while Load runs the hidden 受注即伝 path; it stops search and printing from calling
    ''' FK01_FncToTopGamen.
    ''' </summary>
    Private m_sokuden As Boolean = False

    'ワーク
    Private m_zenkaiDir As String               '前回選択したExcel出力ディレクトリ

    ''' <summary>
    ''' Result set of the last search; ReadData disposes and replaces it, and SubF10Syori passes the
    ''' same instance to GetData_Meisai.
    ''' </summary>
    Private m_ds As System.Data.DataSet         '帳票用

    ''' <summary>
    ''' Name of the report being built, set before PrintData or PrintData_Souko; it names the
    ''' VBReport document at Report.Start and must match the name later given to GetDocument and the
    ''' preview form.
    ''' </summary>
    Private m_nowDocNm As String                'プレビュー用
    ''' <summary>
    ''' Template file name built in the constructor from FK01.gstrPgID and FK01.gstrPgNm; id X and
    ''' name Y give FkHb_ListFmtX_Y.xlsx, looked up under FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Restores layout and switches from the INI file, prepares the grid and clears the search
    ''' conditions; an exception is reported once in Finally and records Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim StrMsg As String = ""
        Dim strWork As String = ""

        Try

            '画面初期値表示 -------------------------------
            Me.Text = lblFrmTitle.Text

            '初期状態
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            'INIファイル読み込み
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And Not strWork = "" Then

                If strWork = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWork = CStr(FormWindowState.Minimized) Then
                Else
                    '通常表示の際
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And Not strWork = "" Then
                        Me.Width = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And Not strWork = "" Then
                        Me.Height = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And Not strWork = "" Then
                        Me.Top = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And Not strWork = "" Then
                        Me.Left = CType(strWork, Integer)
                    End If
                End If
            End If

            '印刷プレビューするかのチェック
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWork) = 0 And strWork = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"
            'チェックの設定
            m_chkInsatuOn(0) = chkInsatuSyukka
            m_chkInsatuOn(1) = chkInsatuSoukoSyukka

            ' ReadIni sets the print check boxes through m_chkInsatuOn, filled just above with
            ' index 0 for the shipping sheet and 1 for the per-warehouse sheet. It also stores
            ' SokudenPreviewOn in m_Joken, so the array and m_Joken.Initialize must come first.
            m_Joken.Initialize()
            'INI読込
            Call ReadIni()

            '前面に表示
            Me.pnl1.SendToBack()
            ' Each SendToBack moves a panel behind the others, so pnlTitle ends rearmost and pnl1
            ' ends in front of the other two. WinForms lays out docked controls from the back
            ' forward, so the Fill-docked pnl1 gets the space the other two leave.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'スプレッド非表示
            spdBody.Visible = False
            ' SetSpdDefine below reports its own errors and leaves StrMsg empty, so a failure
            ' there skips the rest of the setup without a second message and without Abort.
            spdBody.Dock = DockStyle.Fill

            '初期設定
            If SetSpdDefine() <> 0 Then Exit Try
            ' Unissued is the default issue status, which also makes btnSearch select every result
            ' row.
            rdoHakkoYet.Checked = True
            txtJyuNoFr.Text = ""
            txtJyuNoTo.Text = ""
            txtTokskCd.Text = ""
            lblTokskNm.Text = ""
            txtTokskCd.m_GaikokuCheckOn = 1
            txtTokskCd.m_GaikokuLockOn = 2
            txtNoukiYmdFr.Text = ""
            txtNoukiYmdTo.Text = ""
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""

            'コンボボックスの設定
            Call FK04.FK04_SetCombo_Jigyou(True, StrMsg, cboJigyou)
            ' Selects the combo item matching m_Joken.BusinessCode; ReadData later reads the code
            ' back from the selected item's Tag.
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.BusinessCode, True, -1, 0)

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message carries the
            ' exception text plus this class and method name; every handler in the form builds its
            ' message this way.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If StrMsg <> "" Then
                MessageBox.Show(StrMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Only records Abort as the form's DialogResult; the constructor still returns
                ' normally.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub


#End Region

#Region "フォームコントロールイベント"
    ''' <summary>
    ''' Registers the program as active and sets shortcut keys. It then either enters Init mode or,
    ''' for the 受注即伝 parameter, runs search and F10 without showing the form.
    ''' </summary>
    Private Sub FRM_DL02_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim StrMsg As String = ""

        Try
            'アクティブ中PGとする
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, StrMsg) < 0 Then Exit Try

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '即伝なら
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "受注即伝" Then
                ' The hidden path needs at least four parameters: index 2 equal to 受注即伝 and index
                ' 3 the order data number. A blank number stops with a message, and Finally
                ' switches to InitErr.
                If FK01.gstrAddParam(3).Trim = "" Then
                    StrMsg = "即伝発行する受注データNoが指定されていません"
                    Exit Try
                End If

                '初期設定中モード
                Call SubChangeMode(MyMode.InitErr)
                m_sokuden = True
                ' InitErr keeps every function button disabled while the hidden run proceeds.
                ' rdoHakkoAll makes the search find the order whatever its issue status.
                Me.Visible = False

                m_Joken.JDataNo = FK01.gstrAddParam(3)
                Me.rdoHakkoAll.Checked = True
                '印刷プレビュー　なし
                Dim bln As Boolean = Me.chkPreview.Checked
                ' chkPreview is set from the INI value SokudenPreviewOn only for this run and
                ' restored after F10, so FormClosing saves the user's own preview choice.
                If m_Joken.SokudenPreviewOn Then
                    Me.chkPreview.Checked = True
                Else
                    Me.chkPreview.Checked = False
                End If

                '検索実行
                Call btnSearch_Click(Nothing, Nothing)

                'F10処理実行
                Call Me.SubF10Syori()
                '印刷プレビュー　戻し
                Me.chkPreview.Checked = bln
                ' Close raises FormClosing, which writes the log and INI values; search and F10
                ' have already shown any error of their own.
                Me.Close()
            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If StrMsg <> "" Then
                MessageBox.Show(StrMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs the end and saves window state, size, position, preview and the print switches that the
    ''' constructor and ReadIni read back.
    ''' </summary>
    Private Sub FRM_DL02_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '操作ログ書込み
        FK01.FK01_WriteOpeLog("終了", "")

        '終了時サイズ・位置等を保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CType(Me.WindowState, Integer)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        If Me.chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        WriteIni()
    End Sub
    Private Sub FRM_DL02_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 is ignored while a custom drop-down is open, so the key stays with that control, and
        ' while the form is disabled during a search or print.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse (Me.Enabled = False) Then
            Exit Sub
        End If
        'コントロール別

        With e
            Select Case .KeyCode
                Case Keys.F1
                    'F1：検索
                    .Handled = True
                    btnSearch_Click(Nothing, Nothing)
            End Select
        End With
    End Sub
#End Region

#Region "ローカル関数群"

    ''' <summary>
    ''' スプレッドデータシートのレイアウトの定義
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' The result stays -255 unless every step succeeds; an AddNamedStyle call returning
        ' nonzero exits with its message in strMsg, shown in Finally.
        Dim intRtn As Integer = -255
        Try
            spdBody.TabStripPlacement = TabStripPlacement.Top 'シートタブ

            '全スプレッドに対するフォーカスセルの罫線設定
            SpdComm.SetFocusIndicator(spdBody)

            '全スプレッドに対する特定キー入力（Wang入力）
            SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True '列幅変更許可
            spdBody_Sheet1.Rows.Default.Resizable = False 'サイズ変更禁止
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect '拡張選択

            ' Freezes column 0 (NoukiYmd) so it stays in view when the grid scrolls sideways; row
            ' headers are hidden.
            spdBody_Sheet1.FrozenColumnCount = 1
            spdBody_Sheet1.RowHeader.Visible = False


            If _
                SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True,
                                           CellHorizontalAlignment.Left,
                                           CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True,
                                           CellHorizontalAlignment.Right,
                                           CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True,
                                           CellHorizontalAlignment.Center,
                                           CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' Registers a currency style with no decimals over ±99999999999999; ShowData does not
            ' apply it.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If


            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Opens ShippingDetailForm modally and repeats the search only when it closes with OK; the
    ''' dialog is disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim SyosaiFrm As ShippingDetailForm = Nothing

        Try

            SyosaiFrm = New ShippingDetailForm
            If SyosaiFrm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If
            '再検索
            btnSearch_Click(Nothing, Nothing)


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If SyosaiFrm IsNot Nothing Then
                SyosaiFrm.Dispose()
                SyosaiFrm = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Logs the conditions, validates them, loads data through ReadData and fills the grid through
    ''' ShowData, with m_frmSyori showing two stages. The form is disabled meanwhile and re-enabled
    ''' in Finally on every path.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim strHakko As String

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Panel2.Visible = False

            ' The issue-status text only feeds the operation log; ReadData maps the same radio
            ' buttons to m_Joken.HakkoKbn. Logging comes before FncErrCheck, so rejected searches
            ' are logged too.
            Select Case True
                Case Me.rdoHakkoAlready.Checked
                    strHakko = "発行済"
                Case Me.rdoHakkoAll.Checked
                    strHakko = "全て"
                Case Else
                    strHakko = "未発行"
            End Select
            '操作ログ書込み
            FK01.FK01_WriteOpeLog("検索", "発行区分: " & strHakko & ", " & _
                                  "更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text)


            'エラーチェック
            If FncErrCheck() < 0 Then Exit Try

            'スプレッド初期化
            Me.spdBody.Visible = False

            ' An existing progress form is reused. SetBarValue gets 1 for the fetch stage,
            ' matching the single CountUp(0) in ReadData, and later the row count for the per-row
            ' CountUp(1) in ShowData.
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            If ReadData() < 0 Then Exit Try

            'データ存在チェック
            If m_dtDenpyo.Rows.Count() < 1 Then
                ' With no rows, focus returns to the checked issue-status button and the grid
                ' stays hidden; Finally shows this message and closes the progress form.
                strMsg = "集計結果は０件でした。"

                Select Case True
                    Case Me.rdoHakkoAlready.Checked
                        Me.ActiveControl = Me.rdoHakkoAlready
                    Case Me.rdoHakkoAll.Checked
                        Me.ActiveControl = Me.rdoHakkoAll
                    Case Else
                        Me.ActiveControl = Me.rdoHakkoYet
                End Select
                Exit Try
            End If

            If m_dtDenpyo.Rows.Count() <> 0 Then
                Me.lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")

                'ステータスバー表示
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count(), 0, 0)
                End If

                If ShowData() < 0 Then Exit Try

                '親スプレッド
                Me.spdBody.Visible = True
                ' Scrolling to the top-left first and then moving to NoukiYmd with Nearest leaves
                ' the view at row 0, column 0, with the active cell in the frozen column.
                Me.spdBody.ActiveSheet.SetActiveCell(0, enmCol.JyuNo)
                Me.spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdBody.ActiveSheet.SetActiveCell(0, enmCol.NoukiYmd)
                Me.spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            '件数をコントロール
            If m_frmSyori IsNot Nothing Then
                ' During the hidden 受注即伝 run the main screen is not brought to the front.
                If m_sokuden = False Then
                    FK01.FK01_FncToTopGamen(Me.Handle, strMsg)
                End If

                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Unissued results are all selected, so F10 prints every listed slip; otherwise only
            ' the first row is selected. AddSelection takes a start cell plus row and column
            ' counts, so enmCol.InpmanRm (6) acts as a width of six columns; SubF10Syori uses only
            ' the rows.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                Me.spdBody.ActiveSheet.AddSelection(0, enmCol.NoukiYmd, 1, enmCol.InpmanRm)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '============
            '画面を表示
            Call SubChangeMode(MyMode.Hyoji)
            '============

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Closing the progress form has its own Try, so a failure there cannot hide strMsg or
            ' leave the form disabled.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索画面での入力エラーチェック
    ''' </summary>
    ''' <returns>0=エラー無し</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        ' Returns 0 when all ranges are in order. The first reversed pair gets its own message,
        ' focus on its To box and -255. A range with either end blank is not checked.
        Dim intRtn As Integer = -255

        Try
            '受注No範囲指定の逆転をチェック
            If Trim(Me.txtJyuNoFr.Text) <> "" And Trim(Me.txtJyuNoTo.Text) <> "" Then
                ' Order numbers are compared as integers, so 9 to 10 passes; non-numeric text
                ' raises an exception that the Catch reports.
                If CType(Me.txtJyuNoFr.Text, Integer) > CType(Me.txtJyuNoTo.Text, Integer) Then
                    Me.ActiveControl = Me.txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '納期範囲指定の逆転をチェック
            If Trim(Me.txtNoukiYmdFr.Text) <> "" And Trim(Me.txtNoukiYmdTo.Text) <> "" Then
                ' Dates are compared as strings, which matches date order only when both hold
                ' equal-width digits, such as the yyyyMMdd text rdoHakkoAlready writes.
                If Me.txtNoukiYmdFr.Text > Me.txtNoukiYmdTo.Text Then
                    Me.ActiveControl = Me.txtNoukiYmdTo
                    MessageBox.Show("納期の範囲指定が不正です", C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '更新日付範囲指定の逆転をチェック
            If Trim(Me.txtChgYmdFr.Text) <> "" And Trim(Me.txtChgYmdTo.Text) <> "" Then
                If Me.txtChgYmdFr.Text > Me.txtChgYmdTo.Text Then
                    Me.ActiveControl = Me.txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If


            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' データ読込み
    ''' </summary>
    ''' <returns>0=終了、0以外=エラー、又は中止</returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer
        Dim strMsg As String = ""
        ' Copies the screen conditions into m_Joken, replaces m_ds and runs
        ' OrderSlipQueries.GetData_Denpyo; btnSearch then reads the result from m_dtDenpyo.
        ' Returns -255 on failure or cancel, with the message already shown here.
        Dim intRtn As Integer = -255

        Try
            '発行区分
            Select Case True
                Case Me.rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = OrderSlipQueries.IssueStatus.All
                Case Me.rdoHakkoYet.Checked
                    m_Joken.HakkoKbn = OrderSlipQueries.IssueStatus.Unissued
                Case Me.rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = OrderSlipQueries.IssueStatus.Already
            End Select

            '受注No
            m_Joken.OrderNoFrom = Me.txtJyuNoFr.Text.Trim
            m_Joken.OrderNoTo = Me.txtJyuNoTo.Text.Trim

            '得意先コード
            m_Joken.TokskCd = Me.txtTokskCd.Text.Trim

            '納期
            m_Joken.DeliveryDateFrom = Me.txtNoukiYmdFr.Text.Trim
            m_Joken.DeliveryDateTo = Me.txtNoukiYmdTo.Text.Trim

            '更新日付
            m_Joken.ChangeDateFrom = Me.txtChgYmdFr.Text.Trim
            ' The business code is taken from the Tag of the selected combo item rather than its
            ' text.
            m_Joken.ChangeDateTo = Me.txtChgYmdTo.Text.Trim

            '事業所コード
            m_Joken.BusinessCode = CType(cboJigyou.SelectedItem.Tag, String).Trim

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Each search starts from a new DataSet; the previous one is disposed first.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New System.Data.DataSet

            If OrderSlipQueries.GetData_Denpyo(m_ds, strMsg) < 0 Then Exit Try

            ' Application.DoEvents lets the progress form handle a Cancel click before
            ' CancelClicked is read; a cancel becomes an error result with a message.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' データの表示
    ''' </summary>
    ''' <returns>0=終了</returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        ' Writes one grid row per m_dtDenpyo row, formats both date columns with Com06_DayFmt and
        ' switches to Hyoji. A cancel keeps the rows written so far and returns -255.
        Dim intRtn As Integer = -255
        Dim i As Integer

        Try
            With Me.spdBody_Sheet1
                .RowCount = CInt(m_dtDenpyo.Rows.Count)
                ' Every cell gets the left-aligned text style first, then the order number column
                ' is overridden with the right-aligned one.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT


                For i = 0 To CInt(m_dtDenpyo.Rows.Count - 1)

                    Dim dr As DataRow = m_dtDenpyo.Rows(i)
                    '納期
                    .Cells(i, enmCol.NoukiYmd).Text = Com06.Com06_DayFmt(dr.Item("NOUKI_YMD").ToString)
                    '受注No
                    .Cells(i, enmCol.JyuNo).Text = dr.Item("JYU_NO").ToString

                    '伝票日付
                    .Cells(i, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr.Item("DEN_YMD").ToString)

                    '得意先名１
                    .Cells(i, enmCol.TokskNm1).Text = dr.Item("TOKSK_NM1").ToString

                    '納入先名１
                    .Cells(i, enmCol.NounyuNm1).Text = dr.Item("NOUNYU_NM1").ToString

                    '営業担当者名
                    .Cells(i, enmCol.TanNm).Text = dr.Item("TAN_RM").ToString

                    '入力担当者
                    .Cells(i, enmCol.InpmanRm).Text = dr.Item("INPMAN_RM").ToString

                    ' CountUp(1) advances the second stage, データ表示中, once per row.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With
            Call SubChangeMode(MyMode.Hyoji)
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 画面モードの遷移
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Every mode disables F5 to F11 except Hyoji, which enables F10 only. InitErr hides the
        ' condition panel; Init shows it with the result panel hidden and focus on rdoHakkoYet.
        ' Hyoji shows the result panel and grid and focuses the grid; m_mode records the mode.
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期化エラー
                    'パネル非表示
                    pnl1.Visible = False

                    'ボタンコントロール
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True

                    'ボタンコントロール
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '一覧パネル非表示
                    Me.Panel2.Visible = False

                    '発行区分に初期フォーカス
                    Me.ActiveControl = rdoHakkoYet

                Case MyMode.Hyoji
                    'ボタン変更
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.Panel2.Visible = True

                    'スプレッド表示
                    spdBody.Visible = True

                    Me.ActiveControl = spdBody


                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(CInt(PI_Mode)) & "  SubChangeModeプロシージャ"

            End Select
            m_mode = PI_Mode
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "ボタンクリック"
    ''' <summary>
    ''' The empty F5, F6, F8, F9 and F11 overrides give those keys no action; SubChangeMode keeps
    ''' their buttons disabled in every mode.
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
        ' Checks the selection, print switches, template and printer, copies the selected rows
        ' into m_dtPrintOn and fetches details. It then builds, shows or prints and flags each
        ' checked report in turn. Finally restores FK01.gstrDefaultPrinterNm as the default
        ' printer on every path.
        Dim strMsg As String = ""
        ' Holds one printer name; both reports use index 0.
        Dim strPrinterNm() As String = {""}
        Dim strRepNm() As String = {C_XLS_SHEET_NM_SYUKKA, C_XLS_SHEET_NM_SYUKKA_SOUKO}
        Dim idx As Integer

        Try

            'スプレッド選択チェック
            Dim rng() As CellRange = spdBody_Sheet1.GetSelections
            ' An empty selection, as after btnAllCancel, stops here before the form is locked.
            If 0 = rng.Length Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            '印刷するプリントONの選択チェック
            If m_chkInsatuOn(0).Checked = False AndAlso _
                m_chkInsatuOn(1).Checked = False Then
                strMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            '画面ロック
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '===========================
            'テンプレートの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & _
                         "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If
            '============================

            '============================
            'プリンタの指定	(3)
            '============================
            'プリンタ選択確認
            '   プリントチェックONの時だけ実行する

            If CheckZenkaiPritner(strPrinterNm, strMsg) < 0 Then Exit Try
            '使用出来るプリンタが無かった時
            If strPrinterNm(0) = "" Then
                ' CheckZenkaiPritner returns -255, after its own message, only when preview is off
                ' and no printer exists. With preview on it can return 0 with an empty name, which
                ' ends here with this message.
                strMsg = "印刷設定が１つも指定されていません。詳細設定画面で出力する帳票の印刷設定をチェックONにしてください"
                Exit Try
            End If

            '出力データ抽出
            m_dtPrintOn = m_dtDenpyo.Clone
            ' m_dtPrintOn takes the structure of m_dtDenpyo, then every row covered by each
            ' selection range; a row covered by two ranges is imported once per range. Grid row r
            ' maps to m_dtDenpyo row r because ShowData fills the grid in table order.
            For idx = 0 To rng.Length - 1
                For i As Integer = 0 To rng(idx).RowCount - 1
                    Dim r As Integer = rng(idx).Row + i
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(r))
                Next
            Next

            '明細データ取得
            If OrderSlipQueries.GetData_Meisai(m_ds, strMsg) < 0 Then Exit Try

            '操作ログ書込み
            FK01.FK01_WriteOpeLog("発行", "1行目の受注No: " & CStr(m_dtMeisai.Rows(0).Item("JYU_NO")).Trim() & ", " & _
                                  "指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))

            'まず出荷指示書を帳票出力する--------------------------------------

            For idx = 0 To 0
                ' The loop runs once, for index 0, the shipping sheet; strPrinterNm(0) has already
                ' been checked to be non-blank.
                If Not strPrinterNm(idx) = "" Then

                    ' The default printer is switched before rendering so preview and direct print
                    ' use it; Finally puts the original back.
                    m_nowDocNm = strRepNm(idx)

                    'デフォルトプリンタの設定(処理停止)
                    FK01.FK01_SetDefaultPrinter(strPrinterNm(idx))

                    ' This check box decides whether the shipping sheet is printed; the earlier
                    ' test only ensured at least one of the two is on.
                    If chkInsatuSyukka.Checked = True Then
                        '以下を出力処理

                        If PrintData(strMsg) < 0 Then Exit Try

                        ' The preview form gets the document PrintData built under m_nowDocNm,
                        ' plus a path in FK01.gstrMyTmpDirNm named after it; with preview off the
                        ' document goes straight to the printer.
                        Dim frm As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm(idx))
                        '-----
                        frm.SetDocument(Me.XlsxReport1.GetDocument(m_nowDocNm))
                        '----------------------------------
                        If chkPreview.Checked Then
                            frm.ShowDialog(Me)
                        Else
                            frm.PrintDirect()
                        End If
                        frm.Dispose()
                        frm = Nothing


                        '保存処理
                        If OrderSlipQueries.Update_DENHA_FL(strMsg) < 0 Then
                            Exit Try
                        End If
                    End If
                End If
            Next idx


            ' The per-warehouse sheet uses the same printer and rows. Its Update_DENHA_FL return
            ' value is discarded, but Finally still shows any message it leaves in strMsg.
            If chkInsatuSoukoSyukka.Checked = True Then
                '次に倉庫別出荷指示書を印刷準備をする-------------------------------
                '倉庫別出荷指示書
                m_nowDocNm = strRepNm(1)

                'デフォルトプリンタの設定(処理停止)
                FK01.FK01_SetDefaultPrinter(strPrinterNm(0))

                If PrintData_Souko(strMsg) < 0 Then Exit Try

                Dim frm2 As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm(0))
                '-----
                frm2.SetDocument(Me.XlsxReport1.GetDocument(m_nowDocNm))
                '----------------------------------
                If chkPreview.Checked Then
                    frm2.ShowDialog(Me)
                Else
                    frm2.PrintDirect()
                End If
                frm2.Dispose()
                frm2 = Nothing


                '保存処理
                Call OrderSlipQueries.Update_DENHA_FL(strMsg)
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            'デフォルトプリンタに再設定
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                ' PrintData and PrintData_Souko leave m_frmSyori open when they stop on an error
                ' or cancel, so it is closed here.
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try


            '画面ロック解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>前回使用したプリンタから印刷プリンタを取得する
    ''' </summary>
    ''' <param name="PO_PrinterNm">出力プリンタ</param>
    ''' <param name="PO_ErrMsg">エラー発生時のエラーメッセージ</param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        ' Fills PO_PrinterNm(0) from the last-used printer read under INI key
        ' m_iniKeyPrinterNm(0). Com02_CheckWanPrinter returns a usable name or an empty string,
        ' and an empty result falls back to the name it put in PrinterNm. Only when that is also
        ' empty with preview off does it show a message and return -255, leaving PO_ErrMsg
        ' untouched.
        Dim intRtn As Integer = -255

        Try
            For i As Integer = 0 To 0

                PO_PrinterNm(i) = ""

                Dim PrinterNm As String = ""
                Dim zenkaiPrinterNm As String = ""
                Dim chkOn As Boolean = False

                'プリンタ選択確認
                '前回使用したプリンタがあれば取得しておく
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(i), zenkaiPrinterNm)


                '前回使ったプリンタ名がある時は、ネットワークの使用前提でネット対応したプリンタ名に変換
                '・存在しない時
                '  ・全てのプリンタ一覧
                '  ・プレビューしない時は印刷OFFにする
                Dim usePrinterNm As String = ""
                usePrinterNm = Com02.Com02_CheckWanPrinter(zenkaiPrinterNm, PrinterNm, chkOn)

                If usePrinterNm = "" Then

                    usePrinterNm = PrinterNm

                    '印刷プリンタが無い時はエラーで終了
                    If Me.chkPreview.Checked = False And usePrinterNm = "" Then
                        '使用出来るプリンタが無かった時

                        MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                        "プリンタを設定してください", C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK)
                        Exit Try
                    End If

                End If

                PO_PrinterNm(i) = usePrinterNm


            Next
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn
    End Function


    ''' <summary>印刷処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=終了 0以外：エラー･中止</returns>
    ''' <remarks></remarks>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        ' Opens the template and starts a VBReport document named m_nowDocNm. Each order in
        ' m_dtPrintOn goes to PrintDenpyo, latest delivery date first and then highest order
        ' number. Returns 0 only after Report.End; an error or cancel returns -255 with any
        ' message in PO_ErrMsg.
        Dim intRtn As Integer = -255
        Dim i As Integer
        Dim drs() As DataRow
        Try
            PO_ErrMsg = ""
            ' A new progress form is created here and counts one step per order.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            With Me.XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                '帳票出力処理スタート
                .Report.Start(ReportMode.Immediate, m_nowDocNm)
                .Report.File()

                drs = m_dtPrintOn.Select("", "NOUKI_YMD DESC, JYU_NO DESC ")
                For i = 0 To drs.Length - 1
                    ' PrintDenpyo shows its own error message, so a failure exits with PO_ErrMsg
                    ' still empty and the caller adds nothing.
                    If PrintDenpyo(CInt(drs(i).Item("JDATA_NO"))) < 0 Then
                        Exit Try
                    End If

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next

                .Report.End()
            End With
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Page.End and Report.End each sit in their own Try that ignores exceptions, so a
            ' document left open by an error is closed. After a normal finish they repeat calls
            ' already made, and anything they raise is ignored.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function

    ''' <summary>印刷処理
    ''' </summary>
    ''' <param name="PI_MitNo">対象の受注データNo</param>
    ''' <returns>0=終了、0以外：エラー･中止</returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo(ByVal PI_MitNo As Integer) As Integer
        ' Writes one order's detail rows to pages of the shipping sheet, 11 lines per page at
        ' three template rows each. Page 1 is started from the first detail row's header data.
        ' Returns -255 on any exception, after showing the message.
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        Dim intPageNo As Integer = 0
        Dim intMeisaiCnt As Integer = 0
        Dim drs() As DataRow
        Dim intMaxRow As Integer
        Dim intTopRow As Integer

        Try
            With Me.XlsxReport1

                ' Details are matched by JDATA_NO and kept in LINE_NO order; an order with no
                ' detail rows makes drs(0) raise, and the Catch reports it.
                drs = m_dtMeisai.Select("JDATA_NO =" & PI_MitNo, "LINE_NO ASC")
                intMaxRow = C_DSN_MEISAI_CNT
                intMeisaiCnt = 1
                intPageNo = 1
                MakeNewPage(intPageNo, drs(0))

                For i As Integer = 0 To drs.Length - 1
                    Dim dr As DataRow = drs(i)
                    ' Rows whose LINE_NO reaches FK01.gunyTAX_LAST_LINE_NO are skipped without
                    ' advancing the line count or row offset.
                    If CInt(dr.Item("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO OrElse CInt(dr.Item("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                        Continue For
                    End If

                    If i <> 0 Then
                        If intMeisaiCnt = intMaxRow * intPageNo + 1 Then
                            '明細が規定行数埋まったのなら
                            intPageNo = intPageNo + 1
                            MakeNewPage(intPageNo, dr)
                            ' The first line of each page goes at row offset 0; Cell(name, 0,
                            ' intTopRow) below moves each named template cell down by that many
                            ' rows.
                            intTopRow = 0
                        Else
                            '行数をインクリメント
                            intTopRow = intTopRow + 3
                        End If
                    End If
                    '（品名２タイトル）
                    .Cell("**品名２タイトル").Value = FK01.gstrKIKAKU_TITLE

                    '商品コード
                    .Cell("**商品コード", 0, intTopRow).Value = CType(dr.Item("HIN_CD"), String)
                    '品名１
                    If CType(dr.Item("OUTHIN_NM1"), String).Trim = "" Then
                        ' A non-blank print name OUTHIN_NM1 replaces HIN_NM1, and OUTHIN_NM2
                        ' replaces KIKAKU in the 品名２ cell the same way.
                        .Cell("**品名１", 0, intTopRow).Value = CType(dr.Item("HIN_NM1"), String)
                    Else
                        .Cell("**品名１", 0, intTopRow).Value = CType(dr.Item("OUTHIN_NM1"), String)
                    End If
                    '規格
                    If CType(dr.Item("OUTHIN_NM2"), String).Trim = "" Then
                        .Cell("**品名２", 0, intTopRow).Value = CType(dr.Item("KIKAKU"), String)
                    Else
                        .Cell("**品名２", 0, intTopRow).Value = CType(dr.Item("OUTHIN_NM2"), String)
                    End If
                    ' Rows with DENKU_CD 490 or 491 get only code, names and remarks; lot, dates,
                    ' warehouse, pack, case, quantity and weight cells stay blank.
                    If CType(dr.Item("DENKU_CD"), String) <> "490" And _
                         CType(dr.Item("DENKU_CD"), String) <> "491" Then
                        '消費税は除く
                        'ロットNo
                        .Cell("**ロットNo", 0, intTopRow).Value = CType(dr.Item("LOT_NO"), String)

                        '賞味期限
                        .Cell("**賞味期限", 0, intTopRow).Value = Com06.ToYMDFormat(CStr(dr.Item("SELL_BY_YMD")),
                                                                        Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                        '明細納期
                        .Cell("**明細納期", 0, intTopRow).Value = Com06.ToYMDFormat(CStr(dr.Item("MEI_NOUKI_YMD")),
                                                                        Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                        '倉庫略名
                        .Cell("**倉庫略名", 0, intTopRow).Value = CType(dr.Item("SOUKO_RM"), String)

                        '入数
                        If CType(dr.Item("IRI_SUR"), Decimal) <> 0 Then
                            '表示書式変更
                            .Cell("**入数", 0, intTopRow).Attr.Format = "#,##0"
                            ' IRI_SUR is converted to Integer for the label, so 24 prints as
                            ' 入数(24); the #,##0 format is set on the cell, but the value written
                            ' is text.
                            .Cell("**入数", 0, intTopRow).Value = "入数(" & _
                                 CType(dr.Item("IRI_SUR"), Integer) & ")"
                        End If
                        '入数がある時だけケース数を表示
                        If CType(dr.Item("CASE_SUR"), Integer) <> 0 AndAlso CType(dr.Item("IRI_SUR"), Decimal) <> 0 Then
                            ' The case count appears only with a nonzero pack size; CASE_SUR 3
                            ' with CASE_TANI_NM "箱 " prints 3箱.
                            .Cell("**ケース", 0, intTopRow).Value = CStr(CInt(dr.Item("CASE_SUR"))) & CStr(dr.Item("CASE_TANI_NM")).Trim ' 入数が無ければ非表示
                        End If

                        '数量
                        If CType(dr.Item("SUR"), Decimal) <> 0 Then
                            ' Quantity and weight are written only when nonzero, through
                            ' DecimalFormatString with the decimal places and zero style
                            ' configured for each.
                            .Cell("**数量", 0, intTopRow).Value = DecimalFormatString(CType(dr.Item("SUR"), Decimal), FK01.gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                            .Cell("**単位", 0, intTopRow).Value = CType(dr.Item("TANI_NM"), String)
                        End If

                        If CType(dr.Item("JUR"), Decimal) <> 0 Then
                            .Cell("**重量", 0, intTopRow).Value = DecimalFormatString(CType(dr.Item("JUR"), Decimal), FK01.gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                            .Cell("**重単位", 0, intTopRow).Value = CType(dr.Item("JUR_TANI_NM"), String)
                        End If
                    End If
                    '備考1
                    .Cell("**備考１", 0, intTopRow).Value = CType(dr.Item("BIKOU"), String)
                    '備考2
                    .Cell("**備考２", 0, intTopRow).Value = CType(dr.Item("BIKOU2"), String)

                    ' Counted after each printed line, so the page test sees the number of the
                    ' line about to be written.
                    intMeisaiCnt = intMeisaiCnt + 1

                Next

                ' 締め
                .Page.End()

            End With
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    Private Function MakeNewPage(ByVal PI_PageNo As Integer, _
                                ByVal PI_dr As DataRow) _
                            As Boolean
        ' Closes the previous page for every page after the first, starts a new page from the
        ' 出荷指示書 sheet and fills its header from PI_dr, so each page repeats the header fields of
        ' the detail row that opened it.
        Dim bolRtn As Boolean = False
        Dim strSheetName As String
        Dim strTelFax As String
        With Me.XlsxReport1
            '前の明細が最後かどうかの判定

            If PI_PageNo <> 1 Then
                .Page.End()
            End If

            strSheetName = ""
            strSheetName = C_XLS_SHEET_NM_SYUKKA


            ' Starts the page from the named template sheet; Page.Repeat gets C_DSN_PAGEROW as the
            ' page height.
            .Page.Start(strSheetName, "1")

            '改ページ行の設定
            .Page.Repeat(1, C_DSN_PAGEROW)

            'ヘッダー

            '得意先郵便番号
            If CType(PI_dr("TOKSK_POST_NO"), String).Trim <> "" Then
                ' The postal mark is added only when a code exists, so a blank code leaves the
                ' cell empty.
                .Cell("**得意先郵便番号").Value = "〒" & CType(PI_dr("TOKSK_POST_NO"), String)
            End If

            '得意先住所１～４
            .Cell("**得意先住所１").Value = CType(PI_dr("TOKSK_ADR1"), String)
            .Cell("**得意先住所２").Value = CType(PI_dr("TOKSK_ADR2"), String)
            ' Separate and joined address cells are both written from the same four fields, the
            ' joined ones separated by one space.
            .Cell("**得意先住所１＋２").Value = CType(PI_dr("TOKSK_ADR1"), String) & " " & CType(PI_dr("TOKSK_ADR2"), String)
            .Cell("**得意先住所３＋４").Value = CType(PI_dr("TOKSK_ADR3"), String) & " " & CType(PI_dr("TOKSK_ADR4"), String)

            '得意先名１～２（敬称）
            If CType(PI_dr("TOKSK_NM2"), String).Trim = "" Then
                ' The honorific follows the last name line. With TOKSK_NM2 blank it goes after
                ' name 1, so "A" with "様" gives "A 様"; otherwise name 1 stands alone and name 2
                ' carries it.
                .Cell("**得意先名１").Value = CType(PI_dr("TOKSK_NM1"), String) & " " & CType(PI_dr("TOKSK_KEISYO_NM"), String)
            Else
                .Cell("**得意先名１").Value = CType(PI_dr("TOKSK_NM1"), String)
                .Cell("**得意先名２").Value = CType(PI_dr("TOKSK_NM2"), String) & " " & CType(PI_dr("TOKSK_KEISYO_NM"), String)
            End If

            '得意先電話番号FAX
            If CType(PI_dr("TOKSK_TELNO"), String).Trim <> "" Then
                .Cell("**得意先TEL").Value = "TEL：" & CType(PI_dr("TOKSK_TELNO"), String).Trim
            End If
            If CType(PI_dr("TOKSK_FAXNO"), String).Trim <> "" Then
                .Cell("**得意先FAX").Value = "FAX：" & CType(PI_dr("TOKSK_FAXNO"), String).Trim
            End If


            ''ご担当者名
            .Cell("**ご担当者名").Value = CType(PI_dr("GOTANTOU"), String)


            '納入先郵便番号
            If CType(PI_dr("NOUNYU_POST_NO"), String).Trim <> "" Then
                .Cell("**納入先郵便番号").Value = "〒" & CType(PI_dr("NOUNYU_POST_NO"), String)
            End If
            '納入先住所１～４
            .Cell("**納入先住所１").Value = CType(PI_dr("NOUNYU_ADR1"), String)
            .Cell("**納入先住所２").Value = CType(PI_dr("NOUNYU_ADR2"), String)
            .Cell("**納入先住所１＋２").Value = CType(PI_dr("NOUNYU_ADR1"), String) & " " & CType(PI_dr("NOUNYU_ADR2"), String)
            .Cell("**納入先住所３＋４").Value = CType(PI_dr("NOUNYU_ADR3"), String) & " " & CType(PI_dr("NOUNYU_ADR4"), String)

            '納入先名１＋２
            .Cell("**納入先名１＋２").Value = CType(PI_dr("NOUNYU_NM1"), String).Trim & " " & CType(PI_dr("NOUNYU_NM2"), String).Trim
            '納入先TELFAX
            strTelFax = ""
            ' TEL and FAX share one cell, separated by five spaces when both exist; a part is left
            ' out when its number is blank.
            If CType(PI_dr("NOUNYU_TELNO"), String).Trim <> "" Then
                strTelFax = "TEL：" & CType(PI_dr("NOUNYU_TELNO"), String).Trim & "     "
            End If
            If CType(PI_dr("NOUNYU_FAXNO"), String).Trim <> "" Then
                strTelFax = strTelFax & "FAX：" & CType(PI_dr("NOUNYU_FAXNO"), String)
            End If
            .Cell("**納入先TELFAX").Value = strTelFax

            'ページ
            .Cell("**Page").Value = "ﾍﾟｰｼﾞ : " & _
                                      CType(PI_PageNo, String)

            '受注No
            .Cell("**受注No").Value = CType(PI_dr("JYU_NO"), String).Trim
            '受注日
            .Cell("**受注日").Value = Com06.ToYMDFormat(CType(PI_dr("DEN_YMD"), String), Com06.FORMAT_DATE_TYPE.JP_YMD)

            '納期
            .Cell("**納期").Value = Com06.ToYMDFormat(CType(PI_dr("NOUKI_YMD"), String), Com06.FORMAT_DATE_TYPE.JP_YMD)

            ''先方注文No
            .Cell("**先方注文No").Value = CType(PI_dr("TOKSK_TNO"), String)

            '件名
            .Cell("**件名").Value = CType(PI_dr("KENMEI"), String)

            '摘要
            .Cell("**摘要").Value = CType(PI_dr("TEKI_NM1"), String).Trim & CType(PI_dr("TEKI_NM2"), String).Trim

            'メモ
            .Cell("**メモ").Value = CType(PI_dr("MEMO"), String)

            '自社名
            .Cell("**自社名").Value = CType(PI_dr("KAISYA_NM"), String).Trim
            '事業所名
            .Cell("**事業所名").Value = CType(PI_dr("JIGYOU_NM"), String).Trim
            '文書印字１～３
            .Cell("**文書印字１").Value = CType(PI_dr("PRINT_MOJI1"), String).Trim
            .Cell("**文書印字２").Value = CType(PI_dr("PRINT_MOJI2"), String).Trim
            .Cell("**文書印字３").Value = CType(PI_dr("PRINT_MOJI3"), String).Trim

            '担当者
            .Cell("**担当者").Value = CType(PI_dr("TAN_NM"), String)

        End With 'XlsReport

        Return bolRtn
    End Function

#Region "倉庫別出荷指示書"

    ''' <summary>印刷処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=終了、0以外：エラー･中止</returns>
    ''' <remarks></remarks>
    Protected Function PrintData_Souko(ByRef PO_ErrMsg As String) As Integer
        ' Same document loop as PrintData, but for the per-warehouse sheet, calling
        ' PrintDenpyo_Souko for each order in the same order. Cancel, error and cleanup behave as
        ' in PrintData.
        Dim intRtn As Integer = -255
        Dim i As Integer
        Dim drs() As DataRow
        Try
            PO_ErrMsg = ""
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中　　" & m_nowDocNm})
            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)
            With Me.XlsxReport1
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                '帳票出力処理スタート
                .Report.Start(ReportMode.Immediate, m_nowDocNm)
                .Report.File()

                drs = m_dtPrintOn.Select("", "NOUKI_YMD DESC, JYU_NO DESC ")
                For i = 0 To drs.Length - 1
                    If PrintDenpyo_Souko(CInt(drs(i).Item("JDATA_NO"))) < 0 Then
                        Exit Try
                    End If

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next

                .Report.End()
            End With
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 倉庫別出荷指示書に印刷処理
    ''' </summary>
    ''' <param name="PI_MitNo">対象の受注データNo</param>
    ''' <returns>0=終了、0以外：エラー･中止</returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo_Souko(ByVal PI_MitNo As Integer) As Integer
        Dim strMsg As String = ""
        ' Prints only the detail rows that carry a warehouse code, grouped by SOUKO_CD. A new page
        ' starts when 11 lines are filled or the warehouse changes, so each page belongs to one
        ' warehouse. An order without such rows prints nothing and returns 0.
        Dim intRtn As Integer = -255
        Dim intPageNo As Integer = 0
        Dim intMeisaiCnt As Integer = 0
        Dim drs() As DataRow
        Dim intMaxRow As Integer
        Dim intTopRow As Integer
        Dim strSokoCd As String = ""
        Try
            With Me.XlsxReport1
                drs = m_dtMeisai.Select("JDATA_NO = " & PI_MitNo & " AND SOUKO_CD <> ''")

                If drs.Length <> 0 Then

                    ' The second Select adds the SOUKO_CD sort that the grouping depends on;
                    ' unlike PrintDenpyo it does not sort by LINE_NO.
                    drs = m_dtMeisai.Select("JDATA_NO = " & PI_MitNo & " AND SOUKO_CD <> '' ", "SOUKO_CD ASC")

                    intMaxRow = C_DSN_MEISAI_CNT
                    intMeisaiCnt = 1
                    intPageNo = 1
                    MakeNewPage_Souko(intPageNo, drs(0))

                    For i As Integer = 0 To drs.Length - 1
                        Dim dr As DataRow = drs(i)

                        If CInt(dr.Item("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                            Continue For
                        End If

                        If i <> 0 Then
                            ' Here the count restarts at 1 on each new page, so the test is a
                            ' fixed 12. After 11 lines, or when the trimmed warehouse code differs
                            ' from the previous line's, a page starts at offset 0.
                            If intMeisaiCnt = intMaxRow + 1 Then
                                '明細が規定行数埋まったのなら
                                intPageNo = intPageNo + 1
                                intMeisaiCnt = 1
                                MakeNewPage_Souko(intPageNo, dr)
                                intTopRow = 0
                            Else
                                ' strSokoCd is empty only before the first printed line, so that
                                ' line never triggers a warehouse break.
                                If strSokoCd = CType(dr.Item("SOUKO_CD"), String).Trim Or strSokoCd = "" Then
                                    '行数をインクリメント
                                    intTopRow = intTopRow + 3
                                Else
                                    '倉庫が異なる場合は改ページ
                                    intPageNo = intPageNo + 1
                                    intMeisaiCnt = 1
                                    MakeNewPage_Souko(intPageNo, dr)
                                    intTopRow = 0
                                End If


                            End If
                        End If

                        '（品名２タイトル）
                        .Cell("**品名２タイトル").Value = FK01.gstrKIKAKU_TITLE

                        '商品コード
                        .Cell("**商品コード", 0, intTopRow).Value = CType(dr.Item("HIN_CD"), String)
                        '品名１
                        If CType(dr.Item("OUTHIN_NM1"), String).Trim = "" Then
                            .Cell("**品名１", 0, intTopRow).Value = CType(dr.Item("HIN_NM1"), String)
                        Else
                            .Cell("**品名１", 0, intTopRow).Value = CType(dr.Item("OUTHIN_NM1"), String)
                        End If
                        '規格
                        If CType(dr.Item("OUTHIN_NM2"), String).Trim = "" Then
                            .Cell("**品名２", 0, intTopRow).Value = CType(dr.Item("KIKAKU"), String)
                        Else
                            .Cell("**品名２", 0, intTopRow).Value = CType(dr.Item("OUTHIN_NM2"), String)
                        End If

                        If CType(dr.Item("DENKU_CD"), String) <> "490" And _
                             CType(dr.Item("DENKU_CD"), String) <> "491" Then
                            '消費税は除く
                            'ロットNo
                            .Cell("**ロットNo", 0, intTopRow).Value = CType(dr.Item("LOT_NO"), String)

                            '賞味期限
                            .Cell("**賞味期限", 0, intTopRow).Value = Com06.ToYMDFormat(CStr(dr.Item("SELL_BY_YMD")),
                                                                            Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            '明細納期
                            .Cell("**明細納期", 0, intTopRow).Value = Com06.ToYMDFormat(CStr(dr.Item("MEI_NOUKI_YMD")),
                                                                            Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                            '入数
                            If CType(dr.Item("IRI_SUR"), Decimal) <> 0 Then
                                '表示書式変更
                                .Cell("**入数", 0, intTopRow).Attr.Format = "#,##0"
                                .Cell("**入数", 0, intTopRow).Value = "入数(" & _
                                     CType(dr.Item("IRI_SUR"), Integer) & ")"
                            End If
                            '入数がある時だけケース数を表示
                            If CType(dr.Item("CASE_SUR"), Integer) <> 0 AndAlso CType(dr.Item("IRI_SUR"), Decimal) <> 0 Then
                                .Cell("**ケース", 0, intTopRow).Value = CStr(CInt(dr.Item("CASE_SUR"))) & CStr(dr.Item("CASE_TANI_NM")).Trim ' 入数が無ければ非表示
                            End If

                            '数量
                            If CType(dr.Item("SUR"), Decimal) <> 0 Then
                                .Cell("**数量", 0, intTopRow).Value = DecimalFormatString(CType(dr.Item("SUR"), Decimal), FK01.gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                                .Cell("**単位", 0, intTopRow).Value = CType(dr.Item("TANI_NM"), String)
                            End If

                            If CType(dr.Item("JUR"), Decimal) <> 0 Then
                                .Cell("**重量", 0, intTopRow).Value = DecimalFormatString(CType(dr.Item("JUR"), Decimal), FK01.gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                                .Cell("**重単位", 0, intTopRow).Value = CType(dr.Item("JUR_TANI_NM"), String)
                            End If
                        End If

                        ' Besides the separate remark cells, **備考 holds BIKOU and BIKOU2 joined
                        ' without a separator.
                        .Cell("**備考", 0, intTopRow).Value = CType(dr.Item("BIKOU"), String) & CType(dr.Item("BIKOU2"), String)
                        '備考1
                        .Cell("**備考１", 0, intTopRow).Value = CType(dr.Item("BIKOU"), String)
                        '備考2
                        .Cell("**備考２", 0, intTopRow).Value = CType(dr.Item("BIKOU2"), String)

                        intMeisaiCnt = intMeisaiCnt + 1
                        ' Stored after printing so the next line compares against this line's
                        ' warehouse.
                        strSokoCd = CType(dr.Item("SOUKO_CD"), String).Trim
                    Next

                    ' 締め
                    .Page.End()
                End If

            End With
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    Private Function MakeNewPage_Souko(ByVal PI_PageNo As Integer, _
                                ByVal PI_dr As DataRow) _
                            As Boolean
        ' Same page handling as MakeNewPage, on the 倉庫別出荷指示書 sheet, with the warehouse short name
        ' and code added to the header. Because pages break on a warehouse change, these match
        ' every line on the page. Customer TEL and FAX share one cell here.
        Dim bolRtn As Boolean = False
        Dim strSheetName As String
        Dim strTelFax As String
        With Me.XlsxReport1
            '前の明細が最後かどうかの判定

            If PI_PageNo <> 1 Then
                .Page.End()
            End If

            strSheetName = ""
            strSheetName = C_XLS_SHEET_NM_SYUKKA_SOUKO


            .Page.Start(strSheetName, "1")

            '改ページ行の設定
            .Page.Repeat(1, C_DSN_PAGEROW)

            'ヘッダー
            '倉庫略名
            .Cell("**倉庫略名").Value = CType(PI_dr("SOUKO_RM"), String)

            '倉庫コード
            .Cell("**倉庫コード").Value = CType(PI_dr("SOUKO_CD"), String)

            '納入先郵便番号
            If CType(PI_dr("NOUNYU_POST_NO"), String).Trim <> "" Then
                .Cell("**納入先郵便番号").Value = "〒" & CType(PI_dr("NOUNYU_POST_NO"), String)
            End If
            '納入先住所１～４
            .Cell("**納入先住所１").Value = CType(PI_dr("NOUNYU_ADR1"), String)
            .Cell("**納入先住所２").Value = CType(PI_dr("NOUNYU_ADR2"), String)
            .Cell("**納入先住所１＋２").Value = CType(PI_dr("NOUNYU_ADR1"), String) & " " & CType(PI_dr("NOUNYU_ADR2"), String)
            .Cell("**納入先住所３＋４").Value = CType(PI_dr("NOUNYU_ADR3"), String) & " " & CType(PI_dr("NOUNYU_ADR4"), String)

            '納入先名１＋２
            .Cell("**納入先名１＋２").Value = CType(PI_dr("NOUNYU_NM1"), String).Trim & " " & CType(PI_dr("NOUNYU_NM2"), String).Trim
            '納入先TELFAX
            strTelFax = ""
            If CType(PI_dr("NOUNYU_TELNO"), String).Trim <> "" Then
                strTelFax = "TEL：" & CType(PI_dr("NOUNYU_TELNO"), String).Trim & "     "
            End If
            If CType(PI_dr("NOUNYU_FAXNO"), String).Trim <> "" Then
                strTelFax = strTelFax & "FAX：" & CType(PI_dr("NOUNYU_FAXNO"), String)
            End If
            .Cell("**納入先TELFAX").Value = strTelFax

            '得意先郵便番号
            If CType(PI_dr("TOKSK_POST_NO"), String).Trim <> "" Then
                .Cell("**得意先郵便番号").Value = "〒" & CType(PI_dr("TOKSK_POST_NO"), String)
            End If
            '得意先住所１～４
            .Cell("**得意先住所１").Value = CType(PI_dr("TOKSK_ADR1"), String)
            .Cell("**得意先住所２").Value = CType(PI_dr("TOKSK_ADR2"), String)
            .Cell("**得意先住所１＋２").Value = CType(PI_dr("TOKSK_ADR1"), String) & " " & CType(PI_dr("TOKSK_ADR2"), String)
            .Cell("**得意先住所３＋４").Value = CType(PI_dr("TOKSK_ADR3"), String) & " " & CType(PI_dr("TOKSK_ADR4"), String)

            '得意先名１～２（敬称）
            If CType(PI_dr("TOKSK_NM2"), String).Trim = "" Then
                .Cell("**得意先名１").Value = CType(PI_dr("TOKSK_NM1"), String) & " " & CType(PI_dr("TOKSK_KEISYO_NM"), String)
            Else
                .Cell("**得意先名１").Value = CType(PI_dr("TOKSK_NM1"), String)
                .Cell("**得意先名２").Value = CType(PI_dr("TOKSK_NM2"), String) & " " & CType(PI_dr("TOKSK_KEISYO_NM"), String)
            End If

            ' Name 1, name 2 and the honorific joined by single spaces; "A", a blank name 2 and
            ' "様" give "A  様" with two spaces.
            .Cell("**得意先名１＋２").Value = CType(PI_dr("TOKSK_NM1"), String).Trim & " " & _
                CType(PI_dr("TOKSK_NM2"), String).Trim & " " & CType(PI_dr("TOKSK_KEISYO_NM"), String)

            '得意先TELFAX
            strTelFax = ""
            If CType(PI_dr("TOKSK_TELNO"), String).Trim <> "" Then
                strTelFax = "TEL：" & CType(PI_dr("TOKSK_TELNO"), String).Trim & "     "
            End If
            If CType(PI_dr("TOKSK_FAXNO"), String).Trim <> "" Then
                strTelFax = strTelFax & "FAX：" & CType(PI_dr("TOKSK_FAXNO"), String)
            End If
            .Cell("**得意先TELFAX").Value = strTelFax

            ''ご担当者名
            .Cell("**ご担当者名").Value = CType(PI_dr("GOTANTOU"), String)

            'ページ
            .Cell("**Page").Value = "ﾍﾟｰｼﾞ : " & _
                                      CType(PI_PageNo, String)

            '受注No
            .Cell("**受注No").Value = CType(PI_dr("JYU_NO"), String).Trim
            '受注日
            .Cell("**受注日").Value = Com06.ToYMDFormat(CType(PI_dr("DEN_YMD"), String), Com06.FORMAT_DATE_TYPE.JP_YMD)

            '納期
            .Cell("**納期").Value = Com06.ToYMDFormat(CType(PI_dr("NOUKI_YMD"), String), Com06.FORMAT_DATE_TYPE.JP_YMD)

            ''先方注文No
            .Cell("**先方注文No").Value = CType(PI_dr("TOKSK_TNO"), String)

            '件名
            .Cell("**件名").Value = CType(PI_dr("KENMEI"), String)

            '摘要
            .Cell("**摘要").Value = CType(PI_dr("TEKI_NM1"), String).Trim & CType(PI_dr("TEKI_NM2"), String).Trim

            'メモ
            .Cell("**メモ").Value = CType(PI_dr("MEMO"), String)

            '自社名
            .Cell("**自社名").Value = CType(PI_dr("KAISYA_NM"), String).Trim
            '事業所名
            .Cell("**事業所名").Value = CType(PI_dr("JIGYOU_NM"), String).Trim
            '文書印字１～３
            .Cell("**文書印字１").Value = CType(PI_dr("PRINT_MOJI1"), String).Trim
            .Cell("**文書印字２").Value = CType(PI_dr("PRINT_MOJI2"), String).Trim
            .Cell("**文書印字３").Value = CType(PI_dr("PRINT_MOJI3"), String).Trim

            '担当者
            .Cell("**担当者").Value = CType(PI_dr("TAN_NM"), String)

        End With 'XlsReport

        Return bolRtn
    End Function

    Private Function DecimalFormatString(ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As OrderSlipQueries.enmInjiDecimalZero) As String
        ' Rounds PI_dec to PI_syosuKeta places with the F format, then passes the text to
        ' Com06.ToCurrency. With decimal places, the zero style decides what happens when the
        ' fraction is all zeros.
        Dim strRtn As String = ""
        Dim strWork As String

        'Zero：常にゼロを書く ****.00
        'Space：整数部のみの場合整数部のみ表示（小数部は空白）****
        'Delete 常に小数部非表示 ****

        strWork = PI_dec.ToString("F" & PI_syosuKeta)

        ' With no decimal places, 12.6 becomes "13" and goes to ToCurrency directly.
        If PI_syosuKeta = 0 Then
            '端数処理無しなら設定された書式で表示
            strRtn = Com06.ToCurrency(strWork)
        Else
            '小数部の値を取得
            Dim vntDecimalWork As String = strWork.Substring(strWork.Length - PI_syosuKeta, PI_syosuKeta)
            '小数部の処理区分別に処理を行う
            Select Case PI_zeroStyle
                ' The fraction is the last PI_syosuKeta characters: 12.5 with 2 places gives
                ' "12.50" and fraction "50". Zero always keeps the fraction, so 12.00 stays 12.00
                ' before ToCurrency.
                Case OrderSlipQueries.enmInjiDecimalZero.Zero
                    '常にゼロは小数点以下あり
                    strRtn = Com06.ToCurrency(strWork)
                Case OrderSlipQueries.enmInjiDecimalZero.Space
                    ' Space drops a zero fraction and the decimal point but pads with PI_syosuKeta
                    ' + 1 spaces, so 12.00 becomes "12" plus three spaces and stays aligned with
                    ' values that keep their decimals.
                    If CDec(vntDecimalWork) = 0 Then
                        strRtn = Com06.ToCurrency(Com06.ToCurrency(strWork.Substring(0, strWork.Length - (PI_syosuKeta + 1)))) & Space(PI_syosuKeta + 1)
                    Else
                        strRtn = Com06.ToCurrency(strWork)
                    End If
                Case Else
                    ' Any other style drops a zero fraction without padding, so 12.00 becomes
                    ' "12", while a nonzero fraction such as 12.50 is kept.
                    If CDec(vntDecimalWork) = 0 Then
                        strRtn = Com06.ToCurrency(Com06.ToCurrency(strWork.Substring(0, strWork.Length - (PI_syosuKeta + 1))))
                    Else
                        strRtn = Com06.ToCurrency(strWork)
                    End If
            End Select
        End If

        Return strRtn

    End Function
#End Region

    ''' <summary>帳票Errorイベント</summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' VBReport errors are passed, with the report object, to Com02_JudgeVBReportError.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' INI読込み
    ''' </summary>
    ''' <returns>0=終了、0以外=エラー、又は中止</returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strBuf As String = ""
        ' Loads SokudenPreviewOn and the two print switches. Only "0" turns a value off, so a
        ' missing key or any other text leaves it on. Errors are shown, but construction carries
        ' on.
        Dim intRtn As Integer = -255
        Try
            strBuf = ""
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", strBuf)
            If strBuf = "0" Then
                m_Joken.SokudenPreviewOn = False
            Else
                m_Joken.SokudenPreviewOn = True
            End If

            '印刷オンオフ
            For i As Integer = 0 To 1
                ' Index i pairs INI key m_iniKeyInsatuOn(i) with check box m_chkInsatuOn(i): 0 for
                ' the shipping sheet, 1 for the per-warehouse sheet.
                Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), strBuf)
                If strBuf.Trim = "0" Then
                    m_chkInsatuOn(i).Checked = False
                ElseIf strBuf.Trim = "1" Then
                    m_chkInsatuOn(i).Checked = True
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                '基本読み込み失敗では中止しない
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' INI書き込み
    ''' </summary>
    ''' <returns>0=終了、0以外=エラー、又は中止</returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        ' Writes back the values ReadIni reads, as "1" or "0". This form only reads
        ' SokudenPreviewOn, so the loaded value is stored again, and a missing key becomes "1".
        Dim intRtn As Integer = -255
        Try

            If m_Joken.SokudenPreviewOn = True Then

                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            Dim i As Integer
            For i = 0 To 1

                If m_chkInsatuOn(i).Checked = True Then
                    Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "1")
                Else
                    Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), "0")
                End If
            Next
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_SYUKKA, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row across six columns from column 0; SubF10Syori uses only the rows.
        Me.spdBody.ActiveSheet.AddSelection(0, 0, Me.spdBody_Sheet1.Rows.Count, 6)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' With the selection cleared, the next F10 stops with the nothing-selected message.
        Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        ' Choosing already-issued with no update-date start fills it with the date one month
        ' before today as yyyyMMdd; a date already entered is left alone.
        If Me.rdoHakkoAlready.Checked = True AndAlso _
            Me.txtChgYmdFr.Text.Trim = "" Then

            txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        End If
    End Sub

    ''' <summary>
    ''' Shared by both date-from boxes, with sender picking the matching To box. When To is filled
    ''' and sorts before the trimmed From as a string, To is set to From; a blank To stays blank.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated, txtNoukiYmdFr.Validated
        Dim txtFr As Ctl_GcColorDate
        Dim txtTo As Ctl_GcColorDate

        If sender Is txtNoukiYmdFr Then
            txtFr = txtNoukiYmdFr
            txtTo = txtNoukiYmdTo

        Else
            txtFr = txtChgYmdFr
            txtTo = txtChgYmdTo
        End If


        If txtTo.Text.Trim() <> "" Then
            If txtTo.Text < Trim(txtFr.Text) Then
                '日付大小の場合、Toを補正
                txtTo.Text = txtFr.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' A From order number is copied into a blank To, so 120 gives 120 to 120. It also replaces a
    ''' numerically smaller To, so 120 to 95 becomes 120 to 120. FncErrCheck still checks the pair
    ''' at search time, since To can be edited afterwards.
    ''' </summary>
    Private Sub txtMitNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        '至が入力されていない時は最初に合わせる
        Dim txtFr As Ctl_GcColorText
        Dim txtTo As Ctl_GcColorText


        txtFr = txtJyuNoFr
        txtTo = txtJyuNoTo

        If Trim(txtFr.Text) <> "" And Trim(txtTo.Text) <> "" Then
            If CInt(txtTo.Text) < CInt(txtFr.Text) Then
                '受注No大小の場合、Toを補正
                txtTo.Text = txtFr.Text
            End If
        ElseIf Trim(txtFr.Text) <> "" And Trim(txtTo.Text) = "" Then
            txtTo.Text = txtFr.Text
        End If
    End Sub

#End Region
End Class
