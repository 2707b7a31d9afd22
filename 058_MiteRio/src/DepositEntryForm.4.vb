' Handles the user events of a slip entry screen whose detail lines are edited in a spread sheet
' through floating editor controls, and supplies the function-key actions that override its base
' form. The sales-slip button exchanges data with a selection dialog through the shared
' g_UriDenSelect record, then applies the returned currency, rate, totals and fee limits and
' rebuilds the auto-issued foreign-currency detail rows. The sheet's cell, scroll and focus events
' show, hide, resize and refocus the current editor tracked in m_curEditor, m_curRow and m_curCol,
' while the editors' key handlers do lookups, clears and copies and pass keys they leave unhandled
' to FncItiranKeyDown. Context-menu row commands act on whole detail lines of m_SpdInfo.DanSuu
' sheet rows, then renumber, move the editor and update button states. F5 dispatches on m_Mode to
' insert, update or delete, and F10 fills g_CopySetting before showing the copy dialog.
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '///////////////////////////////////////////////////////////////////////////
    '// 定数定義
    '///////////////////////////////////////////////////////////////////////////

    '///////////////////////////////////////////////////////////////////////////
    '// 変数定義
    '///////////////////////////////////////////////////////////////////////////

    '//////////////////////////////////////////////////////////////////////////////
    ' イベント定義
    '//////////////////////////////////////////////////////////////////////////////
    ''' <summary>
    ''' 売上伝区自動発行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnUriDenSelect_Click(sender As Object, e As EventArgs) Handles btnUriDenSelect.Click
        ' Stays empty unless the Catch fills it; the Finally block shows a message box only when
        ' it is non-empty, so errors are reported once, after the dialog has been cleaned up.
        Dim strLogMsg As String = ""
        Dim frm_book As ReceiptSelectForm = Nothing
        Try
            ' g_UriDenSelect is the shared record both sides use: this form writes the customer
            ' and current currency into it, and the dialog writes back the chosen currency, the
            ' totals and IsOkClick.
            With g_UriDenSelect
                .Seqsk = m_Toksk
                .TUKA_CD = CurrencyLabel.Text
                ' Reset before the dialog opens so that a True left over from an earlier run
                ' cannot make a cancelled selection look confirmed.
                .IsOkClick = False
            End With

            ' The dialog is built for the current record's DATA_NO and shown modally, so the code
            ' below runs only after it has closed.
            frm_book = New ReceiptSelectForm(m_Target.DATA_NO)
            frm_book.ShowDialog(Me)
            frm_book.Dispose()
            ' Clearing the variable stops the Finally block from disposing the form a second time;
            ' if an exception happens before this point, the Finally block does the disposal
            ' instead.
            frm_book = Nothing

            '伝区自動発行を行ったら...
            If g_UriDenSelect.IsOkClick = True Then
                With g_UriDenSelect
                    '通貨⇔伝区横の計を更新
                    CurrencyLabel.Text = .TUKA_CD
                    ' For JPY the rate is fixed at 1 and locked; any other currency unlocks the
                    ' rate so the user can override the value fetched below.
                    If CurrencyLabel.Text = "JPY" Then
                        '"JPY"なら
                        txtRate.Enabled = False
                        'Rate == 1
                        txtRate.Value = 1
                    Else
                        '"JPY"以外なら
                        txtRate.Enabled = True
                        ' The starting rate is whatever FK25_GetRate returns for the new currency
                        ' and the slip date text, so a change of either one needs this button to
                        ' be used again to refetch it.
                        txtRate.Value = FK25_GetRate(CurrencyLabel.Text, txtDenYmd.Text)
                    End If
                    ' These labels keep the returned totals as display text; txtRate_Validating
                    ' later reads them back with IsNumeric and CDec, so they must stay numeric
                    ' text for a rate change to rebuild the rows.
                    SetNumericLabelText(lblUriGokei_Yen, .UriGokei_Yen)
                    SetNumericLabelText(lblUriGokei_Gaika, .UriGokei_Gaika)

                    '外貨手数料 : Decimal -- Start
                    '『入力上限・下限』(明細上入力できる範囲)
                    Dim idx As Integer = FK25_GetTukaIdx(CurrencyList, CurrencyLabel.Text)
                    ' FK25_GetTukaIdx gives the index of the currency in CurrencyList; the fee
                    ' field keeps 11 integer digits but takes its decimal places, both for input
                    ' and for display, from that entry's KIN_KETA.
                    With txtGaiTesuryo
                        .SetInputFields(11, CurrencyList(idx).KIN_KETA, "")
                        .SetDisplayFields(CurrencyList(idx).KIN_KETA, ",") 'ｶﾝﾏ編集してあげる要り
                        '通貨が "JPY" なら
                        '外貨手数料ｺﾝﾄﾛｰﾙ値 ==> 0
                        '外貨手数料ｺﾝﾄﾛｰﾙ ==> 入力不可.
                        If CurrencyLabel.Text = "JPY" Then
                            ' A JPY slip carries no foreign-currency fee, so the value is forced
                            ' to 0 before the field is locked, and that 0 is what the row rebuild
                            ' below receives.
                            .Value = 0
                            .Enabled = False
                        Else
                            .Enabled = True
                        End If
                    End With
                    '外貨手数料 : Decimal -- End

                    '明細スプレッドを"自動発行外貨分"で更新
                    SpdAutoAdd_GaikaMeisai(.UriGokei_Yen, .UriGokei_Gaika, txtRate.Value, txtGaiTesuryo.Value)

                    '各種ボタン制御
                    ChangeKosinBtnStateToCanUse()
                End With
            End If

            '【仕様変更】 20200206 -- 戻った際に次のコントロールへフォーカスを移す
            Call Com09.SetFocusToNextControl(Me, Me.btnUriDenSelect, True, True, True)

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a new StackTrace is the method that created it, so the message names this
            ' handler's class and method under the exception text.
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Also reached after an exception thrown while the dialog was open or being disposed;
            ' errors from Dispose are swallowed so they cannot hide the original message.
            If Not IsNothing(frm_book) Then
                Try
                    frm_book.Dispose()
                    frm_book = Nothing
                Catch ex As Exception
                End Try
            End If
            ' Only an exception fills strLogMsg, so a cancel or a normal run shows nothing.
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' レート バリデート
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtRate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating
        'データ変更がある場合に
        If txtRate.Modified = True Then
            '明細スプレッドを"自動発行外貨分"で更新
            If txtRate.Value.HasValue AndAlso IsNumeric(lblUriGokei_Yen.Text) AndAlso IsNumeric(lblUriGokei_Gaika.Text) Then
                ' Rebuilds the auto-issued rows with the new rate and the current fee; it is
                ' skipped when the rate is empty or when the total labels are not numeric (for
                ' example before any selection has been made), so no rows are rebuilt then.
                SpdAutoAdd_GaikaMeisai(CDec(lblUriGokei_Yen.Text), CDec(lblUriGokei_Gaika.Text), txtRate.Value, txtGaiTesuryo.Value)
            End If

            ' Clearing Modified makes a later Validating without a new edit do nothing, so the
            ' rows are not rebuilt over and over.
            txtRate.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' エディタ DropDownOpen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        ' A synthetic F4 key press is built so that opening the drop-down runs exactly the same
        ' lookup path as pressing F4 in the editor.
        Dim Ke As New KeyEventArgs(Keys.F4)
        ' The built-in drop-down is always cancelled; for txtEditorStr_Cd, which falls to Case
        ' Else, this means opening it does nothing at all.
        e.Cancel = True

        Select Case CType(sender, Control).Name
            Case txtEditorStr_Nm.Name
                Call txtEditorStr_Nm_KeyDown(sender, Ke)

            Case txtEditorNum.Name
                Call txtEditorNum_KeyDown(sender, Ke)

            Case Else
                'なにもしない
        End Select

    End Sub

    ''' <summary>
    ''' エディタ GotFocus
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Koza.GotFocus, cboEditor_Bikou.GotFocus
        ' Each editor that gains focus first refreshes the explanation text for the current cell
        ' at m_curRow and m_curCol.
        ShowSetumei("", m_curRow, m_curCol)

        ' The type is tested by name as a string, so a control class renamed or derived under
        ' another name would no longer get the selection below.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    ' When the date editor holds a value, the two characters starting at index 4
                    ' are pre-selected; an empty date is left as it is.
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' エディタ KeyDown
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown, cboEditor_Koza.KeyDown, cboEditor_Bikou.KeyDown
        ' While a custom control's list is open, or another handler has already handled the key,
        ' the key stays with the control instead of going to FncItiranKeyDown, so the arrow keys
        ' move through the list rather than the sheet.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False AndAlso e.Handled = False Then
            FncItiranKeyDown(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' エディタKeyDown 商品名
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        Dim strLogMsg As String = ""
        Dim tagNum As Integer = 0, gyoIdx As Integer = 0
        Dim val As String = ""

        Try
            ' Rounds the current sheet row down to the first row of its detail line; with DanSuu =
            ' 2 and m_curRow = 5 this gives 5 - (5 Mod 2) = 4.
            gyoIdx = (m_curRow - (m_curRow Mod m_SpdInfo.DanSuu))

            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    ' SPACE キー と F4 キー

                    tagNum = txtEditorStr_Nm.Tag
                    ' Tag 9 marks the field that cannot be typed into directly; Space or F4 opens
                    ' a lookup seeded from field 14 of the same detail line.
                    If tagNum = 9 Then
                        e.Handled = True

                        With m_SpdInfo.Fld(14)
                            val = GetCellValue_String(spd1_Main, gyoIdx + .Dan, .Retu)
                        End With
                        ' A return of 0 means the user picked an entry; the picked record is held
                        ' in m_MeisaiInput_Sirsk and only its SIRSK_RM is shown in the editor.
                        If FK02.FK02_Search_Sirsk(val, True, FK02.FK02Siyokbn.SiyoOnTeisi, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                            '選択された...
                            m_MeisaiInput_Sirsk = FK02.gusrFK02_Sirsk

                            With txtEditorStr_Nm
                                .Text = m_MeisaiInput_Sirsk.SIRSK_RM
                                ' Modified is set to True so that CellUpdateFromEditor writes the
                                ' text into the cell, then set back to False so the same change is
                                ' not written again when the editor is left.
                                .Modified = True
                            End With
                            CellUpdateFromEditor(Nothing)
                            txtEditorStr_Nm.Modified = False
                        End If
                    End If

                Case Keys.Delete, Keys.Back
                    tagNum = txtEditorStr_Nm.Tag
                    If tagNum = 9 Then
                        ' An empty field is not handled here, so Delete or Back on it falls
                        ' through to FncItiranKeyDown like any other key.
                        If txtEditorStr_Nm.Text <> "" Then
                            e.Handled = True

                            ' Clearing the held record together with the text keeps the two in
                            ' step, so a cleared field leaves no stale lookup data behind.
                            m_MeisaiInput_Sirsk.Initialize()
                            With txtEditorStr_Nm
                                .Text = ""
                                .Modified = True
                            End With
                            CellUpdateFromEditor(Nothing)
                            txtEditorStr_Nm.Modified = False
                        End If
                    End If

                Case Keys.F
                    If e.Control = True AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Ctrl+F is only acted on from the second detail line onward; on the first
                        ' line gyoIdx is 0, there is no line above to copy from, and the key falls
                        ' through unhandled.
                        If gyoIdx >= m_SpdInfo.DanSuu Then
                            tagNum = txtEditorStr_Nm.Tag
                            If tagNum = 8 Then
                                e.Handled = True

                                With m_SpdInfo.Fld(8)
                                    ' Reads field 8 of the line above: with DanSuu = 2 and gyoIdx
                                    ' = 4 the source row is 2 + .Dan, in the same column.
                                    val = GetCellValue_String(spd1_Main, (gyoIdx - m_SpdInfo.DanSuu) + .Dan, .Retu)
                                End With

                                With txtEditorStr_Nm
                                    .Text = val
                                    .Modified = True
                                End With
                                CellUpdateFromEditor(Nothing)
                                txtEditorStr_Nm.Modified = False
                            End If
                        End If
                    End If
            End Select

            ' Any key that no branch above handled is passed to FncItiranKeyDown, which is also
            ' where Space, F4 or Delete end up when the Tag does not match.
            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' エディタKeyDown 数値
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim strLogMsg As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        ' The sign is only reset when the whole text is selected, that is when
                        ' Delete or Back will clear the entire value, so a partial deletion keeps
                        ' the sign.
                        If CStr(.SelectedText) = CStr(.Text) Then
                            Dim tagNum As Integer = txtEditorNum.Tag
                            ' Only the editor tagged 7 has its sign reset; every other numeric
                            ' field keeps its ValueSign setting.
                            If tagNum = 7 Then
                                If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.None Then
                                    '無し
                                    .ValueSign = GrapeCity.Win.Editors.ValueSignControl.None
                                End If
                            End If
                        End If
                    End With

                ' Typing a plus sign on the field tagged 7 sets the sign control back to None; the
                ' key itself is not marked handled, so it still goes on to FncItiranKeyDown.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Dim tagNum As Integer = txtEditorNum.Tag
                        If tagNum = 7 Then
                            If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.None Then
                                '無し
                                .ValueSign = GrapeCity.Win.Editors.ValueSignControl.None
                            End If
                        End If
                    End With

            End Select

            If e.Handled = False Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 入力可能コンボ KeyPress
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Bikou.KeyPress
        '全半角区別のない｢Space｣入力対応
        If CStr(e.KeyChar) = "　" Then
            ' Only the full-width space character is caught here; marking it handled stops it from
            ' being typed into the combo, and each press opens or closes the list.
            e.Handled = True
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    ''' <summary>
    ''' スプレッドボタンクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles DetailSheet.ButtonClicked
        '＜項目インデックス情報取得＞
        Dim dno As Integer, fno As Integer
        ' GetSpdFldIdx turns the clicked sheet row and column into dno and fno, which are then
        ' used to pick the action below.
        GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, dno, fno)

        ' Only dno 0 and dno 10 react to a button click; clicks in any other field are ignored.
        Select Case dno
            Case 0  '削除チェック区
                '削除ありON時の入力項目制御
                SpdInput_On_DelChk(fno)

                '各種ボタン制御
                ChangeKosinBtnStateToCanUse()

            Case 10
                '各種ボタン制御
                ChangeKosinBtnStateToCanUse()
        End Select
    End Sub

    ''' <summary>
    ''' スプレッドクリック
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_CellClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles DetailSheet.CellClick
        Dim strLogMsg As String = ""

        Try
            '右クリック時のみ
            If e.RowHeader = True AndAlso e.Button = MouseButtons.Right Then
                With m_GamenKyoka
                    If .EditValue = True Then
                        'たまにココを通らない事があるため、メニューの制御をここで行う
                        If ChangeMenuEnabled(e.Row, strLogMsg) <> 0 Then Exit Sub
                        ' The menu only opens on a right click on the row header while
                        ' m_GamenKyoka.EditValue is True, so read-only users never see the row
                        ' commands.
                        GridContextMenu.Show(DetailSheet, e.X, e.Y)
                    End If
                End With
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' スプレッドEnabledChanged
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles DetailSheet.EnabledChanged

    End Sub

    ''' <summary>
    ''' スプレッドクリック Enter
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles DetailSheet.Enter
        ' m_SpdMouseDownFlg is set by MouseDown; when it is False the sheet was entered without a
        ' mouse press there, and focus is moved to the current editor if it is visible and
        ' enabled.
        If m_SpdMouseDownFlg = False AndAlso _
            Not m_curEditor Is Nothing Then
            If m_curEditor.Visible = True AndAlso _
                m_curEditor.Enabled = True Then
                m_curEditor.Focus()
            End If
        End If
        ' The flag is cleared on every Enter, as well as in EnterCell and LeaveCell, so one mouse
        ' press affects at most the next focus change.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' スプレッド行列移動 EnterCell
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles DetailSheet.EnterCell
        m_SpdMouseDownFlg = False
        ' Each change of cell hides the old editor in LeaveCell and shows a new one here for the
        ' target row and column.
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    ''' <summary>
    ''' スプレッドKeyDown
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles DetailSheet.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' スプレッド行列移動 LeaveCell
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles DetailSheet.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' スクロール LeftChange
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles DetailSheet.LeftChange
        If (Not m_curEditor Is Nothing) Then
            ' Frozen columns do not move when the sheet scrolls sideways, so the editor is only
            ' resized and moved when it sits in a scrolling column.
            If (m_curCol >= spd1_Main.FrozenColumnCount) Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' スプレッドクリック MouseDown
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles DetailSheet.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' スクロール TopChange
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles DetailSheet.TopChange
        If (Not m_curEditor Is Nothing) Then
            ' Likewise for vertical scrolling: an editor on a frozen row stays where it is, and
            ' any other editor is moved to follow its cell.
            If (m_curRow >= spd1_Main.FrozenRowCount) Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 明細フォーカスアウト
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles BodySpreadPanel.Leave
        ' When focus leaves the detail panel, the pending editor content is written back to the
        ' sheet, and the control now holding focus is passed along.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' 行の挿入
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowIns_Click(sender As Object, e As EventArgs) Handles mnuRowIns.Click
        Dim strLogMsg As String = ""
        Try
            'エディタの位置からどの行で挿入するかを求める
            Dim idx As Integer = (m_curRow - (m_curRow Mod m_SpdInfo.DanSuu))

            ' The new line is filled with the slip code and name of the entry at m_nInitDenkuIdx
            ' in m_Denku.
            With m_Denku(m_nInitDenkuIdx)
                SpdAddNewRow(idx, .DENKU_CD, .DENKU_RM)
            End With

            '行番号の再設定
            SpdReNumber()

            'エディタの位置を新規追加された行に合わせる
            HideEditor(True)
            ' The editor is first hidden, then reopened on field 1 of the inserted line, so it
            ' does not stay bound to the line that was pushed down.
            With m_SpdInfo.Fld(1)
                ShowEditor(idx + .Dan, .Retu, True, False)
            End With

            '合計再計算
            RefreshTotal(-1)

            '各種ボタン制御
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行を上に移動
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowUp_Click(sender As Object, e As EventArgs) Handles mnuRowUp.Click
        Dim strLogMsg As String = ""
        Try
            ' With DanSuu = 2 and m_curRow = 5, idx is 4, and the swap exchanges rows 4 to 5 with
            ' rows 2 to 3; the code expects a line above to exist.
            Dim idx As Integer = (m_curRow - (m_curRow Mod m_SpdInfo.DanSuu))

            '入替処理
            spd1_Main.SwapRange(idx, -1, idx - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            '行番号の再設定
            SpdReNumber()

            Call HideEditor(True)
            ' The editor moves up by DanSuu rows in the same column, so it stays on the line that
            ' was moved (5 - 2 = 3 in the example).
            Call ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            '各種ボタン制御
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 行を下に移動
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuRowDown_Click(sender As Object, e As EventArgs) Handles mnuRowDown.Click
        Dim strLogMsg As String = ""
        Try
            ' Mirror of the move-up command: the current line, starting at idx, is swapped with
            ' the line starting DanSuu rows lower, so a line below must exist.
            Dim idx As Integer = (m_curRow - (m_curRow Mod m_SpdInfo.DanSuu))

            '入替処理
            spd1_Main.SwapRange(idx, -1, idx + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            '行番号の再設定
            SpdReNumber()

            Call HideEditor(True)
            ' The editor follows the moved line down by DanSuu rows and keeps its column.
            Call ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            '各種ボタン制御
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ヒント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click
        MessageBox.Show(String.Concat(
        "【相殺仕入先】", vbCrLf,
        "  ・直接手入力はできません。", vbCrLf,
        "  ・相殺伝区選択時に得意先マスタで登録している相殺仕入先が自動セットされますので、", vbCrLf,
        "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して", vbCrLf,
        "    下さい。", vbCrLf,
        "  ・クリアしたい場合は Delete キーを押して下さい。", vbCrLf,
        vbCrLf,
        "【前行コピー】", vbCrLf,
        "  ・備考のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を", vbCrLf,
        "  　コピー入力できます。", vbCrLf,
        vbCrLf,
        "【行の挿入】", vbCrLf,
        "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、", vbCrLf,
        "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。", vbCrLf,
        vbCrLf,
        "【行を上に移動】", vbCrLf,
        "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、", vbCrLf,
        "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。", vbCrLf,
        vbCrLf,
        "【行を下に移動】", vbCrLf,
        "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、", vbCrLf,
        "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。"), "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

    '///////////////////////////////////////////////////////////////////////////
    '// サブルーチン部　入力モード
    '///////////////////////////////////////////////////////////////////////////

    '−−−−−−−−−−−−−−−−−−−
    '  登録ボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' 登録・更新・削除 (F5) の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' Both the multi-line add mode and the DoujiSousai mode insert data; only the argument
        ' passed to SubDataInsert differs between them.
        Select Case m_Mode
            Case MyMode.AddMulti
                '新規追加
                SubDataInsert(False)

            Case MyMode.EditMulti
                '変更
                SubDataUpdate()

            Case MyMode.DeleteMulti
                '削除
                SubDataDelete()

            Case MyMode.DoujiSousai
                '新規追加
                SubDataInsert(True)

            Case Else
                ' Any other mode, including the single edit and delete modes set by F8 and F9,
                ' does nothing on F5.
                Exit Sub
        End Select

    End Sub

    '−−−−−−−−−−−−−−−−−−−
    '  画面クリアボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' 画面クリア (F6) の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub

    '−−−−−−−−−−−−−−−−−−−
    '  登録ボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' 全項目入力フェース (F7) の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()
        EnterAddModeHeader()
    End Sub

    '−−−−−−−−−−−−−−−−−−−
    '  更新ボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' 変更 (F8) の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
        ' F8 and F9 both call EnterEditModeHeader and differ only in the mode they pass, which is
        ' what later decides what F5 does.
        EnterEditModeHeader(MyMode.EditSingle)
    End Sub

    '−−−−−−−−−−−−−−−−−−−
    '  削除ボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' 削除 (F9) の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
        EnterEditModeHeader(MyMode.DeleteSingle)
    End Sub

    '−−−−−−−−−−−−−−−−−−−
    '  複写ボタン
    '−−−−−−−−−−−−−−−−−−−
    ''' <summary>
    ''' F10 の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim strLogMsg As String = ""
        Dim frm_book As CopyForm = Nothing

        Try
            'コピー先の得意先を得意先選択画面で入力してもらう
            With g_CopySetting
                ' The copy source comes from the loaded record in m_NykOld, while the target
                ' customer starts as the current m_Toksk with its code and names trimmed.
                .Old_DATA_NO = m_NykOld.DATA_NO
                .Old_TOKSK_CD = m_NykOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_NykOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_NykOld.TOKSK_NM2
                .Old_SEQSK_CD = m_NykOld.SEQSK_CD
                .New_TOKSK_CD = m_Toksk.CD.Trim()
                .New_TOKSK_NM1 = m_Toksk.NM1.Trim()
                .New_TOKSK_NM2 = m_Toksk.NM2.Trim()
            End With

            frm_book = New CopyForm(m_clsToksk)
            frm_book.ShowDialog(Me)
            ' On anything other than OK the method leaves at once; the Finally block still runs
            ' and disposes the dialog.
            If frm_book.DialogResult <> System.Windows.Forms.DialogResult.OK Then
                '選択されなければ閉じる
                Exit Sub
            End If
            frm_book.Dispose()
            frm_book = Nothing

            '新規追加処理
            SubModeCopyAdd_2()

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strLogMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If Not IsNothing(frm_book) Then
                Try
                    frm_book.Dispose()
                    frm_book = Nothing
                Catch ex As Exception
                End Try
            End If
            If strLogMsg <> "" Then
                MessageBox.Show(strLogMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F11 の本処理用
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

    '############################################################################
    '# 共通サブプロシージャ
    '############################################################################
    Private Sub SetNrmCtlProperty()
        With txtTokskCd
            ' The customer code editor takes its format and IME mode from the shared master-code
            ' settings in FK01.gusrEditerCharSet_MstCd.
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        With txtDenYmd
            ' The slip date, the cut-off date and the detail date editor all use the same allowed
            ' range of 1901/01/01 to 2999/12/31.
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtTanCd.MaxLength = 4
        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20

        '【仕様変更】 20200327 -- Start
        '            外貨手数料 (Decimal)
        With txtGaiTesuryo
            ' These limits match 11 integer digits and 4 decimals; the sales-slip button later
            ' replaces the decimal places with those of the chosen currency.
            .orgMinValue = -99999999999.9999D
            .orgMaxValue = 99999999999.9999D
            .SetInputFields(11, 4, "")
            .SetDisplayFields(4, ",")
        End With
        '【仕様変更】 20200327 -- End

        With txtRate
            ' The rate accepts 0 up to 9999.9999, that is 4 integer digits and 4 decimals; the JPY
            ' case in the sales-slip button sets it to 1.
            .orgMinValue = 0D
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With

        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' The three group boxes are passed one at a time, each wrapped in its own one-element
        ' array.
        InitChildCtrlAllowDrop(New Control() {Me.grpKey})
        InitChildCtrlAllowDrop(New Control() {Me.HeaderGroup})
        InitChildCtrlAllowDrop(New Control() {Me.BodyGroup})

    End Sub

End Class
