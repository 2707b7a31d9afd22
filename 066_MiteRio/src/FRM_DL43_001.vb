' Lists sales slips for export documents and writes a packing list and/or invoice workbook for
' each selected slip from an Excel design template. The search fills shared conditions (m_Joken)
' from the screen, loads slip headers into a DataSet, and shows them in the grid. F11 then copies
' the selected rows, loads their detail lines and builds the files through PrintData, PrintDenpyo
' and MakeNewPage. PrintData marks each document as issued after its file is saved. When started
' with the instant-slip parameter, the form runs search and output for one data number and closes
' without being shown.
Option Explicit On
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports AdvanceSoftware.VBReport
Imports BI = MiteRio.MDL_DL43_001
''' <summary>
''' Screen for the export-document run. The slip tables, the condition object and the progress
''' window it uses are members shared with the BI module and the rest of the class, so the search
''' and output steps must run in the order search, select, then F11.
''' </summary>
Public Class FRM_DL43_001

#Region "定数"

    'セルスタイル
    Private Const C_STYLENAME_TEXT As String = "styText"                '左寄せ
    ''' <summary>
    ''' Named grid styles: registered once in SetSpdDefine and applied by name in ShowData, so a
    ''' renamed constant must stay the same in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     '右寄せ
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"   '中央寄せ
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    'シート名表示（フォーマット名）
    Private Const C_XLS_SHEET_NM_PACKING As String = "PACKING LIST"
    Private Const C_XLS_SHEET_NM_INVOICE As String = "INVOICE"

    'デザインシート関連
    Private Const C_DSN_PAGEROW_PACKING As Integer = 70  '帳票タイトルエリアを除外した明細１ページ部分行数（罫線込）
    ''' <summary>
    ''' Two-line items are used when neither the product code nor product name 2 is printed;
    ''' otherwise PrintDenpyo switches to three lines per item and the smaller limit.
    ''' </summary>
    Private Const C_DSN_MEISAI_CNT_PACKING_2 As Integer = 16   'コード＋品名２行の時、明細１ページに表示できる最大件数
    Private Const C_DSN_MEISAI_CNT_PACKING_3 As Integer = 11   'コード＋品名２行、品名３行の時、明細１ページに表示できる最大件数
    ''' <summary>
    ''' Invoice counterparts of the packing-list page values, chosen in PrintDenpyo and MakeNewPage
    ''' when the format number is 1.
    ''' </summary>
    Private Const C_DSN_PAGEROW_INVOICE As Integer = 71  '帳票タイトルエリアを除外した明細１ページ部分行数（罫線込）
    Private Const C_DSN_MEISAI_CNT_INVOICE_2 As Integer = 16  '同上
    Private Const C_DSN_MEISAI_CNT_INVOICE_3 As Integer = 11  '同上

#End Region

#Region "列挙体"
    ''' <summary>
    ''' Screen state. InitErr hides the condition panel, Init shows it, and Hyoji shows the result
    ''' panel and grid; only Hyoji enables F11.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    'スプレッド列-----
    Private Enum enmCol
        DenYmd = 0
        DenNo
        TokskNm1
        NounyuNm1
        TanNm
        InpmanRm
        PackingFl
        InvoiceFl

        ListEnd
    End Enum
    '-------------------

#End Region

#Region "変数"

    ''' <summary>
    ''' The last mode passed to SubChangeMode. It is set even when the mode value is not recognised.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' True only in instant-slip mode. It suppresses bringing the main screen to front when the
    ''' progress window closes, because the form itself is never shown.
    ''' </summary>
    Private m_sokuden As Boolean = False

    ''' <summary>
    ''' Holds the data loaded by the BI module. ReadData disposes it and creates a new one on each
    ''' search; F11 passes the same instance on to load details.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Paths written by the current F11 run. It is cleared at the start of each run and opened one
    ''' by one when preview is checked.
    ''' </summary>
    Private m_fileArr As New List(Of String)

    ''' <summary>
    ''' Template file name inside gstrXlsDirNm, built from the program id and name in the
    ''' constructor.
    ''' </summary>
    Public m_ExcelTemplateNm As String
#End Region

