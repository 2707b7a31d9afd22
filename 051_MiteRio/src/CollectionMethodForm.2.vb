' Runs the grid editing and screen modes of a collection and payment method registration form.
' SubChangeMode shows either the list panel or the detail panel and sets the function-key buttons
' for the mode. The spdMaster grid is edited through one overlay control at a time: entering a
' cell calls ShowEditor, which records m_curRow and m_curCol, asks SetEditor for a numeric box or
' combo and lays it over the cell. Leaving a cell calls HideEditor, which writes the value back
' through CellUpdateFromEditor, and that can re-sort rows or change which cells are locked. The
' handlers share m_curEditor, m_curRow, m_curCol and m_SpdMouseDownFlg, and the larger methods
' report exceptions in a message box instead of rethrowing them.
Option Explicit On
Imports FarPoint.Win

Partial Public Class CollectionMethodForm
    Inherits FRM_COM01_001

#Region "定数宣言"
    ''' <summary>
    ''' Style names that SpdAddRow gives to the cells of a new row: the checkbox style for column 0,
    ''' the text style for the rest of the row, then the integer style for the numeric columns.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "メンバ変数宣言"
#End Region

#Region "初期処理"

#Region "モード制御"
    ''' <summary>
    ''' Shows or hides pnl1, _detailPanel and pnlItiran for the requested mode, sets each
    ''' function-key button to CanUse, InUse or OutOfUse, and moves focus to the control where work
    ''' starts in that mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrFuncNm As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' After a failed initialisation the whole work area is hidden and every button
                    ' from F5 to F11 is turned off, so nothing can be edited.
                    pnl1.Visible = False

                    '処理ボタンの状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '更新
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '個別追加
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '個別編集
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '個別削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     'クリア
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '追加行

                Case MyMode.Init
                    pnl1.Visible = True
                    _detailPanel.Visible = False
                    pnlItiran.Visible = True

                    '処理ボタンの状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '更新
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '削除
                    ' Individual add depends only on the add permission flag, so it can be offered
                    ' even while the list is empty.
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)   '個別追加
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   '個別追加
                    End If

                    ' Edit and delete need both at least one row in spdItiran and the matching
                    ' permission. Because And is used, both sides are always evaluated.
                    If spdItiran.ActiveSheet.RowCount > 0 And m_kengenEdt Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '個別編集
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '個別編集
                    End If
                    If spdItiran.ActiveSheet.RowCount > 0 And m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)    '個別削除
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '個別削除
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)    'クリア
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)    '追加行

                    '一覧にフォーカスをセット
                    Me.ActiveControl = spdItiran

                ' Add mode swaps the list for the detail panel. F7 is marked InUse to show the
                ' running operation, and the list-level buttons are turned off.
                Case MyMode.Add
                    _detailPanel.Visible = True
                    pnlItiran.Visible = False

                    '処理ボタンの状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)    '更新
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)    '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)     '個別追加
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)  '個別編集
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '個別削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) 'クリア

                    '処理コードにフォーカスをセット
                    Me.ActiveControl = txtCd

                ' Edit mode mirrors Add mode, but F8 is marked InUse and focus goes to txtNm
                ' instead of txtCd.
                Case MyMode.Edit
                    _detailPanel.Visible = True
                    pnlItiran.Visible = False

                    '処理ボタンの状態変更
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)    '更新
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)    '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '個別追加
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)     '個別編集
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '個別削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) 'クリア

                    '名称にフォーカスをセット
                    Me.ActiveControl = txtNm

                Case Else
                    ' An unknown mode only builds the message here. Execution still continues to
                    ' the m_mode assignment below.
                    strErrFuncNm = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)
            End Select

            ' Reached for every mode value, including one that fell into Case Else, so m_mode
            ' always holds the value that was passed.
            m_mode = PI_Mode
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncNm = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            ' One message box covers both the bad-parameter text and a caught exception; an empty
            ' string means nothing went wrong.
            If strErrFuncNm <> "" Then
                MessageBox.Show(strErrFuncNm, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#End Region

#Region "spdMaster イベント"
    ''' <summary>
    ''' A click on a button-type cell, such as the delete check in column 0, redraws and relocks
    ''' that row through SetLineBackColor.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        SetLineBackColor(e.Row)
    End Sub


    ''' <summary>
    ''' Changing a column's size moves the cell rectangle, so the overlay editor is refitted to it.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' Changing a row height moves the overlay editor in the same way as a column width change
    ''' does.
    ''' </summary>
    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' When focus reaches the grid by keyboard, it is passed on to the visible overlay editor.
        ' After a mouse press the flag skips this, so EnterCell decides which cell gets the
        ' editor.
        If (Not m_SpdMouseDownFlg) AndAlso m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            Me.ActiveControl = m_curEditor
        End If

        ' The flag covers only the one mouse press, so it is cleared whatever the branch did.
        m_SpdMouseDownFlg = False

        ShowSetumei_Kobetu(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Clearing the flag here keeps a later keyboard Enter from being treated as a mouse one.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        ' Key handling is handed to FncItiranKeyDown with the original sender and arguments.
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' Commits and hides the editor of the cell being left before EnterCell builds the editor
        ' for the next cell.
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not move when the grid scrolls sideways, so the editor is refitted
        ' only when the current column is outside the frozen area.
        If (Me.m_curEditor IsNot Nothing) AndAlso Me.m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            Me.ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Marks that focus is arriving by mouse so spdMaster_Enter does not pull focus into the
        ' old editor.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' The vertical counterpart of LeftChange: rows inside the frozen area stay in place and
        ' need no refit.
        If (Me.m_curEditor IsNot Nothing) AndAlso Me.m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            Me.ResizeEditor()
        End If
    End Sub

    '=========================================================================================
    '処理名 : セルフォーカス設定
    '
    '機能 : セルフォーカス設定
    '
    '備考 :
    '=========================================================================================
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strErrFuncName As String = ""

        Try

            ' Out-of-range coordinates leave through Exit Try. The Finally block still runs and
            ' focuses whatever m_curEditor already holds, or the grid.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or _
               PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            ' The help text is refreshed only when the target cell differs from the current one,
            ' and m_curRow and m_curCol are updated at the same point.
            If (m_curCol = PI_Col And m_curRow = PI_Row) = False Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                Call ShowSetumei_Kobetu(PI_Row, PI_Col)
            End If

            ' Cleared first, so a cell that SetEditor declines keeps no editor from the previous
            ' cell.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)

            ' Scrolls the cell into view before its rectangle is measured below; otherwise the
            ' editor could be placed off-screen.
            spdMaster.ShowActiveCell(Spread.VerticalPosition.Nearest, Spread.HorizontalPosition.Nearest)

            'エディタの表示
            Call SetEditor()

            If m_curEditor Is Nothing Then
                Exit Try
            End If

            ' The combo needs no value copied here, because SetEditor already filled it through
            ' SetItiranCboList for this row and column.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' An empty cell sets the number box to Nothing so it shows blank instead of a
                ' number. A filled cell passes its raw Value, not its formatted text.
                If spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text = "" Then
                    DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = Nothing
                Else
                    DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value
                End If
            Else
                ' Other editors take the cell's displayed text as it is.
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim pr_rect As Rectangle
            pr_rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor is inset by 2 pixels on every side so the grid lines stay visible. For
            ' example, a cell at left 100, top 40, 80 by 20 gives an editor at 102, 42, sized 76
            ' by 16.
            m_curEditor.Top = pr_rect.Top + 2
            m_curEditor.Left = pr_rect.Left + 2
            m_curEditor.Width = pr_rect.Width - 4
            m_curEditor.Height = pr_rect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            m_curEditor.Select()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncName = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrFuncName <> "" Then
                MessageBox.Show(strErrFuncName, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Whether or not an error happened, focus ends on the editor if one was set up, and
            ' otherwise on the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub

    '=========================================================================================
    '処理名 : エディタリサイズ
    '
    '機能 : エディタリサイズ
    '
    '備考 :
    '=========================================================================================
    Private Sub ResizeEditor()
        Dim pr_rect As Rectangle
        ' Measures the current cell again after scrolling or resizing, using the stored m_curRow
        ' and m_curCol.
        pr_rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A left or top of zero or less is treated as the cell being scrolled out of view.
        ' HideEditor commits the value and clears m_curEditor, which is what lets the next branch
        ' bring the editor back later.
        If pr_rect.Left <= 0 Or pr_rect.Top <= 0 Then
            'エディタのセルが非表示のため、エディタを隠す
            HideEditor()
        ElseIf m_curEditor Is Nothing Then
            '非表示だったエディタのセルが表示状態になったため、エディタを表示
            ShowEditor(m_curRow, m_curCol)
        Else
            'エディタが表示中にセルのサイズが変わった場合に対応
            m_curEditor.Top = pr_rect.Top + 2
            m_curEditor.Left = pr_rect.Left + 2
            m_curEditor.Width = pr_rect.Width - 4
            m_curEditor.Height = pr_rect.Height - 4
        End If

    End Sub

    '=========================================================================================
    '処理名 : フォーカスセルにエディタセット
    '
    '機能 : フォーカスセルにエディタセット
    '
    '備考 :
    '=========================================================================================
    Private Sub SetEditor()
        ' Cells that SpdComm reports as not editable, such as locked or deleted rows, get no
        ' editor, and ShowEditor then leaves focus on the grid.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If

        ' The choice of editor depends only on the column. All numeric columns share txtItiranNum,
        ' so its input fields and bounds are reset each time it is reused.
        Select Case m_curCol
            ' Limits the amount columns to between minus and plus C_KAISYUKIN_MAX.
            Case 2, 10      '上限額、基準額
                Call txtItiranNum.SetInputFields(12, 0, "")
                txtItiranNum.orgMinValue = -C_KAISYUKIN_MAX
                txtItiranNum.orgMaxValue = C_KAISYUKIN_MAX
                m_curEditor = txtItiranNum
            ' Column 11 gets the same 0 to 99 setup as the month and day columns, but has a case
            ' of its own.
            Case 11
                Call txtItiranNum.SetInputFields(2, 0, "")
                txtItiranNum.orgMinValue = 0
                txtItiranNum.orgMaxValue = 99
                m_curEditor = txtItiranNum
            Case 3, 5, 12, 14     '加算月、回収日
                Call txtItiranNum.SetInputFields(2, 0, "")
                txtItiranNum.orgMinValue = 0
                txtItiranNum.orgMaxValue = 99
                m_curEditor = txtItiranNum
            ' Columns 7, 9 and 16 share cboItiranCombo, whose list is rebuilt for the current row
            ' and column before it is shown.
            Case 7, 9, 16  '回収種別、配分方法
                Call SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case Else
                'エディタなし
                m_curEditor = Nothing
        End Select
    End Sub


    '=========================================================================================
    '処理名 : エディタを非表示
    '
    '機能 : エディタを非表示にする
    '
    '備考 :
    '=========================================================================================
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strErrFuncName As String = ""
        Try
            ' With no editor there is nothing to commit or hide, and focus is left as it is.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'エディタの情報をセルに反映
            CellUpdateFromEditor()

            '非表示にする前にフォーカスをスプレッドに移す
            Me.ActiveControl = spdMaster

            m_curEditor.Hide()

            ' The grid already received focus above, so this parameter only repeats that step
            ' after Hide.
            If PI_SpdFocus Then
                'フォーカスをスプレッドに移す
                Me.ActiveControl = spdMaster
            End If

            ' Clearing the reference is what ResizeEditor and spdMaster_Enter check to know that
            ' no editor is showing.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncName = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrFuncName <> "" Then
                MessageBox.Show(strErrFuncName, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================================
    '処理名 : エディタの情報をセルに反映
    '
    '機能 : エディタの情報をセルに反映
    '
    '備考 :
    '=========================================================================================
    Private Sub CellUpdateFromEditor()
        Dim strErrFuncName As String = ""
        Dim blnChanged As Boolean = False
        Try

            ' Returns without a change when there is no editor to read from.
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'アクティブコントロールをセル以外に移してから移す
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor


            With spdMaster.ActiveSheet
                '値の変更があったか検証
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim cboEdit As GrapeCity.Win.Editors.GcComboBox
                    cboEdit = DirectCast(m_curEditor, GrapeCity.Win.Editors.GcComboBox)

                    If .Cells(m_curRow, m_curCol - 1).Text <> CStr(cboEdit.SelectedItem.Tag) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        .Cells(m_curRow, m_curCol - 1).Text = CStr(cboEdit.SelectedItem.Tag)
                    End If

                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Grid text may carry thousands separators, so commas are removed before
                    ' comparing. A cell showing 1,000 and an editor holding 1000 count as
                    ' unchanged.
                    If Not .Cells(m_curRow, m_curCol).Text.Replace(",", "") = m_curEditor.Text Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                    End If
                Else
                    ' Plain text is compared with surrounding spaces trimmed, so editing only the
                    ' spaces does not mark the cell changed.
                    If Not Trim(.Cells(m_curRow, m_curCol).Text) = Trim(m_curEditor.Text) Then
                        blnChanged = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                ' Follow-up work runs only when the cell really changed, so re-sorting and
                ' relocking are skipped when a cell is merely visited.
                If blnChanged Then

                    '変更後の処理
                    Select Case m_curCol
                        ' A changed upper limit re-sorts every row in ascending order of column 2.
                        ' For example, limits 100, 200, 300 with row 0 changed to 250 sort to 200,
                        ' 250, 300.
                        Case 2
                            'ソート処理呼び出し
                            'm_curRowの行（フォーカスのある行）を追動
                            Dim DecSort1 As Decimal
                            DecSort1 = CDec(.Cells(m_curRow, 2).Value)

                            'ソート処理関数呼び出し
                            .SortRange(0, 0, _
                                          .RowCount, _
                                          .ColumnCount, True, _
                                          New FarPoint.Win.Spread.SortInfo() {New FarPoint.Win.Spread.SortInfo(2, True)})

                            ' Uses the row index from before the sort. If that was the last row, a
                            ' fresh row is appended so there is always one more line to fill in.
                            If m_curRow = .RowCount - 1 Then
                                '行追加
                                Call SpdAddRow(False)
                            End If

                            ' Finds where the edited row moved by matching the saved limit; in the
                            ' example above m_curRow becomes 1. With duplicate limits, the first
                            ' match wins.
                            For intRowNo As Integer = 0 To .RowCount - 1
                                If DecSort1 = CDec(.Cells(intRowNo, 2).Value) Then
                                    m_curRow = intRowNo
                                    Exit For
                                End If
                            Next

                        ' Column 9 displays the distribution method, and its code in column 8
                        ' decides whether column 10 or column 11 accepts input. The locked column
                        ' is reset to 0 so no stale figure remains.
                        Case 9
                            Select Case CInt(.Cells(m_curRow, 8).Value)
                                Case FKDef.genmHaibunHouFl.Over       '”-”
                                    '基準額 入力状態
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 10, SpdComm.genmCellState.Editable_NoSkip)
                                    '配分額 非入力状態
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 11, SpdComm.genmCellState.UnEditable_Skip)
                                    .Cells(m_curRow, 11).Value = 0
                                Case FKDef.genmHaibunHouFl.Ritu       '”/”
                                    '基準額 非入力状態
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 10, SpdComm.genmCellState.UnEditable_Skip)
                                    .Cells(m_curRow, 10).Value = 0

                                    '配分額 入力状態
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 11, SpdComm.genmCellState.Editable_NoSkip)
                                Case Else
                                    '基準額 非入力状態
                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 10, SpdComm.genmCellState.UnEditable_Skip)
                                    .Cells(m_curRow, 10).Value = 0

                                    SpdComm.SetCellState(spdMaster.ActiveSheet, m_curRow, 11, SpdComm.genmCellState.UnEditable_Skip)
                                    .Cells(m_curRow, 11).Value = 0
                            End Select
                    End Select
                End If
            End With
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncName = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrFuncName <> "" Then
                MessageBox.Show(strErrFuncName, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================================
    '処理名 : ｽﾌﾟﾚｯﾄﾞの背景色を設定する
    '
    '------------------------------------------------------------------------------------------
    '機能 :
    '
    '備考　:
    '=========================================================================================
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        Dim strErrFuncNm As String = ""       '関数名退避用文字列
        Try
            With spdMaster.ActiveSheet
                ' A ticked delete check in column 0 locks and recolours columns 1 through the last
                ' column and marks the row header. A value of Nothing converts to False.
                If CBool(.Cells(PI_Row, 0).Value) Then
                    '削除チェックが入っていた場合、データロック＆グレー表示
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 1, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 1, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    '行の色を変える
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow
                Else
                    '回収・支払方法情報.マスタデータのセル単位ロック処理を呼び出し後、処理を抜ける
                    If SetSpdCellLock(PI_Row, strErrFuncNm) < 0 Then
                        Exit Sub
                    End If
                End If

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncNm = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrFuncNm <> "" Then
                MessageBox.Show(strErrFuncNm, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================================
    '処理名 : スプレッドに行を追加する
    '
    '機能 : スプレッドに行を追加する
    '
    '返り：行インデックス
    '備考 :
    '=========================================================================================
    Private Function SpdAddRow(ByVal PI_IsJogen As Boolean) As Integer
        Dim strErrFuncNm As String = ""       '関数名退避用文字列
        ' -255 is returned unless the whole row is built. Success returns 0, not the new row's
        ' index.
        Dim intRowIndex As Integer = -255

        Try

            With spdMaster.ActiveSheet
                Dim intInertRowIdx As Integer
                '行を挿入
                .AddRows(.RowCount, 1)
                intInertRowIdx = .RowCount - 1
                .Cells(intInertRowIdx, 0).StyleName = C_STYLENAME_DELCHK     '削除チェックボックス
                ' The text style goes on the whole row first, and the numeric columns are then
                ' overwritten with the integer style. Reversing this order would turn them back
                ' into text cells.
                .Cells(intInertRowIdx, 1, intInertRowIdx, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT    'この行以外
                .Cells(intInertRowIdx, 1).StyleName = C_STYLENAME_INTEGER     '優先順位
                .Cells(intInertRowIdx, 2).StyleName = C_STYLENAME_INTEGER     '上限額
                .Cells(intInertRowIdx, 10).StyleName = C_STYLENAME_INTEGER     '基準額
                .Cells(intInertRowIdx, 11).StyleName = C_STYLENAME_INTEGER     '配分率
                .Cells(intInertRowIdx, 3).StyleName = C_STYLENAME_INTEGER     '回収加算月
                .Cells(intInertRowIdx, 5).StyleName = C_STYLENAME_INTEGER     '回収日
                .Cells(intInertRowIdx, 12).StyleName = C_STYLENAME_INTEGER     '回収加算月２
                .Cells(intInertRowIdx, 14).StyleName = C_STYLENAME_INTEGER     '回収日２
                .Cells(intInertRowIdx, 20).StyleName = C_STYLENAME_INTEGER    'FKリトライ

                ' An upper-limit row starts at C_KAISYUKIN_MAX and its delete check is locked, so
                ' the row cannot be marked for deletion.
                If PI_IsJogen Then
                    .Cells(intInertRowIdx, 2).Value = C_KAISYUKIN_MAX   '上限額初期値
                    .Cells(intInertRowIdx, 0).Locked = True
                End If

                ' The first method defaults to month offset 1 and day 99, which the help text
                ' describes as month end. Each combo's code starts at 0, with its name looked up
                ' from m_listKaisyuSyuFl or m_listHaibunHouFl.
                .Cells(intInertRowIdx, 3).Value = 1   '回収加算月
                .Cells(intInertRowIdx, 4).Text = "ヶ月後"
                .Cells(intInertRowIdx, 5).Value = 99  '回収日
                Dim strDefualt As String = CStr(0)        '回収種別
                .Cells(intInertRowIdx, 6).Text = strDefualt
                .Cells(intInertRowIdx, 7).Text = MstDef.GetValListNm(m_listKaisyuSyuFl, strDefualt)        '回収種別
                strDefualt = CStr(0)        '配分方法
                .Cells(intInertRowIdx, 8).Text = strDefualt
                .Cells(intInertRowIdx, 9).Text = MstDef.GetValListNm(m_listHaibunHouFl, strDefualt)        '配分方法

                ' The second method's amounts and dates default to 0, matching the method-0
                ' default in column 8.
                .Cells(intInertRowIdx, 10).Value = 0           '配分基準額
                .Cells(intInertRowIdx, 11).Value = 0           '配分率
                .Cells(intInertRowIdx, 12).Value = 0   '回収加算月
                .Cells(intInertRowIdx, 13).Text = "ヶ月後"
                .Cells(intInertRowIdx, 14).Value = 0   '回収日
                strDefualt = CStr(0)        '回収種別
                .Cells(intInertRowIdx, 15).Text = strDefualt
                .Cells(intInertRowIdx, 16).Text = MstDef.GetValListNm(m_listKaisyuSyuFl, strDefualt)        '回収種別

                ' Applies the locks for the new row. A negative result skips setting intRowIndex,
                ' so the caller gets -255.
                If (SetSpdCellLock(intInertRowIdx, strErrFuncNm) < 0) Then
                    Exit Try
                End If

            End With

            intRowIndex = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrFuncNm = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strErrFuncNm <> "" Then
                MessageBox.Show(strErrFuncNm, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        SpdAddRow = intRowIndex

    End Function

    '=========================================================================================
    '処理名 : セルの説明を表示
    '
    '機能 : セルの説明を表示
    '
    '備考 :
    '=========================================================================================
    Private Sub ShowSetumei_Kobetu(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Picks the help text by column only. Columns 3 and 12, 5 and 14, and 7 and 16 share text
        ' because they are the same fields for the first and second collection methods.
        Select Case PI_Col
            Case 0
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                lblSetumei.Text = "【上限額】この行の回収方法を適用する上限額を指定してください"
            Case 3, 12
                lblSetumei.Text = "【回収加算月】締日より何ヶ月後に回収するかの月数指定してください。0～99が指定できます。" & _
                                  vbCrLf & "              回収加算月と回収日の両方が 0 の場合は請求締日が回収予定日になります。回収日のみ 0 の場合は請求締日の○ヶ月後が回収予定日になります。"
            Case 5, 14
                lblSetumei.Text = "【回収日】締日より○ヶ月後の何日に回収するかの日付指定してください。0～28、99(末日）が指定できます。" & _
                                  vbCrLf & "      　　0 を指定した場合は締日より○ヶ月後の締日同日が設定されます"
            Case 7, 16
                lblSetumei.Text = "【回収種別】リストから選択してください"
            Case 9
                lblSetumei.Text = "【配分方法】リストから選択してください。回収種別２を指定しない場合は「-」を選択してください"
            Case 10
                lblSetumei.Text = "【基準額】回収方法１と２を分ける基準額を指定してください。この金額以上の場合回収方法２が適用されます。" & _
                                  vbCrLf & "          上限額より低い金額を指定してください。"
            Case 11
                lblSetumei.Text = "【配分率】回収方法２の占める割合を指定してください。残りが回収方法１になります。" & _
                                  vbCrLf & "          1～99を指定してください。"


            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#Region "画面コントロール イベント"

    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCd.Enter, txtNm.Enter

        ' One handler serves txtCd and txtNm, so it dispatches on the control's Name and clears
        ' the label for any other sender.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case "txtCd"
                lblSetumei.Text = "【コード】変更または削除する回収方法コードを指定してください。未登録のコードを指定すると新規登録になります"
            Case "txtNm"
                ' Dividing MaxLength by 2 gives the number of full-width characters, assuming two
                ' per character. A MaxLength of 40 displays 20.
                lblSetumei.Text = "【名称】回収方法名を全角" & txtNm.MaxLength / 2 & "文字以内で入力してください"
            Case Else
                lblSetumei.Text = ""
        End Select


    End Sub

#End Region


End Class
