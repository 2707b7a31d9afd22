' Implements in-grid editing for a stocktake entry spread. A separate editor control is laid over
' the active cell, filled from that cell, and written back when the user leaves it. ShowEditor
' drives the sequence: it records the target cell in m_curRow and m_curCol, lets SetEditor pick
' and configure an editor (kept in m_curEditor, with its field index in Tag), loads the cell value
' and sizes the editor to the cell. HideEditor and CellUpdateFromEditor go the other way, copying
' a changed value into the spread and calling a follow-up routine for the count and weight fields.
' FncItiranKeyDown moves the editor between cells on Enter and arrow keys, and ShowSetumei fills
' the description label for the focused control or grid field.
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '　エディタコントロール表示
    '　　[引き数]　pi_Row ： 表示する行
    '             pi_Col ： 表示する列
    '          pi_EditorFocus ： エディタにフォーカスをあてる時：true
    '-------------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional PI_AutoSansyo As Boolean = False)

        ' Error text collected here is shown once in the Finally block, so any exception in the
        ' steps below ends in a single message box and does not reach the caller.
        Dim m_ErrMsg As String = ""

        Try
            '引数をメンバ変数に保持
            m_curCol = PI_Col
            ' The target cell is stored before anything else because SetEditor,
            ' EditorUpdateFromCell and ResizeEditor all read it from these fields rather than from
            ' parameters.
            m_curRow = PI_Row

            ' Cleared first so that, if SetEditor throws or finds no editable field, the early
            ' exit below leaves no previous editor in place.
            m_curEditor = Nothing

            ' ShowSetumei with an empty control name falls through to its grid-field branch, so
            ' the label shows the description of the field at this cell.
            If PI_EditorFocus = True Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            'アクティブセルと表示位置の設定
            With Spread
                ' Negative indices skip activation and scrolling; SetEditor then also leaves
                ' m_curEditor as Nothing, so the method stops at the check below.
                If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End If
            End With

            'セルと同じ位置にエディタを移動する
            Call SetEditor()

            ' Cells with no editor (cells reported as not editable, or fields other than count,
            ' weight and remarks) end here with nothing shown.
            If m_curEditor Is Nothing Then Exit Sub

            'エディタ内容更新
            Call EditorUpdateFromCell()

            '必要ならエディタコントロールのサイズ変更
            Call ResizeEditor()

            '再表示
            m_curEditor.Show()
            ' BringToFront keeps the editor above the spread it overlays; the order choose, load,
            ' resize, show matters because each later step acts on the editor SetEditor picked.
            m_curEditor.BringToFront()

            ' Callers passing False only reposition the editor, without taking focus or updating
            ' the description label.
            If PI_EditorFocus = True Then
                'フォーカスを当てる
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　表示位置のセルの情報を見てエディタコントロールに設定を行う
    '-------------------------------------------------------------------------------
    Private Sub SetEditor()
        ' Chooses and configures the overlay editor for the cell at m_curRow and m_curCol; errors
        ' are reported through the Finally block as elsewhere in this class.
        Dim m_ErrMsg As String = ""

        Try
            Dim FldIdx As Integer

            ' Three cases lead to no editor: negative indices, a cell
            ' SpdComm.GetCellState_Editable reports as not editable, or a field index other than
            ' 7, 10 or 13.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1_Main
                    If SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) = True Then

                        ' GetSpdFldIdx maps the grid position to a field index in m_SpdInfo;
                        ' because one record can span several grid rows, the field index, not the
                        ' column, decides the editor.
                        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, FldIdx, 0)

                        Select Case FldIdx
                            ' Fields 7 and 10 share txtEditorNum, so every limit and format is set
                            ' again on each visit; only the FK01 setting passed to SetInputFields
                            ' and SetDisplayFields differs between them, while both use the range
                            ' -9999999 to 9999999 with the side button hidden.
                            Case 7  '実地棚卸数量
                                With txtEditorNum
                                    .orgMinValue = -9999999
                                    .orgMaxValue = 9999999
                                    Call .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                                    Call .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                                    .SideButtons(0).Visible = ButtonVisibility.NotShown
                                    .ReadOnly = False
                                End With
                                m_curEditor = txtEditorNum
                            Case 10 '実地棚卸重量
                                With txtEditorNum
                                    .orgMinValue = -9999999
                                    .orgMaxValue = 9999999
                                    Call .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                                    Call .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                                    .SideButtons(0).Visible = ButtonVisibility.NotShown
                                    .ReadOnly = False
                                End With
                                m_curEditor = txtEditorNum
                            Case 13 '備考
                                ' The remarks field uses the text editor, limited to 20
                                ' characters, allowing spaces at both ends and opening the IME in
                                ' Hiragana mode.
                                With txtEditorStr_Nm
                                    .MaxLength = 20
                                    .Format = ""
                                    .AllowSpace = AllowSpace.Both
                                    .ImeMode = System.Windows.Forms.ImeMode.Hiragana
                                    .ContentAlignment = ContentAlignment.MiddleLeft
                                    .SideButtons(0).Visible = ButtonVisibility.NotShown
                                    .ReadOnly = False
                                End With
                                m_curEditor = txtEditorStr_Nm
                            Case Else
                                m_curEditor = Nothing
                        End Select

                    Else
                        m_curEditor = Nothing
                    End If
                End With
            Else
                m_curEditor = Nothing
            End If
            '商品コードが選択されている時は、フリーF14(検索)ボタンの処理を商品コードのスプレッド検索を動作する。
            If m_curEditor Is txtEditorStr_Cd Then
                If txtEditorStr_Cd.SideButtons.Count > 0 AndAlso txtEditorStr_Cd.SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                    txtEditorStr_Cd.DropDown.AllowDrop = True
                End If
            End If
            'フィールド名設定
            If m_curEditor IsNot Nothing Then
                ' The field index stored in Tag is the only way CellUpdateFromEditor later knows
                ' which spread field to write, so it is set whenever an editor is chosen.
                m_curEditor.Tag = FldIdx
            End If
        Catch ex As Exception
            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　カレントセルの内容を入力エディタにセットする
    '-------------------------------------------------------------------------------
    Private Sub EditorUpdateFromCell()

        'コントロールがtxtに対するデータの設定
        '注意！デザイン時にControlのエディタマスクを編集した場合、エディタに入れた状態しか保持しないため
        '表示上の状態を保持しないことに気が付くこと 

        Dim m_ErrMsg As String = ""

        Try
            ' Loads the current cell value into whichever editor SetEditor chose; with no editor
            ' there is nothing to fill.
            If m_curEditor Is Nothing Then Exit Sub

            ' TypeName gives the class name of the instance, compared against the Name of each
            ' known editor type; an editor of any other type is left untouched.
            Select Case TypeName(m_curEditor)
                Case GetType(Ctl_GcColorText).Name
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        ' Modified is reset after loading, so CellUpdateFromEditor writes back
                        ' only when the user has changed the value since the editor was shown.
                        .Modified = False
                    End With
                Case GetType(Ctl_GcColorNum).Name
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        '2016/04/20　.ValueSignの扱いが変更されたため追加
                        .ValueSign = ValueSignControl.Both
                        ' ValueSign is set before the value is assigned, so a negative cell value,
                        ' which the numeric range down to -9999999 allows, can be held by the
                        ' editor.
                        .Value = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case GetType(Ctl_GcColorDate).Name
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        .Value = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case GetType(Ctl_GcColorCombo).Name
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        ' For a drop-down list the cell holds an integer used directly as the
                        ' selected index; otherwise the cell text is copied.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            .SelectedIndex = SpdComm.GetCellValue_Int(spd1_Main, m_curRow, m_curCol)
                        Else
                            .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        End If
                        .Modified = False
                    End With
            End Select

        Catch ex As Exception

            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　セルのサイズにあわせてエディタコントロールのサイズを変更する
    '-------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        ' With no current editor the rectangle stays empty and nothing is moved.
        Dim recCell As Rectangle   '各セルの座標・サイズを集めたRECT構造体

        recCell = New Rectangle

        If m_curEditor IsNot Nothing Then
            '現在表示されているセルの座標・サイズを取得
            With Spread
                recCell = SpdComm.GetCellRectangle(Spread, spd1_Main, m_curRow, m_curCol)
            End With

            'セルに合わせてコントロールを移動
            With m_curEditor

                ' The editor is inset 2 pixels on each side of the cell rectangle: a cell at (50,
                ' 30) sized 100 by 20 puts the editor at (52, 32) sized 96 by 16, leaving the cell
                ' border visible.
                .Width = recCell.Width - 4
                .Height = recCell.Height - 4
                .Left = recCell.Left + 2
                .Top = recCell.Top + 2

            End With

        End If
    End Sub

    '-------------------------------------------------------------------------------
    '　エディタコントロール非表示
    '　　[引き数]　pi_SpdFocus ： 非表示時にスプレッドにフォーカスをあてる時：true
    '-------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim m_ErrMsg As String = ""

        Try
            ' With no editor shown this is a no-op, so HideEditor can be called again after a
            ' commit without effect.
            If m_curEditor Is Nothing Then Exit Sub

            'コントロールの内容をセルに設定
            Call CellUpdateFromEditor()

            ' コントロール処理
            Me.m_curEditor.Hide()           'エディタコントロールを隠す

            ' The value is committed before hiding, so leaving a cell by any route through
            ' HideEditor keeps the user's input; focus returns to the spread only when requested.
            If PI_SpdFocus = True Then
                'SPREADにフォーカスを設定する
                Spread.Focus()
            End If

            ' Clearing m_curEditor marks that no editor is active; EditorUpdateFromCell,
            ' ResizeEditor and CellUpdateFromEditor all test it and do nothing while it is
            ' Nothing.
            Me.m_curEditor = Nothing

        Catch ex As Exception

            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    '　エディタコントロールの内容をスプレッドにセット
    '   PI_NewFocusCtl: 
    '      フォーカスを当てるコントロール(デフォルト（省略時）はm_curEditorコントロール)
    '-------------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        Dim m_ErrMsg As String = ""

        ' -1 marks a missing field index; it is replaced only when the editor's Tag holds a
        ' number.
        Dim FldIdx As Integer = -1
        Dim DanTmp As Integer
        Dim bModified As Boolean = False
        Dim sValueStr As String = ""
        Dim dValueDec As Decimal = 0D
        ' Passed to the SpdComm setter and checked afterwards; only when it comes back True do the
        ' field's follow-up routine and ChangeKosinBtnStateToCanUse run.
        Dim bWkMODFL_TEIK_SRYO As Boolean = False
        Try

            If m_curEditor Is Nothing Then Exit Sub

            '2016/03/14　修正開始--------------------------------------------------------------
            Me.ActiveControl = Me.btnF12
            '2016/03/14　修正終了--------------------------------------------------------------

            If PI_NewFocusCtl Is Nothing Then
                ' Focus moves to btnF12 and then back to the editor, or to PI_NewFocusCtl when
                ' given, so the editor leaves and re-enters focus before its value is read below.
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' DanTmp is the first grid row of the record holding the current cell. With DanSuu 2
            ' and m_curRow 5, 5 - (5 Mod 2) = 4, and each field is then written at row 4 plus its
            ' own Dan offset, whichever row of the record the user was on.
            DanTmp = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            If IsNumeric(m_curEditor.Tag) = True Then
                FldIdx = CType(m_curEditor.Tag, Integer)
            End If

            ' Exit Sub inside Try still runs Finally, so this message reaches the user.
            If FldIdx = -1 Then
                m_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & _
                           vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            ' Only what the editor type provides is captured: text, date and non-list combo
            ' editors fill sValueStr, and the numeric editor fills dValueDec; a date editor with
            ' no value leaves sValueStr empty.
            Select Case TypeName(m_curEditor)
                Case GetType(Ctl_GcColorText).Name
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        bModified = .Modified
                        sValueStr = .Text
                    End With
                Case GetType(Ctl_GcColorNum).Name
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        bModified = .Modified
                        dValueDec = .Value
                    End With
                Case GetType(Ctl_GcColorDate).Name
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        bModified = .Modified
                        If .Value IsNot Nothing Then
                            sValueStr = Trim(.Text)
                        End If
                    End With
                Case GetType(Ctl_GcColorCombo).Name
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        bModified = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim iIndex As Integer = .SelectedIndex
                            Dim str As String = CType(.SelectedItem.Tag, String)
                            Dim sel_Str As String = .SelectedItem.Text
                        Else
                            sValueStr = Trim(.Text)
                        End If
                    End With
            End Select

            ' Unmodified editors end here, so merely passing through a cell never writes to the
            ' spread or enables anything.
            If bModified = False Then
                Exit Sub
            End If

            ' Fields 7 and 10 write the decimal and field 13 writes the string; each target cell
            ' comes from m_SpdInfo.Fld as record start plus Dan, and column Retu, not from
            ' m_curRow and m_curCol.
            Select Case FldIdx
                Case 7  '実地棚卸数量
                    With m_SpdInfo.Fld(7)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, DanTmp + .Dan, .Retu, dValueDec, bWkMODFL_TEIK_SRYO)
                        If bWkMODFL_TEIK_SRYO = True Then
                            ' The follow-up routine receives the record's first row, DanTmp, not
                            ' the row that was edited; the weight field does the same with its own
                            ' routine.
                            Call SpdInput_On_TanaSur(DanTmp)
                        End If
                    End With
                Case 10 '実地棚卸重量
                    With m_SpdInfo.Fld(10)
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, DanTmp + .Dan, .Retu, dValueDec, bWkMODFL_TEIK_SRYO)
                        If bWkMODFL_TEIK_SRYO = True Then
                            Call SpdInput_On_TanaJur(DanTmp)
                        End If
                    End With
                Case 13 '備考
                    With m_SpdInfo.Fld(FldIdx)
                        Call SpdComm.SetCellValue_String(spd1_Main, DanTmp + .Dan, .Retu, sValueStr, bWkMODFL_TEIK_SRYO)
                    End With
                Case Else

                    ' Any other index means the editor was tagged for a field this method does not
                    ' write; the message is shown through Finally and nothing is written.
                    m_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & _
                           vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            ' Runs only after a write that reported a change through the flag, for any of the
            ' three fields.
            If bWkMODFL_TEIK_SRYO = True Then
                Call ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception

            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　エディタ上のキーダウン処理
    '-------------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Mid takes characters 4 to 9 of the active control's name, so "txtEditorNum" yields
        ' "Editor"; only controls named this way get the custom Tab handling, and every other key
        ' or control goes to the base form.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                ' Tab from an editor is consumed here and focus moved by
                ' Com09.SetFocusToNextControl relative to Spread; returning True stops the form's
                ' default Tab navigation.
                Call Com09.SetFocusToNextControl(Me, Spread, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    '-------------------------------------------------------------------------------
    '　一覧のスプレッド上でのキー操作
    '-------------------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        ' Returns e.Handled, which becomes True only when a key moves the editor to a different
        ' cell; in every other case the key is left for default handling.
        Dim DstRow As Integer, DstCol As Integer
        Dim m_ErrMsg As String = ""

        Try
            ' Keys are left alone while the sender's drop-down is open, leaving arrows and Enter
            ' to the open list.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Every key case acts only when no Ctrl, Alt or Shift is held.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' Enter commits first, then searches for the next editable cell; if
                        ' SearchNextCell returns the current cell, the key is left unhandled and
                        ' the editor stays where it is.
                        Call CellUpdateFromEditor()

                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, DstRow, DstCol)

                        If DstRow = m_curRow AndAlso DstCol = m_curCol Then
                            Exit Try
                        Else
                            e.Handled = True
                            ' A move always runs in this order: hide (which commits), set the
                            ' active cell, then show the editor at the destination.
                            Call HideEditor()
                            spd1_Main.SetActiveCell(DstRow, DstCol)
                            Call ShowEditor(DstRow, DstCol, True, True)
                        End If
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' Boundary checks skip the search at the first row, the last row, the
                        ' first column and the last displayed column, m_SpdInfo.ColCnt_Dsp - 1.
                        If m_curRow = 0 Then Exit Try 'スプレッドの先頭行なら何もしない

                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, DstRow, DstCol)
                        If DstRow = m_curRow AndAlso DstCol = m_curCol Then
                            Exit Try
                        Else
                            e.Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(DstRow, DstCol)
                            Call ShowEditor(DstRow, DstCol, True, False)
                        End If
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try 'スプレッドの最終行なら何もしない

                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, DstRow, DstCol)
                        If DstRow = m_curRow AndAlso DstCol = m_curCol Then
                            Exit Try
                        Else
                            e.Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(DstRow, DstCol)
                            Call ShowEditor(DstRow, DstCol, True, False)
                        End If
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        If m_curCol = 0 Then Exit Try 'スプレッドの左列なら何もしない

                        ' Left leaves the cell only when the editor is read-only or the caret sits
                        ' at position 0 with no selection; otherwise the key moves the caret
                        ' inside the text, and senders of other types move on every Left.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then

                            Dim oSnd As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            If oSnd.ReadOnly = True OrElse (oSnd.SelectionStart = 0 And oSnd.SelectionLength = 0) Then
                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then

                            Dim oSnd As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If oSnd.ReadOnly = True OrElse (oSnd.SelectionStart = 0 And oSnd.SelectionLength = 0) Then
                            Else
                                Exit Try
                            End If

                        End If

                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, DstRow, DstCol)

                        If DstRow = m_curRow AndAlso DstCol = m_curCol Then
                            Exit Try
                        Else
                            e.Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(DstRow, DstCol)
                            Call ShowEditor(DstRow, DstCol, True, False)
                        End If
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try 'スプレッドの右列限界なら何もしない

                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then

                            Dim oSnd As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                            ' Right mirrors Left: the caret must be at the end of the text with
                            ' nothing selected, so for "123" SelectionStart must be 3.
                            If oSnd.ReadOnly = True OrElse (oSnd.SelectionStart = oSnd.Text.Length And oSnd.SelectionLength = 0) Then
                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then

                            Dim oSnd As GrapeCity.Win.Editors.GcNumber = DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                            If oSnd.ReadOnly = True OrElse (oSnd.SelectionStart = oSnd.Text.Length And oSnd.SelectionLength = 0) Then
                            Else
                                Exit Try
                            End If

                        End If

                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, DstRow, DstCol)

                        If DstRow = m_curRow AndAlso DstCol = m_curCol Then
                            Exit Try
                        Else
                            e.Handled = True
                            Call HideEditor()
                            spd1_Main.SetActiveCell(DstRow, DstCol)
                            Call ShowEditor(DstRow, DstCol, True, False)
                        End If
                    End If

            End Select

        Catch ex As Exception

            Dim stkTrace As New StackTrace
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            'エラー発生元情報をセット
            m_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       stkFrame.GetMethod.ReflectedType.ToString & vbCrLf & stkFrame.GetMethod.Name
        Finally
            If m_ErrMsg <> "" Then
                '必要なら終了処理
                MessageBox.Show(m_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled
    End Function

    '-------------------------------------------------------------------------------
    '　説明行にコントロールについての説明を表示する
    '-------------------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, _
                            Optional ByVal PI_Col As Integer = -1)
        'コメント領域にメッセージを表示
        Me.lblSetumei.Text = ""

        ' The label is cleared first, so any control or field without a case, including F7 to F10,
        ' leaves it blank.
        Select Case PI_CtrlName
            Case Me.txtSoukoCd.Name
                Me.lblSetumei.Text = "【倉庫】棚卸対象の倉庫を入力します。必須項目です"
            Case Me.txtHinBnrCd.Name
                Me.lblSetumei.Text = "【商品分類】当該倉庫の一部の商品のみ棚卸を行う場合に商品分類を指定します"
            Case Me.txtDenYmd.Name
                Me.lblSetumei.Text = "【棚卸日】必須項目です"
            ' Both ends of the product code range share one description.
            Case Me.txtHinCd_Fr.Name, Me.txtHinCd_To.Name
                Me.lblSetumei.Text = "【商品】当該倉庫の一部の商品のみ棚卸を行う場合に商品コードの範囲を指定します"
            Case Me.txtDenNo.Name
                Me.lblSetumei.Text = "【入出庫伝票No】自動採番されます"
            Case Me.txtTanCd.Name
                Me.lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です"
            Case Me.txtTekiCd.Name
                Me.lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"
            Case Me.txtTekiNm1.Name
                Me.lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます"
            Case Me.txtTekiNm2.Name
                Me.lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます"
            Case Me.radLotFl_Normal.Name, Me.LotRadio.Name
                Me.lblSetumei.Text = "【LOT区分】LOT区分を指定します"
            Case Me.btnF5.Name
                Me.lblSetumei.Text = "【更新】表示している差異数量分のデータを自動作成し、帳簿在庫を棚卸在庫に一致させます。" & _
                                     "最終的にこのボタンを押さない限り、システムには反映されません"
            Case Me.btnF6.Name
                Me.lblSetumei.Text = "【取消】入力内容を破棄して倉庫･商品指定に戻ります"
            Case Me.btnF7.Name, Me.btnF8.Name, Me.btnF9.Name, Me.btnF10.Name
            Case Me.btnF11.Name
                Me.lblSetumei.Text = "【ｲﾝﾎﾟｰﾄ】テキストファイルより棚卸データを取り込みます"
            Case Me.btnF12.Name
                Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                ' Grid positions map to field indices 0 to 14 through GetSpdFldIdx; the editable
                ' ones, 7, 10 and 13, match the cases in SetEditor, and any index outside 0 to 14
                ' leaves the label empty.
                Dim FldIdx As Integer

                Call SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, FldIdx, 0)

                Select Case FldIdx

                    Case 0
                        Me.lblSetumei.Text = "【商品コード】商品のマスタの内容を表示しています"
                    Case 1
                        Me.lblSetumei.Text = "【品名】商品のマスタの内容を表示しています"
                    Case 2
                        Me.lblSetumei.Text = "【型番・規格】商品のマスタの内容を表示しています"
                    Case 3
                        Me.lblSetumei.Text = "【LOTNo】入庫時のLOTNoを表示しています"
                    Case 4
                        Me.lblSetumei.Text = "【LOT連番】入庫時のLOT連番を表示しています"
                    Case 5
                        Me.lblSetumei.Text = "【単位】商品のマスタの内容を表示しています"
                    Case 6
                        Me.lblSetumei.Text = "【帳簿在庫数量】棚卸日時点でのシステム上の在庫数量を表示しています"
                    Case 7
                        Me.lblSetumei.Text = "【実地棚卸数量】棚卸作業により確認した数量が帳簿在庫数量と異なる場合に訂正入力します"
                    Case 8
                        Me.lblSetumei.Text = "【差異数量】帳簿在庫数量－実地棚卸数量を計算表示されます"
                    Case 9
                        Me.lblSetumei.Text = "【帳簿在庫重量】棚卸日時点でのシステム上の在庫重量を表示しています"
                    Case 10
                        Me.lblSetumei.Text = "【実地棚卸重量】棚卸作業により確認した重量が帳簿在庫重量と異なる場合に訂正入力します"
                    Case 11
                        Me.lblSetumei.Text = "【差異重量】帳簿在庫重量－実地棚卸重量を計算表示されます"
                    Case 12
                        Me.lblSetumei.Text = "【売上原価計算法】商品のマスタの内容を表示しています"
                    Case 13
                        Me.lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"
                    Case 14
                        Me.lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                End Select

        End Select

    End Sub

End Class
