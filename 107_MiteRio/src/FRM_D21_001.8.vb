' This code runs the detail grid (spd1) of a purchase-order style entry screen: it handles grid
' and floating-editor events, the F5–F11 function buttons, and the one-time setup of input limits
' and fixed combo lists. One record spans m_SpdInfo.DanSuu grid rows. Handlers find a record's top
' row as m_curRow minus m_curRow Mod DanSuu, then reach each field by adding its Fld(...).Dan row
' offset and using its Retu column. A single editor sits over the current cell: EnterCell shows
' it, LeaveCell hides it and writes it back, scroll events move it, and m_SpdMouseDownFlg tells
' the Enter handler whether focus came by mouse. Unit-price lookups return a value whose sign is
' forced by the voucher type's TANKA_FUGO before it is pushed into the cell through
' CellUpdateFromEditor.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "イベント"
    ''' <summary>
    ''' Handles keys typed in the numeric floating editor. Which lookup or sign reset runs depends
    ''' on the field id stored in txtEditorNum.Tag. Any key left unhandled is passed on to
    ''' FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim wMsg As String = ""                 'エラーメッセージ
        Dim PW_curDan As Integer
        Dim PW_DenkuCd As String = ""
        Dim PW_DenkuIdx As Integer = 0
        Dim PW_DenkuPrefix As String = ""
        Dim o_tanka As Decimal = 0.0            '入力単価
        Dim PW_TankaFugo As String = "P"        '表示単価符号
        Try

            ' Top grid row of the current record. For example, with DanSuu = 2 and m_curRow = 7,
            ' the result is 7 - (7 Mod 2) = 6.
            PW_curDan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            Select Case e.KeyCode
                ' Space/F4 opens the price lookup only while the editor's side button is visible.
                ' Otherwise e.Handled stays False and the key falls through to FncItiranKeyDown.
                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorNum.Tag)
                        Case fldId.TANKA          '標準価格なら
                            If Me.txtEditorNum.SideButtons(0).Visible Then      'サイドボタン表示中なら
                                ' Marking the key handled keeps FncItiranKeyDown at the end of
                                ' this method from also processing it.
                                e.Handled = True
                                'デンクコードから伝票コードプレフィックス取得
                                PW_DenkuCd = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
                                ' The index into m_DenkuHtu chosen here is what later supplies
                                ' TANKA_FUGO, the sign applied to the looked-up price.
                                PW_DenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, PW_DenkuCd)
                                '商品コード取得
                                PW_DenkuPrefix = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                                ' The row's current G_TANKA_FL value is passed to the dialog.
                                ' PW_DenkuPrefix, read just above, actually holds the HIN_CD cell
                                ' value.
                                PW_TankaFugo = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
                                ' ユーザー別引当検索、ヒットレコードをリターンする
                                If FK08.ShowSirTnkBox(Me, m_FK08SirTnkArg, PW_DenkuPrefix, PW_TankaFugo, o_tanka) = 0 Then

                                    ' The dialog's sign is discarded and the voucher type's sign
                                    ' is applied. If TANKA_FUGO were -1, a returned 150 or -150
                                    ' would both become -150.
                                    o_tanka = Math.Abs(o_tanka) * m_DenkuHtu(PW_DenkuIdx).TANKA_FUGO     '符号反転
                                    ' The value is written only when the editor is empty or holds
                                    ' a different number, so picking the same price leaves the row
                                    ' untouched.
                                    If Not Me.txtEditorNum.Value.HasValue OrElse Me.txtEditorNum.Value.Value <> o_tanka Then
                                        Me.txtEditorNum.Value = o_tanka
                                        ' Modified is True only for the duration of the
                                        ' CellUpdateFromEditor call and is cleared right after it.
                                        Me.txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        Me.txtEditorNum.Modified = False
                                    End If

                                End If
                            End If

                            '外注単価
                        Case fldId.GAI_TANKA         '外注単価なら
                            If Me.txtEditorNum.SideButtons(0).Visible Then      'サイドボタン表示中なら
                                e.Handled = True
                                'デンクコードから伝票コードプレフィックス取得
                                PW_DenkuCd = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
                                PW_DenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, PW_DenkuCd)
                                '商品コード取得
                                PW_DenkuPrefix = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                                PW_TankaFugo = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
                                ' 外注用単価検索、ヒットレコードをリターンする
                                If FK08.ShowSirTnkBox_Gai(Me, m_FK08SirTnkArg, PW_DenkuPrefix, PW_TankaFugo, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, o_tanka) = 0 Then

                                    o_tanka = Math.Abs(o_tanka) * m_DenkuHtu(PW_DenkuIdx).TANKA_FUGO     '符号反転
                                    If Not Me.txtEditorNum.Value.HasValue OrElse Me.txtEditorNum.Value.Value <> o_tanka Then
                                        Me.txtEditorNum.Value = o_tanka
                                        Me.txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        Me.txtEditorNum.Modified = False
                                    End If

                                End If
                            End If

                    End Select
                ' Unlike Space/F4, F3 opens the purchase-price reference without checking the side
                ' button, for both price fields.
                Case Keys.F3                              'F3キー(仕入単価参照)時
                    Select Case CInt(txtEditorNum.Tag)
                        Case fldId.TANKA          '標準価格なら
                            ' The key is consumed even if the dialog is cancelled, so F3 never
                            ' reaches FncItiranKeyDown from a price field.
                            e.Handled = True
                            'デンクコードから伝票コードプレフィックス取得
                            PW_DenkuCd = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
                            PW_DenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, PW_DenkuCd)
                            '商品コード取得
                            PW_DenkuPrefix = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                            ' 仕入単価参照、選択された単価と単価符号をリターンする
                            If FK18Sir.ShowSansyo(Me, m_Sirsk.CD.Trim, PW_DenkuPrefix, m_Target.TUKA_CD, o_tanka, PW_TankaFugo) = 0 Then

                                ' ShowSansyo returns both a price and a sign flag. The price's own
                                ' sign is still replaced by TANKA_FUGO.
                                o_tanka = Math.Abs(o_tanka) * m_DenkuHtu(PW_DenkuIdx).TANKA_FUGO     '符号反転
                                If Not Me.txtEditorNum.Value.HasValue OrElse Me.txtEditorNum.Value.Value <> o_tanka Then
                                    Me.txtEditorNum.Value = o_tanka
                                    Me.txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorNum.Modified = False
                                    '単価符号をセルに転送
                                    SetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu, PW_TankaFugo, False)
                                    ' Only after the price has been committed is the returned sign
                                    ' flag written to G_TANKA_FL. SpdInput_On_GTankaFl is then
                                    ' called with the record's top row.
                                    SpdInput_On_GTankaFl(PW_curDan, False, True)
                                End If

                            End If

                        ' Same flow as the TANKA branch. Both price fields use the supplier code,
                        ' the currency and the same G_TANKA_FL cell.
                        Case fldId.GAI_TANKA         '外注単価なら
                            e.Handled = True
                            'デンクコードから伝票コードプレフィックス取得
                            PW_DenkuCd = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
                            PW_DenkuIdx = FK07_GetDenkuIdx(m_DenkuHtu, PW_DenkuCd)
                            '商品コード取得
                            PW_DenkuPrefix = GetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                            ' 仕入単価参照、選択された単価と単価符号をリターンする
                            If FK18Sir.ShowSansyo(Me, m_Sirsk.CD.Trim, PW_DenkuPrefix, m_Target.TUKA_CD, o_tanka, PW_TankaFugo) = 0 Then

                                o_tanka = Math.Abs(o_tanka) * m_DenkuHtu(PW_DenkuIdx).TANKA_FUGO     '符号反転
                                If Not Me.txtEditorNum.Value.HasValue OrElse Me.txtEditorNum.Value.Value <> o_tanka Then
                                    Me.txtEditorNum.Value = o_tanka
                                    Me.txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    Me.txtEditorNum.Modified = False
                                    '単価符号をセルに転送
                                    SetCellValue_String(spd1_Main, PW_curDan + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu, PW_TankaFugo, False)
                                    SpdInput_On_GTankaFl(PW_curDan, False, True)
                                End If

                            End If

                    End Select
                ' Back/Delete only reset the sign mode; the key itself is not marked handled, so
                ' the editor and FncItiranKeyDown still see it.
                Case Keys.Back, Keys.Delete               'BS,Delキー(ヌル化)時
                    With Me.txtEditorNum
                        ' The reset applies only when the whole text is selected, i.e. the key
                        ' will clear the value. An empty editor also matches, since "" = "".
                        If DirectCast(Me.txtEditorNum, EditBase).SelectedText = .Text Then
                            Select Case CInt(Me.txtEditorNum.Tag)
                                '数量系入力時は外注マイナスは選択解除
                                Case fldId.SUR, fldId.JUR, fldId.TANKA, fldId.TANKA, fldId.KIN
                                    If .ValueSign <> ValueSignControl.None Then .ValueSign = ValueSignControl.None

                                Case fldId.GAI_TANKA, fldId.GAI_KIN
                                    If .ValueSign <> ValueSignControl.None Then .ValueSign = ValueSignControl.None

                                Case fldId.HIN_CD

                            End Select
                        End If
                    End With

                ' A plus key drops any sign mode for numeric fields. As with Back/Delete, the key
                ' is not consumed.
                Case Keys.Add, Keys.Oemplus                   ' +キー(ﾌﾟﾗｽ符号化)時
                    Select Case CInt(Me.txtEditorNum.Tag)
                        '数量系入力時は外注プラス符号、並数量系全てのプラスは選択解除
                        Case fldId.SUR, fldId.JUR, fldId.TANKA, fldId.TANKA, fldId.KIN
                            With txtEditorNum
                                If .ValueSign <> ValueSignControl.None Then .ValueSign = ValueSignControl.None

                            End With

                        Case fldId.GAI_TANKA, fldId.GAI_KIN
                            If Me.txtEditorNum.ValueSign <> ValueSignControl.None Then Me.txtEditorNum.ValueSign = ValueSignControl.None

                        Case fldId.HIN_CD

                    End Select

            End Select


            ' Keys not consumed above get the same grid-wide processing that spd1_KeyDown gives
            ' keys pressed on the grid itself.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' The error text is the exception message, a blank line, then the declaring type and
            ' method name. Finally shows it only when it is non-empty.
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A full-width space toggles the unit combo's drop-down instead of being typed into it.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress

        If (CStr(e.KeyChar) = "　") Then
            e.Handled = True
            ' The cast assumes the sender is a Ctl_GcColorCombo, which holds for cboEditor_Tani,
            ' the only control wired here.
            DirectCast(sender, Ctl_GcColorCombo).DroppedDown = Not DirectCast(sender, Ctl_GcColorCombo).DroppedDown
        End If

    End Sub

    ''' <summary>
    ''' Fires for button-type cells. Only the delete-check field is acted on; clicks in any other
    ''' field are ignored.
    ''' </summary>
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked

        Dim PW_Fld As Integer
        Dim PW_i As Integer

        'フィールドインデックス取得
        GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, PW_Fld, PW_i)

        ' PW_i is the record index that GetSpdFldIdx resolves from the clicked cell.
        Select Case PW_Fld
            Case fldId.DelChk      '削除チェックなら
                SpdInput_On_DelChk(PW_i)
                ' The update button is enabled after the delete flag has been applied to record
                ' PW_i.
                ChangeKosinBtnStateToCanUse()           '変更なら更新ボタンを押せる状態にする
        End Select

    End Sub

    ''' <summary>
    ''' A context menu is shown only for a right-click on a row header while the screen allows
    ''' editing.
    ''' </summary>
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick
        Dim wMsg As String = ""                 'エラーメッセージ

        Try

            '行ヘッダー右クリック
            If e.RowHeader AndAlso e.Button = Windows.Forms.MouseButtons.Right AndAlso
                    m_GamenKyoka.EditValue = True Then

                ' Exit Sub inside Try still runs Finally, so any message ChangeMenuEnabled put
                ' into wMsg is shown and the menu is not.
                If ChangeMenuEnabled(e.Row, wMsg) <> 0 Then Exit Sub ' メニュー表示可否検討

                mnuSpd.Show(spd1, e.X, e.Y) ' 右クリックメニュー表示

            End If

        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged

    End Sub

    ''' <summary>
    ''' When the grid gains focus without a preceding mouse-down, such as by Tab or the direct call
    ''' from SubF11Syori, focus moves on to the current editor if it is visible and enabled.
    ''' </summary>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter

        If m_SpdMouseDownFlg = False Then
            If Not (m_curEditor Is Nothing) Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    m_curEditor.Focus()

                End If
            End If

        End If

        ' The flag is cleared on every Enter, so one mouse-down suppresses the focus hand-off only
        ' once.
        m_SpdMouseDownFlg = False

    End Sub

    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        ' Clearing the flag here too means a click that only changes cells does not leave it set
        ' for a later Enter.
        m_SpdMouseDownFlg = False
        '次行のエディタを表示する
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        ' HideEditor(True) copies the editor's contents into the cell being left before the next
        ' cell's editor is shown.
        m_SpdMouseDownFlg = False
        '前行のエディタを非表示にする
        'エディタの内容をセルに転送
        HideEditor(True)

    End Sub

    ''' <summary>
    ''' Frozen columns do not scroll, so the editor is repositioned only when the current column
    ''' lies in the scrolling area.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        'エディタを再配置
        If m_curEditor Is Nothing = False AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Records that focus is arriving by mouse. spd1_Enter, EnterCell and LeaveCell all reset
        ' it.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Same rule as LeftChange, applied to rows: an editor on a frozen row stays where it is.
    ''' </summary>
    Private Sub spd1_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        'エディタを再配置
        If (Not m_curEditor Is Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount) Then
            ResizeEditor()
        End If
    End Sub

    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        ' Leaving the panel that contains the grid commits whatever is pending in the editor to
        ' its cell.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Inserts a blank record above the current one. The records are then renumbered, the editor is
    ''' moved to the new record's HIN_CD cell, the totals are refreshed and the update button is
    ''' enabled.
    ''' </summary>
    Private Sub mnuRowIns_Click(sender As Object, e As EventArgs) Handles mnuRowIns.Click
        Dim wMsg As String = ""                 'エラーメッセージ
        Dim PW_dan As Integer

        Try

            ' The insert point is the top row of the current record, so the new record lands
            ' before it, never inside it.
            PW_dan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            '行追加
            SpdAddNewRow(PW_dan, "")

            SpdReNumber()

            ' The editor is hidden and re-shown because the insert shifts rows, leaving the old
            ' editor over a different record.
            HideEditor(True)
            ShowEditor(PW_dan + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, True, False)

            RefreshTotal(-1)            'フッタ処理
            ChangeKosinBtnStateToCanUse()           '変更なら更新ボタンを押せる状態にする

        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the current record with the one above it as whole row blocks; -1 for the column
    ''' arguments covers all columns.
    ''' </summary>
    Private Sub mnuRowUp_Click(sender As Object, e As EventArgs) Handles mnuRowUp.Click
        Dim wMsg As String = ""                 'エラーメッセージ
        Dim PW_dan As Integer

        Try
            ' Example with DanSuu = 2 and m_curRow = 5: PW_dan = 4, so rows 4–5 are swapped with
            ' rows 2–3. The editor then follows to row 3.
            PW_dan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            '行上入替(１行のみ)
            spd1_Main.SwapRange(PW_dan, -1, PW_dan - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            SpdReNumber()

            HideEditor(True)
            ' The editor keeps the same field, moved up one record to follow the data that was
            ' moved.
            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()           '変更なら更新ボタンを押せる状態にする

        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of mnuRowUp_Click: the current record's DanSuu rows are swapped with the record
    ''' below, and the editor moves down by DanSuu rows.
    ''' </summary>
    Private Sub mnuRowDown_Click(sender As Object, e As EventArgs) Handles mnuRowDown.Click
        Dim wMsg As String = ""                 'エラーメッセージ
        Dim PW_dan As Integer

        Try

            PW_dan = m_curRow - m_curRow Mod m_SpdInfo.DanSuu
            '行下入替(１行のみ)
            spd1_Main.SwapRange(PW_dan, -1, PW_dan + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)

            SpdReNumber()

            'エディタ再表示
            HideEditor(True)
            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            ChangeKosinBtnStateToCanUse()           '変更なら更新ボタンを押せる状態にする

        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Shows a fixed help text listing the copy, insert and move shortcuts for the detail rows.
    ''' </summary>
    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click
        MessageBox.Show("【前行コピー】" & vbCrLf &
                        "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf &
                        "  　コピー入力できます。" & vbCrLf &
                        vbCrLf &
                        "【行の挿入】" & vbCrLf &
                        "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf &
                        vbCrLf &
                        "【行を上に移動】" & vbCrLf &
                        "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf &
                        vbCrLf &
                        "【行を下に移動】" & vbCrLf &
                        "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf &
                        "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。",
                        "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Sub

#Region "ボタン"
    ''' <summary>
    ''' 確定処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        ' Commits according to mode: add and order-at-receipt modes insert, edit modes update,
        ' delete modes delete. Any other mode does nothing.
        Select Case m_Mode
            Case MyMode.Add_2, MyMode.JyuDoujiHtu
                SubDataInsert()         '新規OK()
            Case MyMode.Edit_2, MyMode.QuickEditWithAutoUnload
                SubDataUpdate()         '編集OK
            Case MyMode.Delete_2, MyMode.QuickDeleteWithAutoUnload
                SubDataDelete()         '削除OK

        End Select

    End Sub

    ''' <summary>
    ''' 取消処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        ' Cancel returns the screen to its initial mode.
        SubModeInit()       '初期

    End Sub

    ''' <summary>
    ''' 新規モードボタン処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

        SubModeAdd_1()      '新規

    End Sub

    ''' <summary>
    ''' 編集モードボタン処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        ' Edit and delete share SubModeEdit_1; only the target mode passed in differs.
        SubModeEdit_1(MyMode.Edit_1)      '編集

    End Sub

    ''' <summary>
    ''' 削除モードボタン処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        SubModeEdit_1(MyMode.Delete_1)      '削除

    End Sub

    ''' <summary>
    ''' 伝票複写ボタン処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        ' Copies a voucher. The current and new supplier details are stored in
        ' MDL_Main.g_CopySetting, FRM_D21_004 is shown as a modal dialog, and only on OK does the
        ' screen switch to copy-add mode.
        Dim wMsg As String = ""             'エラーメッセージ
        Dim FRMFK04 As FRM_D21_004 = Nothing

        Try
            '複写条件設定
            With MDL_Main.g_CopySetting

                ' The old values come from m_HtuOld, the loaded voucher. The New_ values below
                ' come from the currently chosen supplier in m_Sirsk, trimmed.
                .Old_DATA_NO = m_HtuOld.HDATA_NO
                .Old_SIRSK_CD = m_HtuOld.SIRSK_CD
                .Old_SIRSK_NM1 = m_HtuOld.SIRSK_NM1
                .Old_SIRSK_NM2 = m_HtuOld.SIRSK_NM2
                .Old_TAX_PROC_FL = m_HtuOld.TAX_PROC_FL
                .Old_GENKAKE_FL = m_HtuOld.GENKAKE_FL

                .New_SIRSK_CD = m_Sirsk.CD.Trim
                .New_SIRSK_NM1 = m_Sirsk.NM1.Trim
                .New_SIRSK_NM2 = m_Sirsk.NM2.Trim
                .New_TAX_PROC_FL = m_Sirsk.TAX_PROC_FL
                .New_GENKAKE_FL = m_Sirsk.GENKAKE_FL

            End With

            '伝票コピー画面を開く
            FRMFK04 = New FRM_D21_004(m_clsSirsk)

            FRMFK04.ShowDialog(Me)

            ' On any result other than OK, Exit Sub still runs Finally, which disposes the dialog.
            If FRMFK04.DialogResult <> System.Windows.Forms.DialogResult.OK Then
                'キャンセルボタン押下なら処理終了
                Exit Sub
            End If

            ' Setting the reference to Nothing after Dispose keeps Finally from disposing the
            ' dialog a second time.
            FRMFK04.Dispose()
            FRMFK04 = Nothing

            'モード切り替え
            SubModeCopyAdd_2()

        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        Finally
            ' Disposal in Finally covers the cancel path and exceptions; any error raised by
            ' Dispose is ignored.
            If Not FRMFK04 Is Nothing Then
                Try
                    FRMFK04.Dispose()
                    FRMFK04 = Nothing
                Catch ex As Exception

                End Try
            End If
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダー表示切替ボタン処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim wMsg As String = ""                 'エラーメッセージ

        Try

            ' Toggles the header group. When it becomes visible outside the InitErr and the three
            ' first-step modes, the header panel is shrunk.
            grpHd.Visible = Not grpHd.Visible
            If grpHd.Visible = True Then
                Select Case m_Mode
                    Case MyMode.InitErr,
                            MyMode.Add_1,
                            MyMode.Edit_1,
                            MyMode.Delete_1
                        '縮小なし
                    Case Else
                        ' ShrinkHeaderPanel reports problems through wMsg, which Finally shows
                        ' like a caught exception.
                        ShrinkHeaderPanel(wMsg)
                End Select
                ' Passing Nothing goes through the same path as keyboard focus. Unless a
                ' mouse-down is pending, focus returns to the current editor.
                Call spd1_Enter(Nothing, Nothing)
            End If


        Catch ex As Exception
            wMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Applies input formats, IME modes, maximum lengths and value ranges to the header controls
    ''' and the date editor. It then enables dropping onto the child controls of grpKey and grpHd.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        'コントロールプロパティ(Ctl_GcColorText)
        With txtHtuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        'コントロールプロパティ(Ctl_GcColorText)
        With txtJyuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        'コントロールプロパティ(Ctl_GcColorText)
        With txtSirskCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtSirskNm1.MaxLength = 100
        txtSirskNm2.MaxLength = 100
        'コントロールプロパティ(Ctl_GcColorDate)
        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        'コントロールプロパティ(Ctl_GcColorDate)
        With txtNoukiYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        'コントロールプロパティ(Ctl_GcColorText)
        txtTanCd.MaxLength = 4
        'コントロールプロパティ(Ctl_GcColorText)
        txtGotantou.MaxLength = 100
        'コントロールプロパティ(Ctl_GcColorText)
        With txtChokusoCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        'コントロールプロパティ(Ctl_GcColorText)
        txtChokusoNm1.MaxLength = 100
        txtChokusoNm2.MaxLength = 100
        txtPostNo.MaxLength = 8
        txtAdr1.MaxLength = 100
        txtAdr2.MaxLength = 100
        txtAdr3.MaxLength = 100
        txtAdr4.MaxLength = 100
        txtTelNo.MaxLength = 20
        txtFaxNo.MaxLength = 20
        txtTikuCd.MaxLength = 4
        txtKenmei.MaxLength = 40
        'コントロールプロパティ(Ctl_GcColorNum)
        With txtRate
            .orgMinValue = 0
            ' The range 0 to 9999.9999 allows at most four digits on each side of the point, the
            ' same counts passed to SetInputFields.
            .orgMaxValue = 9999.9999D
            .SetInputFields(4, 4, "")
            .SetDisplayFields(4, ",")
        End With
        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20
        'コントロールプロパティ(Ctl_GcColorNum)
        With txtZeiSum
            ' ±99999999999 is eleven digits with no decimals, matching SetInputFields(11, 0).
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With
        'コントロールプロパティ(Ctl_GcColorDate)
        With txtEditorYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        '未入力ドラッグ可
        InitChildCtrlAllowDrop(New Control() {grpKey})
        InitChildCtrlAllowDrop(New Control() {grpHd})
    End Sub

    ''' <summary>
    ''' 固定項目を Combo にセットする
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>I/F終了コード</returns>
    ''' <remarks></remarks>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only after both combos are filled. On an exception,
        ' PO_ErrMsg carries the message and -255 is returned.
        SetStaticCombo = -255

        Try

            PO_ErrMsg = ""

            With cboEditor_Nyuuka
                ' Clearing first means a repeated call rebuilds the list instead of appending
                ' duplicate entries.
                .Items.Clear()
                .AddList("完納", FKDef.genmNyuukaFl.All)
                .AddList("一部", FKDef.genmNyuukaFl.Itibu)
            End With

            With cboTaxProcFl
                .Items.Clear()
                ' The order added here fixes the indexes that SetSelectedIndex_CboTaxProcFl relies
                ' on; reordering these lines breaks that mapping.
                .AddList("支払時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            SetStaticCombo = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message + ControlChars.CrLf + ControlChars.CrLf +
                New StackFrame(0).GetMethod().ReflectedType.ToString() + ControlChars.CrLf +
                New StackFrame(0).GetMethod().Name
        End Try

    End Function

    Private Sub SetSelectedIndex_CboTaxProcFl(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)

        ' Maps a tax flag to the combo index of its entry in SetStaticCombo. Nasi, and any
        ' unlisted value, falls to index 3.
        Select Case PI_TaxProcFl

            Case FKDef.genmTaxProcFl.SeiqSoto

                cboTaxProcFl.SelectedIndex = 0

            Case FKDef.genmTaxProcFl.DenSoto

                cboTaxProcFl.SelectedIndex = 1

            Case FKDef.genmTaxProcFl.DenUti

                cboTaxProcFl.SelectedIndex = 2

            Case Else

                cboTaxProcFl.SelectedIndex = 3

        End Select

    End Sub

End Class
