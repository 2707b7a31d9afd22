' Builds a summary table of transactions for a chosen business unit, slip-date range and
' transaction kind, shows it on a fixed 34-row spreadsheet, and can send the same grid to a
' printed or previewed report or to an Excel file made from a template. A search copies the screen
' conditions into m_Joken and has SummaryDataLoader.GetData fill m_ds with one table per data
' type. ShowData then walks the data types in enum order and hands each one to a renderer that
' writes amounts at the fixed rows held in the position lists built by MakeTorihikiList. Printing
' and Excel export read back from the grid, not from m_ds, so they depend on a search having
' filled it. SubChangeMode gates the function keys, and the progress window in m_frmSyori is
' opened in one method and closed in another. Window placement, the preview choice and the GyoZei
' flag persist in the program's INI file between runs.
Imports MiteRio.MDL_LU44_Main
Imports MiteRio.SummaryDataLoader
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Public Class DailyTransactionForm

#Region "定数"
    Private Const C_GAMEN_NAME As String = "取引日計表"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_XLS_SHEET_NM As String = "取引日計表"
    ''' <summary>
    ''' Row count handed to Page.Repeat when PrintData starts the report page; it is separate from
    ''' the grid's own row count.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 50
    ''' <summary>
    ''' Grid height: detail blocks use rows 0 to 29 and rows 30 to 33 hold the totals. Every
    ''' RowIndex in the position lists, plus the second row of its block, must therefore stay below
    ''' 30.
    ''' </summary>
    Private Const C_MAX_ROW As Integer = 34
#End Region

#Region "変数"
    ''' <summary>
    ''' Screen state. InitErr follows a failed start-up, Init is used while conditions are entered,
    ''' and Hyoji is used once a result is on the grid. SubChangeMode sets panel visibility and the
    ''' function keys from it.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    Private ds As New DataSet
    Private m_mode As MyMode
    ''' <summary>
    ''' Result of the latest search: one DataTable per data type, looked up by CStr of the type
    ''' value. It is disposed and replaced on each search and read by every ShowData_ renderer and
    ''' by PrintData for the progress range.
    ''' </summary>
    Private m_ds As DataSet = Nothing

    ''' <summary>
    ''' Template file name, built in the constructor from the program ID and name. PrintCommon and
    ''' PrintData look for it in gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_KeiRows As Integer
    Private m_Design_PageRow As Integer

    ''' <summary>
    ''' One labelled line on the grid. denkuCd is matched against the DENKU_CD column, and some
    ''' entries carry a suffix such as _MAE, _IN or _OUT. torihikiNm is the label, and RowIndex is
    ''' the first of the two grid rows the line occupies.
    ''' </summary>
    Public Structure typTorihikiPoint
        Dim denkuCd As String
        Dim torihikiNm As String
        Dim RowIndex As Integer
    End Structure
    ''' <summary>
    ''' Fixed layouts, one per data type: sales, purchases, receipts, payments, stock moves and
    ''' production. MakeTorihikiList fills them once. Each list's order is its drawing order, and
    ''' lists with several entries step their RowIndex values by two.
    ''' </summary>
    Private m_ptList_Uri As New List(Of typTorihikiPoint)
    Private m_ptList_Sir As New List(Of typTorihikiPoint)
    Private m_ptList_Nyk As New List(Of typTorihikiPoint)
    Private m_ptList_Sha As New List(Of typTorihikiPoint)
    Private m_ptList_Nsk As New List(Of typTorihikiPoint)
    Private m_ptList_Prd As New List(Of typTorihikiPoint)
    ''' <summary>
    ''' Label column for each data type, indexed by the type value; the amount goes in the column to
    ''' its right. Entries 4 and 5 both point at column 8, so the two types with those values share
    ''' one column pair and must use rows that do not overlap.
    ''' </summary>
    Private m_colIdx(5) As Integer

#End Region

    ''' <summary>
    ''' The constructor registers the grid styles, loads the INI flag, fills the business-unit combo
    ''' and builds the row layouts. A thrown exception ends with a message and DialogResult Abort.
    ''' MakeTorihikiList must run here only once, because it appends to its lists and a second call
    ''' would duplicate every line.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Collects the constructor's own error text; the Finally block shows it and marks the form
        ' aborted when it is not empty.
        Dim strErrMsg As String = ""

        Try

            Me.Text = lblFrmTitle.Text

            'データ表示用panelの表示設定を初期値に戻しておく
            pnl1.Visible = False
            ' pnl1 stays hidden here and is shown by SubChangeMode(Init) in the Load handler, once
            ' start-up has succeeded.
            pnl1.Dock = DockStyle.Fill

            'スプレッドの基本定義
            If SetSpdDefine() <> 0 Then Return

            ' WinForms lays out docked controls from the back of the z-order forward. Sending pnl1
            ' back first, then pnlFoot and pnlTitle, leaves pnl1 front-most, so its Fill docking
            ' receives whatever space the other two leave.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'INIファイルの読み込み
            m_Joken.Initialize()
            ' Initialize runs first so that ReadIni's LineTax setting is applied on top of a fresh
            ' condition object.
            Call ReadIni()

            'Excelデザインファイル
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"


            '事業所コンボボックスセット
            FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)
            ' 前回設定された事業所を選択する
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.BusinessCode, True, -1, 0)

            ' A negative result skips the column map below. MakeTorihikiList reports its own error
            ' and returns -255 on failure.
            If MakeTorihikiList() < 0 Then Return

            ' Index 1 maps to column 4 and index 2 to column 2, so the left-to-right order on the
            ' grid is not the type order. With two columns per type, the pairs are 0-1, 2-3, 4-5,
            ' 6-7 and 8-9.
            m_colIdx(0) = 0
            m_colIdx(2) = 2
            m_colIdx(1) = 4
            m_colIdx(3) = 6
            m_colIdx(4) = 8
            m_colIdx(5) = 8

        Catch ex As Exception
            'エラー画面表示
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message carries the exception text plus the declaring type and method name taken
            ' from the current stack frame; every method below builds its error text the same way.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks the form as failed for a caller that shows it modally.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs after the constructor. It registers the page as active, applies shortcuts, restores
    ''' window placement and the preview choice from the INI, and seeds the date range to the
    ''' current month. bLoadOK turns True only at the end, so an early Return or an exception leaves
    ''' the screen in InitErr mode.
    ''' </summary>
    Private Sub FRM_LU44_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        ' Today's year and month in invariant-culture yyyyMM form; the date boxes hold eight-digit
        ' text built from it.
        Dim strNow As String = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo)
        Dim bLoadOK As Boolean = False
        Dim strTmp As String = ""

        Try
            'アクティブページの更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then Return

            'ショートカットキー使用
            SetShortcuts(Me, GcShortcut1, Nothing, True)


            'INIファイルからの復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                ' The saved state is the integer form of FormWindowState. A saved Minimized value
                ' matches the empty branch, so the form is neither maximized nor given the saved
                ' size and position.
                If strTmp = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    ' 最大化表示の場合
                    WindowState = FormWindowState.Maximized
                ElseIf strTmp = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                Else
                    ' 最小化.通常に戻して表示
                    ' 通常表示の場合
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then Me.Width = CInt(strTmp)
                    ' Each dimension is applied only when its key was read and is not empty, so a
                    ' partial INI restores what it has. A non-numeric value makes CInt throw into
                    ' the Catch, which drops the screen to InitErr.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then Me.Height = CInt(strTmp)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then Me.Top = CInt(strTmp)
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then Me.Left = CInt(strTmp)
                End If
            End If

            ' Only a stored "2" turns preview off; a missing key or any other value leaves it on.
            ' FormClosing writes "1" or "2" back.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTmp) = 0 And strTmp = "2" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If


            '伝票日付  初期値
            txtDenYmd_F.Text = strNow & "01"
            ' From starts at day 01 of the current month. To starts from the month followed by 99,
            ' which Com06_99toDD converts into the date text the box holds.
            txtDenYmd_T.Text = Com06_99toDD(strNow & "99")

            ' m_Joken is reset again here, after the constructor's ReadIni has already set LineTax
            ' on it.
            m_Joken.Initialize()

            '画面をモードに合わせて変更
            SubChangeMode(MyMode.Init)


            'エラー画面表示時のイベントで画面を閉じる
            bLoadOK = True

        Catch ex As Exception

            'エラー画面表示
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' On failure the mode drops to InitErr, which hides pnl1 and the grid and sets F5 to
            ' F11 out of use. The message branch sets the same mode again after showing the box.
            If bLoadOK = False Then SubChangeMode(MyMode.InitErr)
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    '***************************************************
    '
    ' フォームが閉じられる時にINIの更新をかける
    '
    '***************************************************
    Private Sub FRM_LU44_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        '画面の出し止めたサイズ、位置を保存しておく
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' These keys pair with the reads in the Load handler. WindowState is saved as its integer
        ' value, which matches the CStr comparisons made there.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Preview is stored as "1" or "2"; the Load handler treats only "2" as unchecked.
        If chkPreview.Checked = True Then Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1") Else Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "2")

        ' WriteIni saves m_Joken.LineTax under GyoZei, and ReadIni reads it back on the next
        ' start.
        Call WriteIni()

    End Sub

