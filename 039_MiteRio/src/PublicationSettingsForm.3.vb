' Handles the list screen for the WebReport publication settings: row colouring for rows marked
' for deletion, help text in lblSetumei for the grid columns and the search and function controls,
' and keyboard navigation while the file-name link label is the active in-place editor. Arrow,
' Enter, Home and End keys go from ProcessDialogKey to FncItiranKeyDown, which moves the editor by
' calling HideEditor and then ShowEditor around the shared m_curRow and m_curCol position.
' FncShowItiran runs the search. It locks the form, clears the grid and starts bgWorkerHyoji,
' whose DoWork fills m_WRRenkeiData and reports 0 or -255 through e.Result. Errors are shown as a
' warning box that holds the exception message and the method name.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VB = Microsoft.VisualBasic
Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 指定行の背景色を設定
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <remarks></remarks>
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        ' Stays empty unless an exception or SetSpdCellLock writes a message into it. The Finally
        ' block shows a warning box only when it is not empty.
        Dim strProcName As String = ""
        Try
            Dim v = spdMain.ActiveSheet

            ' Column 1 holds the delete check box. Its cell value is taken as a Boolean, so a
            ' checked row takes the deleted branch and an unchecked or empty one takes the normal
            ' branch.
            If v.Cells(PI_Row, 1).Value Then
                '削除された行
                SpdComm.SetCellState(spdMain.ActiveSheet, PI_Row, 2, PI_Row, v.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                ' Column 3, the publish check box, is also locked directly.
                spdMain.ActiveSheet.Cells(PI_Row, 3).Locked = True
                v.Cells(PI_Row, 2, PI_Row, v.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor

                ''変更対象を指し示す背景色に変更
                v.RowHeader.Rows(PI_Row).BackColor = gcolorChangeRow
            Else
                '削除されていない行
                If SetSpdCellLock(PI_Row, PI_Row, strProcName) < 0 Then
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Frame 0 of a trace built here is this method, so the message ends with this class
            ' and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strProcName = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            If strProcName <> "" Then
                MessageBox.Show(strProcName, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 各コントロールの詳細表示
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' The text depends only on the column index. PI_Row is not read. For example, column 24
        ' tells the user that clicking the file name downloads the file, and any column with no
        ' case, such as 2 or 4, clears the label.
        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 3
                lblSetumei.Text = "【公開区分】帳簿を公開する場合はチェックをつけてください"
            Case 5
                lblSetumei.Text = "【ステータス】アップロードしている帳簿が有効かどうかを表しています"
            Case 7
                lblSetumei.Text = "【取引区分】得意先へ発行する帳簿なのか取引先から受領した帳簿なのかを表しています"
            Case 11
                lblSetumei.Text = "【取引先コード】取引先のコードです"
            Case 12
                lblSetumei.Text = "【取引先名】取引先の名称１＋２です。取引区分が「発行」の場合は送信メールの宛名ととなる得意先名１、２、敬称が表示されます。敬称指定なしの場合は「御中」となります"
            Case 16
                lblSetumei.Text = "【アカウント名】WebReportで登録されているメールアドレス（メイン）です"
            Case 17
                lblSetumei.Text = "【アカウント名】WebReportで登録されている通知メール許可設定です。許可の場合に「〇」、許可しない場合は「不要」が表示されます"
            Case 18
                lblSetumei.Text = "【アカウント名】WebReportのアカウント名です"
            Case 20
                lblSetumei.Text = "【処理名】帳簿がどの処理に紐づいているのかを表しています"
            Case 22
                lblSetumei.Text = "【伝票番号】帳簿が紐づいている伝票の番号です"
            Case 23
                lblSetumei.Text = "【取引日】取引の発生した日です"
            Case 8
                lblSetumei.Text = "【帳簿ID】WebReportの帳簿IDです"
            Case 9
                lblSetumei.Text = "【最新帳簿ID】差し替えられた帳簿の場合、差し替え先となる帳簿IDが表示されます"
            Case 10
                lblSetumei.Text = "【発行日時】帳簿を発行した日時です"
            Case 24
                lblSetumei.Text = "【ファイル名】帳簿のファイル名です。クリックすることでファイルをダウンロードできます"
            Case 25
                lblSetumei.Text = "【取引金額(税込)】取引の金額です"
            Case 26
                lblSetumei.Text = "【初回ダウンロード日時】帳簿を初めてダウンロードした日時です"
            Case 27
                lblSetumei.Text = "【発行担当者】帳簿を発行した担当者です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#Region "ファンクションボタン動作"
    ''' <summary>
    ''' One Enter handler serves every search-condition control and the F5 to F12 buttons. It picks
    ''' the help text by control name, so renaming a control without updating its Case string leaves
    ''' the label blank.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles radStatus_All.Enter, radStatus_Yuko.Enter, radStatus_Muko.Enter, btnSearch.Enter, PageNameText.Enter, txtFileNm.Enter, radKokaiKbn_All.Enter, KokaiKbnPublicRadio.Enter, txtTorihikiskNm.Enter, txtTorihikiYmd_To.Enter, txtTorihikiYmd_Fr.Enter, txtHakkoYmd_To.Enter, txtHakkoYmd_Fr.Enter, KokaiKbnPrivateRadio.Enter, txtTokskCd.Enter, radTorihikiKbn_All.Enter, radTorihikiKbn_tk.Enter, radTorihikiKbn_in.Enter, txtSirskCd.Enter, txtDenNoTo.Enter, txtDenNoFr.Enter, txtKinTo.Enter, txtKinFr.Enter, btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ''上段ファンクションボタン
        Select Case DirectCast(sender, Control).Name
            Case "btnF5"    '更新
                lblSetumei.Text = "【更新】入力内容を保存します"
            ' F6 to F10 have no help text and clear the label.
            Case "btnF6"
                lblSetumei.Text = ""
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = ""
            Case "btnF11"
                lblSetumei.Text = "【エクセル】エクセル出力を行います"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            ' Each radio-button group shares one message, so every button in a group shows the
            ' same text.
            Case "radKokaiKbn_All", "KokaiKbnPublicRadio", "KokaiKbnPrivateRadio"
                lblSetumei.Text = "【公開区分】指定した公開区分で絞り込みます"
            Case "radStatus_All", "radStatus_Yuko", "radStatus_Muko"
                lblSetumei.Text = "【ステータス】指定したステータスで絞り込みます"
            Case "radTorihikiKbn_All", "radTorihikiKbn_tk", "radTorihikiKbn_in"
                lblSetumei.Text = "【取引区分】指定した取引区分で絞り込みます。取引先から受領の場合は、すべてかサイトからアップロードした帳簿のみかを選択できます。"
            Case "txtHakkoYmd_Fr", "txtHakkoYmd_To"
                lblSetumei.Text = "【発行日】帳簿を発行した日付を指定して絞り込みます"
            Case "txtTorihikiYmd_Fr", "txtTorihikiYmd_To"
                lblSetumei.Text = "【取引日】取引した日付を指定して絞り込みます"
            Case "txtKinFr", "txtKinTo"
                lblSetumei.Text = "【取引金額】取引した金額を指定して絞り込みます"
            Case "txtDenNoFr", "txtDenNoTo"
                lblSetumei.Text = "【伝票番号】伝票番号を指定して絞り込みます"
            Case "txtTokskCd"
                lblSetumei.Text = "【得意先コード】得意先コードを指定して絞り込みます"
            Case "txtSirskCd"
                lblSetumei.Text = "【仕入先コード】仕入先コードを指定して絞り込みます"
            Case "txtTorihikiskNm"
                lblSetumei.Text = "【取引先名】取引先名を指定して絞り込みます"
            Case "txtFileNm"
                lblSetumei.Text = "【ファイル名】ファイル名を指定して絞り込みます"
            Case "PageNameText"
                lblSetumei.Text = "【処理名】処理名を指定して絞り込みます"
            Case "btnSearch"
                lblSetumei.Text = "【検索】クリックすると指定した条件で検索します"

            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub
#End Region

#Region "一覧パネル動作"
    ''' <summary>
    ''' Arrow, Tab and Space keys are dialog keys that the form would otherwise use to move focus.
    ''' Catching them here lets the file-name link label, used as the grid editor, move between
    ''' cells. Keys while any other control is active go to the base class unchanged.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' The branch is taken only when a LinkLabel has focus. A LinkLabel with any other name
        ' matches no Case and falls through to Return True.
        If TypeOf Me.ActiveControl Is LinkLabel Then
            Select Case DirectCast(Me.ActiveControl, LinkLabel).Name

                Case "lblFileNm"
                    '一覧表示部でのキー操作（上下左右，changingイベントをキャンセル）
                    If Not FncItiranKeyDown(lblFileNm, New KeyEventArgs(keyData)) Then

                        Select Case keyData
                            Case Keys.Tab
                                ' Tab moves focus to the control after spdMain in tab order
                                ' instead of the next link inside the grid.
                                SelectNextControl(Me.spdMain, True, True, True, True)
                            Case Keys.Space
                                'リンク表示
                                Dim linkArgs As LinkLabelLinkClickedEventArgs = New LinkLabelLinkClickedEventArgs(New LinkLabel.Link)
                                lblFilePath_LinkClicked(lblFileNm, linkArgs)
                            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                                FncItiranKeyDown(lblFileNm, New KeyEventArgs(keyData))
                            Case Else
                                ' Keys not listed go to the base class. Every path that reaches
                                ' the end of the method returns True, which marks the key as
                                ' consumed.
                                Return MyBase.ProcessDialogKey(keyData)
                        End Select

                    End If

            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)

        End If

        Return True

    End Function

    '一覧表示部用にKeyDownのイベントに対する処理を取り出し
    '引数はKeyDownのイベントのsenderとe
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim strProcName As String = ""
        Try

            ' While a drop-down of the editor is open, the keys belong to that list, so no cell
            ' move is made.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Dim iRow, iCol As Integer
            Dim w_iCol As Integer
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Modified keys, such as Shift+Enter, are left alone. Only a plain key press
                    ' moves the editor.
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        e.Handled = True
                        HideEditor(True)

                        ' The current position is passed together with iRow and iCol, which
                        ' ShowEditor then uses as the next cell to edit.
                        SpdComm.SubSearchNextCell(spdMain.ActiveSheet, m_curRow, m_curCol, iRow, iCol)

                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Up
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow - 1 : iCol = m_curCol
                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Down
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        ' The last row has no row below it. Down there returns False and leaves
                        ' the editor where it is.
                        If m_curRow = spdMain.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow + 1 : iCol = m_curCol
                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Left
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol = 0 Then Exit Try

                        'スピンボックスの時は分ける
                        If TypeOf sender Is GcTextBox Then
                            If Not (CType(sender, GcTextBox).SelectionStart = 0 And CType(sender, GcTextBox).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            If Not (CType(sender, GcNumber).SelectionStart = 0 And CType(sender, GcNumber).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcDateTime Then
                            If Not (CType(sender, GcDateTime).SelectionStart = 0 And CType(sender, GcDateTime).SelectionLength = 0) Then Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)
                        ' If no visible column is found to the left, iCol keeps m_curCol and the
                        ' editor is shown again in the same cell.
                        iRow = m_curRow : iCol = m_curCol
                        '←キーの場合１つ前の表示可能セルを表示対象とする
                        For w_iCol = m_curCol - 1 To 0 Step -1
                            If spdMain.ActiveSheet.Columns(w_iCol).Visible Then
                                iCol = w_iCol
                                Exit For
                            End If
                        Next
                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Right
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol = spdMain.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'スピンボックスの時は分ける
                        If TypeOf sender Is GcTextBox Then
                            ' Right moves to the next cell only when the caret is at the end of
                            ' the text (SelectionStart equals Text.Length) and nothing is
                            ' selected.
                            If Not (CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And CType(sender, GcTextBox).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            If Not (CType(sender, GcNumber).SelectionStart = CType(sender, GcNumber).Text.Length And CType(sender, GcNumber).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcDateTime Then
                            If Not (CType(sender, GcDateTime).SelectionStart = CType(sender, GcDateTime).Text.Length And CType(sender, GcDateTime).SelectionLength = 0) Then Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow : iCol = m_curCol
                        '→キーの場合１つ後の表示可能セルを表示対象とする
                        For w_iCol = m_curCol + 1 To spdMain.ActiveSheet.Columns.Count - 1
                            If spdMain.ActiveSheet.Columns(w_iCol).Visible Then
                                iCol = w_iCol
                                Exit For
                            End If
                        Next
                        ShowEditor(iRow, iCol)
                    End If
                Case Keys.Home

                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol = 0 Then Exit Try

                        If TypeOf sender Is GcTextBox Then
                            If Not (CType(sender, GcTextBox).SelectionStart = 0 And CType(sender, GcTextBox).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            If Not (CType(sender, GcNumber).SelectionStart = 0 And CType(sender, GcNumber).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcDateTime Then
                            If Not (CType(sender, GcDateTime).SelectionStart = 0 And CType(sender, GcDateTime).SelectionLength = 0) Then Exit Try
                        End If

                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow

                        'シートの先頭項目まで移動
                        iCol = 1

                        ShowEditor(iRow, iCol)
                    End If

                Case Keys.End
                    If Not e.Control And Not e.Alt And Not e.Shift Then
                        If m_curCol = spdMain.ActiveSheet.ColumnCount - 1 Then Exit Try

                        If TypeOf sender Is GcTextBox Then
                            If Not (CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And CType(sender, GcTextBox).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcNumber Then
                            If Not (CType(sender, GcNumber).SelectionStart = CType(sender, GcNumber).Text.Length And CType(sender, GcNumber).SelectionLength = 0) Then Exit Try
                        ElseIf TypeOf sender Is GcDateTime Then
                            If Not (CType(sender, GcDateTime).SelectionStart = CType(sender, GcDateTime).Text.Length And CType(sender, GcDateTime).SelectionLength = 0) Then Exit Try
                        End If

                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow

                        'シートの最終項目まで移動
                        iCol = 27

                        ShowEditor(iRow, iCol)
                    End If

            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strProcName = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            If strProcName <> "" Then
                MessageBox.Show(strProcName, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' e.Handled is True only after a move, so the caller falls back to its own key handling
        ' for every key that did nothing.
        Return e.Handled

    End Function

#End Region

    ''' <summary>
    ''' 一覧画面に表示します
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer
        Dim strProcName As String = ""
        ' -255 is the result whenever the search is not started: the user keeps unsaved edits, or
        ' an exception occurs. 0 means the background search was started.
        FncShowItiran = -255
        Try
            ' An enabled F5 (update) button marks unsaved changes. Answering No puts the editor
            ' back on the active cell and cancels the search. No is the default button.
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "WebReport公開設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                   MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ShowEditor(spdMain.ActiveSheet.ActiveRowIndex, spdMain.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If
            ' The search is logged before the grid is cleared.
            FK01_WriteOpeLog("検索", "")

            '明示的にエディタを非表示にする
            HideEditor(True)
            lblSetumei.Text = ""

            '処理3.検索処理を実行する
            'バックグラウンドで処理する
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            '件数をクリアしておく
            spdMain.ActiveSheet.RowCount = 0
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strProcName = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strProcName <> "" Then
                MessageBox.Show(strProcName, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' After any error the screen is switched to the InitErr mode.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Function

    Private Sub bgWorkerHyoji_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        Dim strProcName As String = ""

        Try

            ' e.Result starts at -255 and becomes 0 only after the data has loaded. An early exit
            ' or an exception leaves -255 for the completion handler.
            e.Result = -255
            ''WR連携帳簿データ取得
            With MDL_F93_Main.m_clsToksk.m_Joken
                .Initialize()
                .SiyoKbn = MstDef.defFindSiyoKbn.All
            End With
            ' The data is loaded into m_WRRenkeiData. On a negative result, Exit Sub still runs
            ' the Finally block, so any message written into strProcName is shown.
            If GetWRChoboData_Ichiran(Me.m_WRRenkeiData, strProcName) < 0 Then Exit Sub

            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strProcName = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        Finally
            If strProcName <> "" Then
                MessageBox.Show(strProcName, "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Progress reports are not used. This handler does nothing.
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub
End Class
