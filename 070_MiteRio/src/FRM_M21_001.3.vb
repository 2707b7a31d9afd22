' Controls which cells of the spread list can be edited, moves the edit position by key, shows
' help text and runs the F5 and F6 actions on a form derived from FRM_COM01_001. SpdAddRow appends
' a styled blank row. SetLineBackColor locks or opens the active row's cells from its delete check
' (column 1) and its registration-date cell (column 5). FncItiranKeyDown moves between cells by
' hiding the editor at m_curRow/m_curCol and showing it at the target cell, and ShowSetumei puts a
' description of the focused column into lblSetumei. SubF5Syori validates the list for the current
' target m_curTaisyo and then starts bgWorkerKousin to save, while SubF6Syori reloads the list
' through FncShowItiran. Methods that catch exceptions gather the text into msg and show it once
' in a warning box from their Finally block.
Imports FarPoint.Win.Spread

Partial Public Class FRM_M21_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------
    '   定数定義
    '------------------------------------------------------------------
    ' スタイル名（仕入先一覧画面で使用するもの）

    ' 選択されている対象

    ' カレントセル（Row&Col）

    '------------------------------------------------------------------
    '   メソッド名　：   SetLineBackColor
    '　  機能　　　：    着色確定時の処理
    '　　引数　　　：
    '       戻り値　：    なし
    '   備考　　　：
    '------------------------------------------------------------------
    Private Sub SetLineBackColor()
        Dim clsMySpd As SheetView
        Dim lngRow As Integer
        Dim msg As String = ""

        Try
            ' Works on the sheet's active row: column 1 is the delete check and column 5 the
            ' registration date, while columns 5 to 8 hold registration date, update date,
            ' registering user and update count, which no branch below leaves editable.
            clsMySpd = spdMaster.ActiveSheet
            lngRow = clsMySpd.ActiveRowIndex

            ' 削除チェックが入っている場合
            If clsMySpd.Cells(lngRow, 1).Value Then
                ' 全てのセルを変更不可に
                SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 2, lngRow, clsMySpd.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                ' A checked delete box locks every column from 2 to the last and paints them with
                ' the deleted-row color, and the row header at m_curRow gets the changed-row
                ' color.
                clsMySpd.Cells(lngRow, 2, lngRow, clsMySpd.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                clsMySpd.RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                ' 登録時のみコード入力可
            ElseIf clsMySpd.Cells(lngRow, 5).Text = "" Then
                ' 登録日だけ入ってない
                SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 2, lngRow, clsMySpd.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' An empty registration-date cell marks a row not yet saved: columns 2 onward,
                ' including the code in column 2, are opened first, then columns 5 to 8 are locked
                ' again; the second call must come after the first because it overrides part of
                ' its range.
                SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 5, lngRow, 8, SpdComm.genmCellState.UnEditable_Skip)

            Else
                ' Saved rows depend on m_kengenEdt: with it, everything from column 2 is opened
                ' and then the code column and columns 5 to 8 are locked again, leaving columns 3,
                ' 4 and any past 8 editable; without it the whole row from column 2 is locked.
                If m_kengenEdt Then
                    ' 編集可
                    SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 2, lngRow, clsMySpd.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    ' 新規時のみ変更可
                    SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 2, lngRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                    SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 5, lngRow, 8, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    ' 編集不可
                    SpdComm.SetCellState(spdMaster.ActiveSheet, lngRow, 2, lngRow, clsMySpd.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If

            clsMySpd = Nothing

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message names this class
            ' and method below the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' エラーメッセージ表示
            If msg <> "" Then
                MessageBox.Show(msg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：    SpdAddRow
    '　  機能　　　：    スプレッド 行追加処理（仕入先一覧画面用）
    '　　引数　　　：
    '       戻り値　：    0:正常   0以外:異常
    '   備考　　　：
    '------------------------------------------------------------------
    Private Function SpdAddRow() As Integer
        Dim msg As String = ""
        ' rtn starts at -255 and becomes 0 only on the no-permission exit or after the row is
        ' fully set up, so an exception or a negative SetSpdCellLock result returns -255.
        Dim rtn As Integer = -255

        Try
            With spdMaster
                ' 編集権限なければ終了
                If m_kengenAdd = False Then
                    ' Missing add permission is not treated as an error: 0 is returned and no row
                    ' is added.
                    rtn = 0
                    Exit Try
                End If

                ' 行を追加
                .ActiveSheet.AddRows(spdMaster.ActiveSheet.RowCount, 1)
                ' AddRows at index RowCount appends at the bottom, so the new row is RowCount - 1;
                ' with 3 existing rows the new row gets index 3.
                Dim curRow As Integer = spdMaster.ActiveSheet.RowCount - 1

                ' 追加した行のスタイルを設定
                .ActiveSheet.Cells(curRow, 1).StyleName = C_STYLENAME_DELCHK        ' 削除チェックボックス
                ' Text style is applied to columns 2 to the last first and column 8 is then
                ' overwritten with the integer style, so swapping these two lines would leave the
                ' update count as text.
                .ActiveSheet.Cells(curRow, 2, curRow, spdMaster.ActiveSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .ActiveSheet.Cells(curRow, 8).StyleName = C_STYLENAME_INTEGER        ' 変更回数
                ' A new row starts its update count at zero.
                .ActiveSheet.Cells(curRow, 8).Text = "0"                   ' 変更回数 初期値ゼロ

                ' 行単位でセルの入力モードを設定（戻り値に関わらずフォーム表示は続ける）
                If SetSpdCellLock(curRow, curRow, msg) < 0 Then
                    ' A negative lock result returns with rtn still -255; msg was passed into
                    ' SetSpdCellLock and whatever it holds afterwards is shown by the Finally
                    ' block.
                    Exit Try
                End If
            End With

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' エラーメッセージ表示
            If msg <> "" Then
                MessageBox.Show(msg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return rtn
    End Function

    '------------------------------------------------------------------
    '   メソッド名　：    ShowSetumei
    '   機能　　　：   該当項目の説明をラベルに表示
    '   引数　　　：   PI_Row:対象行、PI_Col:対象カラム
    '   戻り値　　：   なし
    '   備考　　　：
    '------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Only PI_Col picks the text and PI_Row is never read; column numbers follow the same
        ' sheet layout as SetLineBackColor, and any other column, including 0, clears the label.
        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                ' The length in the help text is read from txtItiranCd.MaxLength at run time, so
                ' changing MaxLength changes the message too.
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3
                ' Full-width length is MaxLength / 2, e.g. MaxLength 40 shows full-width 20 and
                ' half-width 40; the / operator yields a Double, so an odd MaxLength such as 41
                ' would show 20.5.
                lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
            Case 4
                lblSetumei.Text = "【名称２】全角" & txtItiranNm2.MaxLength / 2 & "文字、半角" & txtItiranNm2.MaxLength & "文字まで指定できます"
            Case 5
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 6
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 7
                lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
            Case 8
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   txtItiranCd_Enter
    '　　機能　　：    コントロールのフォーカスを受け取ったとき
    '       引数　　　：sender：発生元,e：イベント
    '　　戻り値　　：なし
    '　　備考　　：
    '------------------------------------------------------------------
    Private Sub txtItiranCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtItiranNm.Enter, txtItiranCd.Enter, txtItiranNm2.Enter
        ' Focus on any of the three header text boxes shows the help for the remembered sheet cell
        ' m_curCol, not for the text box that got focus.
        Call ShowSetumei(m_curRow, m_curCol)

    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   btnF5_Enter
    '　　機能　　：    コントロールのフォーカスを受け取ったとき
    '       引数　　　：sender：発生元,e：イベント
    '　　戻り値　　：なし
    '　　備考　　：
    '------------------------------------------------------------------
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' The help text is chosen by the control's Name string, so a renamed button falls into
        ' Case Else; F7, F9 and F11 get an empty label.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = "【対象変更】表示対象を変更します"
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【エクセル】画面上のデータをエクセルに出力します"
            Case "btnF11"
                lblSetumei.Text = ""
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：    ProcessDialogKey
    '   機能　　　：   ダイアログキーの処理
    '   引数　　　：   keyData:押下されたキー
    '   戻り値　　：   True:処理済 False:未処理
    '   備考　　　：
    '------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' TAB押下時フォーカスをスプレッド先頭行列へ移動
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or _
            Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            ' Tab is intercepted only while the active control's name begins with the nine
            ' characters txtItiran or cboItiran; SelectNextControl is started from spdMaster, and
            ' returning True keeps the base class from moving focus a second time.
            If keyData = System.Windows.Forms.Keys.Tab Then
                SelectNextControl(spdMaster, True, True, True, True)
                Return True
            End If
        End If

        ' Every other key, and Tab from any other control, gets the base form's handling.
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    '------------------------------------------------------------------
    '   メソッド名　：   FncItiranKeyDown
    '　　機能　　：    共通キー制御（スプレッド一覧用）
    '       引数　　　：sender：発生元,e：イベント
    '　　戻り値　　：True:処理終了 False:続行
    '　　備考　　：
    '------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim newRow As Integer
        Dim newCol As Integer
        Dim msg As String = ""


        ' Returns e.Handled so the caller knows whether the key was consumed; each branch acts
        ' only with no Ctrl, Alt or Shift held, and a combo box with its list open is left alone.
        Try
            ' コンボボックスのドロップダウン中は処理スキップ
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            ' KeyDownでキー制御をする場合KeyPreviewをTrueにする必要あり
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enterで左から右に移動
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True                ' 処理済フラグを立てるのでキービープを消す
                        HideEditor(True)

                        ' The editor on the current cell is closed first, then SubSearchNextCell
                        ' fills newRow and newCol with the cell that follows m_curRow/m_curCol,
                        ' where the editor is reopened.
                        Call SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, newRow, newCol)
                        ShowEditor(newRow, newCol)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Row 0 for Up and the last row for Down are edges: nothing moves and the
                        ' key stays unhandled.
                        If m_curRow = 0 Then
                            ' 先頭行では何もしない
                        Else
                            e.Handled = True
                            HideEditor(True)
                            ' Up and Down keep the column and shift one row, e.g. from row 4 to
                            ' row 3 or row 5.
                            newRow = m_curRow - 1           ' カレントを一つ上に
                            newCol = m_curCol

                            ShowEditor(newRow, newCol)
                        End If
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            ' 最終行では何もしない
                        Else
                            e.Handled = True
                            HideEditor(True)
                            newRow = m_curRow + 1           ' カレントを一つ下に
                            newCol = m_curCol

                            ShowEditor(newRow, newCol)
                        End If
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            ' 先頭列では何もしない
                        Else
                            ' テキストボックスの場合入力されてる先頭でキーを押した場合のみ有効
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    ' Inside a text box, Left leaves the cell only when the caret
                                    ' is at position 0 with nothing selected; otherwise Exit Try
                                    ' leaves the key to the text box and it stays unhandled.
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                                End With
                            End If

                            e.Handled = True
                            HideEditor(True)
                            newRow = m_curRow               ' 行はそのまま
                            newCol = m_curCol               ' 列はカレントを一つ左から探す

                            ' Hidden columns are skipped by scanning leftward for the first
                            ' visible one; if none is visible newCol stays m_curCol and the editor
                            ' reopens on the same cell.
                            For i = m_curCol - 1 To 0 Step -1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    newCol = i
                                    Exit For
                                End If
                            Next

                            ShowEditor(newRow, newCol)
                        End If
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            ' 末尾列では何もしない
                        Else
                            ' テキストボックスの場合入力されてる末尾でキーを押した場合のみ有効
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    ' Right leaves a text box only with the caret after the last
                                    ' character, e.g. position 5 in a 5-character entry, and no
                                    ' selection.
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                                End With
                            End If

                            e.Handled = True
                            HideEditor(True)
                            newRow = m_curRow               ' 行はそのまま
                            newCol = m_curCol               ' 列はカレントを一つ右から探す

                            ' The rightward scan stops at the last column; with no visible column
                            ' to the right the editor returns to the current cell.
                            For i = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                                If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                    newCol = i
                                    Exit For
                                End If
                            Next
                            ShowEditor(newRow, newCol)
                        End If
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            ' 先頭列では何もしない
                        Else
                            ' テキストボックスはHomeキーが無効にならないためここで制御
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    ' Home and End are compared with the caret for both text and
                                    ' number editors, so they move within the entry until the
                                    ' caret is already at its start or end.
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart <> 0 Or .SelectionLength <> 0 Then Exit Try
                                End With
                            End If

                            e.Handled = True                ' 処理済フラグを立てるのでキービープを消す
                            HideEditor(True)
                            newRow = m_curRow
                            ' Home always jumps to column 1, the delete check, whether or not that
                            ' column is visible.
                            newCol = 1

                            ShowEditor(newRow, newCol)
                        End If
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            ' 末尾列では何もしない
                        Else
                            ' テキストボックスはEndキーが無効にならないためここで制御
                            If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                                End With
                            ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                    If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then Exit Try
                                End With
                            End If

                            e.Handled = True                ' 処理済フラグを立てるのでキービープを消す
                            HideEditor(True)
                            newRow = m_curRow
                            ' End always jumps to column 8, the update count, even when more
                            ' columns follow it.
                            newCol = 8

                            ShowEditor(newRow, newCol)
                        End If
                    End If

                ' Any other key falls through untouched and the function returns e.Handled as it
                ' came in.
                Case Else

            End Select

            '------------------------------------------------------------------
            '   エラーメッセージ設定
            '------------------------------------------------------------------
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' エラーメッセージ表示
            If msg <> "" Then
                MessageBox.Show(msg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return e.Handled
    End Function

    '------------------------------------------------------------------
    '   メソッド名　：   SubF5Syori
    '　機能　　：　   登録処理
    '　引数　　：　
    '　戻り値　：　
    '　備考　　：　
    '------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim msg As String = ""

        ' kick_bgWorker tells Finally whether the worker was started; only while it stays False
        ' does Finally re-enable the form, reset the cursor and stop the progress animation.
        Dim kick_bgWorker As Boolean = False

        Try
            ' 開始時にコントロールをスキップしてフォーカスを移すことで、更新データを保存
            Call HideEditor(True)

            ' 説明欄クリア
            lblSetumei.Text = ""

            ' エラーチェック＆格納用カラムにデータをセット
            '-------------------------------------------------------------------
            Me.Enabled = False
            ' The form is disabled and the progress animation started before validation, so no
            ' input reaches the list while checks run.
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            Select Case m_curTaisyo

                Case enmTaisyo.TkBnr1, enmTaisyo.TkBnr2, enmTaisyo.TkBnr3, enmTaisyo.TkBnr4, enmTaisyo.TkBnr5
                    ' 得意先（分類1[m_curTaisyo - enmTaisyo.TkBnr1 + 1]～5）
                    ' BuiSirKsnBnr配列の何番目になるかを取得
                    Dim strIdx As String
                    ' Numbered category targets map to a 1-based index string by offset from their
                    ' first member, e.g. TkBnr3 gives TkBnr3 - TkBnr1 + 1 = 3; this relies on each
                    ' group's enum members being consecutive.
                    strIdx = CStr(m_curTaisyo - enmTaisyo.TkBnr1 + 1)
                    ' A negative check result leaves through Exit Sub inside Try; Finally still
                    ' runs and, with kick_bgWorker False, restores the form.
                    If FncErrCheckTokskBnr(strIdx) < 0 Then Exit Sub

                Case enmTaisyo.SkBnr1, enmTaisyo.SkBnr2, enmTaisyo.SkBnr3, enmTaisyo.SkBnr4, enmTaisyo.SkBnr5
                    ' 仕入先（分類1[m_curTaisyo - enmTaisyo.SkBnr1 + 1]～5）
                    ' BuiSirKsnBnr配列の何番目になるかを取得
                    Dim strIdx As String
                    ' Supplier categories use the same offset from SkBnr1, giving "1" to "5".
                    strIdx = CStr(m_curTaisyo - enmTaisyo.SkBnr1 + 1)
                    If FncErrCheckSirskBnr(strIdx) < 0 Then Exit Sub

                Case enmTaisyo.SoBnr
                    ' 倉庫分類
                    If FncErrCheckSoukoBnr() < 0 Then Exit Sub

                Case enmTaisyo.Tiku
                    ' 地区
                    If FncErrCheckTiku() < 0 Then Exit Sub

                Case enmTaisyo.Tani
                    ' 単位
                    If FncErrCheckTani() < 0 Then Exit Sub

                Case enmTaisyo.Keisyo
                    ' 敬称
                    If FncErrCheckKeisyo() < 0 Then Exit Sub

                Case enmTaisyo.MitTekiyo
                    ' 見積摘要
                    If FncErrCheckMitTekiyo() < 0 Then Exit Sub

                Case enmTaisyo.Tekiyou
                    ' 摘要分類
                    If FncErrCheckTekiyou() < 0 Then Exit Sub

                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3, enmTaisyo.HnBnr4, enmTaisyo.HnBnr5, enmTaisyo.HnBnr6
                    ' 品番分類（分類1[m_curTaisyo - enmTaisyo.HnBnr1 + 1]～6）
                    ' BuiHinBnr配列の何番目になるかを取得
                    Dim strIdx As String
                    ' Product-number categories use the same offset from HnBnr1 over six members,
                    ' giving "1" to "6".
                    strIdx = CStr(m_curTaisyo - enmTaisyo.HnBnr1 + 1)

                    If FncErrCheckHinBnr(strIdx) < 0 Then Exit Sub

                Case enmTaisyo.Bikou
                    ' 備考
                    If FncErrCheckBikou() < 0 Then Exit Sub

            End Select

            ' Reached only after the matching check passes; a target not listed in the Select gets
            ' no check at all and still starts the update.
            kick_bgWorker = True

            ' 更新用バックグラウンドワーカー起動
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' エラーメッセージ表示
            If msg <> "" Then
                MessageBox.Show(msg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If kick_bgWorker = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   SubF6Syori
    '　機能　　：　   取消処理
    '　引数　　：　
    '　戻り値　：　
    '　備考　　：　
    '------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        Dim msg As String = ""

        Try
            ' When btnF5 is disabled no question is asked, and both that case and a Yes answer
            ' reload the list for m_curTaisyo through FncShowItiran, dropping unsaved edits.
            HideEditor(True)

            ' 確認ポップアップ（btnF5.Enabledが、入力モードを判断している）
            If btnF5.Enabled AndAlso MessageBox.Show( _
                "入力内容を破棄し、再読み込みを行います。よろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                ' 入力内容破棄せずスルー
                If m_curRow < 0 Then
                    ' Answering No keeps the edits and reopens the editor at the remembered cell,
                    ' or at row 0, column 2 (the code column) when no row is current and m_curRow
                    ' is below 0.
                    ShowEditor(0, 2)
                Else
                    ShowEditor(m_curRow, m_curCol)
                End If
            Else
                ' 一覧表示処理
                FncShowItiran(m_curTaisyo)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' エラーメッセージ表示
            If msg <> "" Then
                MessageBox.Show(msg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   SubF7Syori
    '　機能　　：　   削除処理
    '　引数　　：　
    '　戻り値　：　
    '　備考　　：　
    '------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   SubF8Syori
    '　機能　　：　   対象変更
    '　引数　　：　
    '　戻り値　：　
    '　備考　　：　
    '------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub

    '------------------------------------------------------------------
    '   メソッド名　：   SubF9Syori
    '　機能　　：　   Excel出力
    '　引数　　：　
    '　戻り値　：　
    '　備考　　：　
    '------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()

    End Sub


End Class