#Region "キーダウン"
    Private Sub FRM_LU44_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' F1 is ignored while a custom dropdown is open or the form is disabled. btnSearch_Click
        ' disables the form, so a second search cannot start while DoEvents is pumping messages
        ' during a run.
        If CtlDef.GetCustomControlIsDroppedDown(ActiveControl) = True OrElse Me.Enabled = False Then Return

        Select Case e.KeyCode
            Case Keys.F1
                ' Handled keeps the key from reaching the focused control. btnSearch_Click
                ' receives Nothing arguments, which it does not read.
                e.Handled = True

                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub
#End Region


    '**********************************************
    '
    '   関数名　：  SetSpdDefine
    '
    '   機能    ：　スプレッドの基本定義
    '
    '   返り値　：  0=正常　それ以外=異常
    '
    '   備考　　：　
    '
    '**********************************************
    Private Function SetSpdDefine() As Integer

        ' Returns 0 only when every named style was added. A failed style exits with -255, and its
        ' message is shown in Finally. ShowData applies these style names to cells, so they must
        ' exist before any search.
        Dim strErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            ' Keeps the sheet tabs visible at all times.
            ResultSpread.TabStripPolicy = TabStripPolicy.Always

            'アクティブセル(青枠モード)
            SpdComm.SetFocusIndicator(ResultSpread)

            'Ⅰ日本語入力対応 / Ⅱ表示専用セル対応
            SpdComm.ChangeInputmap(ResultSpread)

            '操作モードをノーマルとする
            spd1_Sheet1.OperationMode = OperationMode.Normal

            ' Row headers are hidden, so the grid starts at the first label column.
            spd1_Sheet1.RowHeader.Visible = False

            'テキストスタイル追加 ここで追加スタイルを一杯作っておく。
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_CNTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '金額
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then Exit Try


            ' Reached only when no style call returned non-zero.
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtn


    End Function

    '**********************************************
    '
    '   関数名　：  btnSyosai_Click
    '
    '   機能    ：　詳細設定ボタン押下時
    '
    '   返り値　：  なし
    '
    '   備考　　：　
    '
    '**********************************************
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        ' Opens the detail settings dialog modally and reruns the search when it returns OK.
        ' Finally disposes the dialog whether or not an exception occurred.
        Dim strErrMsg As String = ""
        Dim dlg As DetailSettingsForm = Nothing

        Try

            dlg = New DetailSettingsForm

            ' Any result other than OK leaves the current grid as it is.
            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Call btnSearch_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            ' Restores the form and cursor if an exception escaped while the search was running.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Disposal sits in Finally so a failed search still releases the dialog.
            If dlg IsNot Nothing Then
                dlg.Dispose()
                dlg = Nothing
            End If
        End Try
    End Sub

    '**********************************************
    '
    '   関数名　：  btnSearch_Click
    '
    '   機能    ：　集計ボタン押下時
    '
    '   返り値　：  なし
    '
    '   備考　　：　
    '
    '**********************************************
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Search path: validate, fetch into m_ds, stop with a zero-result message when there are
        ' no tables or every table is empty, render, then switch to Hyoji. m_frmSyori must exist
        ' before GetTorihikiData and ShowData, because ShowData drives its bar and polls its
        ' cancel flag. Finally closes the window if an early Return or an exception left it open,
        ' and always re-enables the form.
        Dim strErrMsg As String = ""

        Try
            'マウスカーソルを砂時計にする
            Me.Enabled = False
            ' Disabling the form blocks further clicks and F1 while DoEvents runs in ShowData.
            Me.Cursor = Cursors.WaitCursor

            '表示クリア
            ResultSpread.Visible = False
            ' Init mode sets F10 and F11 out of use, so the previous grid cannot be printed or
            ' exported while the new search runs.
            SubChangeMode(MyMode.Init)

            '入力チェック
            If FncErrCheck() < 0 Then Return


            ' ShowData and PrintData poll this window's CancelClicked flag between steps.
            m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ表示中")
            m_frmSyori.SetBarValue(1, 0, 0)

            ' 対象データ取得
            If GetTorihikiData() < 0 Then Return

            ' GetData can succeed yet add no tables. The loop below also treats a set in which
            ' every table has zero rows as empty: three tables with 0 rows each still give the
            ' zero-result message.
            If m_ds.Tables.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Return
            End If

            ' データがあるかチェック
            Dim bDtNothing As Boolean = True
            ' Stops at the first table that has any row, so one non-empty table is enough to
            ' render.
            For i = 0 To m_ds.Tables.Count - 1
                If m_ds.Tables(i).Rows.Count <> 0 Then
                    bDtNothing = False
                    Exit For
                End If
            Next
            If bDtNothing = True Then
                strErrMsg = "集計結果は０件でした。"
                Return
            End If


            ' スプレッドに表示
            If ShowData() < 0 Then Return

            ' The grid is shown only after every type has rendered; any failure above leaves it
            ' hidden.
            ResultSpread.Visible = True

            '初期カーソル位置
            ResultSpread.ActiveSheet.SetActiveCell(0, 0)
            ' Setting the active cell and scrolling twice, first to top-left and then to nearest,
            ' leaves cell (0, 0) focused and visible wherever the previous result had been
            ' scrolled.
            ResultSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            ResultSpread.ActiveSheet.SetActiveCell(0, 0)
            ResultSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)


            ' 業務選択に戻す
            FK01_FncToTopGamen(Me.Handle, strErrMsg)

            ' The success path closes the progress window itself and clears the reference, so the
            ' Finally block skips it.
            m_frmSyori.Close()
            m_frmSyori = Nothing


            '抽出後の画面制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            '画面を状態にモードに合わせて変更
            SubChangeMode(MyMode.Hyoji)


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' Reached with the window still open after an early Return: a failed fetch, zero
                ' results, a failed render or a cancel. Errors while closing are swallowed so the
                ' form is still re-enabled.
                If Not m_frmSyori Is Nothing Then

                    ' 業務選択に戻す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

                'キャッチしたパターンなし。キャッチするor外のパターンあればcatchまで戻すこと。
            End Try
            ' Runs on every path, including a validation failure that returned before the progress
            ' window existed.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    '====================================================
    '　関数名　：FncErrCheck()
    '　機能　　：項目チェック
    '　返り値　：0:正常
    '           ：-1:エラー
    '　備考　　：
    '====================================================

    Private Function FncErrCheck() As Integer

        ' Returns 0 when both dates are present and From is not after To. Otherwise it returns
        ' -255 and moves focus to the offending box. The message is shown here after the form is
        ' re-enabled, then cleared so Finally does not show it a second time.
        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            ''必須チェック
            If txtDenYmd_F.Text.Trim = "" Then
                '伝票日付の入力は必須です
                Me.ActiveControl = txtDenYmd_F
                strErrmsg = "伝票日付(From)の入力は必須です"

            ElseIf txtDenYmd_T.Text.Trim = "" Then
                '伝票日付の入力は必須です
                Me.ActiveControl = txtDenYmd_T
                strErrmsg = "伝票日付(To)の入力は必須です"

            ElseIf txtDenYmd_F.Text > txtDenYmd_T.Text Then
                '伝票日付の範囲指定が不正です
                Me.ActiveControl = txtDenYmd_F
                ' The dates are compared as text. Eight-digit year-month-day strings share length
                ' and field order, so text order is date order, and equal dates pass.
                strErrmsg = "伝票日付の範囲指定が不正です"

            Else
                rtn = 0
                Exit Try
            End If

            ' The caller disabled the form, and it must be usable again before focus can land in
            ' the date box.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラーメッセージ表示
            MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing the message leaves only exception text for the Finally block to show.
            strErrmsg = ""

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '===================================================
    ' 関数名     :GetTorihikiData
    ' 機能概要   :取引データの取得
    ' 戻り値     :0:正常　-1:異常
    ' 備考       :
    '===================================================

    Private Function GetTorihikiData() As Integer
        ' Copies the screen conditions into the shared m_Joken, then replaces m_ds with a new
        ' DataSet for SummaryDataLoader.GetData to fill. GetData receives only the DataSet and a
        ' message, so the conditions reach it through m_Joken. With no combo selection,
        ' SelectedItem is Nothing and the property access throws into the Catch.
        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            With m_Joken
                ' The name is kept for the report heading written by PrintData.
                .BusinessName = cboJigyou.SelectedItem.Text
                ' The code is read from the selected item's Tag, which FK04_SetCombo_Jigyou
                ' populated.
                .BusinessCode = cboJigyou.SelectedItem.Tag.ToString
                .SlipDateFrom = txtDenYmd_F.Text
                .SlipDateTo = txtDenYmd_T.Text
                ' Select Case True takes the first checked radio button; when none of the three is
                ' checked, the filter is All.
                Select Case True
                    Case radTorihikiKake.Checked : .Torihiki = SummaryDataLoader.enmJokenTorihiki.Kake
                    Case radTorihikiCash.Checked : .Torihiki = SummaryDataLoader.enmJokenTorihiki.Cash
                    Case radTorihikiMae.Checked : .Torihiki = SummaryDataLoader.enmJokenTorihiki.Advance
                    Case Else : .Torihiki = SummaryDataLoader.enmJokenTorihiki.All
                End Select
            End With

            '取引データ取得
            If m_ds IsNot Nothing Then
                ' The previous result is disposed before a new set is created, so nothing may use
                ' the old tables after this point.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' A negative result leaves rtn at -255; GetData's message is shown in Finally.
            If SummaryDataLoader.GetData(m_ds, strErrmsg) < 0 Then Exit Try

            rtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '===================================================
    ' 関数名     :ShowData
    ' 機能概要   :取引額の一覧表示
    ' 戻り値     :0:正常　-1:異常
    ' 備考       :
    '===================================================

    Private Function ShowData() As Integer
        ' Resets the grid to 34 empty rows, then visits each data type from Uri to Production in
        ' enum order, styling its two columns and calling the matching renderer. Between types it
        ' advances the progress bar and pumps messages so the cancel button can respond, and a
        ' cancel is treated as an error that stops drawing. Returns 0 only when every type
        ' rendered and no cancel occurred.
        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            Dim i As SummaryDataLoader.enmDataType

            ' Moves the progress display to its display stage before the drawing loop starts.
            m_frmSyori.SetBarValue(5, 0, 0)

            With spd1_Sheet1
                ' RowCount goes to 0 first and then to C_MAX_ROW, so rows from an earlier search
                ' are dropped before the fixed size is restored.
                .RowCount = 0
                .RowCount = C_MAX_ROW

                For i = SummaryDataLoader.enmDataType.Uri To SummaryDataLoader.enmDataType.Production

                    ' Production gets no column styling or amount-column lines of its own;
                    ' ShowData_Prd borders its single row.
                    If i <> SummaryDataLoader.enmDataType.Production Then
                        '列単位の更新
                        .Cells(0, m_colIdx(i), .RowCount - 1, m_colIdx(i)).StyleName = C_STYLENAME_TEXT
                        ' Label columns are text-styled and tinted light blue over all 34 rows,
                        ' totals included; the total rows are recoloured after the loop.
                        .Cells(0, m_colIdx(i), .RowCount - 1, m_colIdx(i)).BackColor = gcolorLightBlue

                        ' Amount columns use the currency style registered by SetSpdDefine.
                        .Cells(0, m_colIdx(i) + 1, .RowCount - 1, m_colIdx(i) + 1).StyleName = C_STYLENAME_CURRENCY

                        ' Only inner horizontal lines are drawn, over every row of the amount
                        ' column: RowCount rows, one column, no outline sides.
                        Call SpdWriteKeisen(0, m_colIdx(i) + 1, .RowCount, 1, False, False, False, False, False, True)
                    End If

                    ' Declared inside the loop without an initializer, so in VB it keeps its value
                    ' between iterations. The StockMove pass stores its total here, and the later
                    ' Production pass, the loop's last value, hands it to ShowData_Prd. Production
                    ' must therefore stay after StockMove; stock moves summing 3,000 reach
                    ' ShowData_Prd as 3,000.
                    Dim GokeiKin As Decimal

                    Select Case i
                        Case SummaryDataLoader.enmDataType.Uri, SummaryDataLoader.enmDataType.Purchase
                            If ShowData_UriSir(i) < 0 Then Exit Try
                        Case SummaryDataLoader.enmDataType.Receipt, SummaryDataLoader.enmDataType.Payment
                            If ShowData_NykSha(i) < 0 Then Exit Try
                        Case SummaryDataLoader.enmDataType.StockMove
                            ' Zeroed before the call so the value carried to Production comes only
                            ' from this pass.
                            GokeiKin = 0
                            If ShowData_Nsk(i, GokeiKin) < 0 Then Exit Try
                        Case SummaryDataLoader.enmDataType.Production
                            If ShowData_Prd(i, GokeiKin) < 0 Then Exit Try

                    End Select


                    ' One step per data type.
                    m_frmSyori.CountUp(1)

                    System.Windows.Forms.Application.DoEvents()

                    ' A cancel sets an error message, so the caller sees a failure and leaves the
                    ' grid hidden.
                    If m_frmSyori.CancelClicked = True Then
                        strErrmsg = "処理を中止しました。"  '中止ボタン押下時、エラーとして扱う
                        Exit Try
                    End If
                Next

                '合計行の色を変える
                .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                ' With 34 rows, RowCount-4 to RowCount-1 are rows 30 to 33, the four total rows
                ' written by the renderers; they are recoloured across every column.
                .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            ' Sets the mode here as well; btnSearch_Click sets it again after closing the progress
            ' window.
            SubChangeMode(MyMode.Hyoji)

            rtn = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Draws sales or purchases. Each position gets its label and the tax-excluded amount (ZEIOFF)
    ''' of the first row whose DENKU_CD matches, or 0 when none matches. For the six base codes 510,
    ''' 520, 530, 110, 120 and 130, the row below also gets the tax (ZEI). Totals go to rows 30
    ''' (amounts), 31 (tax) and 33 (both). Example: ZEIOFF 1,000 with ZEI 100 on 510 and ZEIOFF 500
    ''' with ZEI 50 on 520 give 1,500, 150 and 1,650.
    ''' </summary>
    Private Function ShowData_UriSir(PI_typeNo As SummaryDataLoader.enmDataType) As Integer

        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Dim lp As List(Of typTorihikiPoint)
        Dim i, iCol As Integer
        Dim GoukeiKin As Decimal = 0
        Dim GoukeiZei As Decimal = 0

        Try
            ' Any other value uses the purchase layout; ShowData passes only Uri or Purchase here.
            If PI_typeNo = SummaryDataLoader.enmDataType.Uri Then
                lp = m_ptList_Uri
            Else
                lp = m_ptList_Sir
            End If
            ' A missing table makes dt Nothing, and the first Select then throws into the Catch,
            ' which reports it and returns -255.
            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            iCol = m_colIdx(PI_typeNo)

            With spd1_Sheet1
                For i = 0 To lp.Count - 1
                    Dim wp As typTorihikiPoint = lp(i)
                    .Cells(wp.RowIndex, iCol).Text = wp.torihikiNm
                    ' Zero is written first so a position with no data shows 0 rather than a
                    ' blank.
                    .Cells(wp.RowIndex, iCol + 1).Value = 0
                    ' The code is placed in the filter expression as a quoted literal. Only dr(0)
                    ' is read, so a second row with the same code is not added.
                    Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd & "'")
                    If dr.Length <> 0 Then
                        .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("ZEIOFF"))
                        ' The running sum counts only matched positions; unmatched ones add
                        ' nothing.
                        GoukeiKin = GoukeiKin + CDec(dr(0)("ZEIOFF"))
                    End If
                    ' Other codes (returns, discounts, expenses) leave the second row of their
                    ' block empty.
                    If wp.denkuCd = "510" Or wp.denkuCd = "520" Or wp.denkuCd = "530" Or _
                        wp.denkuCd = "110" Or wp.denkuCd = "120" Or wp.denkuCd = "130" Then
                        '消費税行印字
                        .Cells(wp.RowIndex + 1, iCol + 1).Value = 0
                        If dr.Length <> 0 Then
                            ' Tax is written only for a matched code; otherwise the 0 set just
                            ' above remains.
                            .Cells(wp.RowIndex + 1, iCol + 1).Value = CDec(dr(0)("ZEI"))
                            GoukeiZei = GoukeiZei + CDec(dr(0)("ZEI"))
                        End If
                    End If

                    ' Gives the two-row block in the label column a bottom line, separating it
                    ' from the next position.
                    Call SpdWriteKeisen(wp.RowIndex, iCol, 2, 1, False, False, False, True, False, False)

                Next

                '合計行

                Dim iRow As Integer = 30
                .Cells(iRow, iCol).Text = "* 取引金額合計 *"
                .Cells(iRow, iCol + 1).Value = GoukeiKin
                ' Draws a top line over rows 30-31 of the label column, setting the totals apart
                ' from the detail rows.
                Call SpdWriteKeisen(iRow, iCol, 2, 1, True, False, False, True, False, False)
                iRow = 31
                .Cells(iRow, iCol).Text = "* 消費税合計 *"
                .Cells(iRow, iCol + 1).Value = GoukeiZei

                ' Row 32 stays blank between the tax total and the grand total.
                iRow = 33
                If PI_typeNo = SummaryDataLoader.enmDataType.Uri Then
                    .Cells(iRow, iCol).Text = "* 売上合計 *"
                Else
                    .Cells(iRow, iCol).Text = "* 仕入合計 *"
                End If
                ' The grand total is the amount sum plus the tax sum.
                .Cells(iRow, iCol + 1).Value = GoukeiKin + GoukeiZei

            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Draws receipts or payments from KIN; under the Cash filter nothing is drawn, totals
    ''' included. A _MAE entry shows its base code's amount negated and is skipped under Kake.
    ''' Receipt code 689 shows its amount and is skipped under Advance. Every other code, payment
    ''' code 389 included, shows its amount unchanged. Only row 33 receives a total.
    ''' </summary>
    Private Function ShowData_NykSha(PI_typeNo As SummaryDataLoader.enmDataType) As Integer

        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Dim lp As List(Of typTorihikiPoint)
        Dim i, iCol As Integer
        Dim GoukeiKin As Decimal = 0

        Try
            If PI_typeNo = SummaryDataLoader.enmDataType.Receipt Then
                lp = m_ptList_Nyk
            Else
                lp = m_ptList_Sha
            End If

            ' Under Cash these columns keep the styling from ShowData but get no labels, values or
            ' total.
            If m_Joken.Torihiki = SummaryDataLoader.enmJokenTorihiki.Cash Then
                '取引区分=現金の場合は印字なし
                rtn = 0
                Exit Try
            End If


            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            iCol = m_colIdx(PI_typeNo)

            With spd1_Sheet1
                For i = 0 To lp.Count - 1
                    Dim wp As typTorihikiPoint = lp(i)
                    .Cells(wp.RowIndex, iCol).Text = wp.torihikiNm
                    .Cells(wp.RowIndex, iCol + 1).Value = 0

                    ' Example: if 689 holds 20,000 under the All filter, row 14 shows 20,000 and
                    ' row 28 shows -20,000, and the two cancel in the row-33 total. Under Advance
                    ' only -20,000 counts, and under Kake only 20,000.
                    If wp.denkuCd.EndsWith("_MAE") = True Then
                        '相殺はマイナス
                        If m_Joken.Torihiki <> SummaryDataLoader.enmJokenTorihiki.Kake Then
                            ' The suffix is stripped so the lookup uses the base code's row.
                            Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd.Replace("_MAE", "") & "'")
                            If dr.Length <> 0 Then
                                ' Negated so the entry offsets the matching positive line in the
                                ' total.
                                .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("KIN")) * -1
                                GoukeiKin = GoukeiKin + CDec(dr(0)("KIN")) * -1
                            End If
                        End If
                    ElseIf wp.denkuCd = "689" Then
                        '前受金振替
                        If m_Joken.Torihiki <> SummaryDataLoader.enmJokenTorihiki.Advance Then
                            Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd.Replace("_MAE", "") & "'")
                            If dr.Length <> 0 Then
                                .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("KIN"))
                                GoukeiKin = GoukeiKin + CDec(dr(0)("KIN"))
                            End If
                        End If
                    Else
                        ' Plain positions: the first matching row's KIN as is, or the 0 already
                        ' written.
                        Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd & "'")
                        If dr.Length <> 0 Then
                            .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("KIN"))
                            GoukeiKin = GoukeiKin + CDec(dr(0)("KIN"))
                        End If
                    End If

                    ' Same two-row bottom line as the other renderers.
                    Call SpdWriteKeisen(wp.RowIndex, iCol, 2, 1, False, False, False, True, False, False)
                Next


                '合計行
                Call SpdWriteKeisen(30, iCol, 2, 1, True, False, False, True, False, False)

                ' The line at row 30 is drawn, but rows 30 and 31 stay empty for this type; its
                ' only total sits on row 33, level with the other types' grand totals.
                Dim iRow As Integer = 33
                If PI_typeNo = SummaryDataLoader.enmDataType.Receipt Then
                    .Cells(iRow, iCol).Text = "* 入金合計 *"
                Else
                    .Cells(iRow, iCol).Text = "* 支払合計 *"
                End If
                .Cells(iRow, iCol + 1).Value = GoukeiKin

            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Draws the four stock-move positions (rows 0 to 6) from KIN, writes their sum to row 30 and
    ''' returns it through PO_GokeiKin for ShowData to pass to ShowData_Prd. PO_GokeiKin is zeroed
    ''' first and set only at the end, so a failure part-way returns 0.
    ''' </summary>
    Private Function ShowData_Nsk(PI_typeNo As SummaryDataLoader.enmDataType, ByRef PO_GokeiKin As Decimal) As Integer

        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Dim i, iCol As Integer
        Dim GoukeiKin As Decimal = 0

        Try

            PO_GokeiKin = 0

            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            iCol = m_colIdx(PI_typeNo)

            With spd1_Sheet1
                For i = 0 To m_ptList_Nsk.Count - 1
                    Dim wp As typTorihikiPoint = m_ptList_Nsk(i)
                    .Cells(wp.RowIndex, iCol).Text = wp.torihikiNm
                    .Cells(wp.RowIndex, iCol + 1).Value = 0
                    ' 713_IN and 713_OUT are matched literally, so rows 0 and 4 fill only when the
                    ' table carries DENKU_CD values with those suffixes.
                    Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd & "'")
                    If dr.Length <> 0 Then
                        .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("KIN"))
                        GoukeiKin = GoukeiKin + CDec(dr(0)("KIN"))
                    End If

                    Call SpdWriteKeisen(wp.RowIndex, iCol, 2, 1, False, False, False, True, False, False)
                Next

                '合計行

                Dim iRow As Integer = 30
                ' Row 30 holds this type's only total; rows 31 and 33 of the shared column are
                ' left to ShowData_Prd.
                .Cells(iRow, iCol).Text = "* 入出庫合計 *"
                .Cells(iRow, iCol + 1).Value = GoukeiKin

            End With

            ' Set after the grid writes succeed, so the Catch path keeps the 0 assigned at the
            ' top.
            PO_GokeiKin = GoukeiKin

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Draws the single production position at row 12 of its column. The production sum goes to row
    ''' 31, and row 33 gets that sum plus PI_NskGokeiKin: production 7,000 and stock moves 3,000
    ''' give 7,000 and 10,000.
    ''' </summary>
    Private Function ShowData_Prd(PI_typeNo As SummaryDataLoader.enmDataType, ByVal PI_NskGokeiKin As Decimal) As Integer

        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Dim i, iCol As Integer
        Dim GoukeiKin As Decimal = 0

        Try

            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            iCol = m_colIdx(PI_typeNo)

            With spd1_Sheet1
                For i = 0 To m_ptList_Prd.Count - 1
                    Dim wp As typTorihikiPoint = m_ptList_Prd(i)
                    .Cells(wp.RowIndex, iCol).Text = wp.torihikiNm
                    .Cells(wp.RowIndex, iCol + 1).Value = 0
                    Dim dr() As DataRow = dt.Select("DENKU_CD = '" & wp.denkuCd & "'")
                    If dr.Length <> 0 Then
                        ' The first matching row's KIN is shown; with no match the 0 above remains
                        ' and the sum is unchanged.
                        .Cells(wp.RowIndex, iCol + 1).Value = CDec(dr(0)("KIN"))
                        GoukeiKin = GoukeiKin + CDec(dr(0)("KIN"))
                    End If

                    ' Unlike the other renderers, this block gets both a top and a bottom line,
                    ' framing the lone entry.
                    Call SpdWriteKeisen(wp.RowIndex, iCol, 2, 1, True, False, False, True, False, False)

                Next

                '合計行

                Call SpdWriteKeisen(30, iCol, 2, 1, True, False, False, True, False, False)

                Dim iRow As Integer = 31
                .Cells(iRow, iCol).Text = "* 生産合計 *"
                .Cells(iRow, iCol + 1).Value = GoukeiKin

                iRow = 33
                .Cells(iRow, iCol).Text = "* 入出庫・生産合計 *"
                ' Combines this type's total with the stock-move total carried over from the
                ' earlier loop pass.
                .Cells(iRow, iCol + 1).Value = GoukeiKin + PI_NskGokeiKin

            End With

            ' Sets Hyoji here too; ShowData sets it again after the loop.
            SubChangeMode(MyMode.Hyoji)

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '------------------------------------------------------------------------------------------------------------
    '
    '   関数名　：  SpdWriteKeisen
    '
    '   機能　　：　Spreadへの罫線設定を行なう
    '
    '   返り値　：  0=正常　それ以外=異常
    '
    '   備考　　：　
    '
    '------------------------------------------------------------------------------------------------------------
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer _
                                       , ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean _
                                       , ByVal PI_InnerV As Boolean, ByVal PI_InnerH As Boolean) As Integer

        ' Draws thin gray borders on the block that starts at (PI_TopRow, PI_LeftCol) and spans
        ' PI_RowCount rows by PI_ColCoount columns. An outline side is drawn only when its flag is
        ' True and is passed as Nothing otherwise. Inside lines work the same way, with the
        ' vertical flag in the first slot and the horizontal flag in the fourth slot. Returns 0 on
        ' success; every caller ignores the result.
        Dim strErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            'アウトライン設定
            Dim sideTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideBottom As FarPoint.Win.ComplexBorderSide = Nothing
            With spd1_Sheet1
                ' CellRange takes the start row and column followed by row and column counts, not
                ' end positions.
                Dim rg As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

                If PI_LineTop = True Then
                    sideTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If
                If PI_LineLeft = True Then
                    sideLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If
                If PI_LineRight = True Then
                    sideRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If
                If PI_LineBottom = True Then
                    sideBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If
                ' ComplexBorder takes its sides in the order left, top, right, bottom, so the
                ' locals are passed in that order rather than in parameter order.
                .SetOutlineBorder(rg, New FarPoint.Win.ComplexBorder(sideLeft, sideTop, sideRight, sideBottom))

                '内側設定
                Dim sideInnerV As FarPoint.Win.ComplexBorderSide = Nothing
                If PI_InnerV = True Then
                    sideInnerV = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If

                Dim sideInnerH As FarPoint.Win.ComplexBorderSide = Nothing
                If PI_InnerH = True Then
                    sideInnerH = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray)
                End If
                ' The same range receives its inner lines; the vertical side goes in the first
                ' slot and the horizontal side in the last.
                .SetInsideBorder(rg, New FarPoint.Win.ComplexBorder(sideInnerV, Nothing, Nothing, sideInnerH))
            End With

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function


    Private Sub txtDenYmd_F_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtDenYmd_F.Validated
        ' When From moves past To, To is raised to match. An empty To also compares lower, so it
        ' takes From's value as well.
        If txtDenYmd_T.Text < txtDenYmd_F.Text Then txtDenYmd_T.Text = txtDenYmd_F.Text
    End Sub

#Region "ファンクション関連処理"
    '-------------------------------------------------------------------------------
    '   モードの変更
    '-------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Each mode sets panel and grid visibility and the state of F5 to F11. Only Hyoji makes
        ' any key usable: F10 for printing and F11 for Excel output. Init also moves focus to the
        ' business-unit combo.
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode
                ' InitErr keeps pnl1 hidden, so the condition inputs do not appear after a
                ' start-up failure.
                Case MyMode.InitErr  '初期表示失敗時
                    pnl1.Visible = False
                    ResultSpread.Visible = False
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    ResultSpread.Visible = False
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = cboJigyou
                ' Hyoji leaves pnl1 as Init set it, adding only the grid.
                Case MyMode.Hyoji
                    ResultSpread.Visible = True
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    ' F10 and F11 become usable only in this mode, since both read from a filled
                    ' grid.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  " & "SubChangeModeプロシージャ"
            End Select

            ' Records the mode that was applied.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen, matching their OutOfUse state in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' Prints or previews the grid through the report template. It reads the previous printer from
    ''' the INI, checks it with Com02_CheckWanPrinter, makes it the default printer for the run and
    ''' builds the report with PrintCommon. It then shows the preview or prints directly. Finally
    ''' always restores gstrDefaultPrinterNm and closes any progress window that PrintCommon left
    ''' open on failure.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErrmsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim strPrinter As String = ""
            Dim LogErrWanPrinter_wk As Boolean = False
            Dim strPname_wk As String = ""
            ' ZenkaiPrinterName holds the printer that was checked; a failed read leaves
            ' strPrinter empty.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinter)

            '事前に前回のプリンタが使えるかチェック
            'プリンタ名の取得など
            '============================================

            Dim rtn_wk As String = ""

            ' An empty return means the check succeeded and strPname_wk carries the printer name.
            ' A non-empty return is itself kept in rtn_wk and passed on below.
            rtn_wk = Com02_CheckWanPrinter(strPrinter, strPname_wk, LogErrWanPrinter_wk)

            '正常？
            If rtn_wk = "" Then
                rtn_wk = strPname_wk

                ' Direct printing needs a printer name; preview continues even without one.
                If chkPreview.Checked = False And rtn_wk = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf _
                    & "プリンタを設定してください", C_GAMEN_NAME, MessageBoxButtons.OK)
                    Return
                End If
            End If

            '前回プリンタに切り替え
            'プレビュー、印刷後に元に戻す
            Call FK01_SetDefaultPrinter(rtn_wk)

            ' PrintCommon reports through strErrmsg, which Finally shows; PrintData shows its own
            ' failures.
            If PrintCommon(False, strErrmsg) < 0 Then Return


            ' The preview window receives the title, an output path in the temp folder named after
            ' the sheet, and the printer chosen above.
            Dim vbView As FRM_COM01_Preview = New FRM_COM01_Preview(C_GAMEN_NAME, gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, rtn_wk)

            Try
                ' The document is the sheet XlsxReport1 just built. vbView is disposed even if
                ' preview or printing throws.
                vbView.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                If chkPreview.Checked Then
                    vbView.ShowDialog(Me)
                Else
                    vbView.PrintDirect()
                End If
            Finally
                vbView.Dispose()
                vbView = Nothing
            End Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            '読み込み時に保存しておいたデフォルトプリンタに戻す
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                If Not m_frmSyori Is Nothing Then

                    ' 業務選択に戻す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'キャッチしたパターンなし。キャッチするor外のパターンあればcatchまで戻すこと。
            End Try
            ' Runs on every path, including the early Return when no printer was found.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid to an Excel file the user chooses, using the same report build as printing,
    ''' then opens the saved file. A cancelled or failed file dialog stops early through Exit Try
    ''' with its message. The form is disabled only after the path is chosen; Finally re-enables it
    ''' and closes any leftover progress window.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strErrmsg As String = ""

        Try
            ' Only a grid with no rows stops the export here; a grid of 34 rows holding zeros
            ' still passes.
            If spd1_Sheet1.RowCount = 0 Then
                strErrmsg = "出力するデータがありません"
                Exit Try
            End If

            '保存先を取得するダイアログを開く
            Dim strSaveFileNm As String = ""
            ' Suggests the sheet name with .xlsx in the temp folder; a negative result exits with
            ' the dialog's message.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", C_XLS_SHEET_NM & ".xlsx", gstrMyTmpDirNm, strSaveFileNm, strErrmsg) < 0 Then Exit Try


            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '初期処理
            If PrintCommon(True, strErrmsg) < 0 Then Return

            'Excelファイル出力
            Dim vbView As New FRM_COM01_Preview(C_GAMEN_NAME, strSaveFileNm, "")

            Try
                vbView.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                ' Writes the built document to strSaveFileNm; the viewer is disposed whether or
                ' not the write succeeds.
                vbView.ExcelOutDirect()
            Finally
                vbView.Dispose()
            End Try

            ' Opens the saved file only after the write completed without throwing.
            COM08_OpenFile(strSaveFileNm)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally

            Try
                If Not m_frmSyori Is Nothing Then

                    ' 業務選択に戻す
                    FK01_FncToTopGamen(Me.Handle, "")

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
                'キャッチしたパターンなし。キャッチするor外のパターンあればcatchまで戻すこと。
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#Region "印刷処理"

    ''' <summary>
    ''' Shared by printing and Excel export. It checks that the template file exists, opens a
    ''' progress window, fills the report through PrintData, then closes the window. Returns 0 on
    ''' success. On failure, PO_ErrMsg holds the message (empty when PrintData already showed its
    ''' own), and m_frmSyori may be left open for the caller's Finally to close.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'デザインファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The message includes the full path looked for, so a missing template shows where
                ' it was expected.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            'プログレスバー起動
            m_frmSyori = New FRM_COM09_001(Me, True, "データ出力中")
            ' PrintData resets the bar range from the table count before it writes.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' On failure the window stays open and rtn remains -255.
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            ' 業務選択に戻す
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing


            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' Fills the report from the grid, not from m_ds. For every even column and every row it writes
    ''' the label and the value from the next column into the template cells named **取引区分名 and
    ''' **取引金額, offset by column and row. Header cells receive the company, business unit, filter
    ''' text, date range and creation date. A cancel stops the loop as an error, and Finally ends
    ''' page and report either way, ignoring errors from ending twice.
    ''' </summary>
    Private Function PrintData(PI_ForExcel As Boolean) As Integer

        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            With XlsxReport1

                '件数取得
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)


                '定型データ出力
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' The template path is set just before Report.Start, so the file check in
                ' PrintCommon covers the same path.
                .Report.Start(C_XLS_SHEET_NM)
                .Report.File()
                '------------------------------------------------------------
                '1ページスタート
                '------------------------------------------------------------
                .Page.Start(C_XLS_SHEET_NM, "1")
                ' The page uses the 50-row design height from C_DSN_PAGEROW.
                .Page.Repeat(1, C_DSN_PAGEROW)

                '条件 
                .Cell("**会社名", 0, 0).Value = gstrKaiMei
                .Cell("**営業所名", 0, 0).Value = m_Joken.BusinessName

                ' The filter label follows m_Joken.Torihiki as set by the last search, not the
                ' radio buttons as they are now.
                Select Case m_Joken.Torihiki
                    Case SummaryDataLoader.enmJokenTorihiki.Kake
                        .Cell("**取引対象", 0, 0).Value = "取引対象：掛"
                    Case SummaryDataLoader.enmJokenTorihiki.Cash
                        .Cell("**取引対象", 0, 0).Value = "取引対象：現金"
                    Case SummaryDataLoader.enmJokenTorihiki.Advance
                        .Cell("**取引対象", 0, 0).Value = "取引対象：前受"
                    Case Else
                        .Cell("**取引対象", 0, 0).Value = "取引対象：全て"
                End Select

                ' The dates also come from m_Joken, so editing the date boxes after a search does
                ' not change the heading.
                .Cell("**伝票日付", 0, 0).Value = "範囲 ： " & Com06_DayFmt(m_Joken.SlipDateFrom) & " ～ " & Com06_DayFmt(m_Joken.SlipDateTo)
                ' The creation date uses invariant culture, so the separator does not depend on
                ' regional settings.
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' c visits every even column as a label column, and c+1 supplies its amount; each
                ' pair writes one label and one value per grid row.
                For c As Integer = 0 To spd1_Sheet1.ColumnCount - 1 Step 2
                    For r As Integer = 0 To spd1_Sheet1.RowCount - 1
                        .Cell("**取引金額", c, r).Attr.Format = "#,##0"
                        .Cell("**取引金額", c, r + 1).Attr.Format = "#,##0"
                        .Cell("**取引区分名", c, r).Value = spd1_Sheet1.Cells(r, c).Text
                        .Cell("**取引金額", c, r).Value = spd1_Sheet1.Cells(r, c + 1).Value
                        ' Each cell advances the progress bar and pumps messages so the cancel
                        ' button can respond.
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()

                        ' A cancel jumps to Finally with rtn still -255, and the message is shown
                        ' there.
                        If m_frmSyori.CancelClicked = True Then
                            strErrmsg = "処理を中止しました。"  '中止ボタン押下時、エラーとして扱う
                            Exit Try
                        End If

                    Next
                Next

                '------------------------------------------------------------
                '最後のページの終わり 
                .Page.End()
                .Report.End()

            End With
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' Ending again here also closes a report left open by a failure or cancel; errors
                ' from the repeated end are swallowed.
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function
#End Region

