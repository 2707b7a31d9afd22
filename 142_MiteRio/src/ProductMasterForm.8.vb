' Drives the product master screen's spreadsheet editing: it shows a help line when a control
' gains focus, fills the floating combo editor for the current cell, and moves the floating editor
' between cells on arrow, Home, End, Enter and Tab keys. It also writes the result of a reference
' lookup into a neighbouring cell and reloads the list in the background. The fields m_curRow and
' m_curCol hold the cell the editor sits on. SetItiranCboList sets them, and the key and lookup
' handlers read them. A reload runs in order: FncShowItiran disables the form and starts
' bgWorkerHyoji, then DoWork builds the search conditions on the UI thread and calls GetHin into
' m_hinData on the worker thread.
Imports FarPoint.Win.Spread


Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "変数"
    '★一覧データ


    '現在表示中セル位置

#End Region

    ''' <summary>
    ''' One Enter handler serves every function key and search control and picks the help text by
    ''' the sender's Name. The F8 text is built from the button's current caption, so it follows
    ''' whatever label F8 shows at that moment. Controls with no matching case, including F7, clear
    ''' the help line.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, _
                                                                                         btnF6.Enter, _
                                                                                         btnF7.Enter, _
                                                                                         btnF8.Enter, _
                                                                                         btnF9.Enter, _
                                                                                         btnF10.Enter, _
                                                                                         btnF11.Enter, _
                                                                                         btnF12.Enter, _
                                                                                         txtJoken.Enter, _
                                                                                         _displayButton.Enter, _
                                                                                         cboItiranJigyou.Enter, _
                                                                                         radSearchKm.Enter, _
                                                                                         radSearchNm.Enter, _
                                                                                         radSearchCd.Enter
        Select Case DirectCast(sender, Control).Name
            Case btnF5.Name : Me.lblSetumei.Text = "【登録】入力内容を保存します"
            Case btnF6.Name : Me.lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case btnF7.Name : Me.lblSetumei.Text = ""
            Case btnF8.Name : Me.lblSetumei.Text = "【" & Me.btnF8.Text & "】" & "表示方法を" & Me.btnF8.Text & "に変更します"
            Case btnF9.Name : Me.lblSetumei.Text = "【削除】表示中の商品を削除します"
            Case btnF10.Name : Me.lblSetumei.Text = "【印刷、出力】商品の印刷、エクセル出力、テキスト出力します"
            Case btnF11.Name : Me.lblSetumei.Text = "【複写】現在選択中の商品を新規商品に複写します"
            Case btnF12.Name : Me.lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case cboItiranJigyou.Name : Me.lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case radSearchCd.Name : Me.lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case radSearchNm.Name : Me.lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case radSearchKm.Name : Me.lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case txtJoken.Name : Me.lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case _displayButton.Name : Me.lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else : Me.lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Gets the floating combo ready for the cell at PI_Row and PI_Col. It records that cell as
    ''' current, then fills cboItiranCombo by column. Columns 10, 22, 24 and 26 copy the items of an
    ''' existing form combo. The other listed columns use a value list held by the form. After
    ''' filling, it selects the entry that matches the text of the cell to the left. Columns not
    ''' listed leave the combo empty.
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strMsg As String = ""
        Dim ii As Integer
        Dim listVal As List(Of MstDef.gtypValList) = Nothing
        Try
            ' KeyDown navigation and SansyoSelected read these two fields to know which cell is
            ' being edited, so they must be set before the editor is used.
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Clearing first stops entries from the previously edited column from piling up in the
            ' shared combo.
            cboItiranCombo.Items.Clear()
            Select Case m_curCol
                Case 10   '大分類
                    ' The display Text and the Tag value are copied as they are, so the grid cell
                    ' gets the same codes the form combo uses.
                    For ii = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(ii).Text, cboJigyou.Items(ii).Tag)
                    Next
                Case 12  '在庫要否
                    listVal = m_listZaikoYouhi
                Case 16  'ロット管理
                    listVal = m_listLotFl
                Case 48  '課税区分（売上）
                    listVal = m_listKazeiUri
                Case 50   '課税区分 （仕入）
                    listVal = m_listKazeiSir
                Case 57  '換算方法
                    listVal = m_listKngHsuFl
                Case 59  '換算率要否
                    listVal = m_listKakerituYouhi
                Case 18  '棚方法
                    listVal = m_listTanaHou
                Case 20  '原価方法
                    listVal = m_listGenkaHou
                Case 22   '単価設定区分
                    For ii = 0 To cboTankaFl.Items.Count - 1
                        cboItiranCombo.AddList(cboTankaFl.Items(ii).Text, cboTankaFl.Items(ii).Tag)
                    Next
                Case 24
                    For ii = 0 To cboGenTankaFl.Items.Count - 1
                        cboItiranCombo.AddList(cboGenTankaFl.Items(ii).Text, cboGenTankaFl.Items(ii).Tag)
                    Next
                Case 26
                    For ii = 0 To cboZaiTankaFl.Items.Count - 1
                        cboItiranCombo.AddList(cboZaiTankaFl.Items(ii).Text, cboZaiTankaFl.Items(ii).Tag)
                    Next
                Case 110  '使用区分
                    listVal = m_listSiyoKbn
            End Select

            ' listVal stays Nothing for the columns copied from form combos, so this block handles
            ' only the value-list columns.
            If listVal IsNot Nothing Then
                ' For columns 20 and 18, the list is filtered by the value in column 15 of the
                ' same row. When it is 1, only entries whose value is 21 are offered; otherwise
                ' every entry except 21 is offered. An empty column 15 gives CInt(Nothing) = 0 and
                ' takes the second branch.
                If m_curCol = 20 Then
                    If CInt(Me.spdMaster.ActiveSheet.Cells(PI_Row, 15).Value) = 1 Then
                        For ii = 0 To listVal.Count - 1
                            If CInt(listVal(ii).value) = 21 Then
                                cboItiranCombo.AddList(listVal(ii).nm, listVal(ii).value)
                            End If
                        Next
                    Else
                        For ii = 0 To listVal.Count - 1
                            If CInt(listVal(ii).value) <> 21 Then
                                cboItiranCombo.AddList(listVal(ii).nm, listVal(ii).value)
                            End If
                        Next
                    End If
                ElseIf m_curCol = 18 Then
                    If CInt(Me.spdMaster.ActiveSheet.Cells(PI_Row, 15).Value) = 1 Then
                        For ii = 0 To listVal.Count - 1
                            If CInt(listVal(ii).value) = 21 Then
                                cboItiranCombo.AddList(listVal(ii).nm, listVal(ii).value)
                            End If
                        Next
                    Else
                        For ii = 0 To listVal.Count - 1
                            If CInt(listVal(ii).value) <> 21 Then
                                cboItiranCombo.AddList(listVal(ii).nm, listVal(ii).value)
                            End If
                        Next
                    End If
                Else
                    ' Every other value-list column offers the whole list, unfiltered.
                    For ii = 0 To listVal.Count - 1
                        cboItiranCombo.AddList(listVal(ii).nm, listVal(ii).value)
                    Next
                End If
            End If
            ' The current selection comes from the text of column PI_Col - 1. For example, editing
            ' column 12 matches against the text shown in column 11.
            FK04_GetComboSelectIndex(cboItiranCombo, Me.spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)
        Catch ex As Exception
            ' StackFrame(0) is this method, so the message holds the exception text, the declaring
            ' type and the method name. The Finally block shows a message only when one was built,
            ' so a successful call stays silent.
            Dim st As New StackFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sends KeyDown from every floating editor to one navigation routine; txtItiranNum also sends
    ''' its KeyDownArrow event there.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranMstCd.KeyDown, _
                                                                txtItiranStr.KeyDown, txtItiranCd.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, txtItiranDate.KeyDown, _
                                                                cboItiranCombo.KeyDown, cboItiranTaniNm.KeyDown, _
                                                                txtItiranDaijinHjo.KeyDown, txtItiranDaijinKmk.KeyDown, txtItiranYayoiHjo.KeyDown, txtItiranBugyoHjo.KeyDown, txtItiranBugyoKmk.KeyDown, _
                                                                cboItiranGTankaFlNm.KeyDown, cboItiranTankaFlNm.KeyDown, cboItiranZaiTankaFlNm.KeyDown

        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' When the focused control's name begins with "txtItiran" or "cboItiran" (the first nine
    ''' characters), Tab moves focus to the control after spdMaster in tab order instead of into the
    ''' editor's neighbours. Returning True stops the form's default Tab handling. Every other key
    ''' and control falls through to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean

        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(Me.spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' Moves the floating editor between grid cells. Each key follows the same pattern: it does
    ''' nothing when a dropdown is open or a modifier key is held, checks the grid edge, marks the
    ''' key handled, hides the editor with HideEditor(True), works out the target cell and reopens
    ''' the editor there. The return value tells the caller whether the key was used.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strMsg As String = ""
        Dim row As Integer
        Dim col As Integer
        Try
            ' With a dropdown open, the keys are left to the list so the user can pick an item.
            If GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If
            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        ' Handled is set before the editor is hidden, so the Enter key is not also
                        ' processed by the control.
                        e.Handled = True
                        Call HideEditor(True)

                        'フォーカスを次のセルに移動

                        SubSearchNextCell(Me.spdMaster.ActiveSheet, m_curRow, m_curCol, row, col)
                        Call ShowEditor(row, col)
                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' At the top row the key is left unhandled, so the editor stays put and
                        ' the method returns False.
                        If m_curRow = 0 Then
                            Exit Try
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow - 1
                        col = m_curCol

                        Call ShowEditor(row, col)
                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' The same edge rule applies at the last row: RowCount - 1 is the lowest
                        ' reachable row.
                        If m_curRow = Me.spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow + 1
                        col = m_curCol

                        Call ShowEditor(row, col)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' For text and number editors, Left leaves the cell only when the caret
                        ' sits at position 0 with nothing selected; otherwise Left just moves the
                        ' caret inside the text. Combo editors skip this check and always move.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow
                        col = m_curCol
                        ' Searches left for the nearest visible column. For example, from column
                        ' 12 with column 11 hidden and column 10 visible, it lands on 10. If no
                        ' column to the left is visible, col stays m_curCol and the editor reopens
                        ' in the same cell.
                        For ii = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(ii).Visible = True Then
                                col = ii
                                Exit For
                            End If
                        Next ii

                        Call ShowEditor(row, col)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' Right leaves the cell only when the caret is at the end of the
                                ' text (SelectionStart equals Text.Length) and nothing is
                                ' selected.
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow
                        col = m_curCol
                        ' This mirrors the leftward search: it stops at the first visible column
                        ' to the right, or stays on the current column if none is visible.
                        For ii = m_curCol + 1 To Me.spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(ii).Visible = True Then
                                col = ii
                                Exit For
                            End If
                        Next ii
                        Call ShowEditor(row, col)
                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        ' Home uses the same caret-at-start rule as Left before jumping.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow
                        ' Home always jumps to the fixed column 2 of the current row.
                        col = 2

                        Call ShowEditor(row, col)
                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = Me.spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        ' End uses the same caret-at-end rule as Right before jumping.
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True
                        Call HideEditor(True)

                        row = m_curRow
                        ' End always jumps to the fixed column 115 of the current row.
                        col = 115

                        Call ShowEditor(row, col)
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' True only when a move took place. A boundary stop, an open dropdown, a modifier key or
        ' an unhandled key gives False.
        Return e.Handled
    End Function

    ''' <summary>
    ''' After a code is chosen from the reference lookup, the value of txtItiranMstCd.m_Rm is
    ''' written into a cell picked by the current column. Column 13 writes to 14, 60 to 61 and 62 to
    ''' 63. For 27, 29, 31, 33, 35 and 37 it writes into the current column itself. Any other column
    ''' is left unchanged.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        With Me.spdMaster.ActiveSheet
            Select Case m_curCol
                Case 13
                    .Cells(m_curRow, 14).Text = txtItiranMstCd.m_Rm
                Case 27, 29, 31, 33, 35, 37
                    .Cells(m_curRow, m_curCol).Text = txtItiranMstCd.m_Rm
                Case 60
                    .Cells(m_curRow, 61).Text = txtItiranMstCd.m_Rm
                Case 62
                    .Cells(m_curRow, 63).Text = txtItiranMstCd.m_Rm
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Starts a reload of the list. It returns 0 once the background worker has been started, not
    ''' when the data has arrived, and -255 when the user declines or an exception occurs.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim strMsg As String = ""
        Dim RtnVal As Integer = -255

        Try

            '2016.04.04
            If btnF5.Enabled = True Then
                ' btnF5 being enabled is taken to mean that edits are not yet saved. Button2 makes
                ' "No" the default choice, and "No" reopens the editor on the active cell without
                ' reloading.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Call ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            Call FK01_WriteOpeLog("一覧表示", "事業所コード: " & Me.cboItiranJigyou.Text)

            Call HideEditor(True)
            lblSetumei.Text = ""
            ' The form stays disabled, with the wait cursor and progress animation running, after
            ' this method returns, so no input reaches the grid while the worker reads data.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()

            ' The grid is emptied before the reload, so rows from the old list are not mixed with
            ' the new ones.
            Me.spdMaster.ActiveSheet.RowCount = 0

            ''画面データ取得、一覧表示
            bgWorkerHyoji.RunWorkerAsync()

            ' If RunWorkerAsync throws, for example because the worker is already busy, the Catch
            ' block below restores the form instead of leaving it disabled.
            RtnVal = 0
        Catch ex As Exception
            Dim st As New StackFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
            ' The UI is restored only on failure, because on the success path the form must stay
            ' disabled while the worker runs.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After a reported error the screen switches to the InitErr mode.
                SubChangeMode(MyMode.InitErr)

            End If
        End Try

        Return RtnVal
    End Function

    ''' <summary>
    ''' Runs on a worker thread. Every read of the form's controls goes through Me.Invoke, and
    ''' GetHin is called outside that delegate so the query does not block the UI. e.Result is -255
    ''' on failure and 0 on success.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, _
                 e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strMsg As String = ""


        Try
            e.Result = -255

            ' Invoke blocks until the delegate finishes on the UI thread, so m_Joken is fully
            ' filled in before GetHin reads it.
            Me.Invoke(New MethodInvoker(Sub()
                With MDL_M52_Main._product.m_Joken
                    ' Initialize clears the previous search. SiyoKbn is set to All first, so if
                    ' neither usage box is checked the search still covers all.
                    .Initialize()
                    .SiyoKbn = MstDef.defFindSiyoKbn.All
                    .HinBnrCd1 = Me.txtFindHinBnrCd1.Text
                    .HinBnrCd2 = Me.txtFindHinBnrCd2.Text
                    .HinBnrCd3 = Me.txtFindHinBnrCd3.Text
                    .HinBnrCd4 = Me.txtFindHinBnrCd4.Text
                    .HinBnrCd5 = Me.txtFindHinBnrCd5.Text
                    .HinBnrCd6 = Me.txtFindHinBnrCd6.Text
                    .SirskCd = Me.txtFindSirskCd.Text
                    .SoukoCd = Me.txtFindSoukoCd.Text

                    ' For each checkbox pair: both checked gives All, one checked gives that
                    ' option, and neither checked keeps the value left by Initialize.
                    If Me.chkFindZaikoYou.Checked = True And Me.chkFindZaikoHi.Checked = True Then
                        .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.All
                    Else
                        If Me.chkFindZaikoYou.Checked = True Then
                            .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.Need
                        ElseIf Me.chkFindZaikoHi.Checked = True Then
                            .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.NotNeed
                        End If
                    End If

                    ' KouseiFl is built as a sum: the general box adds 1 and the other box adds 2.
                    ' Both checked adds 3 to the value left by Initialize.
                    If Me.chkFindKoseiIppan.Checked = True Then
                        .KouseiFl += 1
                    End If
                    If Me.chkFindKoseiKansei.Checked = True Then
                        .KouseiFl += 2
                    End If


                    If Me.chkFindSiyoOn.Checked = True And Me.chkFindSiyoOff.Checked = True Then
                        .SiyoKbn = MstDef.defFindSiyoKbn.All
                    Else
                        If Me.chkFindSiyoOn.Checked = True Then
                            .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOn
                        ElseIf Me.chkFindSiyoOff.Checked = True Then
                            .SiyoKbn = MstDef.defFindSiyoKbn.SiyoOff
                        End If
                    End If

                    If Me.chkFindLotFl_Normal.Checked = True And Me.chkFindLotFl_Lot.Checked = True Then
                        .LotFl = CLS_M52_Hin.enmFindLotFl.All
                    Else
                        If Me.chkFindLotFl_Normal.Checked = True Then
                            .LotFl = CLS_M52_Hin.enmFindLotFl.Normal
                        ElseIf Me.chkFindLotFl_Lot.Checked = True Then
                            .LotFl = CLS_M52_Hin.enmFindLotFl.Lot
                        End If
                    End If

                    ' A blank Tag on the selected office item means no office filter is applied.
                    If CStr(Me.cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                        .JigyouCd = CStr(Me.cboItiranJigyou.SelectedItem.Tag)
                    End If

                    ' The trimmed condition is written back to the box, so the user sees the text
                    ' that was actually searched.
                    Me.txtJoken.Text = Trim(Me.txtJoken.Text)
                    If Me.txtJoken.Text <> "" Then
                        ' The code and kana radio buttons take priority; if neither is checked,
                        ' the condition is matched against the name.
                        If Me.radSearchCd.Checked = True Then
                            .Cd_Like = Me.txtJoken.Text
                        ElseIf Me.radSearchKm.Checked = True Then
                            .Km_Like = Me.txtJoken.Text
                        Else
                            .Nm_Like = Me.txtJoken.Text
                        End If
                    End If

                End With
            End Sub))
            ' GetHin fills m_hinData. A negative result skips setting e.Result to 0, so the result
            ' stays -255, and any message GetHin put in strMsg is shown in the Finally block.
            If MDL_M52_Main._product.GetHin(m_hinData, strMsg) < 0 Then
                Exit Try
            End If


            e.Result = 0


        Catch ex As Exception
            Dim st As New StackFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged
    End Sub
End Class