#Region "フォームロード、アンロード"

    ''' <summary>
    ''' Restores the saved window geometry and preview choice, prepares the grid and sets the
    ''' default search conditions. Any exception is shown and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Dim strMsg As String = ""
        Dim strTmp As String = ""
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        Me.InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Try
            'タイトルバー
            Me.Text = Me.lblFrmTitle.Text

            '画面表示
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '保存されたウィンドウ状態
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                If strTmp = CStr(Windows.Forms.FormWindowState.Maximized) Then    '最大化
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strTmp = CStr(Windows.Forms.FormWindowState.Minimized) Then    '最小化
                    '最小化の時は何もしない
                Else
                    ' Size and position are restored only for the normal state. Each key is
                    ' applied on its own, so a missing key keeps the designer value for that
                    ' property alone.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then Me.Width = CInt(strTmp)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then Me.Height = CInt(strTmp)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then Me.Top = CInt(strTmp)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then Me.Left = CInt(strTmp)
                End If
            End If
            '前回のプレビュー有無
            Me.chkPreview.Checked = True
            ' Preview defaults to checked, so only an explicit "0" saved by FormClosing turns it
            ' off.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTmp)
            If strTmp = "0" Then Me.chkPreview.Checked = False

            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' The conditions are reset before ReadIni, because ReadIni writes the saved sort order
            ' into the same object.
            m_Joken.Initialize()
            ReadIni()
            ' Sending the panels to the back changes their docking order, so the filled result
            ' panel takes the space left by the title and footer panels.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'スプレッド列設定
            Me.spdBody.Visible = False
            Me.spdBody.Dock = DockStyle.Fill
            ' SetSpdDefine shows its own error message, so a failure here only skips the remaining
            ' defaults and leaves strMsg empty.
            If Me.SetSpdDefine <> 0 Then Exit Try

            Me.rdoHakkoYet.Checked = True
            Me.chkFormat_Packing.Checked = True
            Me.chkFormat_Invoice.Checked = True

            Me.txtChgYmdFr.Text = ""
            Me.txtChgYmdTo.Text = ""
            Me.txtDenNoFr.Text = ""
            Me.txtDenNoTo.Text = ""
            Me.txtTokskCd.Text = ""
            Me.lblTokskNm.Text = ""
            ' Settings on the customer code box for foreign customers. They are left as they
            ' stand, because their meaning lies in the control's own code.
            Me.txtTokskCd.m_GaikokuCheckOn = 2
            Me.txtTokskCd.m_GaikokuLockOn = 1

            ' Fills the business unit combo and then selects the entry matching the code held in
            ' m_Joken. ReadData later reads the selected item's Tag back into m_Joken.JigyouCd.
            Call FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            Call FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)
            '通常処理はフォームロードに記述

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォーム表示時に実行する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_DL43_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts the form in one of two ways. Normally it enters Init mode. When the additional
        ' parameters name the instant-slip caller, it runs the whole output once and closes.
        Dim strMsg As String = ""
        Try
            'アクティブPG設定
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Try

            'ショートカットキー設定
            Call SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' At least four parameters are needed, because index 2 selects the caller and index 3
            ' carries the data number to print.
            If gstrAddParam.Length > 3 Then
                If gstrAddParam(2) = "売上即伝" Then
                    '即伝から呼び出された場合（売上伝票発行権限が必要）
                    If gstrAddParam(3).Trim = "" Then
                        strMsg = "即伝発行する売上データNoが指定されていません"
                        Exit Try
                    End If
                    '初期化
                    SubChangeMode(MyMode.InitErr)

                    m_sokuden = True
                    Me.Visible = False
                    m_Joken.DataNo = gstrAddParam(3)
                    ' Selects "all" issue state and all booking states, so the slip is found
                    ' whatever its flags are. Because "all" is chosen, btnSearch_Click selects
                    ' only the first grid row, which becomes the single slip SubF11Syori prints.
                    rdoHakkoAll.Checked = True
                    radKeijoAll.Checked = True
                    chkFormat_Packing.Checked = True
                    chkFormat_Invoice.Checked = True
                    ' Preview is forced on so the generated files open. The user's own choice is
                    ' put back before Close, so FormClosing saves the user's choice rather than
                    ' the forced value.
                    Dim bakPreviewCheck As Boolean = chkPreview.Checked
                    chkPreview.Checked = True
                    btnSearch_Click(Nothing, Nothing)
                    SubF11Syori()
                    chkPreview.Checked = bakPreviewCheck
                    Me.Close()
                Else
                    SubChangeMode(MyMode.Init)
                End If
            Else
                SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window state, geometry, preview choice and sort setting for the next start. The
    ''' constructor and ReadIni read these same keys.
    ''' </summary>
    Private Sub FRM_DL43_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Call FK01_WriteOpeLog("終了", "")
        'ウィンドウ状態保存（※最大化、通常サイズ時のみ保存。最小化は元に戻して保存する。）
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        'プレビュー有無
        If Me.chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        WriteIni()
    End Sub

    ''' <summary>
    ''' F1 runs the search. The key is ignored while a custom control's dropdown is open, so the key
    ''' stays with that control, and while the form is disabled during processing.
    ''' </summary>
    Private Sub FRM_DL43_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub    'カスタムコントロールがドロップダウン表示中の時、関数抜ける
        If Me.Enabled = False Then Exit Sub    'ボタン押下後Disabledの時、関数抜ける
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region

#Region "スプレッド列設定"
    ''' <summary>
    ''' Configures the result grid: top tab strip, resizable columns, fixed row height, extended
    ''' multi-row selection, one frozen column, no row header, and the four named styles. It returns
    ''' 0 on success and -255 if any style registration fails or an exception occurs; the message is
    ''' shown here.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            '初期化
            Me.spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            SpdComm.SetFocusIndicator(Me.spdBody)           'セルフォーカス設定
            SpdComm.ChangeInputmap(Me.spdBody)

            '列幅は変更可
            Me.spdBody_Sheet1.Columns.Default.Resizable = True

            '行のリサイズ不可
            Me.spdBody_Sheet1.Rows.Default.Resizable = False
            ' Extended selection lets the user pick several ranges. SubF11Syori reads them with
            ' GetSelections and prints each row once.
            Me.spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect

            '列フリーズ
            Me.spdBody_Sheet1.FrozenColumnCount = 1
            '行ヘッダ非表示
            Me.spdBody_Sheet1.RowHeader.Visible = False

            'セルスタイル設定
            If SpdComm.AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try    '左寄せ
            If SpdComm.AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try    '右寄せ
            If SpdComm.AddNamedStyle_Text(Me.spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try    '中央寄せ
            ' Currency style from -99999999999999 to 99999999999999 with no decimals. It is
            ' registered here, but ShowData does not apply it to any column.
            If SpdComm.AddNamedStyle_Currency(Me.spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return intRtn

    End Function
#End Region

    ''' <summary>
    ''' 詳細設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Opens the detail settings dialog. When it closes with OK, the search runs again so the
        ' list is refreshed. The dialog is disposed in every case.
        Dim strMsg As String = ""
        Dim frm003 As FRM_DL43_002 = Nothing
        Try
            frm003 = New FRM_DL43_002
            If frm003.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If frm003 IsNot Nothing Then
                frm003.Dispose()
                frm003 = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs the search. It disables the form, validates, loads slips, fills the grid, closes the
    ''' progress window, sets the default selection and enters Hyoji mode. Each failure exits early,
    ''' and the Finally re-enables the form and shows any message.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim strHakkoKbn As String

        Try
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Me.Panel2.Visible = False
            Me.spdBody.Visible = False

            ' This text is used only for the operation log. "Unissued" is the fallback when
            ' neither of the other two radio buttons is checked.
            Select Case True
                Case rdoHakkoAlready.Checked
                    strHakkoKbn = "発行済"
                Case rdoHakkoAll.Checked
                    strHakkoKbn = "全て"
                Case Else
                    strHakkoKbn = "未発行"
            End Select
            Call FK01_WriteOpeLog("検索", "発行区分: " & strHakkoKbn & ", " &
                                  "更新日: " & Me.txtChgYmdFr.Text & " ～ " & Me.txtChgYmdTo.Text & ", " &
                                  "得意先コード: " & Me.txtTokskCd.Text)

            If FncErrCheck() < 0 Then Exit Try

            'プログレスバー
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '集計処理
            If Me.ReadData() < 0 Then Exit Try
            ' With no rows, focus goes back to the checked issue-state radio button and the
            ' message is shown by the Finally. The grid stays hidden and the mode is not changed.
            If m_dtDenpyo.Rows.Count < 1 Then
                Select Case True
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = rdoHakkoAll
                    Case Else
                        Me.ActiveControl = rdoHakkoYet
                End Select
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            If m_dtDenpyo.Rows.Count <> 0 Then
                ' For example, 1234 rows show as "1,234 件". The bar maximum is set to the row
                ' count so ShowData's per-row CountUp fills it.
                Me.lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                'スプレッドに設定
                If ShowData() < 0 Then Exit Try
                Me.spdBody.Visible = True
                ' Scrolls the grid so the first row and left columns are in view, then leaves the
                ' active cell on the first cell.
                Me.spdBody.ActiveSheet.SetActiveCell(0, 1)
                Me.spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                Me.spdBody.ActiveSheet.SetActiveCell(0, 0)
                Me.spdBody.ShowActiveCell(VerticalPosition.Bottom, HorizontalPosition.Right)

            End If

            If m_frmSyori IsNot Nothing Then
                ' In instant-slip mode the form is hidden, so bringing the main screen forward is
                ' skipped.
                If Not m_sokuden Then
                    Call FK01_FncToTopGamen(Me.Handle, strMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' For unissued slips every row is pre-selected for output. For the other states only
            ' the first row is selected, so already issued documents are not reprinted by
            ' accident.
            If rdoHakkoYet.Checked Then
                Call btnAllChoose_Click(Nothing, Nothing)
            Else
                Me.spdBody.ActiveSheet.AddSelection(0, 0, 1, 7)
            End If

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' Closes the progress window again in case an early exit skipped the normal close.
            ' Errors there are swallowed so the form is always re-enabled.
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub

    ''' <summary>
    ''' Checks the search inputs before loading. It returns 0 when they pass and -255 otherwise.
    ''' Messages for the range checks and the format check are shown here, so the caller only tests
    ''' the result.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            ' Applies the date-range correction first, so an end date earlier than the start date
            ' has already been raised to the start date before the comparison below.
            Call Me.txtDenYmdFr_Validated(Nothing, Nothing)


            If Trim(Me.txtChgYmdFr.Text) <> "" And Trim(Me.txtChgYmdTo.Text) <> "" Then
                ' The dates are compared as strings. This orders correctly only while both hold
                ' dates of the same fixed-width digit form.
                If Me.txtChgYmdFr.Text > Me.txtChgYmdTo.Text Then
                    Me.ActiveControl = Me.txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            If Trim(Me.txtDenNoFr.Text) <> "" And Trim(Me.txtDenNoTo.Text) <> "" Then
                ' Slip numbers are compared as integers, so "9" is less than "10". Non-numeric
                ' text makes CInt raise, and the catch reports it.
                If CInt(Me.txtDenNoFr.Text) > CInt(Me.txtDenNoTo.Text) Then
                    Me.ActiveControl = Me.txtDenNoTo
                    MessageBox.Show("売上Noの範囲指定が不正です", "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If
            If chkFormat_Packing.Checked = False And chkFormat_Invoice.Checked = False Then
                Me.ActiveControl = chkFormat_Packing
                strMsg = "帳票種類はどれか１つ以上チェックをつけてください"
                ' This message is shown directly and strMsg is then cleared, so the Finally does
                ' not show it a second time.
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strMsg = ""
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' Copies the screen conditions into m_Joken, rebuilds m_ds and calls BI.GetData_Denpyo with
    ''' it. It returns 0 on success and -255 on a validation failure, a load error or cancel,
    ''' showing the message itself.
    ''' </summary>
    Private Function ReadData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            Select Case True
                Case rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = enmHakkoKbn.All
                Case rdoHakkoYet.Checked
                    ' For unissued or issued searches, at least one of the two document checkboxes
                    ' must be on. Their states are stored so the query can test each document type
                    ' on its own.
                    If chkHakkoMi_Packing.Checked = False AndAlso chkHakkoMi_Invoice.Checked = False Then
                        strMsg = "未発行の検索対象を１つ以上チェックしてください"
                        Me.ActiveControl = chkHakkoMi_Packing
                        Exit Try
                    End If
                    m_Joken.HakkoKbn = enmHakkoKbn.Yet
                    m_Joken.HakkoMi_Packing = chkHakkoMi_Packing.Checked
                    m_Joken.HakkoMi_Invoice = chkHakkoMi_Invoice.Checked
                Case rdoHakkoAlready.Checked
                    If chkHakkoSumi_Packing.Checked = False AndAlso chkHakkoSumi_Invoice.Checked = False Then
                        strMsg = "発行済の検索対象を１つ以上チェックしてください"
                        Me.ActiveControl = chkHakkoSumi_Packing
                        Exit Try
                    End If
                    m_Joken.HakkoKbn = enmHakkoKbn.Already
                    m_Joken.HakkoSumi_Packing = chkHakkoSumi_Packing.Checked
                    m_Joken.HakkoSumi_Invoice = chkHakkoSumi_Invoice.Checked
            End Select

            ' If no booking radio button is checked, KeijoFl keeps its previous value.
            Select Case True
                Case radKeijoAll.Checked
                    m_Joken.KeijoFl = enmKeijoFl.All
                Case radKeijoOn.Checked
                    m_Joken.KeijoFl = enmKeijoFl.FlgOn
                Case radKeijoOff.Checked
                    m_Joken.KeijoFl = enmKeijoFl.FlgOff
            End Select

            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim
            m_Joken.DenNoFr = Me.txtDenNoFr.Text.Trim
            m_Joken.DenNoTo = Me.txtDenNoTo.Text.Trim
            m_Joken.TokskCd = Me.txtTokskCd.Text.Trim
            ' The business unit code comes from the Tag of the selected combo item, not from its
            ' text. An empty selection makes this line raise, and the catch reports it.
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim

            If m_frmSyori IsNot Nothing Then m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous DataSet is disposed before a new one is made, so tables from an earlier
            ' search do not stay in memory.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If BI.GetData_Denpyo(m_ds, strMsg) < 0 Then Exit Try
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)                    'プログレスバー＋１
                ' DoEvents lets the progress window handle a click on cancel before CancelClicked
                ' is read.
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    'キャンセルが押された時の処理
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If
            intRtn = 0
        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' スプレッドに結果表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try

            With Me.spdBody_Sheet1
                ' The row count is set from the slip table first, so the range styles below cover
                ' exactly those rows. Every cell gets the left style, then the slip number column
                ' is right-aligned and the two flag columns are centred.
                .RowCount = m_dtDenpyo.Rows.Count
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT  '全列
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT    '伝票No
                .Cells(0, 6, .RowCount - 1, 7).StyleName = C_STYLENAME_TEXT_CENTER    '帳票発行状況

                For intRow As Integer = 0 To m_dtDenpyo.Rows.Count - 1
                    Dim dr As DataRow = m_dtDenpyo.Rows(intRow)
                    .Cells(intRow, enmCol.DenYmd).Text = Com06_DayFmt(dr("DEN_YMD").ToString)
                    .Cells(intRow, enmCol.DenNo).Text = dr("DEN_NO").ToString
                    .Cells(intRow, enmCol.TokskNm1).Text = dr("TOKSK_NM1").ToString
                    .Cells(intRow, enmCol.NounyuNm1).Text = dr("NOUNYU_NM1").ToString
                    .Cells(intRow, enmCol.TanNm).Text = dr("TAN_RM").ToString
                    .Cells(intRow, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString

                    ' A flag of "1" shows as issued; any other value, including an empty one,
                    ' shows as unissued.
                    If dr("PACKLIST_FL").ToString = "1" Then
                        .Cells(intRow, enmCol.PackingFl).Text = "発行済"
                    Else
                        .Cells(intRow, enmCol.PackingFl).Text = "未発行"
                    End If

                    If dr("INVOICE_FL").ToString = "1" Then
                        .Cells(intRow, enmCol.InvoiceFl).Text = "発行済"
                    Else
                        .Cells(intRow, enmCol.InvoiceFl).Text = "未発行"
                    End If

                    If m_frmSyori IsNot Nothing Then
                        Call m_frmSyori.CountUp(1)                    'プログレスバー＋１
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            'キャンセルが押された時の処理
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With

            ' Switching to Hyoji here enables F11 even when ShowData is called before the caller
            ' finishes its own steps.
            Call SubChangeMode(MyMode.Hyoji)

            intRtn = 0
        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Applies one of three screen modes: panel visibility, function-key availability and focus.
    ''' The state is kept in m_mode. An unrecognised value only produces a message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try
            'モード別処理
            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'F5ボタン"一覧印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   'F6ボタン"画面印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'F7ボタン"新規ﾃﾞｰﾀ"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'F8ボタン"削除"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'F9ボタン"確定"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   'F10ボタン"キャンセル"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   'F11ボタン"その他処理"使用不可

                Case MyMode.Init
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'F5ボタン"一覧印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   'F6ボタン"画面印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'F7ボタン"新規ﾃﾞｰﾀ"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'F8ボタン"削除"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'F9ボタン"確定"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   'F10ボタン"キャンセル"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   'F11ボタン"その他処理"使用不可

                    Me.Panel2.Visible = False

                    Me.ActiveControl = Me.rdoHakkoYet

                Case MyMode.Hyoji
                    Me.Panel2.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   'F5ボタン"一覧印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   'F6ボタン"画面印字"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'F7ボタン"新規ﾃﾞｰﾀ"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'F8ボタン"削除"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'F9ボタン"確定"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   'F10ボタン"キャンセル"使用不可
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)    'F11ボタン"その他処理"使用可

                    Me.spdBody.Visible = True

                    Me.ActiveControl = Me.spdBody
                Case Else
                    '入力パラメータエラー
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            '画面状態保持
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region "その他処理実処理"
    ''' <summary>
    ''' F5–F10 are overridden with empty bodies, so those keys do nothing on this screen.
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
    ''' Outputs the selected slips. It checks the selection, output folder and template, copies the
    ''' selected rows into m_dtPrintOn, loads detail lines and calls PrintData. It then either opens
    ''' every file or reports completion.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String = ""

        Try
            '選択状態取得
            Dim ranges() As FarPoint.Win.Spread.Model.CellRange = Me.spdBody_Sheet1.GetSelections
            If ranges.Length = 0 Then
                strMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If
            '処理中表示*********************
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' 処理開始パス、ファイル名取得処理
            Dim OutputDir As String = ""
            ' The output folder comes from the saved ZenkaiDir key, falling back to the temporary
            ' folder. A saved folder that no longer exists stops the run rather than falling back.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiDir", OutputDir)
            If OutputDir = "" Then
                OutputDir = gstrMyTmpDirNm
            Else
                If IO.Directory.Exists(OutputDir) = False Then
                    strMsg = "指定されたフォルダがありません" & vbCrLf & "(" & OutputDir & ")"
                    Exit Try
                End If
            End If

            m_fileArr.Clear()

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf &
                "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' 伝票データを出力対象Tableにコピー
            m_dtPrintOn = m_dtDenpyo.Clone

            ' Overlapping selections can cover the same row twice. The set makes each row be
            ' imported, and so printed, only once. For example, ranges rows 0–2 and rows 1–3
            ' import rows 0, 1, 2 and 3.
            Dim importedRows As New HashSet(Of Integer)
            For Each rngRow As FarPoint.Win.Spread.Model.CellRange In ranges
                For i As Integer = 0 To rngRow.RowCount - 1
                    Dim RowIdx As Integer = rngRow.Row + i
                    If Not importedRows.Add(RowIdx) Then Continue For
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(RowIdx))
                Next
            Next

            ' Detail lines are loaded into the same DataSet after the selection is known.
            ' PrintDenpyo later filters m_dtMeisai by each slip's data number.
            If BI.GetData_Meisai(m_ds, strMsg) < 0 Then Exit Try

            Call FK01_WriteOpeLog("エクセル", "1行目の売上No: " & CInt(m_dtPrintOn.Rows(0).Item("DEN_NO")) &
                                  ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            If PrintData(OutputDir, strMsg) < 0 Then Exit Try

            ' With preview on, every file written in this run is opened. Otherwise a single
            ' completion message is shown.
            If chkPreview.Checked Then
                For ii As Integer = 0 To m_fileArr.Count - 1
                    COM08_OpenFile(m_fileArr(ii))
                Next
            Else
                MessageBox.Show("出力しました", "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            If strMsg <> "" Then MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one workbook per selected slip and checked format: all packing lists first, then all
    ''' invoices. After each save it updates that document's issued flag and records the path. It
    ''' returns 0 when done and -255 on error or cancel, passing the message out in PO_ErrMsg. Files
    ''' and flags written before a failure or cancel remain.
    ''' </summary>
    Protected Function PrintData(PI_Dir As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The progress maximum is one step per slip per format. For example, 5 slips with both
            ' formats checked gives 10 steps.
            Dim MaxPage As Integer = m_dtPrintOn.Rows.Count
            If chkFormat_Packing.Checked = True And chkFormat_Invoice.Checked = True Then MaxPage *= 2

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            m_frmSyori.SetBarValue(MaxPage, 0, 0)

            Dim drw() As DataRow
            ' Order is by customer code when the saved sort setting is on. Within that, and
            ' otherwise, the newest date comes first, then the highest data number.
            If m_Joken.SortTokskCd Then
                drw = m_dtPrintOn.Select("", "TOKSK_CD ASC, DEN_YMD DESC, DATA_NO DESC ")
            Else
                drw = m_dtPrintOn.Select("", "DEN_YMD DESC, DATA_NO DESC ")
            End If

            Dim dataNo As Integer
            Dim strDenNo As String
            Dim strTokskNm As String

            ' Pass 0 is the packing list and pass 1 the invoice. An unchecked format skips its
            ' whole pass.
            For intPrintID As Integer = 0 To 1
                If intPrintID = 0 Then
                    If chkFormat_Packing.Checked = False Then Continue For
                Else
                    If chkFormat_Invoice.Checked = False Then Continue For
                End If

                For i As Integer = 0 To drw.Length - 1
                    strDenNo = CStr(drw(i).Item("DEN_NO")).Trim
                    dataNo = CInt(drw(i).Item("DATA_NO"))
                    strTokskNm = CStr(drw(i).Item("TOKSK_NM1")).Trim

                    If PrintDenpyo(intPrintID, dataNo) < 0 Then Exit Try

                    '禁止文字削除
                    strTokskNm = strTokskNm.Replace("\", "")
                    strTokskNm = strTokskNm.Replace("/", "")
                    strTokskNm = strTokskNm.Replace(":", "")
                    strTokskNm = strTokskNm.Replace("*", "")
                    strTokskNm = strTokskNm.Replace("?", "")
                    strTokskNm = strTokskNm.Replace("""", "")
                    strTokskNm = strTokskNm.Replace("<", "")
                    strTokskNm = strTokskNm.Replace(">", "")
                    strTokskNm = strTokskNm.Replace("|", "")

                    'ファイル名は「帳票種類(得意先名_伝票No).xlsx」
                    Dim strFileNm As String = ""
                    If intPrintID = 0 Then
                        Com05_PathBuild(PI_Dir, "PACKING LIST(" & strTokskNm & "_伝票No" & strDenNo & ").xlsx", strFileNm)
                    Else
                        Com05_PathBuild(PI_Dir, "INVOICE(" & strTokskNm & "_伝票No" & strDenNo & ").xlsx", strFileNm)
                    End If

                    Dim intCounter As Integer = 0
                    ' Avoids overwriting by adding a counter. "X.xlsx" becomes "X_1.xlsx"; if that
                    ' exists, "_1.xlsx" is replaced with "_2.xlsx", and so on until a free name is
                    ' found.
                    Do While (1)
                        If IO.File.Exists(strFileNm) = False Then
                            Exit Do
                        End If
                        intCounter += 1
                        If intCounter = 1 Then        '1回目
                            strFileNm = strFileNm.Replace(".xlsx", "_" & intCounter & ".xlsx")
                        Else
                            strFileNm = strFileNm.Replace("_" & intCounter - 1 & ".xlsx", "_" & intCounter & ".xlsx")
                        End If
                    Loop
                    ' The report built by PrintDenpyo is saved before the flag update, so a save
                    ' that raises leaves the flag for that document unchanged.
                    Me.XlsxReport1.Report.SaveAs(strFileNm, ExcelVersion.Excel2007)

                    If intPrintID = 0 Then
                        '発行フラグ更新
                        If UpdateFl_PackingList(dataNo, PO_ErrMsg) < 0 Then Exit Try
                    Else
                        '発行フラグ更新
                        If UpdateFl_Invoice(dataNo, PO_ErrMsg) < 0 Then Exit Try
                    End If
                    ' Each path is recorded only after its flag update succeeds, so preview opens
                    ' only documents marked issued.
                    m_fileArr.Add(strFileNm)

                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(0)                    'プログレスバー＋１
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            'キャンセルが押された時の処理
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            Next


            If m_frmSyori IsNot Nothing Then
                If Not m_sokuden Then
                    Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' 伝票印字
    ''' </summary>
    ''' <param name="PI_FormatNo">出力帳票種別</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo(PI_FormatNo As Integer, PI_DataNo As Integer) As Integer
        ' Fills the design sheet for one slip and one format. It opens the template, writes the
        ' detail lines with page breaks, then the total and the customer order numbers, and ends
        ' the page and report. It returns 0 on success and -255 otherwise, showing its own
        ' message.
        Dim strMsg As String = ""
        Dim intLineCnt As Integer
        Dim intRtn As Integer = -255

        Try
            Dim V As CellReport = Me.XlsxReport1

            Dim strSheetNm As String
            Dim intDitailCnt As Integer  '同頁明細件数（罫線による）
            Dim intMeisaiLines As Integer

            'シート名を作るためのフォーマット名取得
            If PI_FormatNo = 0 Then
                strSheetNm = C_XLS_SHEET_NM_PACKING

                '明細行設定
                If m_Joken.InjiHinCd = False And m_Joken.InjiHinNm2 = False Then
                    intMeisaiLines = 2
                    intDitailCnt = C_DSN_MEISAI_CNT_PACKING_2
                Else
                    intMeisaiLines = 3
                    intDitailCnt = C_DSN_MEISAI_CNT_PACKING_3
                End If
            Else
                strSheetNm = C_XLS_SHEET_NM_INVOICE

                '明細行設定
                If m_Joken.InjiHinCd = False And m_Joken.InjiHinNm2 = False Then
                    intMeisaiLines = 2
                    intDitailCnt = C_DSN_MEISAI_CNT_INVOICE_2
                Else
                    intMeisaiLines = 3
                    intDitailCnt = C_DSN_MEISAI_CNT_INVOICE_3
                End If
            End If

            'テンプレートファイルロード
            V.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' The sheet is opened by format name after FileName is set; the order matters, as the
            ' comment states.
            V.Report.Start(ReportMode.Speed, strSheetNm)    'CellReportは上記でFileNameを設定してから実行する
            V.Report.File()
            'データ取得＋出力
            Dim drMei() As DataRow = m_dtMeisai.Select("DATA_NO =" & CStr(PI_DataNo), "LINE_NO ASC")
            Dim kin_keta As String
            ' Format for the total. For example, 0 decimals gives "#,##0" and 2 gives "#,##0.00".
            If CInt(drMei(0)("KIN_KETA")) = 0 Then
                kin_keta = "#,##0"
            Else
                kin_keta = "#,##0." & New String("0"c, CInt(drMei(0)("KIN_KETA")))
            End If

            Dim total As Decimal = 0
            Dim seq As Integer = 1
            Dim iRow As Integer = 1
            Dim iPage As Integer = 1
            '1ページ目
            Call MakeNewPage(PI_FormatNo, iPage, drMei(0))

            ' Collects customer order numbers as a comma-wrapped list, so a number can be looked
            ' up by searching for ",X,". For example, "A1" from the first line then "B2" gives
            ' ",A1,B2,", printed as "A1,B2".
            Dim tokskTno As String = ","

            For i As Integer = 0 To drMei.Length - 1
                Dim dr As DataRow = drMei(i)
                If i = 0 Then
                    tokskTno &= CStr(dr.Item("URI_TOKSK_TNO")).Trim & ","
                End If

                '改ページ制御
                If i <> 0 Then
                    '改ページ条件：印字済み行数が１ページの明細行数以上の時
                    If intLineCnt + intMeisaiLines >= intDitailCnt * intMeisaiLines Then
                        iPage += 1
                        ' New pages take their header from the current detail line, while the
                        ' first page uses the first line.
                        Call MakeNewPage(PI_FormatNo, iPage, dr)
                        intLineCnt = 0
                    Else
                        intLineCnt += intMeisaiLines
                    End If
                End If

                Dim strJtokskTno As String = CStr(dr.Item("JYU_TOKSK_TNO")).Trim
                ' Only non-empty numbers not yet in the list are added, so repeated order numbers
                ' appear once.
                If strJtokskTno <> "" AndAlso tokskTno.IndexOf("," & strJtokskTno & ",") < 0 Then
                    tokskTno &= strJtokskTno & ","
                End If


                If m_Joken.InjiHinCd = True OrElse m_Joken.InjiHinNm2 = True Then
                    Dim hinCd As String = ""
                    If m_Joken.InjiHinCd Then
                        If CStr(dr.Item("OUTHIN_CD")).Trim = "" Then
                            hinCd = CStr(dr.Item("HIN_CD"))
                        Else
                            hinCd = CStr(dr.Item("OUTHIN_CD"))
                        End If
                        '出力品コード
                        hinCd = hinCd.PadRight(20)
                    End If

                    If m_Joken.InjiHinNm2 Then
                        If CStr(dr.Item("OUTHIN_NM2")).Trim = "" Then
                            '品名２の入力がない時、品名規格を印字
                            hinCd &= " " & CStr(dr.Item("KIKAKU"))
                        Else
                            hinCd &= " " & CStr(dr.Item("OUTHIN_NM2"))
                        End If
                    End If

                    V.Cell("**商品コード＋品名２", 0, intLineCnt).Value = hinCd
                End If

                '出力品名１
                If CStr(dr.Item("OUTHIN_NM1")).Trim = "" Then
                    '出力品名１の入力がない時、品名１を印字
                    V.Cell("**品名１", 0, intLineCnt).Value = CStr(dr.Item("HIN_NM1"))
                Else
                    V.Cell("**品名１", 0, intLineCnt).Value = CStr(dr.Item("OUTHIN_NM1"))
                End If


                ' Lines with detail category 590 print no quantity, weight, price or amount and
                ' get no sequence number. Their amount is still added to the total below.
                If CStr(dr.Item("DENKU_CD")) <> "590" Then
                    '数量
                    If CDec(dr.Item("SUR")) <> 0 Then
                        V.Cell("**数量", 0, intLineCnt).Value = DecimalFormatString(CDec(dr.Item("SUR")), FK01.gKetaSUR_SYOSU_DISP, m_Joken.SurInjiDecZero)
                        V.Cell("**単位", 0, intLineCnt).Value = CStr(dr.Item("TANI_NM"))
                    End If

                    '重量
                    If CDec(dr.Item("JUR")) <> 0 Then
                        V.Cell("**重量", 0, intLineCnt).Value = DecimalFormatString(CDec(dr.Item("JUR")), FK01.gKetaJUR_SYOSU_DISP, m_Joken.JurInjiDecZero)
                    End If

                    '単価
                    If CDec(dr.Item("GAI_TANKA")) <> 0 Then
                        '単価区分
                        Select Case CStr(dr.Item("TANKA_FL"))
                            ' The price unit label follows the price flag: C gives per case, K
                            ' gives per kilogram, and any other value gives per piece.
                            Case "C"

                                '単価区分名
                                V.Cell("**単価区分名", 0, intLineCnt).Value = "/ case"
                            Case "K"
                                '単価区分名
                                V.Cell("**単価区分名", 0, intLineCnt).Value = "/ kg"
                            Case Else
                                V.Cell("**単価区分名", 0, intLineCnt).Value = "/ pcs"
                        End Select
                        V.Cell("**単価", 0, intLineCnt).Value = DecimalFormatString(CDec(dr.Item("GAI_TANKA")), CInt(dr.Item("TANKA_KETA")), m_Joken.TankaInjiDecZero)
                    End If

                    '外貨金額
                    If CDec(dr.Item("GAI_KIN")) <> 0 Then
                        ' The amount uses its own decimal count from KIN_KETA but the price's
                        ' zero-display setting.
                        V.Cell("**金額", 0, intLineCnt).Value = DecimalFormatString(CDec(dr.Item("GAI_KIN")), CInt(dr.Item("KIN_KETA")), m_Joken.TankaInjiDecZero)
                    End If
                End If
                total += CDec(dr.Item("GAI_KIN"))

                If CStr(dr.Item("DENKU_CD")) <> "590" Then
                    '連番を印字
                    V.Cell("**連番", 0, intLineCnt).Value = seq
                    seq += 1
                End If

                iRow += 1
            Next
            ' The total and order numbers go at offset 0 of the last page, after all lines have
            ' been written.
            V.Cell("**合計金額", 0, 0).Attr.Format = kin_keta
            V.Cell("**合計金額", 0, 0).Value = total
            If tokskTno <> "," Then
                V.Cell("**得意先注番", 0, 0).Value = tokskTno.Substring(1, tokskTno.Length - 2)
            End If

            V.Page.End()

            V.Report.End()

            V = Nothing

            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' The page and report are ended again here inside empty catches, so a failure part-way
            ' through still releases the report before the next document starts.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' 新しいページの作成処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(PI_FormatNo As Integer, PI_PageNo As Integer, PI_dr As DataRow) As Boolean
        ' Opens the first page or adds the next, repeats the page's design rows, and fills the
        ' page number and header. The header covers the customer and delivery addresses, slip
        ' number and date, shipping text, vessel lines, remarks, currency and optional signature
        ' image. It always returns False.
        MakeNewPage = False

        Dim V As CellReport = Me.XlsxReport1

        Dim strSheetNm As String
        Dim intPageLines As Integer

        If PI_FormatNo = 0 Then
            strSheetNm = C_XLS_SHEET_NM_PACKING
            intPageLines = C_DSN_PAGEROW_PACKING
        Else
            strSheetNm = C_XLS_SHEET_NM_INVOICE
            intPageLines = C_DSN_PAGEROW_INVOICE
        End If

        ' Page 1 starts the sheet named for the format; later pages call Next so the same layout
        ' continues.
        If PI_PageNo = 1 Then
            V.Page.Start(strSheetNm, "1")
        Else
            V.Page.Next(True)
        End If

        ' Repeats the design block of 70 rows for packing lists or 71 for invoices. The cell
        ' offsets written by PrintDenpyo are relative to this block.
        V.Page.Repeat(1, intPageLines)
        V.Cell("**Page", 0, 0).Value = "Page : " & PI_PageNo

        '得意先住所データセット-------------------------------
        V.Cell("**得意先名１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1"))
        V.Cell("**得意先名２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM2"))
        V.Cell("**得意先住所１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR1"))
        V.Cell("**得意先住所２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR2"))
        V.Cell("**得意先住所３", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR3"))
        V.Cell("**得意先住所４", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR4"))
        ' TEL and FAX are added only when present. For example, only a fax number gives "  FAX: …"
        ' with its leading spaces.
        Dim strTelFax As String = ""
        If CStr(PI_dr.Item("TOKSK_TEL")).Trim <> "" Then
            strTelFax = "TEL: " & CStr(PI_dr.Item("TOKSK_TEL"))
        End If
        If CStr(PI_dr.Item("TOKSK_FAX")).Trim <> "" Then
            strTelFax &= "  FAX: " & CStr(PI_dr.Item("TOKSK_FAX"))
        End If
        V.Cell("**得意先TEL_FAX", 0, 0).Value = strTelFax

        '得意先ご担当者
        Dim strGotantou As String = ""
        If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
            strGotantou = "Attn: " & CStr(PI_dr.Item("GOTANTOU"))
        End If
        V.Cell("**得意先ご担当者名", 0, 0).Value = strGotantou

        '納入先住所データセット-------------------------------
        If CStr(PI_dr.Item("NOUNYU_NM1")).Trim = "" Then
            '納入先情報がない場合、得意先情報を出力する
            V.Cell("**納入先名１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1"))
            V.Cell("**納入先名２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM2"))
            V.Cell("**納入先住所１", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR1"))
            V.Cell("**納入先住所２", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR2"))
            V.Cell("**納入先住所３", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR3"))
            V.Cell("**納入先住所４", 0, 0).Value = CStr(PI_dr.Item("TOKSK_ADR4"))

            strTelFax = ""
            If CStr(PI_dr.Item("TOKSK_TEL")).Trim <> "" Then
                strTelFax = "TEL: " & CStr(PI_dr.Item("TOKSK_TEL"))
            End If
            If CStr(PI_dr.Item("TOKSK_FAX")).Trim <> "" Then
                strTelFax &= "  FAX: " & CStr(PI_dr.Item("TOKSK_FAX"))
            End If
            V.Cell("**納入先TEL_FAX", 0, 0).Value = strTelFax

            '納入先／得意先ご担当者
            strGotantou = ""
            If CStr(PI_dr.Item("GOTANTOU")).Trim <> "" Then
                strGotantou = "Attn: " & CStr(PI_dr.Item("GOTANTOU"))
            End If
            V.Cell("**納入先ご担当者名", 0, 0).Value = strGotantou

        Else
            V.Cell("**納入先名１", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_NM1"))
            V.Cell("**納入先名２", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_NM2"))
            V.Cell("**納入先住所１", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR1"))
            V.Cell("**納入先住所２", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR2"))
            V.Cell("**納入先住所３", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR3"))
            V.Cell("**納入先住所４", 0, 0).Value = CStr(PI_dr.Item("NOUNYU_ADR4"))

            strTelFax = ""
            If CStr(PI_dr.Item("NOUNYU_TEL")).Trim <> "" Then
                strTelFax = "TEL: " & CStr(PI_dr.Item("NOUNYU_TEL"))
            End If
            If CStr(PI_dr.Item("NOUNYU_FAX")).Trim <> "" Then
                strTelFax &= "  FAX: " & CStr(PI_dr.Item("NOUNYU_FAX"))
            End If
            V.Cell("**納入先TEL_FAX", 0, 0).Value = strTelFax

            '納入先ご担当者
            strGotantou = ""
            If CStr(PI_dr.Item("NOUNYU_GOTANTOU")).Trim <> "" Then
                strGotantou = "Attn: " & CStr(PI_dr.Item("NOUNYU_GOTANTOU"))
            End If
            V.Cell("**納入先ご担当者名", 0, 0).Value = strGotantou
        End If

        'ヘッダ部
        If PI_FormatNo = 0 Then
            ' The slip number is padded to nine digits, with a P prefix on packing lists only. For
            ' example, 1234 gives "P000001234" for a packing list and "000001234" for an invoice.
            V.Cell("**売上No", 0, 0).Value = "P" & (CInt(PI_dr.Item("DEN_NO"))).ToString("000000000")
        Else
            V.Cell("**売上No", 0, 0).Value = (CInt(PI_dr.Item("DEN_NO"))).ToString("000000000")
        End If
        V.Cell("**売上日", 0, 0).Value = Com06_AlphaDayFmt(CStr(PI_dr.Item("DEN_YMD")), Nothing)

        ' Shipping text is split on line breaks into cells Ship_Via_1 to Ship_Via_5. The loop
        ' stops after index 4, so a sixth line and any after it are not printed.
        Dim arr() As String = Split(CStr(PI_dr.Item("SHIP_VIA")), vbCrLf)
        Dim i As Integer
        For i = 0 To arr.Length - 1
            V.Cell("**Ship_Via_" & i + 1, 0, 0).Value = arr(i)
            If i = 4 Then Exit For
        Next

        '船名
        V.Cell("**船名等タイトル", 0, 0).Value = CStr(PI_dr.Item("VESSEL_NAME_TITLE"))

        arr = Split(CStr(PI_dr.Item("VESSEL_NAME")), vbCrLf)
        For i = 0 To arr.Length - 1
            V.Cell("**船名等_" & i + 1, 0, 0).Value = arr(i)
            If i = 4 Then Exit For
        Next

        '摘要
        V.Cell("**摘要１", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM1"))
        V.Cell("**摘要２", 0, 0).Value = CStr(PI_dr.Item("TEKI_NM2"))
        '通貨
        V.Cell("**通貨コード", 0, 0).Value = CStr(PI_dr.Item("TUKA_CD"))
        '売上伝票.サイン画像ファイルNoが入力があり、売上伝票ヘッダ詳細指定条件.サイン画像ファイルOutON にチェックがある時
        If m_Joken.UseSignGazo AndAlso CStr(PI_dr.Item("GAZO_FILE_NM")).Trim <> "" Then
            Dim strBmpFilePath As String = ""
            Com05_PathBuild(gstrImgDirNm, CStr(PI_dr.Item("GAZO_FILE_NM")).Trim, strBmpFilePath)
            If Com05_CheckFileExist(strBmpFilePath, False) = 0 Then
                V.Cell("**サイン画像", 0, 0).Drawing.AddImage(strBmpFilePath)
            End If
        End If

        V = Nothing

        MakeNewPage = False    '処理継続
    End Function

    ''' <summary>
    ''' Formats a number with a fixed count of decimals and passes the text to ToCurrency. When the
    ''' zero-display style is not Zero, an all-zero fraction is dropped. For example, 12.50 with 2
    ''' decimals keeps "12.50", while 12.00 is cut to "12" before ToCurrency.
    ''' </summary>
    Private Function DecimalFormatString(PI_dec As Decimal, PI_syosuKeta As Integer, PI_zeroStyle As enmInjiDecimalZero) As String
        Dim strRtn As String = ""
        Dim decTmp As String = PI_dec.ToString("F" & PI_syosuKeta)
        '小数桁数がゼロの時
        If PI_syosuKeta = 0 Then
            strRtn = ToCurrency(decTmp)
        Else
            ' The fraction is the last PI_syosuKeta characters of the fixed-point text. Cutting
            ' that many plus one removes the decimal point as well.
            Dim strShosu As String = decTmp.Substring(decTmp.Length - PI_syosuKeta, PI_syosuKeta)
            Select Case PI_zeroStyle
                Case enmInjiDecimalZero.Zero
                    strRtn = ToCurrency(decTmp)
                Case Else
                    'ゼロを省略する時
                    If CDec(strShosu) = 0 Then
                        strRtn = ToCurrency(ToCurrency(decTmp.Substring(0, decTmp.Length - (PI_syosuKeta + 1))))
                    Else
                        strRtn = ToCurrency(decTmp)
                    End If
            End Select
        End If
        Return strRtn
    End Function
#End Region

#Region "VBReport エラーイベント"
    ''' <summary>
    ''' Report errors are passed to the shared handler with this form's report object.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub
#End Region

#Region "ファイル関連"
    ''' <summary>
    ''' iniファイルの読み込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim strWk As String = ""
        Dim intRtn As Integer = -255

        Try
            '得意先コード順ソート取得
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", strWk)
            If strWk = "1" Then
                m_Joken.SortTokskCd = True
            Else
                m_Joken.SortTokskCd = False
            End If
            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>
    ''' iniファイルの書き込み
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            '得意先コード順ソート
            If m_Joken.SortTokskCd Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SortTokskCd", "0")
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objStack As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn
    End Function
#End Region

#Region "全て選択・解除"
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Selects every row from the first. The column count of 7 matches the first-row selection
        ' made after a search.
        Me.spdBody.ActiveSheet.AddSelection(0, 0, Me.spdBody_Sheet1.Rows.Count, 7)
    End Sub

    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        Me.spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub
    ''' <summary>
    ''' ラジオで未発行が選択されている時、チェックボックスを選択可能とする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoHakkoYet_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoYet.CheckedChanged
        ' Choosing unissued enables and checks both unissued document boxes, and disables, clears
        ' and greys both issued boxes. This keeps only the set ReadData reads for this state
        ' active.
        If rdoHakkoYet.Checked Then

            chkHakkoMi_Packing.Enabled = True
            chkHakkoMi_Packing.Checked = True
            chkHakkoMi_Packing.BackColor = Color.Transparent
            chkHakkoMi_Invoice.Enabled = True
            chkHakkoMi_Invoice.Checked = True
            chkHakkoMi_Invoice.BackColor = Color.Transparent

            chkHakkoSumi_Packing.Enabled = False
            chkHakkoSumi_Packing.Checked = False
            chkHakkoSumi_Packing.BackColor = CtlDef.lockedBackColor
            chkHakkoSumi_Invoice.Checked = False
            chkHakkoSumi_Invoice.Enabled = False
            chkHakkoSumi_Invoice.BackColor = CtlDef.lockedBackColor

        End If

    End Sub
    ''' <summary>
    ''' ラジオで発行済みが選択されている時、チェックボックスを選択可能とする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        ' The mirror of the unissued handler for issued documents. It also fills an empty start
        ' date with one month before today in yyyyMMdd form, which limits how many issued slips
        ' the search loads.
        If rdoHakkoAlready.Checked Then

            chkHakkoMi_Packing.Enabled = False
            chkHakkoMi_Packing.Checked = False
            chkHakkoMi_Packing.BackColor = CtlDef.lockedBackColor
            chkHakkoMi_Invoice.Enabled = False
            chkHakkoMi_Invoice.Checked = False
            chkHakkoMi_Invoice.BackColor = CtlDef.lockedBackColor

            chkHakkoSumi_Packing.Enabled = True
            chkHakkoSumi_Packing.Checked = True
            chkHakkoSumi_Packing.BackColor = Color.Transparent
            chkHakkoSumi_Invoice.Checked = True
            chkHakkoSumi_Invoice.Enabled = True
            chkHakkoSumi_Invoice.BackColor = Color.Transparent

            If txtChgYmdFr.Text.Trim = "" Then
                txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
        End If

    End Sub


#End Region

#Region "入力範囲補正"
    ''' <summary>
    ''' Keeps the date range ordered when the start date is left. A non-empty end date earlier than
    ''' the start is raised to the start. FncErrCheck also calls it directly before validating.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtChgYmdFr.Validated
        Dim txtFr As Ctl_GcColorDate = Me.txtChgYmdFr
        Dim txtTo As Ctl_GcColorDate = Me.txtChgYmdTo
        '終了日は入力があれば開始日より小さくはできない
        If txtTo.Text.Trim <> "" Then
            If txtTo.Text < Trim(txtFr.Text) Then
                txtTo.Text = txtFr.Text
            End If
        End If
    End Sub
    '売上No
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        ' A numeric end below the start is raised to the start, and an empty end is filled with
        ' the start. For example, a start of 120 gives an end of 120, so a single slip number
        ' searches just that slip.
        If Trim(Me.txtDenNoFr.Text) <> "" And Trim(Me.txtDenNoTo.Text) <> "" Then
            If CInt(Me.txtDenNoTo.Text) < CInt(Me.txtDenNoFr.Text) Then
                Me.txtDenNoTo.Text = Me.txtDenNoFr.Text
            End If
        ElseIf Trim(Me.txtDenNoFr.Text) <> "" And Trim(Me.txtDenNoTo.Text) = "" Then
            Me.txtDenNoTo.Text = Me.txtDenNoFr.Text
        End If
    End Sub
#End Region

End Class