#Region "取引一覧セット"
    '===================================================
    ' 関数名     :MakeTorihikiList
    ' 機能概要   :取引額の一覧表示位置の定義
    ' 戻り値     :0:正常　-1:異常
    ' 備考       :
    '===================================================
    Private Function MakeTorihikiList() As Integer

        ' Fills the six position lists with fixed codes, labels and first rows; the constructor
        ' calls it once. Positions step by two rows because each one uses a label row plus a
        ' second row, which holds the tax for sales and purchases and falls inside the bordered
        ' two-row block for every type. The codes are the DENKU_CD values the renderers look up.
        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            With m_ptList_Uri
                ' Sales use rows 0 to 23; the base codes 510, 520 and 530 get a tax line in their
                ' second row.
                .Add(New typTorihikiPoint With {.denkuCd = "510", .RowIndex = 0, .torihikiNm = "掛売上"})
                .Add(New typTorihikiPoint With {.denkuCd = "511", .RowIndex = 2, .torihikiNm = "掛売上返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "512", .RowIndex = 4, .torihikiNm = "掛売上値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "513", .RowIndex = 6, .torihikiNm = "掛売上経費"})
                .Add(New typTorihikiPoint With {.denkuCd = "520", .RowIndex = 8, .torihikiNm = "現金売上"})
                .Add(New typTorihikiPoint With {.denkuCd = "521", .RowIndex = 10, .torihikiNm = "現金売上返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "522", .RowIndex = 12, .torihikiNm = "現金売上値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "523", .RowIndex = 14, .torihikiNm = "現金売上経費"})
                .Add(New typTorihikiPoint With {.denkuCd = "530", .RowIndex = 16, .torihikiNm = "前受売上"})
                .Add(New typTorihikiPoint With {.denkuCd = "531", .RowIndex = 18, .torihikiNm = "前受売上返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "532", .RowIndex = 20, .torihikiNm = "前受売上値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "533", .RowIndex = 22, .torihikiNm = "前受売上経費"})
            End With

            With m_ptList_Nyk
                ' The list order matches the printed order, not the code order: 612 comes before
                ' 610.
                .Add(New typTorihikiPoint With {.denkuCd = "612", .RowIndex = 0, .torihikiNm = "現金"})
                .Add(New typTorihikiPoint With {.denkuCd = "613", .RowIndex = 2, .torihikiNm = "小切手"})
                .Add(New typTorihikiPoint With {.denkuCd = "610", .RowIndex = 4, .torihikiNm = "振込"})
                .Add(New typTorihikiPoint With {.denkuCd = "614", .RowIndex = 6, .torihikiNm = "手形"})
                .Add(New typTorihikiPoint With {.denkuCd = "611", .RowIndex = 8, .torihikiNm = "振込手数料"})
                .Add(New typTorihikiPoint With {.denkuCd = "618", .RowIndex = 10, .torihikiNm = "相殺"})
                .Add(New typTorihikiPoint With {.denkuCd = "617", .RowIndex = 12, .torihikiNm = "値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "689", .RowIndex = 14, .torihikiNm = "前受金振替"})
                .Add(New typTorihikiPoint With {.denkuCd = "682", .RowIndex = 16, .torihikiNm = "前受現金"})
                .Add(New typTorihikiPoint With {.denkuCd = "683", .RowIndex = 18, .torihikiNm = "前受小切手"})
                .Add(New typTorihikiPoint With {.denkuCd = "680", .RowIndex = 20, .torihikiNm = "前受振込"})
                .Add(New typTorihikiPoint With {.denkuCd = "684", .RowIndex = 22, .torihikiNm = "前受手形"})
                .Add(New typTorihikiPoint With {.denkuCd = "681", .RowIndex = 24, .torihikiNm = "前受振込手数料"})
                .Add(New typTorihikiPoint With {.denkuCd = "687", .RowIndex = 26, .torihikiNm = "前受値引"})
                ' Receipts reach row 28, whose block ends at row 29, the last before the totals at
                ' row 30. The 689_MAE entry reuses the 689 amount, negated.
                .Add(New typTorihikiPoint With {.denkuCd = "689_MAE", .RowIndex = 28, .torihikiNm = "前受金振替"})
            End With

            With m_ptList_Sir
                ' Purchases mirror the sales layout, with tax lines for 110, 120 and 130.
                .Add(New typTorihikiPoint With {.denkuCd = "110", .RowIndex = 0, .torihikiNm = "掛仕入"})
                .Add(New typTorihikiPoint With {.denkuCd = "111", .RowIndex = 2, .torihikiNm = "掛仕入返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "112", .RowIndex = 4, .torihikiNm = "掛仕入値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "113", .RowIndex = 6, .torihikiNm = "掛仕入経費"})
                .Add(New typTorihikiPoint With {.denkuCd = "120", .RowIndex = 8, .torihikiNm = "現金仕入"})
                .Add(New typTorihikiPoint With {.denkuCd = "121", .RowIndex = 10, .torihikiNm = "現金仕入返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "122", .RowIndex = 12, .torihikiNm = "現金仕入値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "123", .RowIndex = 14, .torihikiNm = "現金仕入経費"})
                .Add(New typTorihikiPoint With {.denkuCd = "130", .RowIndex = 16, .torihikiNm = "前払仕入"})
                .Add(New typTorihikiPoint With {.denkuCd = "131", .RowIndex = 18, .torihikiNm = "前払仕入返品"})
                .Add(New typTorihikiPoint With {.denkuCd = "132", .RowIndex = 20, .torihikiNm = "前払仕入値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "133", .RowIndex = 22, .torihikiNm = "前払仕入経費"})
            End With

            With m_ptList_Sha
                .Add(New typTorihikiPoint With {.denkuCd = "312", .RowIndex = 0, .torihikiNm = "現金"})
                .Add(New typTorihikiPoint With {.denkuCd = "313", .RowIndex = 2, .torihikiNm = "小切手"})
                .Add(New typTorihikiPoint With {.denkuCd = "310", .RowIndex = 4, .torihikiNm = "振込"})
                .Add(New typTorihikiPoint With {.denkuCd = "314", .RowIndex = 6, .torihikiNm = "手形"})
                .Add(New typTorihikiPoint With {.denkuCd = "311", .RowIndex = 8, .torihikiNm = "振込手数料"})
                .Add(New typTorihikiPoint With {.denkuCd = "318", .RowIndex = 10, .torihikiNm = "相殺"})
                .Add(New typTorihikiPoint With {.denkuCd = "317", .RowIndex = 12, .torihikiNm = "値引"})
                .Add(New typTorihikiPoint With {.denkuCd = "389", .RowIndex = 14, .torihikiNm = "前払金振替"})
                .Add(New typTorihikiPoint With {.denkuCd = "382", .RowIndex = 16, .torihikiNm = "前払現金"})
                .Add(New typTorihikiPoint With {.denkuCd = "383", .RowIndex = 18, .torihikiNm = "前払小切手"})
                .Add(New typTorihikiPoint With {.denkuCd = "380", .RowIndex = 20, .torihikiNm = "前払振込"})
                .Add(New typTorihikiPoint With {.denkuCd = "384", .RowIndex = 22, .torihikiNm = "前払手形"})
                .Add(New typTorihikiPoint With {.denkuCd = "381", .RowIndex = 24, .torihikiNm = "前払振込手数料"})
                .Add(New typTorihikiPoint With {.denkuCd = "387", .RowIndex = 26, .torihikiNm = "前払値引"})
                ' Payments end at row 28 like receipts, and 389_MAE shows the 389 amount negated.
                .Add(New typTorihikiPoint With {.denkuCd = "389_MAE", .RowIndex = 28, .torihikiNm = "前払金振替"})
            End With

            With m_ptList_Nsk
                ' Stock moves split code 713 into _IN and _OUT entries and use rows 0 to 6 of
                ' their column.
                .Add(New typTorihikiPoint With {.denkuCd = "713_IN", .RowIndex = 0, .torihikiNm = "棚卸調整入庫"})
                .Add(New typTorihikiPoint With {.denkuCd = "711", .RowIndex = 2, .torihikiNm = "その他入庫"})
                .Add(New typTorihikiPoint With {.denkuCd = "713_OUT", .RowIndex = 4, .torihikiNm = "棚卸調整出庫"})
                .Add(New typTorihikiPoint With {.denkuCd = "712", .RowIndex = 6, .torihikiNm = "その他出庫"})
            End With
            ' Production has one position, at row 12 of its column.
            m_ptList_Prd.Add(New typTorihikiPoint With {.denkuCd = "A10", .RowIndex = 12, .torihikiNm = "生産"})

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function
#End Region

    '===================================================
    ' 関数名     :ReadIni
    ' 機能概要   :Iniファイル読込 
    ' 戻り値     :0:正常　-1:異常
    ' 備考       :
    '===================================================

    Private Function ReadIni() As Integer
        ' Any successfully read GyoZei value other than "0" sets LineTax, an empty value included;
        ' a failed read leaves it False. WriteIni stores "1" or "0", so a round trip keeps the
        ' flag.
        Dim strErrmsg As String = ""
        Dim strTmp2 As String = ""
        Dim rtn As Integer = -255

        Try
            '行政区分 「0」以外は「1」として扱う
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GyoZei", strTmp2) = 0 And strTmp2 <> "0" Then
                m_Joken.LineTax = True
            Else
                m_Joken.LineTax = False
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    '===================================================
    ' 関数名     :WriteIni
    ' 機能概要   :Iniファイル書き込み
    ' 戻り値     :0:正常　-1:異常
    ' 備考       :
    '===================================================

    Private Function WriteIni() As Integer
        ' Called from FormClosing. It writes LineTax as GyoZei "1" or "0" for ReadIni to restore
        ' on the next start.
        Dim strErrmsg As String = ""
        Dim rtn As Integer = -255

        Try
            If m_Joken.LineTax = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GyoZei", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GyoZei", "0")
            End If
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrmsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Errors raised by XlsxReport1 while a report is built are passed to the shared
        ' Com02_JudgeVBReportError handler.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

End Class
