' Provides in-cell editing for the spd1 grid by laying a standalone editor control over the active
' cell instead of typing into the grid. EnterCell calls ShowEditor, which picks an editor through
' SetEditor, loads the cell's value into it and sizes it to the cell. LeaveCell calls HideEditor,
' which first runs CellUpdateFromEditor to write the text back and, when it changed, recalculates
' dependent cells and copies them into the m_dtFB row with the same index. m_curRow, m_curCol,
' m_curEditor and m_SpdMouseDownFlg are shared by all these handlers to track the edited cell and
' whether focus arrived by mouse. Key handlers move between cells once the caret reaches the edge
' of the text.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Common

Imports FarPoint.Win.Spread

Partial Public Class FRM_D73_001
    Inherits MiteRio.FRM_COM01_001

#Region "コントロール定義"
#End Region

#Region "定数定義"
    ''' <summary>
    ''' Style names for the TAISYO_FL cell: CellUpdateFromEditor applies the check style when a
    ''' customer code is entered and the text style when the code is cleared.
    ''' </summary>
    Private Const C_STYLENAME_CHECK As String = "styCheck"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_DSN_COLS_irainin_tesu_ari As Integer = 11
#End Region

#Region "変数定義"
#End Region

#Region "スプレッドイベント"

#Region "ButtonClicked(チェックボックス)"
    ''' <summary>
    ''' The grid row index is used directly as the m_dtFB row index, so the grid rows and the table
    ''' rows must stay in the same order and count.
    ''' </summary>
    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim blnValue As Boolean ' チェックボックスの値

        '対象列のみ実行 (指定列のみにすると読込だけでEventが発生といった誤動作がある為)
        If e.Column <> ColIdx1.TAISYO_FL Then Exit Sub

        '対象区分の設定をメモリテーブルに反映
        blnValue = CBool(Me.spd1_Sheet1.Cells(e.Row, ColIdx1.TAISYO_FL).Value)  '現在の値

        ' The checked state is stored in the table as 1 for True and 0 for False, the same
        ' encoding CellUpdateFromEditor uses for this column.
        If blnValue Then
            m_dtFB.Rows(e.Row).Item("TAISYO_FL") = 1
        Else
            m_dtFB.Rows(e.Row).Item("TAISYO_FL") = 0
        End If

        ' The table is updated before RefreshTotal so the recalculated totals see the new flag;
        ' SubChangeMode then marks the form as having an edit.
        RefreshTotal()
        SubChangeMode(MyMode.Changed)
    End Sub
#End Region

#Region "ResizeEvent"
    ''' <summary>
    ''' Changing a column width or row height moves the active cell, so the overlay editor is
    ''' re-placed over the cell's new rectangle.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spd1.RowHeightChanged
        ResizeEditor()
    End Sub
#End Region

#Region "EnterEvent"
    ''' <summary>
    ''' When the grid gains focus from the keyboard rather than from a mouse press, focus is passed
    ''' to the visible, enabled overlay editor so typing reaches it.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        ' Cleared on every Enter so that one mouse press affects only the focus change that
        ' immediately follows it.
        m_SpdMouseDownFlg = False
    End Sub
    ''' <summary>
    ''' Each cell entry clears the mouse flag and opens the editor for the new cell; cells without
    ''' an editor leave m_curEditor as Nothing.
    ''' </summary>
    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub
#End Region

#Region "KeyDownEvent"
    ''' <summary>
    ''' Navigation keys pressed while the grid itself has focus go through the same handler the
    ''' editors use.
    ''' </summary>
    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region "LeaveCellEvent"
    ''' <summary>
    ''' Leaving a cell commits the editor's text to the grid and to m_dtFB before EnterCell opens
    ''' the next cell's editor.
    ''' </summary>
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub
#End Region

#Region "LeftChangeEvent"
    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is re-placed only when the edited column is to
    ''' the right of them; ResizeEditor hides it if the cell scrolled out of view.
    ''' </summary>
    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange
        If Not m_curEditor Is Nothing Then
            'フリーズ列より右をスクロールしている時だけ
            If m_curCol >= spd1.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub
