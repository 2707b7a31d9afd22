' Searches order slips by issue state, number, supplier, date and business unit and lists them in
' the grid. For the selected rows it prints order sheets and quote-request sheets from an Excel
' template, then marks each printed kind as issued. A search goes btnSearch_Click → FncErrCheck →
' ReadData (screen into m_Joken, query into m_ds) → ShowData → SubChangeMode. Issuing goes
' SubF10Syori → CheckZenkaiPritner → PrintData → PrintDenpyo → MakeNewPage. These share
' m_nowDocNm, m_dtPrintOn and XlsxReport1, so PrintDenpyo and MakeNewPage work only between
' PrintData's Report.Start and Report.End. When launched with 発注即伝 arguments, Load runs the search
' and the issue with the form hidden, then closes.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports AdvanceSoftware.VBReport

''' <summary>
''' 注文書（発注伝票の検索・注文書／見積依頼書の発行）。
''' 即伝：起動引数 (呼出元ハンドル) 発注即伝 (HDATA_NO) でその伝票を検索してすぐ発行し、閉じる。
''' </summary>
Public Class OrderSheetForm
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>帳票の行数（Page.Repeat）</summary>
    Private Const C_DSN_PAGEROW As Integer = 44
    ''' <summary>1ページの明細数（1明細2行）</summary>
    Private Const C_DSN_MEISAI_CNT As Integer = 15
    ''' <summary>
    ''' Sheet rows per detail. PrintDenpyo places detail n of a page (0-based) at row offset n × 2,
    ''' so the 15 details of a page use offsets 0 to 29.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 2
#End Region

