' Drives a list screen built on a FarPoint Spread grid (spdMaster) and floats a separate editor
' control over the active cell instead of editing inside the grid. SetSpdDefine lays out the 15
' columns and named cell styles. SetSpdCellLock decides per row range which cells are editable.
' SubChangeMode sets panel visibility and function-key buttons for each screen mode. Grid events
' route through ShowEditor, SetEditor, ResizeEditor and HideEditor, which share m_curRow,
' m_curCol, m_curEditor and m_SpdMouseDownFlg. Leaving a cell calls HideEditor, which writes the
' editor value back through CellUpdateFromEditor; a changed value flags the row and enables F5.
Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

#Region " 定数定義 "

#End Region

#Region " 変数定義 "

    '機能ごとに入れる項目を定義

#End Region

    ''' <summary>
    ''' スプレッドの基本設定を行う（列設定やスタイル定義など）
    ''' </summary>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function SetSpdDefine() As Integer
        Dim WW_MsgID As String
        ' Starts as -255 (failure) and becomes 0 only after every step succeeds, so each early
        ' Exit Function returns -255.
        SetSpdDefine = -255
        WW_MsgID = ""

        '○ スプレットの基本設定
        Try

            With spdMaster

                ' The sheet tab strip is shown even when there is only one sheet.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always         'タブの表示定義
                'フォーカスセルの表示を制御（行選択方式以外で指定可能）
                SpdComm.SetFocusIndicator(spdMaster)             'フォーカスセルの四隅に■表示
                'エディットモード中にカーソルキーでカーソル移動可能にする
                SpdComm.ChangeInputmap(spdMaster)
                ' Turns off block selection, so the user can only select one cell at a time and
                ' the floating editor stays in step with a single active cell.
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                '○ シート全体の基本設定
                With .ActiveSheet
                    ' Cell references use row/column numbers (R1C1) rather than letter-number
                    ' addresses.
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    With .Models.Selection
                        '選択単位をセル単位にする
                        .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                        ' Together with the Single policy above, only one cell can be selected,
                        ' never a row or a column.
                        .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                    End With

                    ' Normal operation mode is needed for cell-by-cell navigation that fires
                    ' EnterCell and LeaveCell.
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                End With

                '○ 削除チェックボックス
                If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, WW_MsgID, _
                                                    False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    ' The style helper reported failure, so the function returns -255; any message
                    ' it placed in WW_MsgID is shown by the Finally block.
                    Exit Function
                End If

                'テキスト
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, WW_MsgID, _
                                                255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                                FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Function
                End If

                ' Same text style as C_STYLENAME_TEXT except that it is right-aligned.
                If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, WW_MsgID, _
                                                255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                    Exit Function
                End If

                '数値
                If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, WW_MsgID, _
                                                    True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                    CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then
                    Exit Function
                End If

                '○ 列ヘッダー部の設定（列見出し設定）
                With .ActiveSheet

                    ' Columns 0–14 are used by index elsewhere: 0 is the change flag (m_chgCol), 1
                    ' is the row kind and combo code, 2 is the combo display text, 9 holds the
                    ' value tested in SetSpdCellLock, and 11 and 12 have text editors. Setting
                    ' RowCount to 0 clears all data rows.
                    .ColumnCount = 15
                    .RowCount = 0

                    ' Hidden columns 0, 1, 5, 6, 7 and 9 hold internal values; widths are in
                    ' pixels for the visible ones.
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(2).Width = 80
                    .Columns(3).Width = 110
                    .Columns(4).Width = 260
                    .Columns(5).Visible = False
                    .Columns(6).Visible = False
                    .Columns(7).Visible = False
                    .Columns(8).Width = 140
                    .Columns(9).Visible = False
                    .Columns(10).Width = 80
                    .Columns(11).Width = 240
                    .Columns(12).Width = 170
                    .Columns(13).Width = 90
                    .Columns(14).Width = 140
                End With

                ' CellUpdateFromEditor writes "1" into this column when a cell value changes.
                m_chgCol = 0
                ' Column 12 is also the column that SetEditor edits with txtItiranTokskRm.
                m_rmCol = 12
                m_trkCol = 8

            End With

            ' Reached only if no style registration failed and no exception occurred.
            SetSpdDefine = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message shows the exception text,
            ' the declaring type and the method name.
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        Finally
            ' One message box covers both errors reported by helpers and exceptions.
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    ''' <summary>
    ''' スプレット列輝度制御
    ''' </summary>
    ''' <param name="PI_FirstRow">開始行</param>
    ''' <param name="PI_LastRow">終了行</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0＝正常、0以外＝異常</returns>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer,
                                    ByRef PO_ErrMsg As String) As Integer

        Dim WW_RuleType As New List(Of Point)
        Dim WW_RuleRng As New List(Of Point)
        Dim WW_Col As Integer
        Dim WW_Row As Integer
        ' Returns -255 unless the whole Try block completes; on an exception PO_ErrMsg carries the
        ' text and nothing is shown here.
        SetSpdCellLock = -255
        Try
            PO_ErrMsg = ""

            ' Only column 1 of PI_FirstRow is read, and the result is applied to the whole range
            ' up to PI_LastRow. Text "0" or "2" marks a new row. For such a row, columns 1–14 are
            ' first made editable, then 3–8, 9–10 and 13–14 are locked, leaving columns 1, 2, 11
            ' and 12 editable. Column 0 is never touched.
            If spdMaster.ActiveSheet.Cells(PI_FirstRow, 1).Text = CStr(0) _
                Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 1).Text = CStr(2) Then
                ''新規は、全部編集可
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' Despite its name, WW_Row holds the last column of the locked range here (columns
                ' 3 to 8), not a row.
                WW_Col = 3
                WW_Row = 8
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, WW_Col, PI_LastRow, WW_Row, SpdComm.genmCellState.UnEditable_Skip)
                ' Locks columns 9 and 10.
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 9, PI_LastRow, 10, SpdComm.genmCellState.UnEditable_Skip)
                ' Again WW_Col and WW_Row are the first and last columns of the range, here 13 and
                ' 14.
                WW_Col = 13
                WW_Row = 14
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, WW_Col, PI_LastRow, WW_Row, SpdComm.genmCellState.UnEditable_Skip)
            Else
                '更新、保留解消は、見るだけ
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

                ' The empty check comes before CInt, because CInt("") would throw. Non-numeric
                ' text still throws, and the Catch turns that into an error return.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 9).Text <> "" Then
                    ' When column 9 holds 0, the read-only rows also get a distinct background
                    ' across columns 2 to the last column.
                    If CInt(spdMaster.ActiveSheet.Cells(PI_FirstRow, 9).Text) = 0 Then
                        '保留解消の場合、背景色をかえておく
                        spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    End If
                End If
            End If

            ' Reached only when every cell-state call has finished without an exception.
            SetSpdCellLock = 0
        Catch ex As Exception
            ' The error text is returned through PO_ErrMsg instead of being shown, so the caller
            ' decides how to report it.
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 画面モードを切り替える（初期化～明細選択）
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim WW_MsgID As String
        WW_MsgID = ""

        Try
            ' Each mode sets visibility and function-key button states. Only ItiranChanged leaves
            ' the current F6–F11 states untouched.
            Select Case PI_Mode
                Case MyMode.InitErr '初期化エラー
                    ' InitErr hides the list panel and then re-checks the database connection and
                    ' contract status.
                    pnl1.Visible = False

                    '○ WebReportDBに接続
                    If MDL_FK30_WebReport.ConnectToWebReportDB(WW_MsgID) < 0 Then
                        ' If the connection fails, m_mode is not updated and the Finally block
                        ' shows the connection message.
                        Exit Sub
                    End If
                    '契約利用区分取得
                    If MDL_FK30_WebReport.GetWRKeiyakuInfo(WW_MsgID) < 0 Then
                        ' A failed contract lookup only disables searching. Processing continues,
                        ' and the usage flag below is still read.
                        btnSearch.Enabled = False
                    End If
                    ' A usage flag of 0 also disables searching and shows a notice through the
                    ' Finally block, even though no error occurred.
                    If MDL_FK30_WebReport.m_WRKeiyakuInfo.KEIYAKU_SIYO_KBN = 0 Then
                        WW_MsgID = "現在当メニューはご利用いただけません"
                        btnSearch.Enabled = False
                    End If

                    ' F5 through F11 are all disabled in this mode.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init '初期実行
                    ' Init hides the search conditions group, disables F5–F11 and moves focus to
                    ' Panel4.
                    GroupBox1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' Focus is placed on Panel4 so that neither the grid nor an editor holds focus
                    ' at startup.
                    Me.ActiveControl = Panel4
                    Me.ActiveControl.Focus()

                ' ItiranInit shows the search group. Search is enabled only with m_kengenHyj, and
                ' F10 is enabled only when radRenkeiKbn_Sumi is checked.
                Case MyMode.ItiranInit 'パネル（一覧）初期状態
                    GroupBox1.Visible = True

                    If m_kengenHyj Then
                        btnSearch.Enabled = True
                    Else
                        btnSearch.Enabled = False
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If Me.radRenkeiKbn_Sumi.Checked Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Called after each accepted edit. F5 is set only while it is still disabled, so
                ' repeated edits do not reapply the state. Without m_kengenUpd, F5 stays disabled.
                Case MyMode.ItiranChanged
                    If Me.btnF5.Enabled = False Then
                        If m_kengenUpd Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If
                Case Else
                    ' An unknown mode shows this message, but m_mode below is still set to the
                    ' value passed in.
                    WW_MsgID = "入力パラメータが不正です。PI_Mode = " & CStr(PI_Mode)
            End Select
            ' Skipped when an exception occurs or when InitErr exits early on a failed connection.
            m_mode = PI_Mode
        Catch ex As Exception
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        Finally
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 一覧画面表示
    ''' </summary>
    ''' <param name="PI_JokenSyokika"></param>
    ''' <returns>0=正常、0以外=異常</returns>
    Private Function ShowItiranPanel(Optional ByVal PI_JokenSyokika As Boolean = True) As Integer
        Dim WW_MsgID As String
        ' Returns -255 unless the whole sequence completes.
        ShowItiranPanel = -255
        WW_MsgID = ""

        Try
            m_curTaisyo = enmTaisyo.Itiran
            ' InitErr runs first to re-check the connection and contract, and Init runs at the
            ' end. SubChangeMode returns nothing, so a failed connection there does not stop this
            ' method.
            Call SubChangeMode(MyMode.InitErr)

            ' Everything below works on the first sheet.
            spdMaster.ActiveSheetIndex = 0

            ' The floating editors are hidden so that none stays over the grid from a previous
            ' display.
            cboItiranCombo.Visible = False

            txtItiranTokskRm.Visible = False

            txtItiranMailAddress.Visible = False

            '選択セル戻し
            spdMaster.ActiveSheet.SetActiveCell(0, 3)
            ' Activating column 3 aligned Top/Left scrolls the grid back to its top-left corner.
            ' Column 2 is then activated with Nearest alignment, so the view does not shift again.
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Row -1 means no current row. ShowEditor's bounds check exits at once for it, so no
            ' editor is opened.
            m_curRow = -1
            m_curCol = 2

            spdMaster.ActiveSheet.SetActiveCell(m_curRow, m_curCol)
            Call ShowEditor(m_curRow, m_curCol)

            ' The list panel fills the form and becomes visible before Init moves focus to Panel4.
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True

            Me.ActiveControl = Panel4

            Call SubChangeMode(MyMode.Init)

            ' Reached only when no exception occurred. A failed connection inside SubChangeMode
            ' still leads here.
            ShowItiranPanel = 0

        Catch ex As Exception
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
            ' On an exception, the screen returns to InitErr, which hides the panel again.
            Call SubChangeMode(MyMode.InitErr)
        Finally
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' 検索ボタンをクリックした時に、一覧を表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The search button only forwards the click.
        Call FncShowItiran()
    End Sub
    ''' <summary>
    ''' 列を変えると、エディタのサイズを変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' After a column width change, the editor is refitted to the current cell.
        Call ResizeEditor()
    End Sub

    ''' <summary>
    ''' サイズが変わった場合、エディタのサイズを変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        Call ResizeEditor()
    End Sub
    ''' <summary>
    ''' 操作可能なセルかチェックし、可能ならエディタを表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        '広域フォーカス制御
        If m_SpdMouseDownFlg = False AndAlso
           Not m_curEditor Is Nothing Then
            ' When the grid gains focus from the keyboard (no MouseDown beforehand), focus goes
            ' straight to a visible, enabled editor. After a mouse click, the grid keeps focus.
            If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                '操作可能セルであればエディタにフォーカス
                Me.ActiveControl = m_curEditor
            End If
        End If
        ' The flag is cleared so that the next Enter counts as keyboard entry unless MouseDown
        ' sets the flag again.
        m_SpdMouseDownFlg = False

        ' Refreshes the explanation for the remembered cell every time the grid gains focus.
        Call ShowSetumei(m_curRow, m_curCol)
    End Sub

    ''' <summary>
    ''' セルにFocusがあたると、エディタの表示と値で設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Moving to a cell clears the mouse flag. ShowEditor then opens an editor only if the cell
        ' is editable.
        m_SpdMouseDownFlg = False

        '編集可能かチェックしエディタ表示
        Call ShowEditor(e.Row, e.Column)

    End Sub

    ''' <summary>
    ''' キーが押されたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' セルからフォーカスが外れたとき
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' HideEditor writes the editor value back to the cell it came from before the active cell
        ' moves on.
        m_SpdMouseDownFlg = False

        '現在のエディタを非表示
        Call HideEditor(True)

    End Sub

    ''' <summary>
    ''' 左右にスクロールしたときに、エディタの位置を合わせる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing Then
            ' Frozen columns do not move on horizontal scroll, so only editors in scrolling
            ' columns are repositioned.
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub
    ''' <summary>
    ''' MouseDown Flg
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        '広域フォーカス制御
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' 上下スクロールしたときに、エディタの位置を合わせる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing Then
            ' Same rule for vertical scroll: editors in frozen rows stay where they are.
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                Call ResizeEditor()
            End If
        End If
    End Sub
    ''' <summary>
    ''' エディタの表示
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim WW_MsgID As String
        Dim WW_Rectangle As System.Drawing.Rectangle
        WW_MsgID = ""

        Try

            ' Out-of-range cells, including row -1 from ShowItiranPanel, leave m_curRow and
            ' m_curCol unchanged. Exit Sub still runs the Finally block, which moves focus.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' The explanation text is refreshed only when the cell actually changes, not on
            ' repeated calls for the same cell.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                Call ShowSetumei(PI_Row, PI_Col)
            End If

            '操作可能か判定
            m_curEditor = Nothing
            ' The cell is activated and scrolled into view before its rectangle is measured, so
            ' the editor lands on visible coordinates.
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' SetEditor sets m_curEditor to the editor for this column, or leaves it Nothing for a
            ' locked or unsupported cell.
            SetEditor()

            ' With no editor, the Finally block gives focus to the grid itself.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Nothing is copied from the cell into a combo box here; its list is prepared in
            ' SetEditor.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' A cell value that cannot convert to Decimal throws, and the Catch reports it.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec((spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value))
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' Slashes are removed so the date editor gets digits only. CellUpdateFromEditor
                ' compares the same slash-free form.
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset 2 pixels on each side. For example, an 80×20 cell in column 2
            ' gets a 76×16 editor at Left+2, Top+2, so the cell border stays visible.
            WW_Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = WW_Rectangle.Top + 2
            m_curEditor.Left = WW_Rectangle.Left + 2
            m_curEditor.Width = WW_Rectangle.Width - 4
            m_curEditor.Height = WW_Rectangle.Height - 4
            ' BringToFront is needed because the editor sits over the grid, not inside it.
            m_curEditor.BringToFront()
            m_curEditor.Show()
            'エディタのフォーカス制御
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        Finally
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit path, so focus always ends on the open editor or, if there is
            ' none, on the grid.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub
    ''' <summary>
    ''' エディタのサイズを変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        Dim WW_Rectangle As System.Drawing.Rectangle

        ' Measured for the remembered cell, which may have scrolled since the editor was placed.
        WW_Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A Left or Top of 0 or less is treated as scrolled out of view. The editor is then
        ' closed, which also writes its value back.
        If WW_Rectangle.Left <= 0 Or WW_Rectangle.Top <= 0 Then
            Call HideEditor(True)
            Exit Sub
        End If

        ' After the out-of-view close above, m_curEditor is Nothing. When the cell scrolls back
        ' into view, this branch reopens the editor through ShowEditor.
        If m_curEditor Is Nothing Then
            Call ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Uses the same 2-pixel inset as ShowEditor.
        m_curEditor.Top = WW_Rectangle.Top + 2
        m_curEditor.Left = WW_Rectangle.Left + 2
        m_curEditor.Width = WW_Rectangle.Width - 4
        m_curEditor.Height = WW_Rectangle.Height - 4
    End Sub

    ''' <summary>
    ''' 操作可能なセルの場合、適切なエディタを取得し表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()

        ' Relies on the cell states set by SetSpdCellLock. A locked cell never gets an editor.
        If Not SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' txtItiranTokskRm is set to allow spaces every time an editor is chosen, whichever column
        ' it is for.
        txtItiranTokskRm.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both

        ' Only columns 2, 11 and 12 have editors. Column 1 can be editable for new rows but falls
        ' to Case Else.
        Select Case m_curCol
            Case 2
                ' The combo list is prepared for this row and column before the combo becomes the
                ' editor.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 11
                With txtItiranMailAddress
                    txtItiranMailAddress.MaxLength = .MaxLength
                    txtItiranMailAddress.ImeMode = .ImeMode
                    txtItiranMailAddress.Format = .Format
                End With
                m_curEditor = txtItiranMailAddress
            Case 12
                With txtItiranTokskRm
                    txtItiranTokskRm.MaxLength = .MaxLength
                    txtItiranTokskRm.ImeMode = .ImeMode
                    txtItiranTokskRm.Format = .Format

                End With
                m_curEditor = txtItiranTokskRm
            Case Else
                ' Any other editable column gets no editor, so ShowEditor leaves focus on the
                ' grid.
                m_curEditor = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' エディタが表示中は非表示にする
    ''' </summary>
    ''' <param name="PI_SpdFocus">非表示化後にスプレットにフォーカスを移すか否か</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim WW_MsgID As String
        WW_MsgID = ""
        Try
            ' Safe to call repeatedly: once the editor is cleared, later calls do nothing.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'スプレットの値を更新
            Call CellUpdateFromEditor()

            '非表示にする
            Me.ActiveControl = spdMaster
            ' Focus is moved to the grid first, so the editor does not hold focus while it is
            ' hidden.
            m_curEditor.Hide()

            If PI_SpdFocus = True Then
                'フォーカスを移す
                Me.ActiveControl = spdMaster
            End If

            ' Clearing the reference makes CellUpdateFromEditor and HideEditor no-ops until
            ' ShowEditor sets an editor again, and makes ResizeEditor reopen one.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        Finally
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#Region "Editorの値をセルにセット"

    ''' <summary>
    ''' Editorの値をセルにセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        Dim WW_MsgID As String
        Dim WW_OkFlg As Boolean
        WW_MsgID = ""
        ' Set only when the editor value differs from the cell, so an unchanged visit leaves the
        ' row unflagged.
        WW_OkFlg = False

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'エディタにフォーカス
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                ' Select Case True takes the first branch whose TypeOf test matches the current
                ' editor.
                Select Case True
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                        Dim WW_Combo As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                        ' The code in the column to the left (column 1 for the combo in column 2)
                        ' is compared with the selected item's Tag. On a difference, the display
                        ' text goes to the current column and the code to the left one. With no
                        ' selected item, reading Tag throws and the Catch reports it.
                        If .Cells(m_curRow, m_curCol - 1).Text <> CStr(WW_Combo.SelectedItem.Tag) Then
                            WW_OkFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = CStr(WW_Combo.SelectedItem.Tag)
                        End If
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime
                        ' Slashes are stripped from the cell text before comparing with the
                        ' digit-only editor text. A changed value is written back reformatted by
                        ' Com06_DayFmt.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                            WW_OkFlg = True
                            .Cells(m_curRow, m_curCol).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))
                        End If
                    '数値の場合カンマを置き換えて判定
                    Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber
                        ' Commas are stripped before comparing, so a cell "1,200" and an editor
                        ' value "1200" count as unchanged.
                        If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                            WW_OkFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    Case Else
                        ' Both sides are trimmed, so edits that only add leading or trailing
                        ' spaces are not treated as changes.
                        If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                            WW_OkFlg = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                End Select

                'スプレットの値を更新
                If WW_OkFlg = True Then
                    '変更フラグを立てる（変更済み）
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    '行を変更済みの色に変える
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
                    ' After the change flag is set in column m_chgCol and the row header is
                    ' recoloured, the mode change enables F5 for users with update rights.
                    Call SubChangeMode(MyMode.ItiranChanged)
                End If

            End With

        Catch ex As Exception
            ' Errors here are shown directly. HideEditor still goes on to hide and clear the
            ' editor.
            Dim ErrNo As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            WW_MsgID = ex.Message & vbNewLine & ControlChars.CrLf & ErrNo.GetMethod.ReflectedType.ToString & ControlChars.CrLf & ErrNo.GetMethod.Name
        Finally
            If WW_MsgID <> "" Then
                MessageBox.Show(WW_MsgID, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