#End Region

#Region "MouseDownEvent"
    ''' <summary>
    ''' Read by the Enter handler so that clicking into the grid does not pull focus away into the
    ''' overlay editor.
    ''' </summary>
    Private Sub spdMaster_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
#End Region

#Region "TopChangeEvent"
    ''' <summary>
    ''' Frozen rows do not scroll, so the editor is re-placed only when the edited row is below
    ''' them.
    ''' </summary>
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange
        If Not m_curEditor Is Nothing Then
            'フリーズ行より下をスクロールしている時だけ
            If m_curRow >= spd1.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub
#End Region

#End Region

#Region "スプレッド入力項目用Editorコントロール制御"
    ''' <summary>
    ''' 指定されたセルにEditorを表示
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Collects any exception text; the Finally block shows it in a single dialog, and the
        ' exception is not rethrown.
        Dim strMsg As String = ""

        Try
            ' An out-of-range row or column returns quietly, but Finally still runs and puts focus
            ' on the editor or the grid.
            If PI_Row < 0 Or spd1.ActiveSheet.RowCount <= PI_Row Then
                Exit Sub
            End If
            If PI_Col < 0 Or spd1.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
            End If
            ' Cleared before SetEditor runs, so for a cell without an editor it stays Nothing and
            ' the method stops before positioning anything.
            m_curEditor = Nothing

            'セルにフォーカスを置いて内容をEditorに反映
            spd1.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            ' The cell is scrolled into view before it is measured so the editor lands on a
            ' visible cell; SetEditor then relies on m_curRow and m_curCol already being set
            ' above.
            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            SetEditor()

            ' Non-editable cells and columns outside SetEditor's cases end here, with focus left
            ' on the grid.
            If m_curEditor Is Nothing Then Exit Sub 'Editor取得されていない場合

            ' A combo box is left unchanged; a number editor gets the cell Value through CDec,
            ' which throws into the Catch below if the value cannot convert; a date editor gets
            ' the display text with "/" removed; any other editor gets the plain display text.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                'ComboBox
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                'GcNumber
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(Me.spd1.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                'テキスト設定で"/"を除去
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(Me.spd1.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                '文字列
                m_curEditor.Text = Me.spd1.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            ' The editor is inset 2 pixels on each side, so it is 4 smaller in each direction; for
            ' example, a cell at (100,40) sized 80×20 gives an editor at (102,42) sized 76×16.
            Dim pT_RECTANGLE As Rectangle = GetCellRectangle(Me.spd1, Me.spd1.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = pT_RECTANGLE.Top + 2
            m_curEditor.Left = pT_RECTANGLE.Left + 2
            m_curEditor.Width = pT_RECTANGLE.Width - 4
            m_curEditor.Height = pT_RECTANGLE.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            ' Focus moves to the editor so keystrokes reach it and its KeyDown handler can drive
            ' navigation.
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            Dim sm As System.Reflection.MethodBase
            ' Frame 0 of a new StackTrace is the current method, so the dialog shows the exception
            ' message followed by the class and method name.
            sf = New StackTrace().GetFrame(0)
            sm = sf.GetMethod()
            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                    sm.ReflectedType.ToString + ControlChars.CrLf + sm.Name
        Finally
            ' Placed in Finally so that the focus is set on every exit path, including the early
            ' Exit Sub for an out-of-range cell.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spd1
            End If
        End Try
    End Sub


    ''' <summary>
    ''' アクティブなセルエディタのサイズをスプレッドセルサイズに合わせる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        ' A rectangle whose Left or Top is 0 or less is treated as a cell out of view, and the
        ' editor is hidden, which also commits its text. If the cell is visible again but no
        ' editor is active, ShowEditor reopens one, for example after scrolling back.
        Dim pT_RECTANGLE As Rectangle = SpdComm.GetCellRectangle(Me.spd1, Me.spd1.ActiveSheet, m_curRow, m_curCol)
        If pT_RECTANGLE.Left <= 0 Or pT_RECTANGLE.Top <= 0 Then
            HideEditor()
        Else
            If m_curEditor Is Nothing Then
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = pT_RECTANGLE.Top + 2
                m_curEditor.Left = pT_RECTANGLE.Left + 2
                m_curEditor.Width = pT_RECTANGLE.Width - 4
                m_curEditor.Height = pT_RECTANGLE.Height - 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' セルの入力状態に合わせてエディタコントロールを制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' Only cells reported as editable get an editor; otherwise m_curEditor stays Nothing and
        ' the grid's own selection is used.
        If Not SpdComm.GetCellState_Editable(Me.spd1.ActiveSheet, m_curRow, m_curCol) Then
            m_curEditor = Nothing
            Return
        End If

        ' Only TOKSK_CD, which uses the code box set to the Seqsk master, and TESU_KIN and
        ' NEBI_KIN, which share one number editor, have editors; every other column gets none even
        ' if it is editable.
        Select Case m_curCol
            Case ColIdx1.TOKSK_CD
                Me.txtItiranCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Seqsk
                m_curEditor = Me.txtItiranCd
            Case ColIdx1.TESU_KIN, ColIdx1.NEBI_KIN
                With Me.txtItiranNum
                    ' The number editor is reconfigured each time it is chosen: it accepts 0 up to
                    ' eleven nines, and its display uses "," grouping, which CellUpdateFromEditor
                    ' strips from the cell text when comparing.
                    .MinValue = 0
                    .MaxValue = 99999999999
                    .SetInputFields(11, 0, "")
                    .SetDisplayFields(0, ",")
                End With
                m_curEditor = Me.txtItiranNum
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' アクティブなセルエディタを非表示にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        ' PI_SpdFocus defaults to True. Focus moves to the grid before Hide so the control being
        ' hidden does not hold focus.
        Dim strMsg As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            ' Must run first, while m_curEditor, m_curRow and m_curCol still describe the cell
            ' being left.
            CellUpdateFromEditor()
            Me.ActiveControl = Me.spd1
            m_curEditor.Hide()
            If PI_SpdFocus Then
                Me.ActiveControl = Me.spd1
            End If
            ' Marks that no editor is active; the Enter handler, ResizeEditor and later HideEditor
            ' calls all check this.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            Dim sm As System.Reflection.MethodBase
            sf = New StackTrace().GetFrame(0)
            sm = sf.GetMethod()
            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                    sm.ReflectedType.ToString + ControlChars.CrLf + sm.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' スプレッドのセルに表示内容をアクティブなEditorコントロールから反映(フォーカス逃がし)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()
        Dim strMsg As String = ""
        Dim blnUpdate As Boolean = False
        Dim pr_row As DataRow

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            ' Moving focus to txtDummy and back makes the editor lose and regain focus, so its
            ' leave-time processing runs before its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With Me.spd1.ActiveSheet
                ' The comparison is made on normalised text. For example, a number cell showing
                ' "1,500" and an editor holding "1500" compare equal, so nothing is written and no
                ' recalculation happens when a cell is left unedited.
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then
                        blnUpdate = True
                        ' Date text is written back through Com06_DayFmt rather than as the raw
                        ' editor text.
                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))
                    End If
                Else
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnUpdate = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                End If

                '変更があった時だけ
                If blnUpdate Then
                    ' Follow-up work runs only for a changed value in one of the two editor
                    ' columns.
                    Select Case m_curCol
                        Case ColIdx1.TOKSK_CD
                            ' CdCheck runs first. If the code box is still non-blank afterwards,
                            ' the name is built from the two usrSeqsk name parts joined by a
                            ' space, and the target cell becomes a checkbox that is editable and
                            ' checked by default.
                            Me.txtItiranCd.CdCheck()
                            If Me.txtItiranCd.Text.Trim <> "" Then

                                '得意先マスタの値を反映
                                .Cells(m_curRow, ColIdx1.TOKSK_NM).Text = Me.txtItiranCd.usrSeqsk.TOKSK_NM1.Trim & " " & Me.txtItiranCd.usrSeqsk.TOKSK_NM2.Trim
                                '「対象」スタイルをチェックボックスに
                                .Cells(m_curRow, ColIdx1.TAISYO_FL).StyleName = C_STYLENAME_CHECK
                                SetCellState(Me.spd1_Sheet1, m_curRow, ColIdx1.TAISYO_FL, genmCellState.Editable_NoSkip)
                                .Cells(m_curRow, ColIdx1.TAISYO_FL).Value = True '初期値は対象

                                ' The FURI_YMD text with its slashes removed is passed with the
                                ' code to Read_YouKaisyuKin; a negative return sets the amount to
                                ' 0 so the row still gets a number.
                                Dim strNyukinbiDt As String = .Cells(m_curRow, ColIdx1.FURI_YMD).Text.Replace("/", "") '入金日文字列
                                Dim decKaisyu_kin As Decimal

                                '要回収金額の取得
                                If Read_YouKaisyuKin(Me.txtItiranCd.Text, strNyukinbiDt, decKaisyu_kin, strMsg) < 0 Then
                                    decKaisyu_kin = 0
                                End If

                                .Cells(m_curRow, ColIdx1.KAISYU_KIN).Value = decKaisyu_kin

                            Else
                                ' With a blank code, the name is cleared, the target cell goes
                                ' back to empty text that is not editable and is skipped, and the
                                ' amount is set to 0.
                                .Cells(m_curRow, ColIdx1.TOKSK_NM).Text = ""
                                .Cells(m_curRow, ColIdx1.TAISYO_FL).StyleName = C_STYLENAME_TEXT
                                .Cells(m_curRow, ColIdx1.TAISYO_FL).Text = ""
                                SetCellState(Me.spd1_Sheet1, m_curRow, ColIdx1.TAISYO_FL, genmCellState.UnEditable_Skip)

                                .Cells(m_curRow, ColIdx1.KAISYU_KIN).Value = 0
                            End If
                            '変更があった時のみ更新
                            m_dtFB.Rows(m_curRow).Item("TOKSK_CD") = .Cells(m_curRow, ColIdx1.TOKSK_CD).Text
                            m_dtFB.Rows(m_curRow).Item("TOKSK_NM") = .Cells(m_curRow, ColIdx1.TOKSK_NM).Text
                            m_dtFB.Rows(m_curRow).Item("TAISYO_FL") = If(CBool(.Cells(m_curRow, ColIdx1.TAISYO_FL).Value) = True, 1, 0)
                            m_dtFB.Rows(m_curRow).Item("KAISYU_KIN") = CDec(.Cells(m_curRow, ColIdx1.KAISYU_KIN).Value)

                            ' Set_BikouString is given the updated row, and BIKOU and SA_KIN are
                            ' then read back from that row into the grid, so it must run after the
                            ' copies above.
                            pr_row = m_dtFB.Rows(m_curRow)
                            Set_BikouString(pr_row)
                            .Cells(m_curRow, ColIdx1.BIKOU).Value = CStr(m_dtFB.Rows(m_curRow).Item("BIKOU"))

                            .Cells(m_curRow, ColIdx1.SA_KIN).Value = CDec(m_dtFB.Rows(m_curRow).Item("SA_KIN"))

                            '合計行再取得
                            RefreshTotal()

                        ' The deposit total is FURI_KIN + TESU_KIN + NEBI_KIN; for example, 100000
                        ' + 440 + 0 gives 100440. It is then copied into the table with the two
                        ' amounts before the same BIKOU and SA_KIN step.
                        Case ColIdx1.TESU_KIN, ColIdx1.NEBI_KIN
                            '手数料,値引きの処理
                            Dim decRyogaeKin As Decimal '両替金額
                            Dim decTesuKin As Decimal '手数料金額
                            Dim decNebiKin As Decimal '値引き金額

                            '納付額合計の算出
                            decRyogaeKin = CDec(spd1_Sheet1.Cells(m_curRow, ColIdx1.FURI_KIN).Value)
                            decTesuKin = CDec(spd1_Sheet1.Cells(m_curRow, ColIdx1.TESU_KIN).Value)
                            decNebiKin = CDec(spd1_Sheet1.Cells(m_curRow, ColIdx1.NEBI_KIN).Value)
                            spd1_Sheet1.Cells(m_curRow, ColIdx1.NYU_TOTAL_KIN).Value = decRyogaeKin + decTesuKin + decNebiKin

                            m_dtFB.Rows(m_curRow).Item("TESU_KIN") = CDec(.Cells(m_curRow, ColIdx1.TESU_KIN).Value)
                            m_dtFB.Rows(m_curRow).Item("NEBI_KIN") = CDec(.Cells(m_curRow, ColIdx1.NEBI_KIN).Value)
                            m_dtFB.Rows(m_curRow).Item("NYU_TOTAL_KIN") = CDec(.Cells(m_curRow, ColIdx1.NYU_TOTAL_KIN).Value)

                            pr_row = m_dtFB.Rows(m_curRow)
                            Set_BikouString(pr_row)
                            .Cells(m_curRow, ColIdx1.BIKOU).Value = CStr(m_dtFB.Rows(m_curRow).Item("BIKOU"))

                            .Cells(m_curRow, ColIdx1.SA_KIN).Value = CDec(m_dtFB.Rows(m_curRow).Item("SA_KIN"))

                            '合計行再取得
                            RefreshTotal()

                    End Select
                End If
            End With
        Catch ex As Exception
            ' Same error pattern as the other methods: the message and method name are shown by
            ' Finally and the exception is not rethrown.
            Dim sf As System.Diagnostics.StackFrame
            Dim sm As System.Reflection.MethodBase
            sf = New StackTrace().GetFrame(0)
            sm = sf.GetMethod()
            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                    sm.ReflectedType.ToString + ControlChars.CrLf + sm.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "KeyDownイベント"
    ''' <summary>
    ''' Key presses in the editor controls go to the same navigation handler as the grid's own
    ''' KeyDown.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown, txtItiranCd.KeyDown
        '検索画面オープン等
        FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region "ProcessDialogKey"
    ''' <summary>
    ''' 一覧(スプレッド)でのキー処理
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' When focus is in a control whose name starts with txtItiran or cboItiran, Tab is taken
        ' over: focus moves forward in tab order starting after spd1, and returning True stops the
        ' default Tab handling. Every other key and control goes to the base class.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                '一覧最終行からタブキーで抜けるときはスプレッドに戻る
                Me.SelectNextControl(spd1, True, True, True, True)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return True
    End Function
#End Region

#Region "一覧の検索イベントでのKeyDown処理"
    ''' <summary>
    ''' 一覧でのキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strMsg As String = ""

        Try
            ' While a dropdown is open, keys are left to the dropdown and e.Handled stays as it
            ' was.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try    'ドロップダウン表示時はスルー
            End If
            ' Only unmodified keys are handled. Enter and Down move one row down and Up moves one
            ' row up. On the first or last row nothing happens and e.Handled stays False, so the
            ' key passes on.
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = Me.spd1.ActiveSheet.RowCount - 1 Then
                            '最終行の場合はENTERを押さない
                        Else
                            e.Handled = True
                            ' HideEditor commits the current cell before ShowEditor opens the
                            ' target; m_curRow is unchanged by HideEditor, so the target row is
                            ' still computed from the cell being left.
                            HideEditor()
                            ShowEditor(m_curRow + 1, m_curCol)
                        End If
                    End If
                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = 0 Then
                            '先頭行の場合は上を押さない
                        Else
                            e.Handled = True
                            HideEditor()
                            ShowEditor(m_curRow - 1, m_curCol)
                        End If
                    End If
                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = Me.spd1.ActiveSheet.RowCount - 1 Then
                            '最終行の場合は下を押さない
                        Else
                            e.Handled = True
                            HideEditor()
                            ShowEditor(m_curRow + 1, m_curCol)
                        End If
                    End If
                ' Left leaves the cell only when a text, number or date editor has its caret at
                ' position 0 with nothing selected; otherwise Exit Try leaves the key to move the
                ' caret. A sender of any other type moves at once.
                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then
                            '先頭列の場合は左を押さない
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Arrow_Left_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Arrow_Left_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Arrow_Left_Jump Else Exit Try
                                End With
                            End If
Arrow_Left_Jump:
                            e.Handled = True
                            HideEditor()
                            Dim intRow As Integer = m_curRow    '現在行
                            Dim intCol As Integer = m_curCol    '現在列
                            ' Scans left for the nearest visible column; for example, from column
                            ' 5 with column 4 hidden it lands on 3. If none is visible, intCol
                            ' stays the same and the editor reopens on the same cell.
                            For pi_col1 As Integer = m_curCol - 1 To 0 Step -1  '列の幅ゼロを考慮
                                If spd1.ActiveSheet.Columns(pi_col1).Visible Then
                                    intCol = pi_col1
                                    Exit For
                                End If
                            Next
                            ShowEditor(intRow, intCol)
                        End If
                    End If
                ' The mirror of Left: the move happens only when the caret is after the last
                ' character with nothing selected.
                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = Me.spd1.ActiveSheet.ColumnCount - 1 Then
                            '最終列の場合は右を押さない
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo Arrow_Right_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo Arrow_Right_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo Arrow_Right_Jump Else Exit Try
                                End With
                            End If
Arrow_Right_Jump:
                            e.Handled = True
                            HideEditor()
                            Dim intRow As Integer = m_curRow    '現在行
                            Dim intCol As Integer = m_curCol    '現在列
                            ' Scans right for the nearest visible column, falling back to the
                            ' current column when none follows.
                            For pi_col1 As Integer = m_curCol + 1 To spd1.ActiveSheet.Columns.Count - 1  '列の幅ゼロを考慮
                                If spd1.ActiveSheet.Columns(pi_col1).Visible Then
                                    intCol = pi_col1
                                    Exit For
                                End If
                            Next
                            ShowEditor(intRow, intCol)
                        End If
                    End If
                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then
                            '先頭列の場合はHomeを押さない
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Home_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Home_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart = 0 And .SelectionLength = 0 Then GoTo Home_Jump Else Exit Try
                                End With
                            End If
Home_Jump:
                            e.Handled = True
                            HideEditor()
                            ' Home at the start of the text jumps to the fixed column index 2 in
                            ' the same row; ShowEditor returns without opening an editor if that
                            ' cell is not editable.
                            ShowEditor(m_curRow, 2)
                        End If
                    End If
                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = Me.spd1.ActiveSheet.ColumnCount - 1 Then
                            '最終列の場合はEndを押さない
                        Else
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo End_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo End_Jump Else Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcDateTime Then
                                With CType(sender, GrapeCity.Win.Editors.GcDateTime)
                                    If .SelectionStart = .Text.Length And .SelectionLength = 0 Then GoTo End_Jump Else Exit Try
                                End With
                            End If
End_Jump:
                            e.Handled = True
                            HideEditor()
                            ' End at the end of the text jumps to the fixed column index 16 in the
                            ' same row.
                            ShowEditor(m_curRow, 16)
                        End If
                    End If
            End Select
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame
            Dim sm As System.Reflection.MethodBase
            sf = New StackTrace().GetFrame(0)
            sm = sf.GetMethod()
            strMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                    sm.ReflectedType.ToString + ControlChars.CrLf + sm.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "FB入金インポート", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' The KeyDown handlers discard this return value; the effect that matters to them is
        ' e.Handled set on the shared event args.
        Return e.Handled
    End Function
#End Region

End Class
