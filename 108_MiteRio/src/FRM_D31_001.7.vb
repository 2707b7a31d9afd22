' Handles keyboard, mouse and context-menu events for the multi-row detail grid spd1 and the
' floating editors shown over its cells. Each grid record spans m_SpdInfo.DanSuu physical rows, so
' handlers first reduce m_curRow to the record's top row and then reach a field through
' m_SpdInfo.Fld(n).Dan, a row offset within the record, and Fld(n).Retu, its column. ShowEditor
' places an editor over a cell, HideEditor removes it, and CellUpdateFromEditor pushes editor text
' into the cell; the key handlers set the editor's Modified flag True around that call and reset
' it afterwards. Keys a handler does not mark as handled fall through to FncItiranKeyDown, and
' caught exceptions are reported in a message box titled C_GAMEN_NAME.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    'スプレッド

    '画面権限設定

    'ターゲット（計上基準ターゲット・計上基準ターゲットの親）

    '主なマスタ情報

    Private Sub txtEditorStr_Nm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorStr_Nm.KeyDown
        Dim ErrMsg As String
        Dim intTagIdx As Integer
        Dim NewRow As Integer
        Dim NewCol As Integer

        Dim tmpRH As String
        Dim tmpSuB As String
        Dim tmpSubHiz As String

        ErrMsg = ""

        tmpRH = ""
        tmpSuB = ""
        tmpSubHiz = ""

        Try
            ' Top row of the record holding the current cell: with DanSuu 3 and m_curRow 7, 7 Mod
            ' 3 is 1, so rcnt is 6. Every field below is read at rcnt plus that field's Dan
            ' offset.
            Dim rcnt As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '編集可否判定
            intTagIdx = CInt(txtEditorStr_Nm.Tag)
            Dim blnEdit As Boolean = SpdComm.GetCellState_Editable(spd1_Main, rcnt + m_SpdInfo.Fld(intTagIdx).Dan, m_SpdInfo.Fld(intTagIdx).Retu)

            Select Case e.KeyCode

                Case Keys.F4
                    Select Case intTagIdx
                        Case 5
                            '摘要名称欄でF4.
                            Dim tameflg As String = SpdComm.GetCellValue_String(spd1_Main, rcnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
                            If tameflg = "190" Then
                                '後から引き当て
                                If FK02.FK02_Search_Tekiyou(Me.txtTekiCd.Text, True) = 0 Then
                                    ' The update button is enabled only when the looked-up code
                                    ' differs from the code already typed.
                                    If Me.txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                                        Call ChangeKosinBtnStateToCanUse()
                                    End If

                                    ' The editor is refreshed from the cell before the cell is
                                    ' overwritten with the two name parts joined together.
                                    Call EditorUpdateFromCell()

                                    'セットしておく
                                    SpdComm.SetCellValue_String(spd1_Main, rcnt + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, FK02.gusrFK02_Tekiyou.TEKI_NM1 + FK02.gusrFK02_Tekiyou.TEKI_NM2, True)

                                End If

                                '同行で次のセルEDITへ移動(NoSkip)
                                If e.Control = False And e.Alt = False And e.Shift = False Then
                                    ' Commits the current editor text before the search, so
                                    ' nothing typed is lost when the editor is hidden.
                                    Call CellUpdateFromEditor(Nothing)

                                    '初めに次の位置へ移動となるセルを調べる
                                    SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, NewRow, NewCol)

                                    ' When no other cell can take the editor, the handler returns
                                    ' here. e.Handled stays False, yet FncItiranKeyDown is not
                                    ' called because the method exits first. The Finally block
                                    ' still runs, but ErrMsg is empty, so no message appears.
                                    If NewRow = m_curRow And NewCol = m_curCol Then
                                        'セルの移動がなかったら終了する
                                        Exit Sub
                                    End If
                                    ' Marked as handled only once a move is certain, so the F4 key
                                    ' is not passed on to the grid.
                                    e.Handled = True

                                    'もとのエディタを一旦消し、位置を決める
                                    Call HideEditor(True)
                                    spd1_Main.SetActiveCell(NewRow, NewCol)
                                    Call ShowEditor(NewRow, NewCol, True, True)

                                End If
                            End If

                    End Select

                Case Keys.Delete, Keys.Back

                    Select Case intTagIdx
                        Case 5

                        Case 38
                    End Select

                Case Keys.F
                    '前行複写
                    If e.Alt = False AndAlso e.Control AndAlso e.Shift = False Then
                        ' Blocks the copy on the first record: with DanSuu 2, rcnt 0 is skipped,
                        ' while rcnt 2 reads rows 0 and 1 shifted by the field's Dan offset.
                        If rcnt >= m_SpdInfo.DanSuu Then
                            Select Case intTagIdx
                                Case 5
                                    e.Handled = True
                                    tmpRH = SpdComm.GetCellValue_String(spd1_Main, rcnt - m_SpdInfo.DanSuu + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)
                                    '2020.12.8 に摘要コードをコピー.
                                    txtEditorStr_Nm.Text = tmpRH
                                    ' Modified is set True only for the commit call and cleared
                                    ' right after it, so the copied value is written to the cell
                                    ' without leaving the editor marked as changed.
                                    txtEditorStr_Nm.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                ' Fields 6, 24 and 25 follow the same copy steps as field 5; only
                                ' the source field differs.
                                Case 6
                                    e.Handled = True
                                    tmpSuB = SpdComm.GetCellValue_String(spd1_Main, rcnt - m_SpdInfo.DanSuu + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu)
                                    txtEditorStr_Nm.Text = tmpSuB
                                    txtEditorStr_Nm.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                Case 24
                                    e.Handled = True
                                    tmpSubHiz = SpdComm.GetCellValue_String(spd1_Main, rcnt - m_SpdInfo.DanSuu + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu)
                                    txtEditorStr_Nm.Text = tmpSubHiz
                                    txtEditorStr_Nm.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                Case 25
                                    e.Handled = True
                                    tmpSubHiz = SpdComm.GetCellValue_String(spd1_Main, rcnt - m_SpdInfo.DanSuu + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu)
                                    txtEditorStr_Nm.Text = tmpSubHiz
                                    txtEditorStr_Nm.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorStr_Nm.Modified = False
                                Case Else
                            End Select
                        End If
                    End If

                Case Else

            End Select

            ' Keys not consumed above, including every key in the empty branches, go to the shared
            ' list handler for movement and resizing.
            If e.Handled = False Then
                'リサイズその他のキー制御
                Call FncItiranKeyDown(sender, e)
            End If
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message shows this
            ' handler's class and name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally runs after Exit Sub as well, but the box appears only when the Catch block
            ' filled ErrMsg.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub txtEditorStr_Nm_TextChanging(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.TextChangingEventArgs) Handles txtEditorStr_Nm.TextChanging
        Dim ErrMsg As String
        Dim intTagIdx As Integer

        ErrMsg = ""

        Try
            ' Same Tag convention as the KeyDown handler: it holds the index of the field the
            ' editor is on.
            intTagIdx = CInt(txtEditorStr_Nm.Tag)
            Select Case intTagIdx
                Case 12
                    ' For field 12, e.Result is the text as it would be after the change. Only the
                    ' single letters "P" and "K" pass; anything else is cancelled, including an
                    ' empty result, so typing cannot clear the field.
                    Select Case e.Result
                        Case "P", "K"
                            '有効.
                        Case Else
                            '無効値.
                            e.Cancel = True
                    End Select
                Case Else
            End Select

            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Also bound to KeyDownArrow, so arrow keys reach this handler and then go to FncItiranKeyDown
    ''' unless handled here.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim ErrMsg As String
        Dim intTagIdx As Integer

        Dim arrRcnt As Integer = 0

        Dim strDnk As String = ""
        Dim intDnki As Integer = 0
        Dim strTki As String = ""
        Dim curTanG As Decimal = 0
        Dim txt As Ctl_GcColorNum

        Dim retGTanka As String = "P"

        ErrMsg = ""

        Try
            ' Record top row, computed as in the string editor handler, for example m_curRow 5
            ' with DanSuu 2 gives 4.
            arrRcnt = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode

                Case Keys.Delete, Keys.Back
                    '符号設定かつ'-'が設定されていれば削除する.
                    txt = txtEditorNum
                    ' Acts only when the whole text is selected, so the delete clears the entire
                    ' value.
                    If txt.SelectedText = txt.Text Then
                        Select Case CInt(txtEditorNum.Tag)
                            Case 13
                                '数量
                            Case 14, 15, 16, 19, 20, 22, 23
                                ' For these amount-style fields, a sign setting other than
                                ' NoControl is cleared, so the value that follows is not forced to
                                ' a sign. Field 13 is left unchanged.
                                If txt.ValueSign <> ValueSignControl.NoControl Then
                                    txt.ValueSign = ValueSignControl.NoControl
                                End If
                            Case Else
                                'その他は何もしない.
                        End Select

                    End If

                Case Keys.Add, Keys.Oemplus
                    '[+]はPLSに.
                    txt = txtEditorNum
                    Select Case CInt(txtEditorNum.Tag)
                        Case 13
                        Case 14, 15, 16, 19, 20, 22, 23
                            ' Pressing plus on the same fields clears any sign control in the same
                            ' way.
                            If txt.ValueSign <> ValueSignControl.NoControl Then
                                txt.ValueSign = ValueSignControl.NoControl
                            End If

                        Case Else
                    End Select

                Case Keys.Space, Keys.F4
                    '仕入単価検索ボタン.
                    intTagIdx = CInt(txtEditorNum.Tag)
                    Select Case intTagIdx
                        Case 22 '自由欄
                            ' Space and F4 open the price lookup only while the editor's first
                            ' side button is visible; otherwise the key is passed on.
                            If txtEditorNum.SideButtons(0).Visible Then
                                e.Handled = True

                                '単価(個別)を取得する.
                                strDnk = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
                                intDnki = FK07.FK07_GetDenkuIdx(m_DenkuSir, strDnk)
                                strTki = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
                                retGTanka = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)

                                If FK08.ShowSirTnkBox(Me, m_FK08SirTnkArg, strTki, retGTanka, curTanG) = 0 Then
                                    '商品に対する対象取引先の標準単価に更新.
                                    curTanG = Math.Abs(curTanG) * m_DenkuSir(intDnki).TANKA_FUGO
                                    ' Writes only when the editor is empty or holds a different
                                    ' value, so an unchanged price does not trigger a commit.
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanG Then
                                        txtEditorNum.Value = curTanG
                                        txtEditorNum.Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                Else
                                    'キャンセルは何もしない.
                                End If
                            End If
                        Case 19
                            If txtEditorNum.SideButtons(0).Visible Then
                                e.Handled = True

                                strDnk = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
                                intDnki = FK07.FK07_GetDenkuIdx(m_DenkuSir, strDnk)
                                strTki = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
                                retGTanka = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)

                                ' Field 19 uses the foreign-currency variant of the dialog, which
                                ' is also passed the target's currency code and its unit price
                                ' digit setting.
                                If FK08.ShowSirTnkBox_Gai(Me, m_FK08SirTnkArg, strTki, retGTanka, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, curTanG) = 0 Then
                                    curTanG = Math.Abs(curTanG) * m_DenkuSir(intDnki).TANKA_FUGO
                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanG Then
                                        txtEditorNum.Value = curTanG
                                        txtEditorNum.Modified = True
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False
                                    End If
                                End If
                            End If

                        Case Else

                    End Select

                ' F3 opens the reference dialog for fields 22 and 19 even when the side button is
                ' hidden, and it always consumes the key.
                Case Keys.F3
                    '単価参照.
                    intTagIdx = CInt(txtEditorNum.Tag)
                    Select Case intTagIdx
                        Case 22
                            e.Handled = True

                            strDnk = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
                            intDnki = FK07.FK07_GetDenkuIdx(m_DenkuSir, strDnk)
                            strTki = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
                            retGTanka = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)

                            ' The dialog receives the trimmed supplier code and the target
                            ' currency; a return of 0 means a price was chosen.
                            If FK18Sir.ShowSansyo(Me, m_Sirsk.CD.Trim(), strTki, m_Target.TUKA_CD, curTanG, retGTanka) = 0 Then
                                curTanG = Math.Abs(curTanG) * m_DenkuSir(intDnki).TANKA_FUGO
                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanG Then
                                    txtEditorNum.Value = curTanG
                                    txtEditorNum.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                    ' Only when the price changed, the retGTanka value is written
                                    ' back to field 12 without the final flag, and
                                    ' SpdInput_On_GTankaFl then updates the record at arrRcnt.
                                    SpdComm.SetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, retGTanka, False)
                                    Call SpdInput_On_GTankaFl(arrRcnt, False, True)
                                End If
                            End If
                        Case 19
                            e.Handled = True

                            strDnk = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
                            intDnki = FK07.FK07_GetDenkuIdx(m_DenkuSir, strDnk)
                            strTki = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
                            retGTanka = SpdComm.GetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)

                            If FK18Sir.ShowSansyo(Me, m_Sirsk.CD.Trim(), strTki, m_Target.TUKA_CD, curTanG, retGTanka) = 0 Then
                                curTanG = Math.Abs(curTanG) * m_DenkuSir(intDnki).TANKA_FUGO
                                If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> curTanG Then
                                    txtEditorNum.Value = curTanG
                                    txtEditorNum.Modified = True
                                    Call CellUpdateFromEditor(Nothing)
                                    txtEditorNum.Modified = False
                                    SpdComm.SetCellValue_String(spd1_Main, arrRcnt + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, retGTanka, False)
                                    Call SpdInput_On_GTankaFl(arrRcnt, False, True)
                                End If
                            End If
                    End Select

            End Select

            If e.Handled = False Then
                'リサイズその他のキー制御
                Call FncItiranKeyDown(sender, e)
            End If
            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub cboEditor_Nyuuka_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEditor_Nyuuka.SelectedIndexChanged
        Dim ErrMsg As String

        ErrMsg = ""

        Try
            ' While this flag is set, index changes are ignored entirely.
            If m_bEventPass_cboNyuukaFl Then
                Exit Sub
            End If
            Dim rcnt As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '受領数＋入荷数のチェックをし、強制設定する.
            Dim jyur, nyuk, suiryo As Decimal
            ' Fields 15 and 58 are added together and compared with field 62 to decide whether the
            ' choice matches the quantities.
            jyur = SpdComm.GetCellValue_Decimal(spd1_Main, rcnt + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)
            nyuk = SpdComm.GetCellValue_Decimal(spd1_Main, rcnt + m_SpdInfo.Fld(58).Dan, m_SpdInfo.Fld(58).Retu)
            suiryo = SpdComm.GetCellValue_Decimal(spd1_Main, rcnt + m_SpdInfo.Fld(62).Dan, m_SpdInfo.Fld(62).Retu)


            ' SelectedIndex 0 and 1 become cases 1 and 2.
            Select Case cboEditor_Nyuuka.SelectedIndex + 1
                Case 1  '全納品
                    ' Case 1 conflicts when the sum falls short of a nonzero field 62: 3 + 2 = 5 <
                    ' 10 asks. Any answer but Yes moves the choice to index 1.
                    If jyur + nyuk < suiryo AndAlso suiryo <> 0 Then
                        If MessageBox.Show("この行は全数入荷していません。" & vbCrLf & "全数入荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            '強制設定.
                            cboEditor_Nyuuka.SelectedIndex = 1 '(2-1)
                        End If
                    End If
                Case 2  '一部
                    ' Case 2 conflicts when the sum reaches field 62, or field 62 is 0. If the
                    ' reassignment re-raises this event, the opposite case's test is false for the
                    ' same numbers, so no second prompt appears.
                    If jyur + nyuk >= suiryo OrElse suiryo = 0 Then
                        If MessageBox.Show("この行は全数入荷しています。" & vbCrLf & "一部入荷扱いにしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then
                            '強制設定.
                            cboEditor_Nyuuka.SelectedIndex = 0 '(1-1)
                        End If
                    End If

            End Select

            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles only cboEditor_Tani. It has no Try block, so a sender that is not a Ctl_GcColorCombo
    ''' makes DirectCast throw.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboEditor_Tani.KeyPress

        'この画面を継承 → 支払伝票入力(支払行に空行が出来る)　で問題が発生したので追加
        '(新しく出来る行の選択状態がおかしくなる→移動系のキーを押すと落ちる)

        '全角スペースキーでドロップダウン(ドロップアップ)のリストを展開
        If CStr(e.KeyChar) = "　" Then
            ' Marking the key as handled stops the full-width space from being typed while it
            ' toggles the list.
            e.Handled = True
            Dim dd As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
            dd.DroppedDown = Not (dd.DroppedDown)
        End If

    End Sub


    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim intFldIdx As Integer
        Dim intDanIdx As Integer

        ' Converts the clicked row and column into a field index and a second index, which is
        ' passed on for field 0.
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, intFldIdx, intDanIdx)

        Select Case intFldIdx
            Case 0
                ' A button in field 0 updates the delete check for that record; both field 0 and
                ' field 28 then enable the update button.
                Call SpdInput_On_DelChk(intDanIdx)
                Call ChangeKosinBtnStateToCanUse()

            Case 28
                Call ChangeKosinBtnStateToCanUse()

        End Select


    End Sub

    Private Sub spd1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick

        Dim ErrMsg As String
        ErrMsg = ""

        Try
            ' The row menu opens only for a right click on a row header, and only when the
            ' screen's permission allows editing.
            If e.RowHeader AndAlso e.Button = MouseButtons.Right AndAlso m_GamenKyoka.EditValue Then
                ' A nonzero result cancels the menu. If ChangeMenuEnabled left text in ErrMsg, the
                ' Finally block still shows it.
                If ChangeMenuEnabled(e.Row, ErrMsg) <> 0 Then
                    Exit Sub
                End If
                'コンテキストメニューを表示する
                mnuSpd.Show(Me.spd1, e.X, e.Y)
            End If

            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged

    End Sub

    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.Enter
        ' When the grid gets focus without the mouse-down flag set, focus goes straight into the
        ' visible, enabled cell editor. The flag is cleared either way, so it applies only once.
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ' Entering a cell opens the editor there and clears the mouse flag, because the cell
        ' change is now being handled.
        Call ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell hides the editor with the same True argument used before every ShowEditor
        ' call in this class.
        Call HideEditor(True)
    End Sub

    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        ' A horizontal scroll moves the editor only when its column is not frozen, because frozen
        ' columns do not move on screen.
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If

    End Sub

    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        '標準以外の場合 下の Enterイベントで SetFocus() するとガタつくので
        '2015.11.7 MouseDDで cell の処理中であることを Enter時に判断する
        m_SpdMouseDownFlg = True

    End Sub

    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        ' Same rule for vertical scrolling: editors on frozen rows stay where they are.
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBd_Spd.Leave
        ' Commits pending editor text when focus leaves the panel around the grid, passing the
        ' control that now has focus.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    Private Sub mnuRowIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowIns.Click
        Dim ErrMsg As String

        ErrMsg = ""

        Try

            Dim rcnt As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Inserts a new record at the current record's top row, then renumbers the records
            ' before the editor is reopened.
            Call SpdAddNewRow(rcnt, "")
            Call SpdReNumber()
            Call HideEditor(True)
            ' The editor reopens on field 4 of the inserted record, and the totals are
            ' recalculated with -1 as their argument.
            Call ShowEditor(rcnt + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, True, False)
            Call RefreshTotal(-1)
            Call ChangeKosinBtnStateToCanUse()

            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub mnuRowUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRowUp.Click
        Dim ErrMsg As String

        ErrMsg = ""

        Try

            Dim rcnt As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)      'フォーカスのあるデータ行

            'スプレッド１行上へ
            spd1_Main.SwapRange(rcnt, -1, rcnt - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            Call SpdReNumber()
            Call HideEditor(True)
            ' The editor follows the moved record: the same column, DanSuu rows higher, so row 5
            ' becomes row 3.
            Call ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)
            Call ChangeKosinBtnStateToCanUse()

            Exit Sub

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
