' Part of a form that lists customers in a spread grid so they can be linked to a report account,
' edits grid rows through overlay editor controls, and reloads the list on a background worker.
' Focus handlers write help text into lblSetumei, chosen by grid column index or by control name.
' SetItiranCboList records the edited cell in m_curRow/m_curCol and fills the shared combo editor;
' FncItiranKeyDown reads those fields to move the editor with Enter, arrows, Home and End, closing
' it with HideEditor and reopening it with ShowEditor. FncShowItiran asks before discarding
' unsaved input, disables the form, empties the grid and starts bgWorkerHyoji, whose DoWork resets
' the shared search conditions and loads m_WRRenkeiData through GetWRRenkeiData. Each routine
' turns an exception into a message holding its text plus the method's type and name, and shows it
' in Finally.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.ComponentModel

Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

#Region "定数・変数定義"

#End Region

#Region "部品イベント"

#Region "各部品にカーソルが当たったら説明文を表示する"
    ''' <summary>
    ''' Maps a grid column index to its help text. Columns 5–7, 9 and any index not listed clear the
    ''' label. The column 11 text builds its length limit from txtItiranMailAddress.MaxLength, so it
    ''' follows the editor setting; the column 12 text uses the fixed numbers 10 and 20.
    ''' </summary>
    Private Sub ShowSetumei(PI_Row As Integer, PI_Col As Integer)
        Select Case PI_Col
            Case 2
                lblSetumei.Text = "【連携区分】WebReportアカウントを追加する場合は「連携」に切り替えて更新してください"
            Case 3
                lblSetumei.Text = "【コード】ふくろう販売に登録している得意先コードです"
            Case 4
                lblSetumei.Text = "【得意先名１,２】ふくろう販売に登録している得意先名１、２、敬称です。敬称指定なしの場合は「御中」となります。送信メールの宛名に採用されます。"
            Case 8
                lblSetumei.Text = "【登録日】得意先をふくろう販売に登録した登録日時です"
            Case 10
                lblSetumei.Text = "【利用区分】WebReportの使用区分です"
            Case 11
                lblSetumei.Text = "【メールアドレス(メイン)】WebReportアカウントに登録するメールアドレスです。ふくろう販売に登録しているメールアドレスが初期表示されます。半角" & txtItiranMailAddress.MaxLength & "文字まで指定できます" & vbCrLf & "連携時にメールアドレスが入力されている行はアカウント登録通知メールを同時送信します"
            Case 12
                lblSetumei.Text = "【得意先略名】WebReportアカウントに登録する得意先略名です。ふくろう販売に登録している得意先略名が初期表示されます。全角" & 10 & "文字、半角" & 20 & "文字まで指定できます"
            Case 13
                lblSetumei.Text = "【ｱｶｳﾝﾄ名】WebReportのアカウント名です。連携時に自動でセットします"
            Case 14
                lblSetumei.Text = "【連携日】得意先をWebReportに連携した連携日時です"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' One handler for the Enter event of the function keys, the filter controls and the search
    ''' button. It dispatches on the control's Name string, so a renamed control falls to Case Else
    ''' and only clears the label.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) _
        Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter, _
                radRenkeiKbn_All.Enter, radRenkeiKbn_Sumi.Enter, radRenkeiKbn_Mi.Enter, radRenkeiKbn_Nasi.Enter, txtTokskCd.Enter, txtTokskNm.Enter, _
                txtTrkYmd_Fr.Enter, txtTrkYmd_To.Enter, _
                radRiyoKbn_All.Enter, radRiyoKbn_Riyo.Enter, radRiyoKbn_Teisi.Enter, txtMailAddress_Main.Enter, _
                txtAccountNm.Enter, txtTokskRm.Enter, txtRenkeiYmd_Fr.Enter, txtRenkeiYmd_To.Enter, _
                btnSearch.Enter

        ' Every event listed in Handles comes from a control, so this cast holds for all of them.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                '更新
                lblSetumei.Text = "【更新】入力内容を保存します"

            ' btnF6 through btnF11 have no help text and blank the label.
            Case "btnF6"
                '追加
                lblSetumei.Text = ""

            Case "btnF7"
                '削除
                lblSetumei.Text = ""

            Case "btnF8"
                '詳細表示
                lblSetumei.Text = ""

            Case "btnF9"
                '取消
                lblSetumei.Text = ""

            Case "btnF10"
                '確定
                lblSetumei.Text = ""

            Case "btnF11"
                '帳票
                lblSetumei.Text = ""

            Case "btnF12"
                '終了
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"


            ' Each radio group and each From/To date pair shares one help text.
            Case "radRenkeiKbn_All", "radRenkeiKbn_Sumi", "radRenkeiKbn_Mi", "radRenkeiKbn_Nasi"
                lblSetumei.Text = "【連携区分】指定した連携区分で絞り込みます"

            Case "txtTokskCd"
                lblSetumei.Text = "【得意先コード】コードを指定して絞り込みます"

            Case "txtTokskNm"
                lblSetumei.Text = "【得意先名】得意先名１，２を指定して絞り込みます"

            Case "txtTrkYmd_Fr", "txtTrkYmd_To"
                lblSetumei.Text = "【登録日】得意先を登録した日付を指定して絞り込みます"

            Case "radRiyoKbn_All", "radRiyoKbn_Riyo", "radRiyoKbn_Teisi"
                lblSetumei.Text = "【利用区分】指定した利用区分で絞り込みます"

            Case "txtMailAddress_Main"
                lblSetumei.Text = "【ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ)】WebReportアカウントに登録されているメールアドレスを指定して絞り込みます"

            Case "txtAccountNm"
                lblSetumei.Text = "【ｱｶｳﾝﾄ名】WebReportアカウントに登録されているアカウント名を指定して絞り込みます"

            Case "txtTokskRm"
                lblSetumei.Text = "【得意先略名】WebReportアカウントに登録されている得意先略名を指定して絞り込みます"

            Case "txtRenkeiYmd_Fr", "txtRenkeiYmd_To"
                lblSetumei.Text = "【連携日】得意先をWebReportに連携した日付を指定して絞り込みます"

            Case "btnSearch"
                lblSetumei.Text = "【検索】クリックすると指定した条件で検索します"

            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub
#End Region

#Region "一覧コンボボックスのリストを設定"
    ''' <summary>
    ''' Stores the target cell in m_curRow/m_curCol before anything else, so the key handler moves
    ''' from this cell even if filling the list fails.
    ''' </summary>
    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)
        Dim strMsg As String = String.Empty

        Dim i As Integer, list As List(Of MstDef.gtypValList) = Nothing
        Try
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Clearing first stops entries from the previously edited cell from staying in the
            ' shared combo.
            cboItiranCombo.Items.Clear()

            ' Only column 2 has a value list. For any other column, list stays Nothing and the
            ' combo is left empty.
            Select Case m_curCol
                Case 2
                    list = MDL_F92_Main.m_listRenkeiKbn
            End Select

            If list Is Nothing = False Then
                For i = 0 To list.Count - 1
                    Call cboItiranCombo.AddList(list(i).nm, list(i).value)
                Next
            End If

            ' Selects the entry matching the text of the column to the left of the edited cell;
            ' for PI_Col = 2 that is the text in column 1 of the same row.
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this method
            ' and its declaring type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally shows a message only when Catch has filled strMsg.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "一覧テキストボックスKEYDOWNイベント"

    '一覧テキストボックス
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtItiranMailAddress.KeyDown, txtItiranTokskRm.KeyDown, cboItiranCombo.KeyDown

        ' The three list editors share one key routine. The returned value is not used here; the
        ' effect comes from e.Handled being set inside the routine.
        Call FncItiranKeyDown(sender, e)

    End Sub

    'フォーカス移動用
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean

        ' Mid(…, 1, 9) takes the first nine characters of the name, so any control whose name
        ' starts with txtItiran or cboItiran counts as a list editor. Shift+Tab arrives as Tab Or
        ' Shift, is not equal to Keys.Tab, and goes to the base handler.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then

            ' Plain Tab leaves the grid for the control after spdMaster in tab order instead of
            ' moving between cells.
            If keyData = Keys.Tab Then
                '一覧からTABキーで出る時は次の項目へ移動
                SelectNextControl(spdMaster, True, True, True, True)
                ' Returning True marks the key as processed, so the base class does not move focus
                ' a second time.
                Return True
            End If

            Return MyBase.ProcessDialogKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    '一覧テキストボックスEnterキーダウンイベント
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean
        ' Moves the editor based on m_curRow/m_curCol. Each key acts only when no Ctrl, Alt or
        ' Shift modifier is held; then it sets e.Handled, closes the editor and reopens it at the
        ' new cell. Jumps to PROC_EXIT leave e.Handled unchanged, so the editor processes the key
        ' itself.
        Dim strMsg As String = String.Empty

        Dim lngNextRow As Integer
        Dim lngNextCol As Integer
        Dim i As Integer
        Try

            ' While the sender's dropdown is open, the keys are left to the dropdown and no cell
            ' move happens.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then GoTo PROC_EXIT

            Select Case e.KeyCode
                Case Keys.Enter
                    ' SubSearchNextCell works out the cell after the current one and fills
                    ' lngNextRow/lngNextCol.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)

                        '次のセルへ移動
                        Call SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, lngNextRow, lngNextCol)

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' In row 0 there is no row above, so the key is left to the editor.
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最上行に居る場合は何もしない
                        If m_curRow = 0 Then GoTo PROC_EXIT

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)

                        '１行上へ移動
                        lngNextRow = m_curRow - 1
                        lngNextCol = m_curCol

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' The last row is RowCount - 1; at that row the Down key is not taken.
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最下行に居る場合は何もしない
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then GoTo PROC_EXIT

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)

                        '１行下へ移動
                        lngNextRow = m_curRow + 1
                        lngNextCol = m_curCol

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' Left leaves the cell only when the caret sits at position 0 with no selection.
                ' Otherwise it moves the caret inside the text. Senders that are not one of the
                ' three checked types skip the caret test and move at once.
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最左列に居る場合は何もしない
                        If m_curCol = 0 Then GoTo PROC_EXIT


                        If TypeOf sender Is GcTextBox Then

                            '先頭に居る場合のみ
                            With CType(sender, GcTextBox)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcNumber Then

                            '先頭に居る場合のみ
                            With CType(sender, GcNumber)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcDateTime Then

                            '先頭に居る場合のみ
                            With CType(sender, GcDateTime)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        End If

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)

                        '列移動　→　表示列移動
                        lngNextRow = m_curRow
                        lngNextCol = m_curCol
                        ' Scans left for the nearest visible column. For example, from column 11
                        ' with column 10 hidden, it lands on 9. If no visible column exists to the
                        ' left, lngNextCol stays at m_curCol and the editor reopens in the same
                        ' cell.
                        For i = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then lngNextCol = i : Exit For
                        Next

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' Right mirrors Left: it leaves the cell only at the last column check and with
                ' the caret at the end of the text.
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最右列に居る場合は何もしない
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then GoTo PROC_EXIT

                        If TypeOf sender Is GcTextBox Then

                            '最後端に居る場合のみ
                            With CType(sender, GcTextBox)

                                ' The caret is at the end when SelectionStart equals Text.Length
                                ' and nothing is selected. With text "abc", that means position 3.
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcNumber Then

                            '最後端に居る場合のみ
                            With CType(sender, GcNumber)

                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcDateTime Then

                            '最後端に居る場合のみ
                            With CType(sender, GcDateTime)

                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        End If

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)


                        '列移動　→　表示列移動
                        lngNextRow = m_curRow
                        lngNextCol = m_curCol
                        ' Scans right up to Columns.Count - 1 for the nearest visible column. If
                        ' none is found, the editor stays in the current column.
                        For i = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then lngNextCol = i : Exit For
                        Next

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' Home uses the same caret-at-start test as Left but jumps to a fixed column
                ' instead of the next visible one.
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最左列に居る場合は何もしない
                        If m_curCol = 0 Then GoTo PROC_EXIT

                        If TypeOf sender Is GcTextBox Then

                            '先頭に居る場合のみ
                            With CType(sender, GcTextBox)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcNumber Then

                            '先頭に居る場合のみ
                            With CType(sender, GcNumber)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcDateTime Then

                            '先頭に居る場合のみ
                            With CType(sender, GcDateTime)

                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        End If

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)

                        '列移動　→　表示列移動
                        lngNextRow = m_curRow
                        ' Column 2 is the column that SetItiranCboList gives a combo list. It is
                        ' used whether or not it is visible.
                        lngNextCol = 2

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                ' End uses the same caret-at-end test as Right and then jumps to fixed column 14,
                ' the last column that ShowSetumei gives help text.
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '最右列に居る場合は何もしない
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then GoTo PROC_EXIT

                        If TypeOf sender Is GcTextBox Then

                            '最後端に居る場合のみ
                            With CType(sender, GcTextBox)

                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcNumber Then

                            '最後端に居る場合のみ
                            With CType(sender, GcNumber)

                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        ElseIf TypeOf sender Is GcDateTime Then

                            '最後端に居る場合のみ
                            With CType(sender, GcDateTime)

                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'ok
                                Else
                                    GoTo PROC_EXIT
                                End If

                            End With

                        End If

                        '上下左右移動
                        e.Handled = True

                        '編集モード終了
                        HideEditor(True)


                        '列移動　→　表示列移動
                        lngNextRow = m_curRow
                        lngNextCol = 14

                        '編集モードへ
                        Call ShowEditor(lngNextRow, lngNextCol)
                    End If

                Case Else

            End Select

' All early exits arrive here without a move. The routine still returns the current e.Handled,
' which is False in those cases.
PROC_EXIT:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled
    End Function

#End Region
#End Region

#Region "表示処理"
    ''' <summary>
    ''' Returns -255 unless the background load starts, in which case it returns 0. Declining the
    ''' discard prompt and any exception both leave -255.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim strMsg As String = String.Empty
        FncShowItiran = -255

        Try

            '更新ボタンが有効な場合は入力中のため警告を表示する
            If btnF5.Enabled Then
                ' An enabled btnF5 is treated as pending input. Button2 (No) is the default, so
                ' pressing Enter keeps the input, and the editor is reopened on the active cell.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ''いいえ'の場合何もしない

                    Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Function
                End If
            End If
            'ログ出力
            Call FK01.FK01_WriteOpeLog("検索", "")

            '一覧部品の編集モードを終了
            HideEditor(True)
            ' Help text and the grid are cleared before loading, so rows from the previous search
            ' are not shown while the worker runs.
            lblSetumei.Text = ""

            '実行中表示を出して検索を開始
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            spdMaster.ActiveSheet.RowCount = 0

            ' RunWorkerAsync throws if the worker is still busy. That exception lands in Catch,
            ' which restores the form.
            bgWorkerHyoji.RunWorkerAsync()
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

            ' The worker never started, so Catch undoes the disabled form, the wait cursor and the
            ' progress display set above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()


        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After an error message, the form switches to MyMode.InitErr.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try
    End Function

#Region "検索スレッド処理"

    ''' <summary>
    ''' Runs on the worker thread. e.Result stays -255 unless GetWRRenkeiData succeeds, and becomes
    ''' 0 on success.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strMsg As String = String.Empty

        Try
            e.Result = -255
            ' The condition object is shared module state in MDL_F92_Main. It is reset and then
            ' opened to every usage class, so any earlier filter does not narrow this load.
            With MDL_F92_Main.m_clsToksk.m_Joken
                Call .Initialize()
                .SiyoKbn = MstDef.defFindSiyoKbn.All
            End With

            ' A negative result means the load failed. The method exits with e.Result -255, and
            ' whatever message GetWRRenkeiData put in strMsg is shown in Finally.
            If GetWRRenkeiData(m_WRRenkeiData, strMsg) < 0 Then
                Exit Sub
            End If

            e.Result = 0
            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region

#End Region

End Class
