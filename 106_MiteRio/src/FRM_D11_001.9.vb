' Handles the detail spreadsheet and function keys of the FRM_D11_001 form: keys in the numeric
' cell editor, placement of the overlay editor, the row-header menu for inserting and moving
' lines, the input hint and the F5 to F11 actions. Each detail line spans m_SpdInfo.DanSuu
' physical rows, so handlers find the line's top row as m_curRow minus m_curRow Mod DanSuu and
' reach fields through Fld(...).Dan and .Retu. One editor control (m_curEditor) is laid over the
' current cell: EnterCell shows it, LeaveCell hides it, and scrolling resizes it. Editor values go
' back to the sheet through CellUpdateFromEditor. m_SpdMouseDownFlg is shared by MouseDown, Enter,
' EnterCell and LeaveCell to decide whether focus moves on to the editor.
Imports System.Reflection
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win
Imports FarPoint.CalcEngine

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '--------------------------------------------------------------------------------
    ''''' スプレッドシート関連

    Private Sub txtEditorNum_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim msg As String = ""
        Dim DanTop As Integer
        Dim curDenKu As String = ""
        Dim curDenkuIdx As Integer = 0
        Dim curHinmei As String = ""
        Dim curTanka As Decimal = 0
        ' Assigning Nothing to a Decimal gives 0, so these start at zero like curTanka. IRISU_CASE
        ' stays 0 unless the case-quantity option is enabled further down.
        Dim Cost_Lot As Decimal = Nothing
        Dim fl_UriTnk As Decimal = Nothing
        Dim curGaiTanka As Decimal = Nothing
        ' The F4 and Space path overwrites this default from field 13. The F3 path passes "P" as
        ' it stands to FK18Uri.ShowSansyo and later writes the variable back into field 13.
        Dim curTankaKakuteiFl As String = "P"
        Dim IRISU_CASE As Decimal = Nothing

        Try
            ' Top physical row of the current line. With DanSuu = 2 and m_curRow = 7, 7 Mod 2 = 1,
            ' so DanTop = 6, and every field read below is DanTop plus that field's Dan offset.
            DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Each branch that fully handles a key sets e.Handled. Any key left unhandled is
            ' passed on to the list's shared key handling after this Select.
            Select Case e.KeyCode
                Case Keys.Delete, Keys.Back
                    With txtEditorNum
                        ' Acts only when the whole text is selected, so the key is about to empty
                        ' the field; a partial delete keeps the current sign.
                        If .SelectedText = .Text Then
                            'プラス、マイナスの設定されている項目を空にする場合にはプラス固定にする
                            Select Case CType(txtEditorNum.Tag, Integer)
                                ' For these editor tags an emptied value starts again as positive
                                ' rather than keeping a minus sign left from the previous value.
                                Case 15, 16, 17, 22, 23, 24, 25
                                    'プラスマイナスを固定でプラスにする
                                    If .ValueSign <> ValueSignControl.Positive Then
                                        .ValueSign = ValueSignControl.Positive
                                    End If
                                ' Tag 14 matches explicitly so it falls through with its sign
                                ' unchanged.
                                Case 14
                                Case 20, 21
                                    If .ValueSign <> ValueSignControl.Positive Then
                                        .ValueSign = ValueSignControl.Positive
                                    End If
                                Case Else
                                    'ヒットしない項目の場合は何もしない
                            End Select
                        End If
                    End With
                ' Pressing plus switches these tags back to a positive sign; the minus key is not
                ' handled here.
                Case Keys.Add, Keys.Oemplus
                    With txtEditorNum
                        Select Case CType(txtEditorNum.Tag, Integer)
                            Case 15, 16, 17, 22, 23, 24, 25
                                'プラスマイナスを固定でプラスにする
                                If .ValueSign <> ValueSignControl.Positive Then
                                    .ValueSign = ValueSignControl.Positive
                                End If
                            Case 20, 21
                                If .ValueSign <> ValueSignControl.Positive Then
                                    .ValueSign = ValueSignControl.Positive
                                End If
                            Case 14
                        End Select
                    End With
                ' F4 or Space opens a price lookup only for tags 24 and 20, and only while the
                ' editor's first side button is visible.
                Case Keys.F4, Keys.Space
                    Select Case CType(txtEditorNum.Tag, Integer)
                        Case 24
                            If txtEditorNum.SideButtons(0).Visible Then
                                ' Marking the key handled here keeps it from reaching
                                ' FncItiranKeyDown at the end of the method.
                                e.Handled = True
                                With m_SpdInfo
                                    ' Gathers the current line's category, item name, fields 16,
                                    ' 13 and 17 and, when enabled, field 15 as inputs for the
                                    ' lookup box.
                                    curDenKu = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                    curDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, curDenKu)
                                    curHinmei = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                                    fl_UriTnk = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(16).Dan, .Fld(16).Retu)
                                    curTankaKakuteiFl = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(13).Dan, .Fld(13).Retu)
                                    Cost_Lot = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(17).Dan, .Fld(17).Retu)
                                    ' The case quantity is read only when the option flag is Ari;
                                    ' otherwise 0 is passed.
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        IRISU_CASE = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(15).Dan, .Fld(15).Retu)
                                    End If
                                End With

                                '売上単価参照ボックスを表示する
                                If FK08.ShowUriTnkBox(Me, m_FK08UriTnkArg, txtNounyuCd.Text, curHinmei, _
                                                      curTankaKakuteiFl, _
                                                      fl_UriTnk, IRISU_CASE, Cost_Lot, curTanka) = 0 Then
                                    'カレント行にヒットした単価を設定する
                                    curTanka = Math.Abs(curTanka) * m_Denku(curDenkuIdx).TANKA_FUGO

                                    ' curTanka has just taken the sign of the line's category: a
                                    ' looked-up 120 with TANKA_FUGO = -1 becomes -120. The cell is
                                    ' rewritten only when the value really changes, and Modified
                                    ' is raised just for the CellUpdateFromEditor call and lowered
                                    ' again afterwards.
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanka Then
                                        txtEditorNum.Value = curTanka
                                        txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                End If
                            End If

                        ' Tag 20 uses the foreign-currency lookup variant, which receives the
                        ' target's currency code and price digits instead of the delivery code.
                        Case 20
                            If txtEditorNum.SideButtons(0).Visible Then
                                e.Handled = True
                                With m_SpdInfo
                                    curDenKu = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                    curDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, curDenKu)
                                    curHinmei = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                                    fl_UriTnk = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(16).Dan, .Fld(16).Retu)
                                    curTankaKakuteiFl = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(13).Dan, .Fld(13).Retu)
                                    Cost_Lot = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(17).Dan, .Fld(17).Retu)
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        IRISU_CASE = SpdComm.GetCellValue_Decimal(spd1_Main, DanTop + .Fld(15).Dan, .Fld(15).Retu)
                                    End If
                                End With

                                '売上単価参照ボックスを表示する
                                If FK08.ShowUriTnkBox_Gai(Me, m_FK08UriTnkArg, curHinmei, _
                                                          curTankaKakuteiFl, m_Target.TUKA_CD, _
                                                          m_Target.GAI_TANKA_KETA, fl_UriTnk, _
                                                          IRISU_CASE, Cost_Lot, curTanka) = 0 Then
                                    'カレント行にヒットした単価を設定する
                                    curTanka = Math.Abs(curTanka) * m_Denku(curDenkuIdx).TANKA_FUGO

                                    ' Same write-back rule as tag 24: the sign follows TANKA_FUGO,
                                    ' and nothing is written when the value is unchanged.
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanka Then
                                        txtEditorNum.Value = curTanka
                                        txtEditorNum.Modified = True
                                        CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                End If
                            End If
                        Case Else
                            'ヒットしない項目が選択されている時は何もしない
                    End Select

                ' F3 opens the sales reference screen without checking the side button, and the
                ' key is consumed even if the screen returns without a choice.
                Case Keys.F3
                    Select Case CType(txtEditorNum.Tag, Integer)
                        Case 24
                            e.Handled = True
                            With m_SpdInfo
                                curDenKu = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                curDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, curDenKu)
                                curHinmei = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                            End With
                            ' A return value of 0 means a price was chosen; any other result
                            ' leaves the cell untouched.
                            If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim(), _
                                                  curHinmei, m_Target.TUKA_CD, curTanka, curTankaKakuteiFl) = 0 Then
                                'カレント行にヒットした単価を設定する
                                curTanka = Math.Abs(curTanka) * m_Denku(curDenkuIdx).TANKA_FUGO

                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanka Then
                                    txtEditorNum.Value = curTanka
                                    txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                    ' The price-fixed flag is stored in field 13 only after the
                                    ' price has been committed. SpdInput_On_TankaFl then
                                    ' recalculates the fields that depend on that flag, so the
                                    ' order of these calls matters.
                                    SpdComm.SetCellValue_String(spd1_Main, DanTop + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, curTankaKakuteiFl, False)

                                    '単価確定フラグの更新により、計算される項目を再計算する
                                    SpdInput_On_TankaFl(DanTop, m_MeisaiInput_Hin, False, False)
                                End If
                            End If

                        ' Same flow as tag 24, but the chosen value goes into curGaiTanka.
                        Case 20
                            e.Handled = True
                            With m_SpdInfo
                                curDenKu = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                curDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, curDenKu)
                                curHinmei = SpdComm.GetCellValue_String(spd1_Main, DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                            End With
                            If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim(), _
                                                  curHinmei, m_Target.TUKA_CD, curGaiTanka, curTankaKakuteiFl) = 0 Then
                                'カレント行にヒットした単価を設定する
                                curGaiTanka = Math.Abs(curGaiTanka) * m_Denku(curDenkuIdx).TANKA_FUGO

                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curGaiTanka Then
                                    txtEditorNum.Value = curGaiTanka
                                    txtEditorNum.Modified = True
                                    CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                    SpdComm.SetCellValue_String(spd1_Main, DanTop + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, curTankaKakuteiFl, False)

                                    '単価確定フラグの更新により、計算される項目を再計算する
                                    SpdInput_On_TankaFl(DanTop, m_MeisaiInput_Hin, False, False)
                                End If
                            End If
                        Case Else
                            'ヒットしない項目が選択されている時は何もしない
                    End Select
            End Select

            ' Keys not consumed above, such as arrows, Enter and the Ctrl shortcuts, get the
            ' list's general key handling.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch Ex As Exception
            ' GetFrame(0) of a new StackTrace is this handler itself, so the message names the
            ' event method and not the method that threw.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = Ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            ' The message is shown in Finally, once, whatever path led here.
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A full-width space in the unit combo toggles its drop-down, and the character is not typed
    ''' into the text.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub
    ''' <summary>
    ''' Turns the clicked physical cell into a field id (iXxxx) and a line index (iCol). Each button
    ''' listed below enables the update button.
    ''' </summary>
    Private Sub spd1_ButtonClicked(ByVal sender As Object, ByVal e As EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim iXxxx As Integer
        Dim iCol As Integer

        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, iXxxx, iCol)
        Select Case iXxxx
            Case fldId.DelChk
                ' The delete-check button also runs the line's delete-check processing before the
                ' update button is enabled.
                SpdInput_On_DelChk(iCol)
                Call ChangeKosinBtnStateToCanUse()
            Case fldId.UGSF_FL
                '共通　伝票情報一覧　処理確定行ボタン
                Call ChangeKosinBtnStateToCanUse()
            Case fldId.CHECK_MK
                '共通　伝票情報一覧　コメントボタン
                Call ChangeKosinBtnStateToCanUse()
        End Select
    End Sub
    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spd1.CellClick
        Dim msg As String = ""
        Try
            ' Shows the row menu only for a right click on a row header while editing is allowed.
            ' When ChangeMenuEnabled returns True the menu is skipped, and any msg it set is shown
            ' in Finally.
            If e.RowHeader Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    If m_GamenKyoka.EditValue Then
                        'メニュー項目制御
                        If ChangeMenuEnabled(e.Row, msg) Then
                            Exit Sub
                        End If
                        mnuSpd.Show(spd1, e.X, e.Y)
                    End If
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles spd1.EnabledChanged

    End Sub
    ''' <summary>
    ''' When the sheet gains focus by keyboard, focus passes straight to the overlay editor. After a
    ''' mouse down, focus stays with the sheet so the click can pick its own cell. The flag is
    ''' cleared on every pass.
    ''' </summary>
    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles spd1.Enter
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub
    ''' <summary>
    ''' A new cell is entered, so the stale mouse flag is cleared and the overlay editor moves onto
    ''' that cell.
    ''' </summary>
    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column, True, False)
    End Sub
    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    ''' <summary>
    ''' The editor is hidden when leaving a cell, so it never stays on a cell that is not current.
    ''' </summary>
    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub
    ''' <summary>
    ''' Horizontal scrolling moves only non-frozen columns. The editor is repositioned only when its
    ''' column lies past the frozen ones.
    ''' </summary>
    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As LeftChangeEventArgs) Handles spd1.LeftChange
        If m_curEditor Is Nothing = False Then
            If m_curCol >= spd1_Main.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub
    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles spd1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    ''' <summary>
    ''' Vertical counterpart of LeftChange: frozen rows do not scroll, so only an editor below them
    ''' needs resizing.
    ''' </summary>
    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As TopChangeEventArgs) Handles spd1.TopChange
        If m_curEditor Is Nothing = False Then
            If m_curRow >= spd1_Main.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Leaving the sheet panel commits any pending editor value. ActiveControl is passed so the
    ''' commit can see where focus went.
    ''' </summary>
    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles pnlBd_Spd.Leave
        CellUpdateFromEditor(ActiveControl)
    End Sub
    ''' <summary>
    ''' Inserts a blank line above the current line's first row, renumbers the lines and puts the
    ''' editor on the new line's item-name field. RefreshTotal(-1) then recomputes the totals.
    ''' </summary>
    Private Sub mnuRowIns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRowIns.Click
        Dim msg As String = ""
        Try
            Dim curTopRow As Integer
            curTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            'カレント行位置の一段めに行を挿入する
            SpdAddNewRow(curTopRow)
            SpdReNumber()
            HideEditor(True)
            ShowEditor(curTopRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, m_SpdInfo.Fld(fldId.HIN_NM1).Retu, True, False)
            RefreshTotal(-1)

            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Swaps the current line's DanSuu rows with the line above. With DanSuu = 2 and m_curRow = 5,
    ''' the top is 4, so rows 4-5 swap with 2-3 and the editor reopens at row 3 in the same column.
    ''' </summary>
    Private Sub mnuRowUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRowUp.Click
        Dim msg As String = ""
        Try
            Dim curTopRow As Integer
            curTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            spd1_Main.SwapRange(curTopRow, -1, curTopRow - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            SpdReNumber()
            HideEditor(True)

            ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of moving up: the block swaps with the next DanSuu rows, and the editor follows to
    ''' m_curRow + DanSuu.
    ''' </summary>
    Private Sub mnuRowDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRowDown.Click
        Dim msg As String = ""
        Try
            Dim curTopRow As Integer
            curTopRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            spd1_Main.SwapRange(curTopRow, -1, curTopRow + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            SpdReNumber()
            HideEditor(True)

            ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shows fixed help text for the detail grid covering supplier entry, copying the previous line
    ''' and the row insert and move shortcuts.
    ''' </summary>
    Private Sub mnuHint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHint.Click
        Const HINT As String = "明細の入力ヒント"

        Dim strHint As String = "【仕入先】" & vbCrLf & _
                     "  ・直接手入力はできません。" & vbCrLf & _
                     "  ・商品入力時に商品マスタで登録している仕入先が自動セットされますので、" & vbCrLf & _
                     "  　変更したい場合は Space もしくは F4 キーで仕入先参照画面から選択して" & vbCrLf & _
                     "    下さい。" & vbCrLf & _
                     "  ・クリアしたい場合は Delete キーを押して下さい。"

        strHint = strHint & vbCrLf & vbCrLf & _
                     "【前行コピー】" & vbCrLf & _
                     "  ・品名、備考、仕入先のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf & _
                     "  　コピー入力できます。"

        strHint = strHint & vbCrLf & vbCrLf & _
                     "【行の挿入】" & vbCrLf & _
                     "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf & _
                     "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。"

        strHint = strHint & vbCrLf & vbCrLf & _
                     "【行を上に移動】" & vbCrLf & _
                     "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf & _
                     "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。"

        strHint = strHint & vbCrLf & vbCrLf & _
                     "【行を下に移動】" & vbCrLf & _
                     "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf & _
                     "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。"

        MessageBox.Show(strHint, HINT, MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    ''' <summary>
    ''' F5 commits according to the confirmation mode. When the original slip's DEN_NO equals
    ''' 999999999, edit and delete use the _IkkatuZei variants instead of the ordinary routines.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Select Case m_Mode
            Case MyMode.Add_2
                SubDataInsert()
            Case MyMode.Edit_2
                If m_UriOld.DEN_NO = 999999999 Then
                    SubDataUpdate_IkkatuZei()
                Else
                    SubDataUpdate()
                End If
            Case MyMode.Delete_2
                If m_UriOld.DEN_NO = 999999999 Then
                    SubDataDelete_IkkatuZei()
                Else
                    SubDataDelete()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' F6 returns the screen to its initial mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        SubModeInit()
    End Sub
    ''' <summary>
    ''' F7 starts a new slip.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        SubModeAdd_1()
    End Sub
    ''' <summary>
    ''' F8 and F9 share the same entry routine and differ only in the target mode they pass.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        SubModeEdit_1(MyMode.Edit_1)
    End Sub
    Protected Overrides Sub SubF9Syori()
        SubModeEdit_1(MyMode.Delete_1)
    End Sub
    ''' <summary>
    ''' Stages the old slip's customer and tax settings, together with the current customer, in the
    ''' shared g_CopySetting before opening the copy dialog that reads them.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim msg As String = ""
        Dim frm As FRM_D11_004 = Nothing
        Try
            With MDL_Main.g_CopySetting
                .Old_DATA_NO = m_UriOld.DATA_NO
                .Old_TOKSK_CD = m_UriOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_UriOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_UriOld.TOKSK_NM2
                .Old_TAX_PROC_FL = m_UriOld.TAX_PROC_FL
                .Old_GENKAKE_FL = m_UriOld.GENKAKE_FL
                .Old_SEQSK_CD = m_UriOld.SEQSK_CD
                .New_TOKSK_CD = m_Toksk.CD.Trim()
                .New_TOKSK_NM1 = m_Toksk.NM1.Trim()
                .New_TOKSK_NM2 = m_Toksk.NM2.Trim()
                .New_TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                .New_GENKAKE_FL = m_Toksk.GENKAKE_FL
            End With

            frm = New FRM_D11_004(m_clsToksk)
            frm.ShowDialog(Me)
            ' On cancel the method leaves at once, and Finally disposes the dialog because frm is
            ' still set.
            If frm.DialogResult <> DialogResult.OK Then
                Exit Sub
            End If
            ' Disposing and clearing frm here means Finally does not dispose it a second time
            ' after a successful copy.
            frm.Dispose()
            frm = Nothing

            SubModeCopyAdd_2()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If frm IsNot Nothing Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex2 As Exception
                End Try
            End If
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F11 toggles the header group. When it reappears in a confirmation mode, ShrinkHeaderPanel
    ''' runs first. Calling spd1_Enter then puts focus back on the overlay editor when no mouse down
    ''' is pending.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim msg As String = ""
        Try
            grpHd.Visible = Not grpHd.Visible
            If grpHd.Visible Then
                If m_Mode = MyMode.Add_2 OrElse m_Mode = MyMode.Delete_2 OrElse m_Mode = MyMode.Edit_2 Then
                    ShrinkHeaderPanel(msg)
                End If
                spd1_Enter(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