#Region "列挙体定義"
    ''' <summary>
    ''' Screen states set by SubChangeMode. InitErr is also used while an immediate issue runs with
    ''' the form hidden.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0         '初期化エラー
        Init = 1
        Hyoji = 2
    End Enum
    ''' <summary>デザイナーの列順</summary>
    Private Enum enmCol
        ''' <summary>
        ''' Values are grid column indexes, so their order must match the columns in the designer.
        ''' </summary>
        DenYmd = 0
        HtuNo
        JyuNo
        SirskCd
        SirskNm1
        ChokusoNm1
        NoukiYmd
        TanRm
        InpmanRm
        ''' <summary>
        ''' ListEnd equals 9, one past the last column. It is passed as the column count when whole
        ''' rows are selected.
        ''' </summary>
        ListEnd
    End Enum
#End Region

#Region "メンバー変数定義"
    Private m_mode As MyMode
    ''' <summary>即伝発行中</summary>
    Private m_sokuden As Boolean = False
    ''' <summary>
    ''' Recreated by every ReadData and passed to OrderSlipReport for both the slip query and the
    ''' detail query.
    ''' </summary>
    Private m_ds As System.Data.DataSet         '帳票用
    ''' <summary>
    ''' SubF10Syori sets this before each PrintData call. PrintDenpyo compares it with
    ''' C_DOCUMENT_TITLE_CHUMON to decide whether prices are printed.
    ''' </summary>
    Private m_nowDocNm As String                'プレビュー用
    Public m_ExcelTemplateNm As String
    '印刷チェックボックス（0=見積依頼書 1=注文書：m_iniKeyPrinterNm と同じ順）
    Private m_chkInsatuOn(1) As Ctl_ColorCheck
    ''' <summary>
    ''' Inside this class this field hides the module array of the same name. Its indexes line up
    ''' with m_chkInsatuOn: 0 is the quote request and 1 the order sheet.
    ''' </summary>
    Private ReadOnly m_iniKeyInsatuOn() As String = {"ZenkaiInsatuOn_Irai", "ZenkaiInsatuOn_Chumon"}
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' Sets up layout and defaults. Any exception shows a message and leaves DialogResult = Abort,
    ''' so a caller that checks for Abort can skip showing the form.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Dim StrMsg As String = ""
        Dim strWork As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '印刷プレビューするかのチェック
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWork) = 0 And strWork = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' The name joins program ID and name; for example, ID "X01" and name "Y" give
            ' "FkHb_ListFmtX01_Y.xlsx". SubF10Syori looks for this file under gstrXlsDirNm.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' This order must match m_iniKeyInsatuOn and the idx values in SubF10Syori (0 = quote
            ' request, 1 = order sheet).
            m_chkInsatuOn(0) = chkInsatuIrai
            m_chkInsatuOn(1) = chkInsatuChumon

            '条件初期化（共有の運用情報も読む）
            m_Joken.Initialize()
            ' Runs after m_Joken.Initialize. It stores SokudenPreviewOn into m_Joken and sets the
            ' two print checkboxes.
            Call ReadIni()

            ' WinForms docks controls by z-order. After these calls pnlTitle is rearmost, then
            ' pnlFoot, then pnl1, so the Fill-docked pnl1 gets laid out last.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until a search returns rows; SubChangeMode(Hyoji) shows it.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            spdBody_Sheet1.RowHeader.Visible = False

            ' The default search is unissued slips with every range empty.
            rdoHakkoYet.Checked = True
            txtHtuNoFr.Text = ""
            txtHtuNoTo.Text = ""
            txtSirskCd.Text = ""
            txtDenYmdFr.Text = ""
            txtDenYmdTo.Text = ""
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""

            'コンボボックスの設定
            Call FK04.FK04_SetCombo_Jigyou(True, StrMsg, cboJigyou)
            ' Preselects the entry matching m_Joken.BusinessCode. ReadData later copies the
            ' selection back into BusinessCode.
            Call FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.BusinessCode, True, -1, 0)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If StrMsg <> "" Then
                MessageBox.Show(StrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Callers check for Abort after construction, as btnSyosai_Click does for its own
                ' dialog.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "フォームコントロールイベント"
    Private Sub OrderSheetForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim StrMsg As String = ""

        Try
            'アクティブ中PGとする
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, StrMsg) < 0 Then Exit Try

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '即伝なら（発注入力から：呼出元ハンドル 発注即伝 HDATA_NO）
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "発注即伝" Then
                ' Parameter index 2 is the mode keyword and index 3 the HDATA_NO; the Length > 3
                ' test guards both indexes. A blank number ends with a message and InitErr.
                If FK01.gstrAddParam(3).Trim = "" Then
                    StrMsg = "即伝発行する発注データNoが指定されていません"
                    Exit Try
                End If

                ' The panel and the form are hidden so the search and the print run without
                ' showing the screen.
                Call SubChangeMode(MyMode.InitErr)
                m_sokuden = True
                Me.Visible = False

                ' HDataNo narrows the search to this slip. The All issue state finds it even if it
                ' was printed before.
                m_Joken.HDataNo = FK01.gstrAddParam(3).Trim
                Me.rdoHakkoAll.Checked = True
                '印刷プレビューは詳細設定の「即伝時にプレビューを表示する」に従う
                Dim bln As Boolean = Me.chkPreview.Checked
                ' The user's preview choice is kept in bln and restored before Close, so
                ' FormClosing saves the user's setting rather than the immediate-issue one.
                Me.chkPreview.Checked = m_Joken.SokudenPreviewOn

                ' With All selected, btnSearch_Click selects only grid row 0, and that row is what
                ' SubF10Syori issues. Nothing is issued when no rows are found.
                Call btnSearch_Click(Nothing, Nothing)
                If m_dtDenpyo IsNot Nothing AndAlso m_dtDenpyo.Rows.Count > 0 Then
                    Call Me.SubF10Syori()
                End If

                Me.chkPreview.Checked = bln
                ' Close raises FormClosing, which logs the exit and writes the ini settings.
                Me.Close()
            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            StrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If StrMsg <> "" Then
                MessageBox.Show(StrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including the hidden immediate-issue close in Load.
    ''' </summary>
    Private Sub OrderSheetForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
        If Me.chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        WriteIni()
    End Sub

    Private Sub OrderSheetForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom control's dropdown is open, or while the form is
        ' disabled during a search or print, so F1 cannot start a second search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse (Me.Enabled = False) Then
            Exit Sub
        End If
        If e.KeyCode = Keys.F1 Then
            'F1：検索
            e.Handled = True
            btnSearch_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim SyosaiFrm As FRM_DL21_002 = Nothing

        Try
            SyosaiFrm = New FRM_DL21_002
            ' A dialog whose constructor failed comes back with Abort and is not shown. Finally
            ' still disposes it.
            If SyosaiFrm.DialogResult = DialogResult.Abort Then Exit Try
            'OKで閉じた時だけ再検索
            If SyosaiFrm.ShowDialog(Me) <> DialogResult.OK Then Exit Try
            ' Searches again only after OK, so settings changed in the dialog take effect in the
            ' list.
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If SyosaiFrm IsNot Nothing Then
                SyosaiFrm.Dispose()
            End If
        End Try
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try
            ' The form is disabled for the whole search and re-enabled in Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Results are hidden first, so a failed or empty search leaves no stale list on
            ' screen.
            Panel2.Visible = False
            Me.spdBody.Visible = False

            FK01.FK01_WriteOpeLog("検索", "発行区分: " & If(rdoHakkoAlready.Checked, "発行済", If(rdoHakkoAll.Checked, "全て", "未発行")) & ", " &
                                  "発注日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            ' FncErrCheck and ReadData show their own messages, so strMsg stays empty on these
            ' exits.
            If FncErrCheck() < 0 Then Exit Try

            If ReadData() < 0 Then Exit Try

            ' With zero rows, Finally shows the message, focus goes to the issue-state radio
            ' button, and the mode is left unchanged.
            If m_dtDenpyo.Rows.Count < 1 Then
                strMsg = "集計結果は０件でした。"
                Me.ActiveControl = Me.rdoHakkoYet
                Exit Try
            End If

            ' For example, 1234 rows show as "1,234 件".
            Me.lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
            If ShowData() < 0 Then Exit Try

            '未発行は全行選択、それ以外は先頭行
            If rdoHakkoYet.Checked Then
                ' An unissued search selects every row so F10 issues all of them. Other searches
                ' select row 0 across columns 0 to ListEnd.
                btnAllChoose_Click(Nothing, Nothing)
            Else
                Me.spdBody.ActiveSheet.AddSelection(0, enmCol.DenYmd, 1, enmCol.ListEnd)
            End If

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        Me.spdBody.ActiveSheet.AddSelection(0, 0, Me.spdBody_Sheet1.RowCount, enmCol.ListEnd)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub
#End Region

#Region "ローカル関数群"
    ''' <summary>
    ''' 検索画面での入力エラーチェック
    ''' </summary>
    Private Function FncErrCheck() As Integer
        ' Each range is checked only when both ends are filled, so a one-sided range passes.
        ' Numbers go through CLng, so non-numeric text throws and btnSearch_Click's Catch reports
        ' it.
        If Trim(txtHtuNoFr.Text) <> "" And Trim(txtHtuNoTo.Text) <> "" Then
            If CLng(txtHtuNoFr.Text) > CLng(txtHtuNoTo.Text) Then
                Me.ActiveControl = Me.txtHtuNoTo
                MessageBox.Show("発注Noの範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Returns -255 after showing its own message and moving focus to the To box.
                Return -255
            End If
        End If
        If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
            ' Dates are compared as strings, so the check follows the string order of the entered
            ' text.
            If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                Me.ActiveControl = Me.txtDenYmdTo
                MessageBox.Show("発注日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return -255
            End If
        End If
        If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
            If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                Me.ActiveControl = Me.txtChgYmdTo
                MessageBox.Show("更新日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return -255
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' データ読込み（画面の条件を m_Joken へ移して伝票を取得）
    ''' </summary>
    Private Function ReadData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' Select Case True takes the first checked radio button. When neither All nor Already
            ' is checked, the state is Pending.
            Select Case True
                Case Me.rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = OrderSlipReport.IssueState.All
                Case Me.rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = OrderSlipReport.IssueState.Already
                Case Else
                    m_Joken.HakkoKbn = OrderSlipReport.IssueState.Pending
            End Select
            m_Joken.DispatchNoFrom = Me.txtHtuNoFr.Text.Trim
            m_Joken.DispatchNoTo = Me.txtHtuNoTo.Text.Trim
            m_Joken.SirskCd = Me.txtSirskCd.Text.Trim
            m_Joken.DispatchDateFrom = Me.txtDenYmdFr.Text.Trim
            m_Joken.DispatchDateTo = Me.txtDenYmdTo.Text.Trim
            m_Joken.ChangedFromDate = Me.txtChgYmdFr.Text.Trim
            m_Joken.ChangedToDate = Me.txtChgYmdTo.Text.Trim
            ' With no combo selection, the previous BusinessCode is kept.
            If cboJigyou.SelectedItem IsNot Nothing Then
                m_Joken.BusinessCode = CType(cboJigyou.SelectedItem.Tag, String).Trim
            End If

            ' The old DataSet is disposed and a new one is filled on each search.
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New System.Data.DataSet

            ' On failure intRtn stays -255 and Finally shows the message set by GetData_Denpyo.
            If OrderSlipReport.GetData_Denpyo(m_ds, strMsg) < 0 Then Exit Try

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' データの表示（グリッド行 i = m_dtDenpyo.Rows(i)）
    ''' </summary>
    Private Function ShowData() As Integer
        ' Grid row i is m_dtDenpyo row i with no sorting or filtering. SubF10Syori relies on this
        ' to map selected grid rows back to data rows.
        With Me.spdBody_Sheet1
            .RowCount = m_dtDenpyo.Rows.Count
            For i As Integer = 0 To m_dtDenpyo.Rows.Count - 1
                Dim dr As DataRow = m_dtDenpyo.Rows(i)
                .Cells(i, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr.Item("DEN_YMD").ToString)
                .Cells(i, enmCol.HtuNo).Text = dr.Item("HTU_NO").ToString
                .Cells(i, enmCol.JyuNo).Text = dr.Item("JYU_NO").ToString
                .Cells(i, enmCol.SirskCd).Text = dr.Item("SIRSK_CD").ToString
                .Cells(i, enmCol.SirskNm1).Text = dr.Item("SIRSK_NM1").ToString
                .Cells(i, enmCol.ChokusoNm1).Text = dr.Item("CHOKUSO_NM1").ToString
                .Cells(i, enmCol.NoukiYmd).Text = Com06.Com06_DayFmt(dr.Item("NOUKI_YMD").ToString)
                .Cells(i, enmCol.TanRm).Text = dr.Item("TAN_RM").ToString
                .Cells(i, enmCol.InpmanRm).Text = dr.Item("INPMAN_RM").ToString
            Next
        End With
        Return 0
    End Function

    ''' <summary>
    ''' 画面モードの遷移
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' F5–F9 and F11 are disabled in every mode; only Hyoji enables F10 (issue).
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
        Select Case PI_Mode
            Case MyMode.InitErr
                pnl1.Visible = False
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            Case MyMode.Init
                pnl1.Visible = True
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                Me.Panel2.Visible = False
                Me.ActiveControl = rdoHakkoYet
            ' Hyoji does not touch pnl1, so pnl1 keeps the visibility the earlier mode gave it.
            Case MyMode.Hyoji
                SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                Me.Panel2.Visible = True
                spdBody.Visible = True
                Me.ActiveControl = spdBody
        End Select
        m_mode = PI_Mode
    End Sub

    ''' <summary>
    ''' INI読込み（即伝プレビュー、印刷オンオフ）
    ''' </summary>
    Private Sub ReadIni()
        Dim strBuf As String = ""
        ' SokudenPreviewOn is True unless the stored value is exactly "0", so a missing key means
        ' preview on.
        Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", strBuf)
        m_Joken.SokudenPreviewOn = (strBuf <> "0")
        For i As Integer = 0 To 1
            strBuf = ""
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), strBuf)
            ' Only "0" or "1" changes a checkbox; any other value keeps the designer's state.
            If strBuf.Trim = "0" Then
                m_chkInsatuOn(i).Checked = False
            ElseIf strBuf.Trim = "1" Then
                m_chkInsatuOn(i).Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' INI書き込み
    ''' </summary>
    Private Sub WriteIni()
        ' Always writes "1" or "0", so the next ReadIni finds explicit values.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", If(m_Joken.SokudenPreviewOn, "1", "0"))
        For i As Integer = 0 To 1
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyInsatuOn(i), If(m_chkInsatuOn(i).Checked, "1", "0"))
        Next
    End Sub
#End Region

#Region "ボタンクリック"
    ''' <summary>
    ''' F10：発行（選択行の注文書・見積依頼書を出力し、発行フラグを更新）
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""
        Dim strPrinterNm As String = ""

        Try
            ' GetSelections returns one CellRange per selected block, and blocks may overlap.
            Dim rng() As CellRange = spdBody_Sheet1.GetSelections
            If rng Is Nothing OrElse rng.Length = 0 Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If
            ' At least one of the two document checkboxes must be on.
            If m_chkInsatuOn(0).Checked = False AndAlso m_chkInsatuOn(1).Checked = False Then
                strMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートの存在チェック
            If Com05.Com05_CheckFileExist(IO.Path.Combine(FK01.gstrXlsDirNm, m_ExcelTemplateNm), False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & IO.Path.Combine(FK01.gstrXlsDirNm, m_ExcelTemplateNm) & ")"
                Exit Try
            End If

            'プリンタ（詳細設定で選んだもの）
            If CheckZenkaiPritner(strPrinterNm) < 0 Then Exit Try

            '出力データ抽出（選択行、重なりは1回）
            m_dtPrintOn = m_dtDenpyo.Clone
            ' The Clone above copies only the schema. lstRow records imported indexes so
            ' overlapping blocks import each row once; for example, blocks 0–2 and 1–4 give rows
            ' 0, 1, 2, 3, 4. The r < Count test skips selected rows past the data.
            Dim lstRow As New List(Of Integer)
            For idx As Integer = 0 To rng.Length - 1
                For i As Integer = 0 To rng(idx).RowCount - 1
                    Dim r As Integer = rng(idx).Row + i
                    If r < m_dtDenpyo.Rows.Count AndAlso Not lstRow.Contains(r) Then
                        lstRow.Add(r)
                        m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(r))
                    End If
                Next
            Next

            '集約する：Key=仕入先ｺｰﾄﾞ＋発注日＋ご担当者＋直送先ｺｰﾄﾞ＋直送先名＋直送先住所＋直送先ＴＥＬ＋納期 が同じ伝票を
            '同一ページにまとめる（HDATA_NO_CSV を連結）
            If m_Joken.SummaryOn Then
                ' The merge key is ten columns, each trimmed and followed by a tab so neighbouring
                ' values cannot run together. The first row with a key is kept, and later matches
                ' only append their HDATA_NO_CSV (for example "101" becomes "101,205"); their
                ' other columns are dropped.
                Dim dtSum As DataTable = m_dtPrintOn.Clone
                Dim dicKey As New Dictionary(Of String, DataRow)
                For Each dr As DataRow In m_dtPrintOn.Rows
                    Dim strKey As String = ""
                    For Each strCol As String In New String() {"SIRSK_CD", "DEN_YMD", "GOTANTOU", "CHOKUSO_CD", "CHOKUSO_NM1", "CHOKUSO_NM2", "ADR1", "ADR2", "TELNO", "NOUKI_YMD"}
                        strKey &= dr.Item(strCol).ToString.Trim & vbTab
                    Next
                    If dicKey.ContainsKey(strKey) Then
                        dicKey(strKey).Item("HDATA_NO_CSV") = CStr(dicKey(strKey).Item("HDATA_NO_CSV")) & "," & CStr(dr.Item("HDATA_NO_CSV"))
                    Else
                        dtSum.ImportRow(dr)
                        ' The dictionary holds the row just imported into dtSum, so later appends
                        ' change that row in place.
                        dicKey.Add(strKey, dtSum.Rows(dtSum.Rows.Count - 1))
                    End If
                Next
                m_dtPrintOn = dtSum
            End If

            '明細データ取得
            If OrderSlipReport.GetData_Meisai(m_ds, strMsg) < 0 Then Exit Try

            ' The log records the first print row's order number and the row count after merging.
            FK01.FK01_WriteOpeLog("発行", "1行目の発注No: " & CStr(m_dtPrintOn.Rows(0).Item("HTU_NO")).Trim() & ", " &
                                  "指定伝票件数: " & CStr(m_dtPrintOn.Rows.Count))

            ' Switches the default printer for the output. Finally restores gstrDefaultPrinterNm
            ' even after an error.
            FK01.FK01_SetDefaultPrinter(strPrinterNm)

            '注文書 → 見積依頼書 の順
            For Each idx As Integer In New Integer() {1, 0}
                ' The order sheet (idx 1) is produced before the quote request (idx 0); unchecked
                ' documents are skipped.
                If Not m_chkInsatuOn(idx).Checked Then Continue For

                m_nowDocNm = If(idx = 1, C_DOCUMENT_TITLE_CHUMON, C_DOCUMENT_TITLE_IRAI)

                ' PrintData builds the whole document for every row of m_dtPrintOn. A failure
                ' stops before the document is shown and before any flag update.
                If PrintData(strMsg) < 0 Then Exit Try

                Dim frm As New FRM_COM01_Preview(m_nowDocNm, FK01.gstrMyTmpDirNm & "\" & m_nowDocNm, strPrinterNm)
                frm.SetDocument(Me.XlsxReport1.GetDocument(m_nowDocNm))
                ' Preview shows a modal dialog; otherwise the document goes straight to the
                ' printer.
                If chkPreview.Checked Then
                    frm.ShowDialog(Me)
                Else
                    frm.PrintDirect()
                End If
                frm.Dispose()

                '発行フラグ更新（注文書=DENHA_FL、見積依頼書=CHECK_FL）
                If idx = 1 Then
                    ' Each document's issued flag is updated right after that document is output.
                    ' If the order-sheet update fails, the quote request is not produced.
                    If OrderSlipReport.UpdateFl_DENHA_FL(strMsg) < 0 Then Exit Try
                Else
                    If OrderSlipReport.UpdateFl_CHECK_FL(strMsg) < 0 Then Exit Try
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 詳細設定で保存したプリンタ（m_iniKeyPrinterNm(0)）から印刷プリンタを取得する
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String) As Integer
        Dim zenkaiPrinterNm As String = ""
        Dim PrinterNm As String = ""
        ' Reads the printer saved under m_iniKeyPrinterNm(0). If Com02_CheckWanPrinter returns
        ' empty, the name it placed in PrinterNm is used instead.
        Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm(0), zenkaiPrinterNm)
        PO_PrinterNm = Com02.Com02_CheckWanPrinter(zenkaiPrinterNm, PrinterNm, False)
        If PO_PrinterNm = "" Then PO_PrinterNm = PrinterNm
        ' A missing printer is an error only for direct printing; with preview on, an empty name
        ' is accepted.
        If Me.chkPreview.Checked = False And PO_PrinterNm = "" Then
            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf &
                            "プリンタを設定してください", C_MSGBOX_TITLE, MessageBoxButtons.OK)
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>印刷処理（m_nowDocNm の帳票を m_dtPrintOn の伝票ごとに作る）</summary>
    Private Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255
        Try
            PO_ErrMsg = ""
            With Me.XlsxReport1
                .FileName = IO.Path.Combine(FK01.gstrXlsDirNm, m_ExcelTemplateNm)
                ' Starts the report under the document name that SubF10Syori later passes to
                ' GetDocument.
                .Report.Start(ReportMode.Immediate, m_nowDocNm)
                .Report.File()

                '仕入先CD順ソート、でなければ一覧の順（発注日・発注No の降順）
                Dim drs() As DataRow
                ' With SortSirskCd, rows are grouped by supplier code ascending, then newest date
                ' and highest number first; otherwise only the date and number order applies.
                ' Select with an empty filter returns every row.
                If m_Joken.SortSirskCd Then
                    drs = m_dtPrintOn.Select("", "SIRSK_CD ASC, DEN_YMD DESC, HTU_NO DESC")
                Else
                    drs = m_dtPrintOn.Select("", "DEN_YMD DESC, HTU_NO DESC")
                End If
                For i As Integer = 0 To drs.Length - 1
                    ' One call per print row, so a merged row prints all its slips together.
                    ' PrintDenpyo shows its own error, so PO_ErrMsg stays empty on this exit.
                    If PrintDenpyo(CStr(drs(i).Item("HDATA_NO_CSV"))) < 0 Then Exit Try
                Next

                .Report.End()
            End With
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally ends the page and the report again so an aborted report is closed.
            ' Exceptions from ending what is already ended are ignored.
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
    ''' 1枚分（HDATA_NO_CSV の伝票の明細）を書く
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_HDataNoCSV As String) As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255
        ' Price, amount and total are printed only on the order sheet, and only while
        ' Chumon_NotPrint_TnkKin is off.
        Dim blnTnkKin As Boolean = (m_nowDocNm = C_DOCUMENT_TITLE_CHUMON AndAlso Not m_Joken.Chumon_NotPrint_TnkKin)

        Try
            ' Details of every slip in the list, for example "HDATA_NO IN (101,205)", ordered by
            ' slip and then line.
            Dim drs() As DataRow = m_dtMeisai.Select("HDATA_NO IN (" & PI_HDataNoCSV & ")", "HDATA_NO ASC, LINE_NO ASC")
            Dim intPageNo As Integer = 1
            Dim intCnt As Integer = 0
            Dim decTotal As Decimal = 0
            ' Page 1's header comes from the first detail row and later headers from the row that
            ' opens each page, so merged slips share those rows' header values. An empty result
            ' makes drs(0) throw, which Catch reports.
            MakeNewPage(intPageNo, drs(0))

            With Me.XlsxReport1
                For Each dr As DataRow In drs
                    '消費税行は除く
                    If CInt(dr.Item("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then Continue For

                    ' Tax lines are skipped without being counted. After 15 written details a new
                    ' page starts; for example, 32 details give pages of 15, 15 and 2.
                    If intCnt = C_DSN_MEISAI_CNT Then
                        intPageNo += 1
                        MakeNewPage(intPageNo, dr)
                        intCnt = 0
                    End If
                    ' For example, the 7th detail on a page (intCnt = 6) starts at row offset 12.
                    Dim intTopRow As Integer = intCnt * C_DSN_ROWS

                    If m_Joken.PrintItemCode Then
                        ' Cell(name, 0, intTopRow) writes intTopRow rows below the named template
                        ' cell. Output code and name fields fall back to the internal ones when
                        ' blank.
                        .Cell("**商品コード", 0, intTopRow).Value = If(CStr(dr.Item("OUTHIN_CD")).Trim <> "", CStr(dr.Item("OUTHIN_CD")), CStr(dr.Item("HIN_CD")))
                    End If
                    .Cell("**品名１", 0, intTopRow).Value = If(CStr(dr.Item("OUTHIN_NM1")).Trim <> "", CStr(dr.Item("OUTHIN_NM1")), CStr(dr.Item("HIN_NM1")))
                    If m_Joken.PrintItemName2 Then
                        .Cell("**品名２", 0, intTopRow).Value = If(CStr(dr.Item("OUTHIN_NM2")).Trim <> "", CStr(dr.Item("OUTHIN_NM2")), CStr(dr.Item("KIKAKU")))
                    End If
                    ' Quantity and unit stay blank when SUR is 0, and weight likewise when JUR is
                    ' 0.
                    If CDec(dr.Item("SUR")) <> 0 Then
                        .Cell("**数量", 0, intTopRow).Value = DecimalFormatString(CDec(dr.Item("SUR")), FK01.gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                        .Cell("**単位", 0, intTopRow).Value = CStr(dr.Item("TANI_NM"))
                    End If
                    If CDec(dr.Item("JUR")) <> 0 Then
                        .Cell("**重量", 0, intTopRow).Value = DecimalFormatString(CDec(dr.Item("JUR")), FK01.gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                    End If
                    If blnTnkKin Then
                        .Cell("**単価", 0, intTopRow).Value = DecimalFormatString(CDec(dr.Item("TANKA")), FK01.gKetaTANKA_SYOSU_DISP, m_Joken.TankaInjiDecZero)
                        .Cell("**金額", 0, intTopRow).Value = Com06.ToCurrency(CDec(dr.Item("KIN")).ToString("0"))
                        ' The total sums the unrounded KIN values; rounding happens only when a
                        ' line or the total is formatted.
                        decTotal += CDec(dr.Item("KIN"))
                    End If
                    If m_Joken.FixedPrintDeliveryDate Then
                        .Cell("**明細納期", 0, intTopRow).Value = Com06.ToYMDFormat(CStr(dr.Item("MEI_NOUKI_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    .Cell("**備考１", 0, intTopRow).Value = CStr(dr.Item("BIKOU"))
                    .Cell("**備考２", 0, intTopRow).Value = CStr(dr.Item("BIKOU2"))

                    intCnt += 1
                Next

                ' The total is written once, after the loop, so it appears only on the last page.
                ' Page.End closes that page; MakeNewPage closes the earlier ones.
                If blnTnkKin Then .Cell("**合計金額").Value = Com06.ToCurrency(decTotal.ToString("0"))
                .Page.End()
            End With
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 新しいページ（ヘッダー）
    ''' </summary>
    Private Sub MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow)
        With Me.XlsxReport1
            ' Ends the previous page except before page 1, then starts a page and repeats the
            ' layout rows.
            If PI_PageNo <> 1 Then .Page.End()
            .Page.Start(m_nowDocNm, "1")
            .Page.Repeat(1, C_DSN_PAGEROW)

            '仕入先名（敬称）
            If CStr(PI_dr("SIRSK_NM2")).Trim = "" Then
                .Cell("**仕入先名１").Value = CStr(PI_dr("SIRSK_NM1")).Trim & " " & CStr(PI_dr("KEISYO_NM"))
            Else
                .Cell("**仕入先名１").Value = CStr(PI_dr("SIRSK_NM1")).Trim
                .Cell("**仕入先名２").Value = CStr(PI_dr("SIRSK_NM2")).Trim & " " & CStr(PI_dr("KEISYO_NM"))
            End If
            .Cell("**ご担当者名").Value = CStr(PI_dr("GOTANTOU"))

            .Cell("**Page").Value = "ﾍﾟｰｼﾞ : " & CStr(PI_PageNo)
            .Cell("**発注No").Value = CStr(PI_dr("HTU_NO")).Trim
            .Cell("**発注日").Value = Com06.ToYMDFormat(CStr(PI_dr("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)
            .Cell("**受注No").Value = CStr(PI_dr("JYU_NO")).Trim
            ' The header delivery date uses the same FixedPrintDeliveryDate switch as the
            ' per-detail date.
            If m_Joken.FixedPrintDeliveryDate Then
                .Cell("**納期").Value = Com06.ToYMDFormat(CStr(PI_dr("NOUKI_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)
            End If
            .Cell("**件名").Value = CStr(PI_dr("KENMEI"))
            .Cell("**摘要").Value = CStr(PI_dr("TEKI_NM1")).Trim & CStr(PI_dr("TEKI_NM2")).Trim
            .Cell("**コメント").Value = m_Joken.Comment

            '直送先
            .Cell("**直送先名１＋２").Value = CStr(PI_dr("CHOKUSO_NM1")).Trim & " " & CStr(PI_dr("CHOKUSO_NM2")).Trim
            ' The postal mark is added only when a postal code exists.
            If CStr(PI_dr("CHOKUSO_POST_NO")).Trim <> "" Then
                .Cell("**直送先郵便番号").Value = "〒" & CStr(PI_dr("CHOKUSO_POST_NO"))
            End If
            .Cell("**直送先住所１＋２").Value = CStr(PI_dr("CHOKUSO_ADR1")).Trim & " " & CStr(PI_dr("CHOKUSO_ADR2")).Trim
            Dim strTelFax As String = ""
            ' The five trailing spaces follow the TEL part only. Both numbers give "TEL：1
            ' FAX：2"; FAX alone gives "FAX：2".
            If CStr(PI_dr("CHOKUSO_TEL")).Trim <> "" Then strTelFax = "TEL：" & CStr(PI_dr("CHOKUSO_TEL")).Trim & "     "
            If CStr(PI_dr("CHOKUSO_FAX")).Trim <> "" Then strTelFax &= "FAX：" & CStr(PI_dr("CHOKUSO_FAX")).Trim
            .Cell("**直送先TELFAX").Value = strTelFax

            '自社
            .Cell("**自社名").Value = CStr(PI_dr("KAISYA_NM")).Trim
            .Cell("**事業所名").Value = CStr(PI_dr("JIGYOU_NM")).Trim
            .Cell("**文書印字１").Value = CStr(PI_dr("PRINT_MOJI1")).Trim
            .Cell("**文書印字２").Value = CStr(PI_dr("PRINT_MOJI2")).Trim
            .Cell("**文書印字３").Value = CStr(PI_dr("PRINT_MOJI3")).Trim
            .Cell("**担当者").Value = CStr(PI_dr("TAN_NM"))
            .Cell("**品名２タイトル").Value = FK01.gstrKIKAKU_TITLE
        End With
    End Sub

    ''' <summary>
    ''' 数量・単価・重量を小数桁で書式化し、小数部がすべて0の時の印字（Zero／Space／Nasi）を適用する
    ''' </summary>
    Private Function DecimalFormatString(ByVal PI_dec As Decimal, ByVal PI_syosuKeta As Integer, ByVal PI_zeroStyle As OrderSlipReport.enmInjiDecimalZero) As String
        ' Fixed-point text with PI_syosuKeta decimals. With 0 decimals the value goes straight to
        ' ToCurrency.
        Dim strWork As String = PI_dec.ToString("F" & PI_syosuKeta)
        If PI_syosuKeta = 0 Then Return Com06.ToCurrency(strWork)
        ' The fraction is the last PI_syosuKeta characters; for example, 12 with 2 decimals is
        ' "12.00", so the fraction is "00".
        Dim strDec As String = strWork.Substring(strWork.Length - PI_syosuKeta, PI_syosuKeta)
        ' A non-zero fraction or the Zero style keeps every decimal; for example, 12.5 prints from
        ' "12.50".
        If CDec(strDec) <> 0 Or PI_zeroStyle = OrderSlipReport.enmInjiDecimalZero.Zero Then
            Return Com06.ToCurrency(strWork)
        End If
        ' Otherwise the dot and decimals are cut, so "12.00" becomes "12". Space appends syosuKeta
        ' + 1 blanks (3 here) in their place; other styles return just "12".
        Dim strInt As String = Com06.ToCurrency(strWork.Substring(0, strWork.Length - (PI_syosuKeta + 1)))
        If PI_zeroStyle = OrderSlipReport.enmInjiDecimalZero.Space Then
            Return strInt & Space(PI_syosuKeta + 1)
        End If
        Return strInt
    End Function
#End Region

    ''' <summary>帳票Errorイベント</summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors are passed to Com02_JudgeVBReportError for handling.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

End Class
