' Lets the user choose a year-month, loads each currency's rate for that month and for the month
' before into a grid, and saves changes to the current-month rate; it also shows a per-currency
' rate history and exports stored rates through a template workbook macro. Loading and saving run
' on two background workers, and the form stays disabled until their completion handlers enable it
' again. Editing goes through one floating numeric box laid over the active grid cell: ShowEditor
' places it, HideEditor copies its text back into the cell, and the scroll, resize and key
' handlers keep the box and the cell in step. SubChangeMode decides which function keys are
' usable, and an enabled F5 button also acts as the "unsaved changes" signal checked before
' reloading, cancelling or closing. RateRepository.m_dsRate is the shared data holder whose
' "rate", "rireki" and "output" tables feed the grid, the history grid and the export.
Imports System.IO
Imports FarPoint.Win.Spread

Public Class MonthlyRateForm
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Named cell styles registered on both grids in SetSpdDefine and applied by name when rows are
    ''' filled; the text style is put on every cell first and the rate style then overrides the rate
    ''' columns.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_RATE As String = "styRate"
    ''' <summary>
    ''' Template workbook looked up under FK01.gstrXlsDirNm; SubF10Syori checks that it exists and
    ''' passes it to COM08_RunMacro. The leading backslash lets it be appended directly to a
    ''' directory path.
    ''' </summary>
    Private Const C_LST_FMT_FILENM As String = "\FkHb_ListFmtMst.xlsm"
    ''' <summary>
    ''' Format file written by MakeExcelWkTxt in the temp directory; its full path is the last
    ''' argument handed to the macro.
    ''' </summary>
    Private Const C_WK_TXTFILE_NM As String = "\wk_月別レート登録.txt"
    Private Const C_TAB_CODE As String = vbTab                    '書式ファイルの区切り（タブ）
    ''' <summary>
    ''' Tab-separated data file with one header line and one line per exported row; the first line
    ''' of the format file points the macro at it.
    ''' </summary>
    Private Const C_WK_EXP_TXTFILE_NM As String = "\wk_月別レート登録Exp.txt"
    ''' <summary>
    ''' Macro in the template workbook that COM08_RunMacro runs to build the output file.
    ''' </summary>
    Private Const C_LST_EXP_MACRO_NM As String = "gSubMst_MakeExoprt"

    ''' <summary>
    ''' Column indexes of ListSpread; ListEnd equals the column count, four, and is used that way in
    ''' SetSpdDefine and by the End key.
    ''' </summary>
    Enum enmCol
        CurrencyCode
        CurrencyName
        KonRate
        ZenRate
        ListEnd
    End Enum

    ''' <summary>
    ''' Row and column of the cell the editor belongs to. Only ShowEditor changes them;
    ''' ResizeEditor, the commit in CellUpdateFromEditor and key navigation read them. As Integers
    ''' they start at 0, not -1.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    ''' <summary>
    ''' Editor control currently laid over a cell, or Nothing when the active cell is locked or no
    ''' editor is shown; SetEditor only ever assigns txtItiranNum.
    ''' </summary>
    Private m_curEditor As Control
    ''' <summary>
    ''' True while the editor is hidden because scrolling took its cell out of view.
    ''' </summary>
    Private m_editorHiddenByScroll As Boolean = False
    ''' <summary>
    ''' Set on a mouse press in the grid and cleared on the next Enter, EnterCell or LeaveCell, so
    ''' spdMaster_Enter can tell a click from keyboard focus arriving.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Init waits for a year-month, Kakutei shows loaded rates, KakuteiChangeed means an edit
    ''' changed a cell, InitErr leaves the form unusable.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Kakutei
        KakuteiChangeed
    End Enum
    ''' <summary>
    ''' Read by FncRirekiHyoji, which loads history only in the two Kakutei modes. Until Load calls
    ''' SubChangeMode the field holds the enum's first value, InitErr.
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Currency code whose history is in the history grid; FncRirekiHyoji skips reloading while it
    ''' matches, and entering Init clears it so the next load refreshes the history.
    ''' </summary>
    Private m_rirekiTuka As String = ""

    Public Sub New()
        '画面コンポーネントの初期化(コンストラクタ)
        InitializeComponent()

        Dim ERR_FUNCTION_NAME As String = ""

        Try
            '画面の表示項目の設定
            Me.Text = lblFrmTitle.Text

            'カレントセルエディタを初期化
            m_curEditor = Nothing

            ' WinForms docks controls from the back of the z-order forwards; sending pnl1 back
            ' first and the three edge panels behind it leaves pnl1 frontmost, so it is docked
            ' last and its Fill takes only the space the other panels leave.
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            pnlItiranBody.Dock = DockStyle.Fill
            pnlItiran.Dock = DockStyle.Left
            pnlRireki.Dock = DockStyle.Fill
            ListSpread.Dock = DockStyle.Fill

            'SPREADの設定
            If SetSpdDefine() <> 0 Then
                ' SetSpdDefine has already shown its own message on failure, so the constructor
                ' just stops and the remaining setup below is skipped.
                Exit Sub
            End If

            '一時的に隠す
            txtDummy.Visible = False
            ' txtDummy only serves as a focus stop in CellUpdateFromEditor, and txtItiranNum stays
            ' hidden until ShowEditor places it over a cell.
            txtItiranNum.Visible = False
            ' Defaults to the current month as six digits, four for the year then two for the
            ' month; invariant format info keeps the digits independent of the user's calendar
            ' settings.
            txtYm.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)


            lblTuka.Text = ""

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names the class
            ' and method where the error was caught; every handler in the form builds its message
            ' this way.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failure during construction marks the dialog result as Abort after the message
                ' is shown.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_M66_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ERR_FUNCTION_NAME As String = ""
        Dim strRtn As String = ""

        Try
            '起動中画面情報の更新
            If FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ERR_FUNCTION_NAME) < 0 Then
                ' A negative return stops loading before any mode is set; a message the call left
                ' in ERR_FUNCTION_NAME is still shown by the Finally block.
                Exit Sub
            End If

            '画面ショートカットキー設定変更
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtItiranNum", "txtItiranDate"}, True)

            '画面サイズ指定(フォームのロード後じゃないと指定してもサイズが反映されないため)
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strRtn) = 0 And strRtn <> "" Then
                ' Each ini value is applied only when the read returns 0 and the text is
                ' non-empty. WindowState was stored as the enum's integer, so it is compared with
                ' the numeric text CStr gives for the enum. A saved minimized state is ignored and
                ' the form keeps its designer size; only a normal state restores width, height,
                ' top and left.
                If strRtn = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized

                ElseIf strRtn = CStr(FormWindowState.Minimized) Then
                Else
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strRtn) = 0 And strRtn <> "" Then
                        ' CInt throws on non-numeric ini text, which lands in the Catch and puts
                        ' the form into InitErr.
                        Me.Width = CInt(strRtn)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strRtn) = 0 And strRtn <> "" Then
                        Me.Height = CInt(strRtn)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strRtn) = 0 And strRtn <> "" Then
                        Me.Top = CInt(strRtn)
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strRtn) = 0 And strRtn <> "" Then
                        Me.Left = CInt(strRtn)
                    End If
                End If

            End If

            ' Init makes only F10 and the year-month box usable and keeps the list body hidden
            ' until a load succeeds.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            SubChangeMode(MyMode.InitErr)

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M66_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any value still in the editor is committed first, so a just-typed change turns F5 on
        ' before the unsaved check below.
        HideEditor(True)
        ' btnF5 is enabled only after an edit changed a cell, so the prompt appears only with
        ' unsaved edits; No is the default button.
        If btnF5.Enabled AndAlso _
           MessageBox.Show("終了してよろしいですか？", "月別レート登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            e.Cancel = True
            ' A cancelled close puts the editor back on its cell, falling back to the rate column
            ' of row 0 when m_curRow is negative.
            If m_curRow < 0 Then
                ShowEditor(0, enmCol.KonRate)
            Else
                ShowEditor(m_curRow, m_curCol)
            End If
            Exit Sub
        End If

        FK01.FK01_WriteOpeLog("終了", "")

        ' The shared data set is disposed here, after the user has confirmed the close.
        RateRepository.m_dsRate.Dispose()

        '画面サイズの保存
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        ' Size and position are saved even when the window is maximized; Load applies them only
        ' when the saved state is normal.
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    Private Sub FRM_M66_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' キー イベントを横取りする (フォーム独自の規約)
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True _
            OrElse Me.Enabled = False Then
            ' Keys are left alone while a dropdown list is open or while the form is disabled
            ' during background loading or saving.
            Exit Sub
        End If

        Select Case e.KeyCode
            ' F1 runs the same display action as btnHyoji, including its discard prompt and
            ' year-month check.
            Case Keys.F1
                e.Handled = True
                btnHyoji_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' SEARCH画面用スプレッドシート定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim ERR_FUNCTION_NAME As String = ""

        ' Every early exit returns C_ERROR; only reaching the end of the Try block yields
        ' C_NORMAL.
        SetSpdDefine = C_ERROR

        ' Both grids get the same setup: single-cell selection, no block selection, R1C1
        ' references, normal operation mode, a text style capped at 255 characters and a rate
        ' style with four decimals limited to -9999.9999 to 9999.9999, the same bounds SetEditor
        ' gives the editor.
        Try
            '******************************
            '明細スプレッドの項目定義
            '******************************
            ListSpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォ－カス移動
            SpdComm.SetFocusIndicator(ListSpread)
            'ファンクションキーの無効化
            SpdComm.ChangeInputmap(ListSpread)
            'ドラッグアンドドロップ禁止
            ListSpread.SelectionBlockOptions = SelectionBlockOptions.None
            'アクティブ時のセル選択枠を全選択にする
            ListSpread.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '選択範囲の指定方法の設定
            With ListSpread.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With


            ListSpread.ActiveSheet.OperationMode = OperationMode.Normal


            ''セルスタイル登録(標準)
            If SpdComm.AddNamedStyle_Text(ListSpread, _
                                          C_STYLENAME_TEXT, ERR_FUNCTION_NAME, _
                                          255, True, _
                                          CellHorizontalAlignment.Left, _
                                          CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            'セルスタイル登録(レート)
            If SpdComm.AddNamedStyle_Currency(ListSpread, _
                                              C_STYLENAME_RATE, 4, _
                                              -9999.9999, 9999.9999, True, ERR_FUNCTION_NAME, _
                                              True, True, True, _
                                              CellHorizontalAlignment.Right, _
                                              CellVerticalAlignment.Center, _
                                              CellType.LeadingZero.Insignificant) <> 0 Then
                Exit Function
            End If

            ''列の定義
            With ListSpread.ActiveSheet
                ' ListEnd is 4, so the sheet has columns 0 to 3 in enmCol order.
                .ColumnCount = enmCol.ListEnd
                .RowCount = 0

                ' The name column is hidden but still filled, because FncRirekiHyoji reads it for
                ' the history label.
                .Columns(enmCol.CurrencyName).Visible = False
            End With


            '******************************
            '月別レート表示スプレッドの項目定義
            '******************************
            HistorySpread.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォ－カス移動
            SpdComm.SetFocusIndicator(HistorySpread)
            'ファンクションキーの無効化
            SpdComm.ChangeInputmap(HistorySpread)
            'ドラッグアンドドロップ禁止
            HistorySpread.SelectionBlockOptions = SelectionBlockOptions.None
            'アクティブ時のセル選択枠を全選択にする
            HistorySpread.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            '選択範囲の指定方法の設定
            With HistorySpread.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With


            HistorySpread.ActiveSheet.OperationMode = OperationMode.Normal


            ''セルスタイル登録(標準)
            If SpdComm.AddNamedStyle_Text(HistorySpread, _
                                          C_STYLENAME_TEXT, ERR_FUNCTION_NAME, _
                                          255, True, _
                                          CellHorizontalAlignment.Left, _
                                          CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            'セルスタイル登録(レート)
            If SpdComm.AddNamedStyle_Currency(HistorySpread, _
                                              C_STYLENAME_RATE, 4, _
                                              -9999.9999, 9999.9999, True, ERR_FUNCTION_NAME, _
                                              True, True, True, _
                                              CellHorizontalAlignment.Right, _
                                              CellVerticalAlignment.Center, _
                                              CellType.LeadingZero.Insignificant) <> 0 Then
                Exit Function
            End If

            ''列の定義
            With HistorySpread
                ' The history grid's column count is not set here; FncRirekiHyoji writes only its
                ' columns 0 and 1.
                .ActiveSheet.RowCount = 0
            End With

            SetSpdDefine = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Marks which list cells can be edited for rows PI_FirstRow to PI_LastRow; SetEditor later
    ''' reads this state to decide whether an editor appears. Returns C_NORMAL, or C_ERROR with the
    ''' message in PO_ErrMsg.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim insCol As Integer
        Dim insColEnd As Integer

        SetSpdCellLock = C_ERROR

        Try
            PO_ErrMsg = ""

            ''Deleteフラグ、以外は編集可
            SpdComm.SetCellState(ListSpread.ActiveSheet, PI_FirstRow, 1, PI_LastRow, ListSpread.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

            ''表示されていないフラグ、コード、名称はロック
            insCol = enmCol.CurrencyCode
            insColEnd = enmCol.CurrencyName

            ' Later SetCellState calls override earlier ones on overlapping cells, so order
            ' matters: columns 1 to 3 are made editable above, then 0 and 1 are locked here, then
            ' 3 is locked below, leaving only KonRate, column 2, editable.
            SpdComm.SetCellState(ListSpread.ActiveSheet, PI_FirstRow, insCol, PI_LastRow, insColEnd, SpdComm.genmCellState.UnEditable_Skip)

            ' ZenRate is locked by a separate call because it lies after the editable KonRate
            ' column.
            insCol = enmCol.ZenRate
            insColEnd = enmCol.ZenRate
            SpdComm.SetCellState(ListSpread.ActiveSheet, PI_FirstRow, insCol, PI_LastRow, insColEnd, SpdComm.genmCellState.UnEditable_Skip)

            SetSpdCellLock = C_NORMAL
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + _
                        sf.GetMethod.ReflectedType.ToString + vbNewLine + _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Switches the screen between modes. Init and Kakutei set every function key; KakuteiChangeed
    ''' only switches F5 on and keeps the rest from Kakutei; InitErr turns F5 to F11 off and hides
    ''' the main panel.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ERR_FUNCTION_NAME As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    ' F7, F8, F9 and F11 are set out of use in every case that sets buttons.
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
                    ' F10 export is usable in Init as well, because it reads stored rates through
                    ' RateRepository rather than the grid.
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    txtYm.ReadOnly = False
                    btnHyoji.Enabled = True
                    Me.ActiveControl = txtYm

                    pnlItiranBody.Visible = False

                    ' Clearing the cached code makes FncRirekiHyoji reload the history on the next
                    ' load, even for the same currency.
                    m_rirekiTuka = ""

                Case MyMode.Kakutei
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    ' F6 leads back to Init; F5 stays off until an edit actually changes a cell.
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' The year-month is frozen while rates are shown, so F5 saves against the
                    ' month that was loaded; Init unlocks it again.
                    txtYm.ReadOnly = True
                    btnHyoji.Enabled = False

                    pnlItiranBody.Visible = True

                Case MyMode.KakuteiChangeed
                    ' Once on, F5 stays on until a switch to Init or InitErr turns it off, so it
                    ' marks unsaved edits for the prompts elsewhere.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)

                Case Else
                    ERR_FUNCTION_NAME = "入力パラメータが不正です。" & "PI_Mode = " & CInt(PI_Mode)
            End Select

            ' The mode is recorded after the screen changes, including when the parameter was
            ' rejected above.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>btnHyoji_Click</summary>
    Private Sub btnHyoji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHyoji.Click
        ' The operation log is written before FncShowItiran, which may still stop at its discard
        ' prompt or at an empty year-month.
        FK01.FK01_WriteOpeLog("表示", "年月: " & txtYm.Text)
        FncShowItiran()
    End Sub

    ''' <summary>txtItiranCd_DoubleClick</summary>
    Private Sub txtItiranCd_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SubF8Syori()
    End Sub

#Region "スプレッドシート関連"
    ''' <summary>
    ''' A width or height change moves the active cell, so the editor is repositioned over it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles ListSpread.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles ListSpread.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListSpread.Enter
        ' When the grid gains focus from the keyboard and an editor is showing, focus goes
        ' straight to the editor so typing reaches it; after a mouse press the grid keeps focus
        ' and EnterCell places the editor.
        If m_SpdMouseDownFlg = False AndAlso _
           Not m_curEditor Is Nothing AndAlso _
           m_curEditor.Visible = True AndAlso _
           m_curEditor.Enabled = True Then
            Me.ActiveControl = m_curEditor
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)

    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles ListSpread.EnterCell
        m_SpdMouseDownFlg = False
        ' ShowEditor already calls FncRirekiHyoji for this row, so this call usually returns at
        ' the cached-currency check.
        ShowEditor(e.Row, e.Column)

        FncRirekiHyoji(e.Row)
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListSpread.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles ListSpread.LeaveCell
        m_SpdMouseDownFlg = False

        ' Leaving a cell commits and hides the editor before EnterCell shows one for the new cell.
        HideEditor()
    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles ListSpread.LeftChange
        ' m_editorHiddenByScroll keeps this running after scrolling has hidden the editor, so
        ' scrolling back can show it again; frozen columns don't scroll, so a cell in them is left
        ' alone.
        If Not m_curEditor Is Nothing OrElse m_editorHiddenByScroll Then
            If m_curCol >= ListSpread.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListSpread.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles ListSpread.TopChange
        If Not m_curEditor Is Nothing OrElse m_editorHiddenByScroll Then
            If m_curRow >= ListSpread.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Makes a cell the editing position and shows the editor over it when the cell is editable. A
    ''' row or column outside the sheet returns without changes, for example on an empty grid.
    ''' Whatever happens, the Finally block gives focus to the editor or, when none was set, to the
    ''' grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim ERR_FUNCTION_NAME As String = ""

        ' The history call runs before the bounds check, so it is reached even for an out-of-range
        ' row; FncRirekiHyoji itself returns early outside the Kakutei modes.
        Try
            '履歴表示
            FncRirekiHyoji(PI_Row)

            '行列のチェック
            If PI_Row < 0 Or _
               ListSpread.ActiveSheet.RowCount <= PI_Row Or _
               PI_Col < 0 Or _
               ListSpread.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            '項目説明文の表示
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                'ステータスバーに設問を出力¥
                m_curCol = PI_Col
                ' The current position changes only here, and the help text is refreshed only when
                ' the cell really changes.
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            'エディタを持っているカ－ソルを移動する場合にエディタを消す
            m_curEditor = Nothing
            ' The old editor reference is dropped without committing; the key handlers call
            ' HideEditor before moving and LeaveCell runs before EnterCell. The scroll flag is
            ' reset because the editor is being placed anew.
            m_editorHiddenByScroll = False

            'カレントセルをセット
            ListSpread.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            ' Nearest scrolling brings the cell into view with the least movement, so the
            ' rectangle read below is inside the visible area.
            ListSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'エディタを配置するカレントセルのエディタを所得してエディタのプロパティを設定する
            SetEditor()
            '設定したエディタがなければ終了
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタの値をスプレッドから転記
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' An empty cell value converts to 0 under CDec, so the editor then shows zero.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(ListSpread.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(ListSpread.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = ListSpread.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタの可視範囲/範囲外の場合はエディタを隠す
            Dim rc As Rectangle
            ' The editor is inset 2 pixels on each side so the cell border stays visible: a cell
            ' at left 100, top 40, 80 wide and 20 high gives an editor at 102, 42 sized 76 by 16.
            rc = SpdComm.GetCellRectangle(ListSpread, ListSpread.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = rc.Top + 2
            m_curEditor.Left = rc.Left + 2
            m_curEditor.Width = rc.Width - 4
            m_curEditor.Height = rc.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = ListSpread
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the editor over the current cell after scrolling or a size change, using the same
    ''' 2-pixel inset as ShowEditor.
    ''' </summary>
    Private Sub ResizeEditor()
        'エディタの可視範囲外の場合
        Dim rc As Rectangle
        rc = SpdComm.GetCellRectangle(ListSpread, ListSpread.ActiveSheet, m_curRow, m_curCol)

        ' A rectangle whose left or top is at or below 0 counts as out of view; the editor is
        ' committed and hidden, and the flag records that scrolling, not a cell change, hid it.
        If rc.Left <= 0 Or rc.Top <= 0 Then
            If Not m_curEditor Is Nothing Then m_editorHiddenByScroll = True
            HideEditor()
            Exit Sub
        End If

        'エディタが設定されているか
        If m_curEditor Is Nothing Then
            ' The cell is visible again but has no editor, so ShowEditor rebuilds it and clears
            ' the scroll flag; for a locked cell this runs on every scroll and again finds no
            ' editor.
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        'エディタの可視範囲/範囲外の場合はエディタを隠す
        m_curEditor.Top = rc.Top + 2
        m_curEditor.Left = rc.Left + 2
        m_curEditor.Width = rc.Width - 4
        m_curEditor.Height = rc.Height - 4

    End Sub

    Private Sub SetEditor()

        ' Locked cells get no editor, which ShowEditor treats as "nothing to show"; only KonRate
        ' is unlocked by SetSpdCellLock.
        If SpdComm.GetCellState_Editable(ListSpread.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        Select Case m_curCol
            Case enmCol.KonRate
                With txtItiranNum
                    ' The limits match the rate style's -9999.9999 to 9999.9999 range, so a value
                    ' typed here fits the cell format.
                    .SetInputFields(4, 4, "")
                    .orgMaxValue = 9999.9999D
                    .orgMinValue = -9999.9999D
                End With

                m_curEditor = txtItiranNum

            Case Else
                m_curEditor = Nothing

        End Select

    End Sub

    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            ' With no editor there is nothing to commit or hide.
            If m_curEditor Is Nothing Then Exit Sub

            'DATA更新
            CellUpdateFromEditor()

            ' Focus moves to the grid before the editor is hidden, so the control being hidden
            ' does not keep focus.
            Me.ActiveControl = ListSpread

            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                Me.ActiveControl = ListSpread
            End If

            ' Clearing the reference is what tells ResizeEditor, spdMaster_Enter and the next
            ' ShowEditor that no editor is showing.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the editor's trimmed text into its cell when it differs, and switches to
    ''' KakuteiChangeed on a change so F5 becomes usable. Failures are shown in a message box, not
    ''' returned.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim ERR_FUNCTION_NAME As String = ""
        Dim blnUpDateFlg As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Focus passes through the hidden txtDummy and back to the editor before its Text is
            ' read below.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With ListSpread.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Thousands separators are removed from the cell text before comparing: a cell
                    ' showing "1,234.5000" is compared as "1234.5000", so equal editor text causes
                    ' no update.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnUpDateFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        blnUpDateFlg = True
                        ' Date text is compared without slashes and stored after Com06_DayFmt
                        ' formats it.
                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnUpDateFlg = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                ' Only a real difference enables F5, so visiting a cell without changing it leaves
                ' no unsaved state.
                If blnUpDateFlg = True Then
                    SubChangeMode(MyMode.KakuteiChangeed)
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Help text for the cell's column; the hidden name column and any other index fall to the
    ''' blank default.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        With ListSpread.ActiveSheet

            Select Case PI_Col
                Case enmCol.CurrencyCode
                    lblSetumei.Text = "【通貨コード】通貨コードです"

                Case enmCol.KonRate
                    lblSetumei.Text = "【レート】指定月のレートを入力します"

                Case enmCol.ZenRate
                    lblSetumei.Text = "【前月レート】指定月前月のレートです"

                Case Else
                    lblSetumei.Text = ""
            End Select

        End With

    End Sub

    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYm.Enter

        ' Only txtYm is wired to this handler, so the first branch is the one taken.
        If CType(sender, Control) Is txtYm Then
            lblSetumei.Text = "【年月】レートを表示する年月を指定してください"

        Else
            lblSetumei.Text = ""
        End If

    End Sub

    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, _
                                                                                         btnF6.Enter, _
                                                                                         btnF7.Enter, _
                                                                                         btnF8.Enter, _
                                                                                         btnF9.Enter, _
                                                                                         btnF10.Enter, _
                                                                                         btnF11.Enter, _
                                                                                         btnF12.Enter, _
                                                                                         btnHyoji.Enter
        ' Help text is chosen by control name; F7, F8, F9 and F11 get a blank text.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"

            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"

            Case "btnF7"
                lblSetumei.Text = ""

            Case "btnF8"
                lblSetumei.Text = ""

            Case "btnF9"
                lblSetumei.Text = ""

            Case "btnF10"
                lblSetumei.Text = "【出力】登録済みのレートを出力します"

            Case "btnF11"
                lblSetumei.Text = ""

            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                lblSetumei.Text = ""

        End Select
    End Sub

    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, _
                                                                                                                   txtItiranNum.KeyDownArrow
        ' The editor's key events share the grid's navigation, so moving from inside the editor
        ' behaves like moving in the grid.
        FncItiranKeyDown(sender, e)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Applies when the focused control's name begins with "txtItiran" or "cboItiran" (first
        ' nine characters): Tab moves focus to the control after ListSpread, so it leaves the grid
        ' instead of stepping between cells, and the final True marks the key as handled. Other
        ' keys and controls go to the base handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
           Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then

            If keyData = Keys.Tab Then
                Me.SelectNextControl(ListSpread, True, True, True, True)

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            Return MyBase.ProcessDialogKey(keyData)

        End If

        Return True

    End Function

    ''' <summary>
    ''' Grid navigation for keys pressed in the grid or the editor: Enter goes to the cell
    ''' SpdComm.SubSearchNextCell picks, arrows move one row or column, Home and End go to the first
    ''' or last column. Only unmodified keys count, nothing happens while a dropdown is open, and
    ''' each move commits through HideEditor before ShowEditor. Returns e.Handled, true only when a
    ''' move was made.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim intNextRow As Integer
        Dim intNextCol As Integer
        Dim ERR_FUNCTION_NAME As String = ""

        Try

            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            If e.KeyCode = Keys.Return Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    e.Handled = True

                    HideEditor(True)
                    SpdComm.SubSearchNextCell(ListSpread.ActiveSheet, m_curRow, m_curCol, intNextRow, intNextCol)
                    ShowEditor(intNextRow, intNextCol)

                End If

            ElseIf e.KeyCode = Keys.Up Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    ' At the first row Up is left unhandled so the control's default handling
                    ' applies; Down at the last row is treated the same way.
                    If m_curRow = 0 Then
                        Exit Try
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow - 1
                    intNextCol = m_curCol
                    ShowEditor(intNextRow, intNextCol)
                End If

            ElseIf e.KeyCode = Keys.Down Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    If m_curRow = ListSpread.ActiveSheet.RowCount - 1 Then
                        Exit Try
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow + 1
                    intNextCol = m_curCol
                    ShowEditor(intNextRow, intNextCol)
                End If

            ElseIf e.KeyCode = Keys.Left Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    ' Inside an editor, Left and Home leave the cell only when the caret sits at
                    ' the start with nothing selected; otherwise the key moves the caret. Right
                    ' and End below need the caret at the end: text "12.5000" with the caret at 7
                    ' and no selection moves on.
                    If m_curCol = 0 Then
                        Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow
                    intNextCol = m_curCol
                    ' Hidden columns are skipped: from KonRate (2), Left passes the hidden name
                    ' column (1) and lands on CurrencyCode (0), which is locked, so ShowEditor
                    ' activates it without an editor. With no visible column found the column
                    ' stays unchanged.
                    For i As Integer = m_curCol - 1 To 0 Step -1
                        If ListSpread.ActiveSheet.Columns(i).Visible = True Then
                            intNextCol = i
                            Exit For
                        End If
                    Next
                    ShowEditor(intNextRow, intNextCol)
                End If

            ElseIf e.KeyCode = Keys.Right Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    If m_curCol = ListSpread.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow
                    intNextCol = m_curCol
                    ' From CurrencyCode, Right skips the hidden name column and lands on the
                    ' editable KonRate column.
                    For i As Integer = m_curCol + 1 To ListSpread.ActiveSheet.Columns.Count - 1
                        If ListSpread.ActiveSheet.Columns(i).Visible = True Then
                            intNextCol = i
                            Exit For
                        End If
                    Next
                    ShowEditor(intNextRow, intNextCol)
                End If

            ElseIf e.KeyCode = Keys.Home Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    If m_curCol = 0 Then
                        Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = 0 And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow
                    ' Home always goes to column 0 without checking visibility.
                    intNextCol = 0
                    ShowEditor(intNextRow, intNextCol)
                End If

            ElseIf e.KeyCode = Keys.End Then
                If e.Control = False AndAlso _
                   e.Alt = False AndAlso _
                   e.Shift = False Then
                    If m_curCol = ListSpread.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try

                            End If
                        End With
                    ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                        With CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                'continue
                            Else
                                Exit Try
                            End If
                        End With
                    End If

                    e.Handled = True
                    HideEditor(True)
                    intNextRow = m_curRow
                    ' End goes to ListEnd - 1, the ZenRate column, which is locked and gets no
                    ' editor.
                    intNextCol = enmCol.ListEnd - 1
                    ShowEditor(intNextRow, intNextCol)
                End If
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled
    End Function


#Region "データ表示処理"
    '''-----------------------------------------------------------------------
    ''' <summary>
    '''     データ表示／再表示処理） </summary>
    ''' <returns>     0:正常終了、0以外:エラー </returns>
    '''-----------------------------------------------------------------------
    Private Function FncShowItiran() As Integer
        ' Starts loading rates for the entered year-month. Returns C_NORMAL once the background
        ' load has started, and C_ERROR otherwise, including when the user keeps unsaved edits or
        ' the year-month is blank; the form is enabled again in bgWorkerHyoji_RunWorkerCompleted.
        Dim ERR_FUNCTION_NAME As String = ""

        FncShowItiran = C_ERROR

        Try
            ' Committing first lets an edit still in the editor turn F5 on before the unsaved
            ' check.
            HideEditor(True)
            If btnF5.Enabled AndAlso _
               MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", _
                               "月別レート登録", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                ' On No the editor returns to the grid's active cell and nothing is reloaded.
                ShowEditor(ListSpread.ActiveSheet.ActiveRowIndex, ListSpread.ActiveSheet.ActiveColumnIndex)
                Exit Try
            End If

            '年月が入力されているか
            If txtYm.Text.Trim = "" Then
                ' Only a blank value is rejected; the text is otherwise passed as-is to
                ' RateRepository.FncReadRate.
                MessageBox.Show("表示する年月を指定してください", "月別レート登録", MessageBoxButtons.OK)
                Me.ActiveControl = txtYm
                Exit Try
            End If


            'カレントセルエディタ破棄
            HideEditor(True)

            lblSetumei.Text = ""

            '一覧表示処理中…にする
            Me.Enabled = False
            ' The form stays disabled with a wait cursor and progress display until the completion
            ' handler, and the rows are cleared so no stale data shows during the load; the Catch
            ' below undoes this if starting fails.
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ''スプレッドクリア
            ListSpread.ActiveSheet.RowCount = 0


            '一覧データ取得およびスプレッドへの格納（非同期処理にて実行）
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = C_NORMAL

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failure to start loading moves the form to InitErr, which hides the main
                ' panel.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function
#End Region

#Region "bgWorkerHyoji"   'データ取得およびスプレッドへの格納
    ''' <summary>
    ''' Runs on a worker thread and only loads the month's rates into RateRepository.m_dsRate; the
    ''' grid is filled in the completion handler.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            ' The result starts as C_ERROR so an early exit or exception reports failure to the
            ' completion handler.
            e.Result = C_ERROR

            'レート時点読込処理
            If RateRepository.FncReadRate(txtYm.Text, ERR_FUNCTION_NAME) < 0 Then
                Exit Sub
            End If

            e.Result = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub

    ''' <summary>
    ''' Fills ListSpread from the "rate" table in table order; KousinRate relies on grid row i
    ''' matching table row i. The Finally block enables the form again on every path, including
    ''' failure.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            'エラーが発生していればメッセージを表示
            If CInt(e.Result) < C_NORMAL Then
                ' A failed load ends in InitErr rather than an empty grid.
                SubChangeMode(MyMode.InitErr)
                Exit Try
            End If

            With ListSpread.ActiveSheet
                ' An empty table leaves zero rows; styling, filling and locking are skipped, and
                ' ShowEditor's bounds check then finds row 0 out of range.
                .RowCount = RateRepository.m_dsRate.Tables("rate").Rows.Count

                If .RowCount <> 0 Then
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, enmCol.KonRate, .RowCount - 1, enmCol.ZenRate).StyleName = C_STYLENAME_RATE

                    Dim wkRow As Integer
                    Dim rowTgt As DataRow
                    For wkRow = 0 To RateRepository.m_dsRate.Tables("rate").Rows.Count - 1

                        rowTgt = RateRepository.m_dsRate.Tables("rate").Rows(wkRow)

                        .Cells(wkRow, enmCol.CurrencyCode).Text = CStr(rowTgt("TUKA_CD")).Trim
                        .Cells(wkRow, enmCol.CurrencyName).Text = CStr(rowTgt("TUKA_NM")).Trim
                        ' CDec of a null column throws; the Catch shows the message and the mode
                        ' is left unchanged.
                        .Cells(wkRow, enmCol.KonRate).Value = CDec(rowTgt("KON_RATE"))
                        .Cells(wkRow, enmCol.ZenRate).Value = CDec(rowTgt("ZEN_RATE"))

                    Next
                    ' Locking runs after the fill so that SetEditor sees only KonRate as editable.
                    If SetSpdCellLock(0, .RowCount - 1, ERR_FUNCTION_NAME) < 0 Then
                        Exit Try
                    End If
                End If


            End With

            ' Scrolling to the top-left first and then selecting CurrencyCode with Nearest starts
            ' the view at the first row and column, whatever scroll position remained.
            ListSpread.ActiveSheet.SetActiveCell(0, enmCol.KonRate)
            ListSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            ListSpread.ActiveSheet.SetActiveCell(0, enmCol.CurrencyCode)
            ListSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' ShowEditor runs while m_mode is still Init, so its history call returns early; the
            ' explicit FncRirekiHyoji after the switch to Kakutei loads row 0's history.
            ShowEditor(0, enmCol.KonRate)

            SubChangeMode(MyMode.Kakutei)
            FncRirekiHyoji(0)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

#End Region

#Region "F5-登録"
    ''' <summary>
    ''' Saves the edited rates: commits any pending edit, disables the form, logs the operation and
    ''' starts bgWorkerKousin, whose completion handler enables the form again.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim ERR_FUNCTION_NAME As String = ""
        Dim flg As Boolean = False

        Try
            ' Without this commit the last value typed in the editor would not reach the grid and
            ' would not be saved.
            HideEditor(True)

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            FK01.FK01_WriteOpeLog("登録", "年月: " & txtYm.Text)

            ' From here the background job owns re-enabling the form, so the Finally block
            ' restores it only when failure came earlier.
            flg = True

            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If flg = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
#End Region

#Region "F6-取消"
    Protected Overrides Sub SubF6Syori()
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            HideEditor(True)

            ' The question is asked only with unsaved edits; unlike the other prompts, Yes is the
            ' default button here.
            If btnF5.Enabled AndAlso _
               MessageBox.Show("表示内容を破棄してよろしいですか？", _
                               "月別レート登録", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then


                ' On No the editor returns to its cell, falling back to row 0's rate column when
                ' m_curRow is negative.
                If m_curRow < 0 Then
                    ShowEditor(0, enmCol.KonRate)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If

                Exit Sub
            End If

            ' Discarding clears the rows, and Init unlocks the year-month and hides the list.
            ListSpread.ActiveSheet.RowCount = 0

            lblSetumei.Text = ""

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            ' The form was not disabled in this method; enabling it here is unconditional.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


#Region "F7-クリア"
    Protected Overrides Sub SubF7Syori()
    End Sub
#End Region

#Region "F8-削除"
    Protected Overrides Sub SubF8Syori()
    End Sub
#End Region

#Region "F9-新規追加"
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region


#Region "F10-出力"
    ''' <summary>
    ''' Exports stored rates: checks the template, asks for an output file starting in the folder of
    ''' the last export, remembers that path, builds the column list, removes an existing file,
    ''' writes the format and data files and runs the template's macro on them. F10 is set usable in
    ''' the Finally block on every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim ERR_FUNCTION_NAME As String = ""

        FK01.FK01_WriteOpeLog("エクセル", "")

        Try
            'EXCELテンプレートファイルの存在チェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> C_NORMAL Then
                ERR_FUNCTION_NAME = "テンプレートファイルがありません" & vbNewLine & _
                                    "(" & FK01.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm" & ")"
                Exit Try
            End If

            '出力ファイル選択
            Dim stfd As New SaveFileDialog
            Dim strOutFileNm As String

            'デフォルトのファイル名を設定する
            stfd.FileName = "月別レートリスト"
            Dim strPath As String = ""
            Dim strDirNm As String = ""
            Dim strFileNm As String = ""
            ' Without a usable saved path, or when it cannot be split into folder and name, the
            ' dialog starts in the temp directory.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strPath) = 0 And _
               strPath <> "" Then
                If Com05_PathSeparate(strPath, strDirNm, strFileNm) < 0 Then
                    strDirNm = FK01.gstrMyTmpDirNm
                End If
            Else
                strDirNm = FK01.gstrMyTmpDirNm
            End If
            stfd.InitialDirectory = strDirNm

            stfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            stfd.FilterIndex = 1

            stfd.Title = "保存先のファイルを指定してください"

            If stfd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                'OKボタンがクリックされたとき、選択されたファイル名を取得する
                strOutFileNm = stfd.FileName

            Else
                ' Cancelling leaves through Exit Sub, and the Finally block still runs.
                Exit Sub
            End If

            ' The chosen path is saved before the export runs, so it is remembered even if the
            ' export fails.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", stfd.FileName)

            Dim frmExcelOut As MasterOutputForm = Nothing

            ' The MasterOutputForm instance is used here for its m_List, which CreateKoumokuList
            ' fills.
            frmExcelOut = New MasterOutputForm(MstDef.defMstOutListType.Text, "")

            CreateKoumokuList(frmExcelOut.m_List)

            '同名ファイルが存在していれば削除（無い場合もエラーを返さない）
            Try
                ' File.Delete does not throw when the file is absent; other failures, such as a
                ' file held open, are reported and stop the export.
                System.IO.File.Delete(strOutFileNm)
            Catch ex As Exception
                ERR_FUNCTION_NAME = "既存ファイルの削除に失敗しました" & vbNewLine & _
                                    ex.Message
                Exit Sub
            End Try

            Dim strTempTxtFileFullPath As String = FK01.gstrMyTmpDirNm & C_WK_TXTFILE_NM
            ' The format file goes to the temp path given here, and the data file to the fixed
            ' temp path named in C_WK_EXP_TXTFILE_NM.
            If MakeExcelWkTxt(frmExcelOut.m_List, strTempTxtFileFullPath, strOutFileNm, ERR_FUNCTION_NAME) < 0 Then
                Exit Sub
            End If


            'EXCELファイルのマクロを実行する
            COM08_RunMacro(FK01.gstrXlsDirNm, C_LST_FMT_FILENM, C_LST_EXP_MACRO_NM, strOutFileNm, ERR_FUNCTION_NAME, strTempTxtFileFullPath)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' F10 is made usable again whether the export succeeded, failed or was cancelled.
            Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
        End Try
    End Sub
#End Region

#Region "F11-その他"
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

    ''' <summary>
    ''' Copies the grid's KonRate column into the "rate" table by row index and then calls
    ''' RateRepository.FncKousinRate for the year-month. Grid rows must match the table rows in
    ''' count and order, as bgWorkerHyoji_RunWorkerCompleted fills them. Called from
    ''' bgWorkerKousin_DoWork.
    ''' </summary>
    Private Function KousinRate() As Integer
        Dim ERR_FUNCTION_NAME As String = ""

        KousinRate = C_ERROR

        Try
            With ListSpread.ActiveSheet
                For i As Integer = 0 To .RowCount - 1
                    ' An empty cell value converts to 0 under CDec and is stored as a zero rate.
                    RateRepository.m_dsRate.Tables("rate").Rows(i)("KON_RATE") = CDec(.Cells(i, enmCol.KonRate).Value)
                Next
            End With

            If RateRepository.FncKousinRate(txtYm.Text, ERR_FUNCTION_NAME) < 0 Then
                Exit Try
            End If

            KousinRate = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#Region "bgWorkerKoushin"   'データ更新
    Private Sub bgWorkerKousin_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            e.Result = C_ERROR

            'データ更新処理
            Dim intErr As Integer = C_ERROR

            ' KousinRate's result goes straight to the completion handler; an exception leaves the
            ' preset C_ERROR.
            intErr = KousinRate()
            e.Result = intErr

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            ' Only a result equal to C_ERROR counts as failure: the grid and mode are kept so the
            ' user can retry, and FK01_FncToTopGamenEx is called with the form handle. Success
            ' clears the grid and returns to Init, which also turns F5 off.
            If CInt(e.Result) = C_ERROR Then
                FK01_FncToTopGamenEx(Me.Handle, ERR_FUNCTION_NAME)
            Else
                'スプレッドクリア
                ListSpread.ActiveSheet.RowCount = 0

                lblSetumei.Text = ""

                SubChangeMode(MyMode.Init)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows the rate history of the currency on PI_Row in the history grid, headed by a
    ''' "code（name)" label.
    ''' </summary>
    Private Sub FncRirekiHyoji(ByVal PI_Row As Integer)
        Dim ERR_FUNCTION_NAME As String = ""

        Try
            ERR_FUNCTION_NAME = ""

            ' History is shown only while rates are loaded, the two Kakutei modes.
            If m_mode <> MyMode.Kakutei And _
               m_mode <> MyMode.KakuteiChangeed Then
                Exit Sub
            End If

            If spd1_Sheet1.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            Dim strTuka As String = spd1_Sheet1.Cells(PI_Row, enmCol.CurrencyCode).Text

            ' The same currency is not reloaded, so moving along one row does not hit the
            ' repository again.
            If m_rirekiTuka = strTuka Then
                Exit Sub
            End If

            ' The history grid is cleared before loading, so a failed load leaves it empty under
            ' the new label.
            spd2_Sheet1.RowCount = 0

            lblTuka.Text = strTuka & "（" & spd1_Sheet1.Cells(PI_Row, enmCol.CurrencyName).Text & ")"

            'レート履歴読込処理
            If RateRepository.FncReadRate_Rireki(strTuka, ERR_FUNCTION_NAME, False) <> 0 Then
                ' A non-zero return leaves m_rirekiTuka unchanged, so the next call for this
                ' currency tries again.
                Exit Sub
            End If

            With spd2_Sheet1
                .RowCount = RateRepository.m_dsRate.Tables("rireki").Rows.Count

                .Cells(0, 0, .RowCount - 1, 0).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_RATE

                Dim wkRow As Integer
                Dim rowTgt As DataRow
                For wkRow = 0 To RateRepository.m_dsRate.Tables("rireki").Rows.Count - 1

                    rowTgt = RateRepository.m_dsRate.Tables("rireki").Rows(wkRow)

                    ' YM is trimmed and split into its first four and next two characters, with 年
                    ' and 月 appended; a YM shorter than six characters makes Substring throw,
                    ' which ends in the Catch.
                    .Cells(wkRow, 0).Text = CStr(rowTgt("YM")).Trim.Substring(0, 4) & "年" & _
                                                CStr(rowTgt("YM")).Trim.Substring(4, 2) & "月"
                    .Cells(wkRow, 1).Value = CDec(rowTgt("RATE"))

                Next

            End With

            ' The cache is updated only after the grid is filled, so a failed fill is retried next
            ' time.
            m_rirekiTuka = strTuka

            ' The whole history grid is locked and skipped, so it is read-only.
            SpdComm.SetCellState(spd2_Sheet1, _
                                 0, _
                                 0, _
                                 spd2_Sheet1.RowCount - 1, _
                                 spd2_Sheet1.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ERR_FUNCTION_NAME = ex.Message + vbNewLine + vbNewLine & _
                                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                                sf.GetMethod.Name
        Finally
            If ERR_FUNCTION_NAME <> "" Then
                MessageBox.Show(ERR_FUNCTION_NAME, "月別レート登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


#Region "出力デプロイ"

    ''' <summary>
    ''' Fills the export column list: currency code and year-month as text, then the rate as general
    ''' with four decimals and the "#,##0.0000" format. The order here fixes the column order of
    ''' both the header line and each data line in MakeExcelWkTxt, and Initialize resets the work
    ''' item before each entry.
    ''' </summary>
    Private Sub CreateKoumokuList(ByRef PO_KoumokuList As List(Of MstDef.gtypMstListKoumoku))
        Dim workKoumoku As MstDef.gtypMstListKoumoku
        workKoumoku = New MstDef.gtypMstListKoumoku

        With PO_KoumokuList
            .Clear()

            workKoumoku.Initialize()
            workKoumoku.JpnColNm = "通貨コード"
            workKoumoku.SqlColNm = "TUKA_CD"
            workKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            workKoumoku.checked = False
            .Add(workKoumoku)

            workKoumoku.Initialize()
            workKoumoku.JpnColNm = "年月"
            workKoumoku.SqlColNm = "YM"
            workKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlText
            workKoumoku.checked = False
            .Add(workKoumoku)

            workKoumoku.Initialize()
            workKoumoku.JpnColNm = "レート"
            workKoumoku.SqlColNm = "RATE"
            workKoumoku.XlsDataType = MstDef.defMstListExcelFormat.xlGeneral
            workKoumoku.SyosuKeta = 4
            workKoumoku.FormatStr = "#,##0.0000"
            workKoumoku.checked = False
            .Add(workKoumoku)

        End With

    End Sub

    ''' <summary>
    ''' Writes the format file and the data file read by the export macro, both as Shift_JIS. Format
    ''' file lines: data file path, output file path, column count, tab-joined XlsDataType values,
    ''' tab-joined decimal counts with blanks for 0; for this form's list the last line is two tabs
    ''' followed by 4. Returns C_NORMAL only when every row was written; errors and cancellation
    ''' come back in PO_ErrMsg.
    ''' </summary>
    Private Function MakeExcelWkTxt(ByRef PI_OutList As List(Of MstDef.gtypMstListKoumoku), _
                                    ByRef PI_FmtTxtFileNm As String, _
                                    ByRef PI_FileNm As String, _
                                    ByRef PO_ErrMsg As String) As Integer
        Dim lngRtn As Integer

        Dim strEditLine As String = ""

        MakeExcelWkTxt = C_ERROR

        Try
            PO_ErrMsg = ""

            'プログレスバー表示
            MDL_M66_Main.m_frmSyori = New FRM_COM09_001(Me, True, "データ取得中", "データ出力中")
            ' A progress form is shown while the data is read and written; the Finally block
            ' closes it.
            MDL_M66_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '一覧データ取得　時間が掛かるので前処理中にする
            lngRtn = RateRepository.FncReadRate_Rireki("", PO_ErrMsg, True)
            ' The empty code with True is passed before the "output" table is read below; a return
            ' of 15 is reported with the no-data message and ends the export.
            If lngRtn < 0 Then
                Exit Try
            ElseIf lngRtn = 15 Then
                PO_ErrMsg = "出力するデータがありません"
                Exit Try
            End If

            MDL_M66_Main.m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form repaint and register a click on its cancel button
            ' before the check.
            Application.DoEvents()
            If MDL_M66_Main.m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If


            'フォーマットTXTファイルの作成
            Using insOutFile As New StreamWriter(PI_FmtTxtFileNm, False, System.Text.Encoding.GetEncoding("shift_jis"))
                '出力元WorkTEXTファイルの指定
                insOutFile.WriteLine(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM)
                '出力先のEXCELファイル名
                insOutFile.WriteLine(PI_FileNm)

                With PI_OutList
                    '出力項目数
                    insOutFile.WriteLine(.Count)

                    Dim i As Integer
                    Dim strDataType As String = ""
                    Dim strDecimalKeta As String = ""
                    For i = 0 To .Count - 1
                        If i <> 0 Then
                            strDataType = strDataType & C_TAB_CODE
                            strDecimalKeta = strDecimalKeta & C_TAB_CODE
                        End If

                        strDataType = strDataType & CStr(.Item(i).XlsDataType)

                        ' A decimal count of 0 writes an empty field, so only the rate column
                        ' carries a number.
                        If .Item(i).SyosuKeta = 0 Then
                            strDecimalKeta = strDecimalKeta & ""
                        Else
                            strDecimalKeta = strDecimalKeta & .Item(i).SyosuKeta
                        End If

                    Next
                    '出力項目の書き込み
                    insOutFile.WriteLine(strDataType)

                    '小数点以下の桁数
                    insOutFile.WriteLine(strDecimalKeta)

                End With
            End Using



            ' The data file is rewritten from scratch; its first line holds the Japanese column
            ' headings joined by tabs.
            Using insOutFile As New StreamWriter(FK01.gstrMyTmpDirNm & C_WK_EXP_TXTFILE_NM, False, System.Text.Encoding.GetEncoding("shift_jis"))
                Dim i As Integer
                Dim insSqlColNm As String
                Dim insJpnColNm As String

                'EXCEL出力用wkTEXTファイルの作成
                With PI_OutList
                    Dim j As Integer
                    strEditLine = ""
                    For j = 0 To .Count - 1
                        If j <> 0 Then
                            strEditLine = strEditLine & C_TAB_CODE
                        End If

                        strEditLine = strEditLine & CStr(.Item(j).JpnColNm)
                    Next


                    insOutFile.WriteLine(strEditLine)

                    'データ行の書き出し
                    With RateRepository.m_dsRate.Tables("output")

                        'SQL結果の表示件数をプログレスバー最大値として設定
                        MDL_M66_Main.m_frmSyori.SetBarValue(.Rows.Count, 0, 0)

                        ' The progress maximum is the row count, and each written row advances it
                        ' by one.
                        For i = 0 To .Rows.Count - 1
                            strEditLine = ""
                            For j = 0 To PI_OutList.Count - 1
                                If j <> 0 Then
                                    strEditLine = strEditLine & C_TAB_CODE
                                End If

                                insSqlColNm = PI_OutList.Item(j).SqlColNm
                                insJpnColNm = PI_OutList.Item(j).JpnColNm

                                If insJpnColNm = "売掛残高日" OrElse _
                                   insJpnColNm = "前受残高日" OrElse _
                                   insJpnColNm = "請求残高日" Then

                                    strEditLine = strEditLine & Com06_99toDD(CStr(.Rows(i).Item(insSqlColNm).ToString))

                                ElseIf PI_OutList.Item(j).XlsDataType = MstDef.defMstListExcelFormat.xlGeneral And _
                                       PI_OutList.Item(j).FormatStr <> "" Then

                                    ' Format follows the current culture: 1234.5 becomes
                                    ' "1,234.5000" under comma grouping, and a null rate is
                                    ' written as "0.0000".
                                    If Not .Rows(i).IsNull(insSqlColNm) Then
                                        strEditLine = strEditLine & Format(.Rows(i).Item(insSqlColNm), PI_OutList.Item(j).FormatStr)
                                    Else
                                        'nullの場合でも書式を適用する場合は0を表示する
                                        strEditLine = strEditLine & Format(0, PI_OutList.Item(j).FormatStr)
                                    End If
                                Else
                                    ' Other values are written as text with line breaks turned
                                    ' into spaces so each record stays on one line; nulls become
                                    ' empty fields.
                                    If Not .Rows(i).IsNull(insSqlColNm) Then
                                        strEditLine = strEditLine & Replace(CStr(.Rows(i).Item(insSqlColNm)), vbNewLine, " ")
                                    Else
                                        strEditLine = strEditLine & ""
                                    End If
                                End If
                            Next

                            insOutFile.WriteLine(strEditLine)

                            MDL_M66_Main.m_frmSyori.CountUp(1)
                            Application.DoEvents()
                            If MDL_M66_Main.m_frmSyori.CancelClicked = True Then
                                PO_ErrMsg = "処理を中止しました。"
                                ' Cancelling mid-write leaves through Exit Try; the Using block
                                ' closes the partial file and the return stays C_ERROR.
                                Exit Try
                            End If

                        Next

                    End With

                End With

            End Using

            MakeExcelWkTxt = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine & _
                        sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod.Name

        Finally
            Try
                ' The progress form is closed on every path, and only errors from closing it are
                ' ignored.
                If Not MDL_M66_Main.m_frmSyori Is Nothing Then
                    MDL_M66_Main.m_frmSyori.Close()
                    MDL_M66_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
                '閉じる時のエラーのみ無視する
            End Try
        End Try

    End Function

#End Region




End Class
