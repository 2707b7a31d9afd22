' Part of the budget registration form that works on the spdMaster grid through one floating
' editor control, m_curEditor, placed over the active cell at m_curRow and m_curCol. Edited values
' are written back into the grid; the row is flagged in column 0 and the row header is colored;
' and when a monthly column 7–18 changes, the annual total in column 6 is summed again. Keys
' pressed in the editor hide it and show it again on a neighbouring cell, and lblSetumei shows
' help text for whichever column or control has focus. The F5, F6 and F9 handlers start a
' background save after validation, reset the grid to its initial state, and split annual budgets
' into twelve monthly amounts.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports FarPoint.Win.Spread.DrawingSpace
Imports VBReport


Partial Public Class BudgetRegistrationForm
    Inherits FRM_COM01_001

#Region "変数"

    ' FpSpreadのアクティブセル

    ' FpSpread上にちらつき表示している入力コントロール

#End Region

#Region "列オブジェクト定義"

#End Region

#Region "FpSpreadの選択シート入力コントロールを更新する"
    ''' <summary>
    ''' FpSpreadの選択シート入力コントロールを更新する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor()

        ' M_strERR collects any exception text, and the Finally block shows it, so a failure here
        ' appears as a message box and is not passed to the caller.
        Dim M_strERR As String = ""
        ' Set only when the editor text differs from the cell, so the row is flagged and totals
        ' are rebuilt only on a real change.
        Dim bolUpdate As Boolean = False

        Try

            ' With no editor placed over the grid there is no value to write back.
            If m_curEditor Is Nothing Then Exit Try

            ' ちらつき表示された入力コントロールの値をFpSpreadのセルに反映

            Me.ActiveControl = txtDummy
            ' Moving focus to txtDummy and then back makes the editor go through its Leave and
            ' Enter events before its Text is read below.
            Me.ActiveControl = m_curEditor

            '------------------------------------------------------------------------------
            '対象シートの対象列を更新する
            '------------------------------------------------------------------------------
            '<引数>      : ありません
            '<戻り値>    : ありません
            '<機能>      : 選択シートの対象列を更新します
            '------------------------------------------------------------------------------
            With spdMaster.ActiveSheet

                ' Each editor kind is compared against the cell text after removing the formatting
                ' the cell shows, so a display-only difference does not count as a change.
                If TypeOf m_curEditor Is GcNumber Then

                    ' Numeric cells show thousands separators, so they are removed before
                    ' comparing: a cell showing "1,200" and an editor holding "1200" compare equal
                    ' and nothing is written.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then

                        '変更データあり
                        bolUpdate = True

                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                    End If

                ElseIf TypeOf m_curEditor Is GcDateTime Then

                    ' Date cells show slashes and the editor text has none, so slashes are removed
                    ' before comparing; on a change the text is formatted again by Com06_DayFmt
                    ' before it is stored.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), "/", "") <> Trim(m_curEditor.Text) Then

                        '変更データあり
                        bolUpdate = True

                        '品目グリッド行の情報をセット
                        .Cells(m_curRow, m_curCol).Text = Com06_DayFmt(Trim(m_curEditor.Text))

                    End If

                Else

                    ' Any other editor is compared as trimmed text and copied to the cell as it
                    ' is.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then

                        '変更データあり
                        bolUpdate = True

                        '品目グリッド行の情報をセット
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)

                    End If

                End If

                ' A changed row gets "1" in column 0 and the change color on its row header; this
                ' marker is also set by the twelve-way split.
                If bolUpdate = True Then

                    '画面UP
                    .Cells(m_curRow, 0).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    ' Columns 7 to 18 hold the twelve monthly amounts and column 6 the annual
                    ' budget, so a monthly edit rebuilds the annual value as their sum; for
                    ' example, twelve months of 100 give 1200 in column 6.
                    If m_curCol >= 7 And m_curCol <= 18 Then
                        Dim curValue As Decimal = 0
                        For i As Integer = 7 To 18
                            curValue += CDec(.Cells(m_curRow, i).Value)
                        Next
                        .Cells(m_curRow, 6).Value = curValue
                    End If

                    ' Switches the form to the changed-after-confirm mode so the screen reflects
                    ' unsaved edits.
                    SubChangeMode(MyMode.KakuteiChangeed)

                End If

            End With

        Catch ex As Exception
            'エラーログ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message holds the exception text, followed by the class and method name read
            ' from the current stack frame.
            M_strERR = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If M_strERR <> "" Then
                MessageBox.Show(M_strERR, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "setumei label"
    ''' <summary>
    ''' Chooses help text by grid column; for columns 1 and 2 the wording follows the selected
    ''' target radio button (customer, product, otherwise staff).
    ''' </summary>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)


        ' Column 5, and any column outside the listed cases, clears the help label.
        Select Case PI_Col

            Case 1
                If radYosanToksk.Checked Then
                    lblSetumei.Text = "【得意先コード】予算登録する得意先コードです"
                Else
                    If radYosanHin.Checked Then
                        lblSetumei.Text = "【商品コード】予算登録する商品コードです"
                    Else
                        lblSetumei.Text = "【担当者コード】予算登録する担当者コードです"
                    End If
                End If

            Case 2
                If radYosanToksk.Checked Then
                    lblSetumei.Text = "【得意先略名】予算登録する得意先略名です"
                Else
                    If radYosanHin.Checked Then
                        lblSetumei.Text = "【商品略名】予算登録する商品略名です"
                    Else
                        lblSetumei.Text = "【担当者略名】予算登録する担当者略名です"
                    End If
                End If

            Case 3
                ' Column 3 uses the title held in gstrKIKAKU_TITLE both as the heading and in the
                ' sentence.
                lblSetumei.Text = "【" & gstrKIKAKU_TITLE & "】商品の" & gstrKIKAKU_TITLE & "です"

            Case 4
                lblSetumei.Text = "【請求先】予算登録する得意先の請求先略名です。請求先に予算を合計して表示する帳票もあります"

            Case 6
                lblSetumei.Text = "【年間予算】年間予算を指定します"

            ' Columns 7–12 and 13–18 get the same monthly-budget text, so together they cover all
            ' twelve month columns.
            Case 7 To 12
                lblSetumei.Text = "【月次予算】月別の予算を指定します"

            Case 13 To 18
                lblSetumei.Text = "【月次予算】月別の予算を指定します"

            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub

    ''' <summary>
    ''' One Enter handler is shared by the function keys, the filter controls and the buttons; it
    ''' chooses the help text by the sender's control Name.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnF5.Enter,
    btnF6.Enter,
    btnF7.Enter,
    btnF8.Enter,
    btnF9.Enter,
    btnF10.Enter,
    btnF11.Enter,
    btnF12.Enter,
    radYosanToksk.Enter,
    radYosanTanto.Enter,
    radYosanHin.Enter, chkJogaiAllZero.Enter, chkSiyoOn.Enter, btnKakutei.Enter, btnZenCopy.Enter, txtTaisyoCdFr.Enter, txtTaisyoCdTo.Enter, cboSetlYmd.Enter, cboJigyo.Enter, cboJigyo_Yosan.Enter, radAra.Enter, radUri.Enter

        ' Names without a case of their own, such as cboJigyo_Yosan, fall to Case Else and clear
        ' the label.
        Select Case CType(sender, Control).Name
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7" : lblSetumei.Text = ""
            Case "btnF8" : lblSetumei.Text = ""
            Case "btnF9" : lblSetumei.Text = "【12分割】全行または現在選択中の行の年間予算を１２分割して月次予算に設定します"
            Case "btnF10" : lblSetumei.Text = "【印刷】印刷プレビューを表示します"
            Case "btnF11" : lblSetumei.Text = ""
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case "radYosanToksk", "radYosanTanto", "radYosanHin" : lblSetumei.Text = "【対象】予算を設定する対象を選択します"
            Case "radUri" : lblSetumei.Text = "【売上】売上予算を設定・表示する場合はチェックをONにしてください"
            Case "radAra" : lblSetumei.Text = "【粗利】粗利予算を設定・表示する場合はチェックをONにしてください"

            Case "cboSetlYmd" : lblSetumei.Text = "【決算年月日】予算を設定する年度を選択します"
            Case "cboJigyo" : lblSetumei.Text = "【ﾏｽﾀの事業所】マスタに設定されている事業所で絞り込む場合は指定してください"

            ' Both range boxes share one text, which names customer, staff or product according to
            ' the checked radio button.
            Case "txtTaisyoCdFr", "txtTaisyoCdTo"
                If radYosanToksk.Checked Then
                    lblSetumei.Text = "【得意先】予算を絞り込む場合は指定してください"
                Else
                    If radYosanTanto.Checked Then
                        lblSetumei.Text = "【担当者】予算を絞り込む場合は指定してください"
                    Else
                        lblSetumei.Text = "【商品】予算を絞り込む場合は指定してください"
                    End If
                End If

            ' These two texts insert lblTaisyoNm.Text, so they follow whatever target name that
            ' label shows at the time of focus.
            Case "chkJogaiAllZero" : lblSetumei.Text = "【全ての金額0円除外】予算が設定されている(０円ではない）" & lblTaisyoNm.Text & "のみ表示します"
            Case "chkSiyoOn" : lblSetumei.Text = "【使用しない" & lblTaisyoNm.Text & "除外】使用区分が「使用する」に設定されている" & lblTaisyoNm.Text & "のみ表示します"

            Case "btnKakutei" : lblSetumei.Text = "【予算入力へ進む】ボタンをクリックすると予算を表示します"
            Case "btnZenCopy" : lblSetumei.Text = "【前年コピー】前年度の予算を今年度予算として表示します"

            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
#End Region

#Region "分析入力一覧_KeyDown"
    '------------------------------------------------------------------------------
    '分析入力一覧_KeyDown
    '------------------------------------------------------------------------------
    '<機能>      : サブルーチンを呼び出します
    '<備考>      :
    '---------------------------------------------------- Add Start 2025/11/05
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranNum.KeyDownArrow, txtItiranNum.KeyDown
        ' Both the KeyDown and KeyDownArrow events of txtItiranNum go to the shared grid
        ' navigation; the Boolean it returns is discarded here.
        Call FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region "ProcessDialogKey"
    ''' <summary>
    ''' Tab normally moves focus between the form's controls, but the floating list editors sit on
    ''' the grid.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Checks the first nine characters of the active control's name, the exact length of
        ' "txtItiran" and "cboItiran".
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Tab moves forward in tab order from spdMaster, wrapping at the end, so focus
                ' leaves the floating editor and moves past the grid; returning True stops the
                ' base class from handling Tab again.
                SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                ' Keys other than Tab, and focus outside the list editors, keep the default dialog
                ' key handling.
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

#Region "一覧項目KeyDown"
    ''' <summary>
    ''' Moves the floating editor between grid cells by calling HideEditor(True) on the current cell
    ''' and then ShowEditor on the target. Each key is handled only with no Ctrl, Alt or Shift held,
    ''' and the result is e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean
        Dim M_strERR As String = ""

        Try

            ' While a drop-down is open the keys belong to its list, so no cell navigation
            ' happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode

                Case Keys.Enter
                    ' Enter goes to the cell that SpdComm.SubSearchNextCell finds from the current
                    ' position, which it returns through row and column.
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        e.Handled = True
                        Call HideEditor(True)
                        Dim row, column As Integer
                        With spdMaster
                            Call SpdComm.SubSearchNextCell(.ActiveSheet, m_curRow, m_curCol, row, column)
                            Call ShowEditor(row, column)
                        End With
                    End If

                Case Keys.Up
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        ' Up on the first row and Down on the last row leave the editor where it
                        ' is and the key unhandled.
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        Call ShowEditor(m_curRow - 1, m_curCol)
                    End If

                Case Keys.Down
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        Call ShowEditor(m_curRow + 1, m_curCol)
                    End If

                Case Keys.Left
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        ' Left leaves the cell only when the caret sits at position 0 with nothing
                        ' selected; otherwise the key moves the caret inside the text as usual.
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim txt As GcNumber = CType(sender, GcNumber)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then Exit Try
                        End If
                        e.Handled = True
                        Call HideEditor(True)
                        ' Walks left to the nearest visible column; hidden columns are skipped,
                        ' and if none is found the editor is shown again in the same column.
                        Dim cnt As Integer = m_curCol - 1
                        While cnt >= 0
                            If spdMaster.ActiveSheet.Columns(cnt).Visible = True Then
                                Exit While
                            End If
                            cnt = cnt - 1
                        End While
                        If cnt < 0 Then cnt = m_curCol
                        Call ShowEditor(m_curRow, cnt)
                    End If

                Case Keys.Right
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        ' Right mirrors Left: the caret must be at the end of the text with no
                        ' selection, and the walk looks for the next visible column to the right.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim txt As GcNumber = CType(sender, GcNumber)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then Exit Try
                        End If
                        e.Handled = True
                        Call HideEditor(True)
                        Dim cnt As Integer = m_curCol + 1
                        While cnt <= spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(cnt).Visible = True Then
                                Exit While
                            End If
                            cnt = cnt + 1
                        End While
                        ' When every column to the right is hidden, cnt has run past the last
                        ' index and is reset so the editor is shown again on the current column.
                        If cnt > spdMaster.ActiveSheet.Columns.Count - 1 Then cnt = m_curCol
                        Call ShowEditor(m_curRow, cnt)
                    End If

                ' Home jumps to column 1, the first column this form edits; it is refused only
                ' when already in column 0 or when the caret is not at the start.
                Case Keys.Home
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim txt As GcNumber = CType(sender, GcNumber)
                            If txt.SelectionStart <> 0 Or txt.SelectionLength <> 0 Then Exit Try
                        End If
                        e.Handled = True
                        Call HideEditor(True)
                        Call ShowEditor(m_curRow, 1)
                    End If

                ' End jumps to column 18, the last month column, under the same end-of-text rule
                ' as Right.
                Case Keys.End
                    If (e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False) Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            Dim txt As GcTextBox = CType(sender, GcTextBox)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            Dim txt As GcNumber = CType(sender, GcNumber)
                            If txt.SelectionStart <> txt.Text.Length Or txt.SelectionLength <> 0 Then Exit Try
                        End If
                        e.Handled = True
                        Call HideEditor(True)
                        Call ShowEditor(m_curRow, 18)
                    End If

            End Select

        Catch ex As Exception
            'エラーログ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            M_strERR = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If M_strERR <> "" Then
                MessageBox.Show(M_strERR, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled '2020/05/13
    End Function
#End Region

#Region "一時中止"
    ''' <summary>
    ''' F5 saves the grid in two steps: FncErrCheck validates on this thread, then bgWorkerKousin
    ''' does the update in the background.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim M_strERR As String = ""
        Dim Success As Boolean = False

        Try

            ' Hiding the editor first makes sure the value being edited is in the grid before it
            ' is validated and saved.
            HideEditor(True)      '2020/01/10
            lblSetumei.Text = ""

            ' The form is disabled and the progress animation started before validation, so they
            ' must be undone on every path that does not reach the worker.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Ani_ProgressRev1.StartDsp()


            'エラーチェック
            If FncErrCheck() < 0 Then Exit Try

            ' Success is set before the worker starts; after that the Finally block no longer
            ' restores the form, so it stays disabled with the progress display running after this
            ' method returns.
            Success = True

            Call bgWorkerKousin.RunWorkerAsync()


        Catch ex As Exception
            'エラーログ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            M_strERR = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If M_strERR <> "" Then
                MessageBox.Show(M_strERR, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' A negative result from FncErrCheck, or an exception, leaves Success False, so the
            ' form, cursor and progress display are restored here.
            If Success = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try


    End Sub
#End Region

#Region "初期表示"
    ''' <summary>
    ''' F6 discards the grid contents and returns the screen to its initial mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim M_strERR As String = ""

        Try

            HideEditor(True)      '2020/01/10

            ' btnF5 being enabled is taken as the sign that there is something to lose, and only
            ' then is confirmation asked.
            If btnF5.Enabled = True Then
                If MessageBox.Show("表示内容を破棄してよろしいですか？", "予算登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    '入力エディット再配置
                    If m_curRow < 0 Then
                        ' Answering No puts the editor back where it was, or on row 0 column 1
                        ' when no current row was set.
                        Call ShowEditor(0, 1)    'Add Ver1.4
                    Else
                        Call ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Try
                End If
            End If

            'add sys-209 s 2019/10/30
            spdMaster.ActiveSheet.RowCount = 0

            ' Clearing RowCount empties the grid, and the current-name label is cleared along with
            ' it.
            lblCurrentName.Text = ""
            'add sys-209 e 2019/10/30

            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            ' Making cell (0,4) active at the top-left scrolls the sheet to its top; moving to
            ' (0,1) with Nearest then scrolls only as much as needed to show column 1.
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Call ShowEditor(0, 1)

            lblSetumei.Text = ""

            ' Init mode is set last, after the grid and labels are cleared.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            'エラーログ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            M_strERR = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Unlike F5, F6 always restores the form, cursor and progress display, even when the
            ' user cancels.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If M_strERR <> "" Then
                MessageBox.Show(M_strERR, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "未使用"
    Protected Overrides Sub SubF7Syori()

    End Sub
#End Region

#Region "未使用"
    Protected Overrides Sub SubF8Syori()

    End Sub
#End Region

#Region "12分割"
    ''' <summary>
    ''' F9 sets each month column to one twelfth of the annual budget in column 6, for all rows or
    ''' only the active row, as the user chooses.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim M_strERR As String = ""

        Dim MEsResult As DialogResult
        Dim curValue As Decimal
        Dim divideValue As Decimal
        Dim Rowstart, Rowend As Integer

        Try

            With spdMaster.ActiveSheet

                ' An empty grid has nothing to split, so no prompt is shown.
                If .RowCount = 0 Then Exit Try

                MEsResult = MessageBox.Show("全ての行の年間予算を12分割しますか？" & vbCrLf & vbCrLf &
                                            "全ての行の年間予算を12分割する場合は「はい」を、現在行の年間のみ12分割する場合は「いいえ」を、分割しない場合は「キャンセル」をクリックしてください",
                                            "予算登録",
                                            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                ' Yes covers rows 0 to the last row; No covers only the active row; Cancel stops
                ' before any cell changes.
                If MEsResult = Windows.Forms.DialogResult.Cancel Then Exit Try

                If MEsResult = Windows.Forms.DialogResult.Yes Then
                    Rowstart = 0
                    Rowend = spdMaster.ActiveSheet.RowCount - 1
                Else
                    Rowstart = .ActiveRowIndex
                    Rowend = .ActiveRowIndex
                End If

                Cursor = Cursors.WaitCursor
                Enabled = False

                For i As Integer = Rowstart To Rowend

                    If i = .ActiveRowIndex Then

                        ' 2003.03.14  売上・粗利が両方入力モードのとき、
                        ' 12分割ボタンを押下すると編集中データが反映されない Start
                        '対象行の対象列の売上予算を１２分割した値をセットします
                        '2011.01.20 予算登録の改造 ↓
                        If .ActiveColumnIndex = 6 And m_curEditor Is txtItiranNum Then
                            ' When the annual column is being edited, its new value may still be
                            ' only in txtItiranNum, so the editor text is used instead of the
                            ' older cell value.
                            curValue = CDec(m_curEditor.Text)
                        Else
                            curValue = CDec(.Cells(i, 6).Value)
                        End If

                    Else
                        '対象行の対象列の年間予算を１２分割した値をセットします
                        curValue = CDec(.Cells(i, 6).Value)

                    End If

                    ' The annual value is divided by 12 and rounded to 0 digits with the Down
                    ' rounding kind; for example, 1000 / 12 = 83.33… gives 83 in each month. The
                    ' total 12 × 83 = 996 is not written back to column 6, so the months can add
                    ' up to less than the year.
                    divideValue = CDec(Com07.COM07_RoundDecimal(curValue / 12, 0, Com07.Com07_RoundKbn.Down, False))
                    ' One range assignment writes the same value into all twelve month columns, 7
                    ' to 18.
                    .Cells(i, 7, i, 18).Value = divideValue

                    If i = .ActiveRowIndex Then
                        ' 月次予算入力モードの時にも反映させる
                        If .ActiveColumnIndex >= 7 And .ActiveColumnIndex <= 18 And m_curEditor Is txtItiranNum Then
                            ' When the editor is over a month column of the active row, its text
                            ' is also updated, so a later write-back from the editor does not
                            ' restore the old monthly value.
                            m_curEditor.Text = CStr(divideValue)
                        End If
                    End If

                    '画面UP
                    .Cells(i, 0).Value = "1"
                    ' Every processed row is flagged as changed, even if its months already held
                    ' the same amounts.
                    .RowHeader.Rows(i).BackColor = gcolorChangeRow

                Next

                ' The changed mode is set once, after all rows are processed.
                SubChangeMode(MyMode.KakuteiChangeed)

            End With

        Catch ex As Exception
            'エラーログ
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            M_strERR = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            If M_strERR <> "" Then
                MessageBox.Show(M_strERR, "予算登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Focus goes back to the grid after the form is enabled again, whether the split
            ' finished, was cancelled or failed.
            Me.ActiveControl = spdMaster

        End Try

    End Sub
#End Region

End Class
