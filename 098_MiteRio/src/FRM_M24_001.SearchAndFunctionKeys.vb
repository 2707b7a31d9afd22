' Part of the account registration form that loads account rows into the spdMaster grid, moves the
' floating cell editors around the grid from the keyboard, and handles the function keys. A reload
' runs FncShowItiran, which disables the form, empties the grid and starts bgWorkerHyoji. Its
' DoWork builds search conditions from the search boxes and fills m_KozaData, and its
' RunWorkerCompleted writes those rows into 26 columns, styles and locks them, adds a row through
' SpdAddRow, opens the editor at row 0 column 1 and re-enables the form. Keyboard moves read
' m_curRow and m_curCol as the editor's current cell. F5 validates the input and hands off to
' bgWorkerKousin, and F10 and F11 open modal sub-forms.
Imports FarPoint.Win.Spread

'************************************************************************************************
' FRM_M24_001.vb - 口座登録（メニュー）
'
'　作成日：2022/03/25
'
'************************************************************************************************
Partial Public Class FRM_M24_001
    Inherits FRM_COM01_001

#Region " 列挙体など "

#End Region


#Region " モジュール内変数"
#End Region


#Region " コンボボックスの中で選択されたセルにセットするデータのリストを作成 "

    ''' <summary>
    ''' Refills the shared combo editor for one grid cell. Column 7 gets the account-type list,
    ''' column 21 gets the usage-kind list, and any other column leaves the combo empty. The initial
    ''' choice comes from the cell one column to the left, which holds the code. For example, PI_Col
    ''' 7 reads the code in cell (PI_Row, 6).
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim strMsg As String = ""
        Dim i As Integer

        Dim tmpList As List(Of MstDef.gtypValList) = Nothing

        Try


            ' The target cell is stored first, so the key handlers treat this cell as current even
            ' if building the list fails.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Without clearing, items from the column edited before would pile up with the new
            ' ones.
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 7
                    tmpList = m_listKozaSyu
                Case 21
                    tmpList = m_listSiyoKbn
                Case Else

            End Select

            ' tmpList stays Nothing for columns other than 7 and 21, so nothing is added.
            If tmpList Is Nothing = False Then
                For i = 0 To tmpList.Count - 1
                    cboItiranCombo.Items.Add(New GrapeCity.Win.Editors.ListItem(
                                             New GrapeCity.Win.Editors.SubItem(tmpList(i).nm, "",
                                                            ContentAlignment.MiddleLeft, False, True)))
                    ' Each item shows the name (nm) and carries the code in Tag, so the grid can
                    ' show a name while the code lives in the neighbouring column.
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = tmpList(i).value
                Next i
            End If

            '現在の項目を初期選択とする
            FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method itself, so the message names this method
            ' and not the line that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                   & sf.GetMethod.Name

        Finally
            ' Errors are only reported here, through a non-empty strMsg; nothing is rethrown to
            ' the caller.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region " キー操作 "

    '一覧部のキーダウン
    'IN:sender　：発生元コントロール
    'IN:e　　　：発生したキーイベント
    Private Sub txtItiran_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranItakuCd.KeyDown, txtItiranNm.KeyDown, txtItiranItakuNm.KeyDown, txtItiranKanameigi.KeyDown, txtItiranBankCd.KeyDown, txtItiranBankKm.KeyDown, txtItiranSitenCd.KeyDown, txtItiranSitenKm.KeyDown, txtItiranKozaNo.KeyDown, cboItiranCombo.KeyDown, txtItiranYayoiHjo.KeyDown, txtItiranBugyoHjo.KeyDown, txtItiranBugyoHjo_i.KeyDown, txtItiranDaijinHjo.KeyDown, txtItiranHikiFileNm.KeyDown, txtItiranFbIraiCd.KeyDown
        ' Every floating editor in the grid shares this handler, and all moves go through
        ' FncItiranKeyDown.
        FncItiranKeyDown(sender, e)
    End Sub


    '一覧部のダイアログキー処理
    'IN:keyData　：押されたキー
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Mid(...,1,9) checks the first nine characters of the name to find the grid editors. Tab
        ' from one of them jumps to the control after spdMaster in tab order instead of stepping
        ' through the other editors, and returning True stops normal processing of the key.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else

            Return MyBase.ProcessDialogKey(keyData)

        End If

    End Function
    ''' <summary>
    ''' Moves the floating editor to another cell. Each key acts only without Ctrl, Alt or Shift,
    ''' and each move hides the editor with HideEditor(True) before showing it again at the target
    ''' cell. When a move is refused, e.Handled stays False, so the editor handles the key itself,
    ''' for example by moving its caret. The return value is e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim strMsg As String = ""

        Dim iRow As Integer
        Dim iCol As Integer

        Dim i As Integer

        Try

            ' While a drop-down list is open, arrow and Return keys must go to the list, so no
            ' cell move is made.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Return
                    ' Return is marked handled even with modifier keys held, so it never reaches
                    ' the editor, but only a plain Return moves to another cell.
                    e.Handled = True

                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        HideEditor(True)

                        ' The target cell is the next cell that SubSearchNextCell picks from the
                        ' current one, and the editor is then shown there.
                        SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, iRow, iCol)

                        ShowEditor(iRow, iCol)

                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        ' On the first row the key is left unhandled and the editor stays where it
                        ' is.
                        If m_curRow = 0 Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow - 1
                        iCol = m_curCol
                        ShowEditor(iRow, iCol)

                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        ' On the last row Down does nothing, the same way Up does on row 0.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        iRow = m_curRow + 1
                        iCol = m_curCol
                        ShowEditor(iRow, iCol)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        If m_curCol = 0 Then

                            Exit Try

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            ' A text box gives up Left only when the caret is at position 0 with
                            ' no selection; otherwise the key moves the caret inside the text.
                            ' Other editors, such as the combo, always move.
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        End If

                        e.Handled = True
                        HideEditor(True)

                        iRow = m_curRow
                        iCol = m_curCol

                        ' Scans left for the nearest visible column. With the editor in column 9
                        ' and column 8 hidden, the target is column 7. If no visible column is
                        ' found, iCol keeps m_curCol and the editor reopens in the same cell.
                        For i = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                iCol = i
                                Exit For
                            End If
                        Next i

                        ShowEditor(iRow, iCol)

                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then

                            Exit Try

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            ' Right leaves a text box only when the caret is after the last
                            ' character with no selection.
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        End If

                        e.Handled = True
                        HideEditor(True)

                        iRow = m_curRow
                        iCol = m_curCol

                        ' Scans right for the nearest visible column, with the same fallback to
                        ' the current column as Left.
                        For i = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(i).Visible = True Then
                                iCol = i
                                Exit For
                            End If
                        Next i

                        ShowEditor(iRow, iCol)

                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        ' Home uses the same caret-at-start test as Left, and also applies it to
                        ' numeric editors.
                        If m_curCol = 0 Then
                            Exit Try

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart = 0 And DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        End If

                        e.Handled = True

                        HideEditor(True)

                        iRow = m_curRow
                        ' Home always jumps to column 1, the delete-checkbox column in the styles
                        ' set by RunWorkerCompleted, and it does not skip hidden columns.
                        iCol = 1

                        ShowEditor(iRow, iCol)

                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then

                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length And DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart = DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Text.Length And DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                        End If

                        e.Handled = True
                        HideEditor(True)

                        iRow = m_curRow
                        ' End jumps to column 25, the last of the 26 columns and the one that
                        ' holds CNTER.
                        iCol = 25

                        ShowEditor(iRow, iCol)

                    End If
            End Select

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                   & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' True means the key was used for a move, or was a Return, and should not be processed
        ' further.
        Return e.Handled

    End Function

#End Region

#Region "検索処理"
    '一覧表示
    'IN:なし
    'OUT:Integer　：0=正常終了、0以外=エラー
    Private Function FncShowItiran() As Integer

        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try

            '表示件数表示をクリア
            lblSetumei.Text = ""
            '状態設定
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            'ｸﾞﾙｸﾞﾙ起動 FROM
            Ani_ProgressRev1.StartDsp()

            ' The grid is emptied before the load starts, so no old rows stay visible while the
            ' new ones are fetched.
            spdMaster.ActiveSheet.RowCount = 0

            bgWorkerHyoji.RunWorkerAsync()

            '正常終了
            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                   & sf.GetMethod.Name

            '状態設定
            Me.Enabled = True
            ' The form is only re-enabled here when starting the worker failed. In that case no
            ' completion event will run, and a BackgroundWorker that is already busy throws from
            ' RunWorkerAsync.
            Me.Cursor = Cursors.Default
            'ｸﾞﾙｸﾞﾙ起動 TO
            Ani_ProgressRev1.EndDsp()

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' After a failure the screen switches to the InitErr mode.
                Call SubChangeMode(MyMode.InitErr)

            End If
        End Try

        Return rtn
    End Function

    '一覧再表示処理(データ取得・非同期処理)
    'IN:なし
    'IN:なし
    'IN:なし
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strMsg As String = ""
        Dim rtn As Integer

        Try

            ' The result stays -255 unless GetKoza succeeds, and RunWorkerCompleted treats any
            ' negative result as a failed load.
            e.Result = -255

            ' The search boxes are read and trimmed on the worker thread, and every condition
            ' comes from one of these six text boxes.
            With m_clsKoza

                'キー情報を作成
                .m_Joken.Initialize()
                .m_Joken.Initialize()
                .m_Joken.BankCd = Me.txtSearch_BankCd.Text.Trim
                .m_Joken.BankKm_Like = Me.txtSearch_BankKm.Text.Trim
                .m_Joken.SitenCd = Me.txtSearch_SitenCd.Text.Trim
                .m_Joken.SitenKm_Like = Me.txtSearch_SitenKm.Text.Trim
                .m_Joken.KozaNo = Me.txtSearch_KozaNo.Text.Trim
                .m_Joken.Kanameigi_Like = Me.txtSearch_KozaKm.Text.Trim


                ' GetKoza fills m_KozaData. A negative return ends the load with its message in
                ' strMsg.
                rtn = .GetKoza(m_KozaData, strMsg)

                If rtn < 0 Then
                    Exit Try
                End If
            End With

            '正常終了
            e.Result = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                   & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '一覧再表示(表示)
    'IN:なし
    'IN:なし
    'IN:なし
    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' Runs after DoWork. It shows the fetched rows, or handles a failure, then always restores the
    ''' form and cursor and stops the progress animation in Finally.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strMsg As String = ""
        Dim i As Integer

        Try

            ' On a failed load the screen moves to InitErr mode and is brought to the front, and
            ' the grid is left empty.
            If CInt(e.Result) < 0 Then

                Call SubChangeMode(MyMode.InitErr)

                '中画面を最前面に移動
                Call FK01_FncToTopGamenEx(Me.Handle, strMsg)

                Exit Try
            End If

            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then

                ' Without any of the view, edit or delete rights no rows are shown, but SpdAddRow
                ' below still runs.
                MessageBox.Show("権限がないのでデータを表示できません", "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)


            Else
                'データがある場合

                With spdMaster.ActiveSheet

                    ' Sets 26 columns, numbered 0 to 25, which matches the fixed column numbers
                    ' used in the key handlers and when writing cells.
                    .ColumnCount = 26
                    .RowCount = m_KozaData.Count

                    If .RowCount <> 0 Then

                        '削除チェックボックス列
                        .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK

                        '半角英数字
                        .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                        .Cells(0, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_INTEGER
                        .Cells(0, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(0, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(0, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_TEXT_RIGHT

                        'データを設定
                        For i = 0 To m_KozaData.Count - 1

                            .Cells(i, 2).Text = Trim(m_KozaData(i).CD)
                            .Cells(i, 3).Text = Trim(m_KozaData(i).NM)
                            .Cells(i, 4).Text = Trim(m_KozaData(i).BANK_CD)
                            .Cells(i, 5).Text = Trim(m_KozaData(i).SITEN_CD)
                            ' Each code sits directly left of its display name: column 6 holds the
                            ' account-type code and column 7 its name, and columns 20 and 21 do
                            ' the same for the usage kind. SetItiranCboList relies on this when it
                            ' reads column PI_Col - 1.
                            .Cells(i, 6).Text = m_KozaData(i).KOZA_SYU
                            .Cells(i, 7).Text = GetValListNm(m_listKozaSyu, m_KozaData(i).KOZA_SYU)
                            .Cells(i, 8).Text = Trim(m_KozaData(i).KOZA_NO)
                            .Cells(i, 9).Text = Trim(m_KozaData(i).BANK_KM)
                            .Cells(i, 10).Text = Trim(m_KozaData(i).SITEN_KM)
                            .Cells(i, 11).Text = Trim(m_KozaData(i).KANAMEIGI)
                            .Cells(i, 12).Text = Trim(m_KozaData(i).FB_IRAI_CD)
                            .Cells(i, 13).Text = Trim(m_KozaData(i).ITAKU_CD)
                            .Cells(i, 14).Text = Trim(m_KozaData(i).ITAKU_NM)
                            .Cells(i, 15).Text = Trim(m_KozaData(i).HIKI_FILE_NM)
                            .Cells(i, 16).Text = m_KozaData(i).YAYOI_HJO
                            If m_canUseBugyo Then
                                .Cells(i, 17).Text = m_KozaData(i).BUGYO_HJO
                            Else
                                .Cells(i, 18).Text = Trim(m_KozaData(i).BUGYO_HJO)
                            End If
                            .Cells(i, 19).Text = m_KozaData(i).DAIJIN_HJO
                            .Cells(i, 20).Text = m_KozaData(i).SIYO_KBN
                            .Cells(i, 21).Text = GetValListNm(m_listSiyoKbn, m_KozaData(i).SIYO_KBN)
                            ' Dates and the counter go in through Value rather than Text, so each
                            ' cell stores the value itself.
                            .Cells(i, 22).Value = m_KozaData(i).TRK_YMD
                            .Cells(i, 23).Value = m_KozaData(i).MNT_YMD
                            .Cells(i, 24).Text = Trim(m_KozaData(i).INPMAN)
                            .Cells(i, 25).Value = m_KozaData(i).CNTER

                        Next i

                        '行の色設定
                        If SetSpdCellLock(0, .RowCount - 1, strMsg) < 0 Then
                            ' If setting the row colors and locks fails, the rest is skipped,
                            ' including the extra row and editor placement, but Finally still
                            ' re-enables the form.
                            Exit Try
                        End If

                    End If

                End With

            End If

            ' The extra row is added whether or not any data rows were loaded.
            If SpdAddRow() < 0 Then
                Exit Try
            End If

            If spdMaster.ActiveSheet.RowCount > 0 Then
                ' The active cell is first set to column 4 and scrolled to Nearest, then set to
                ' column 1 and centred, before the editor and its description open at row 0,
                ' column 1.
                spdMaster.ActiveSheet.SetActiveCell(0, 4)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                        FarPoint.Win.Spread.HorizontalPosition.Nearest)

                spdMaster.ActiveSheet.SetActiveCell(0, 1)
                spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Center, _
                                        FarPoint.Win.Spread.HorizontalPosition.Center)
                'スプレッド上エディタを表示
                Call ShowEditor(0, 1)
                'Spd上エディタの表示のみ
                Call ShowSetumei(0, 1)
            End If

            ' Init mode is only reached when every earlier step succeeded.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            'ｸﾞﾙｸﾞﾙ起動TO
            Me.Enabled = True
            ' Restores what FncShowItiran disabled, whatever the outcome of the load.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region


#Region " F5~11キー押下時処理 "

    'F5キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF5Syori()

        ' bgStart records whether bgWorkerKousin was started. Once it has, the form stays disabled
        ' here and the cursor and animation are not reset.
        Dim strMsg As String = ""
        Dim bgStart As Boolean = False

        Try
            HideEditor(True)

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '入力チェック
            If FncErrCheck() < 0 Then
                ' When validation fails, the worker is not started, and Finally restores the form
                ' because bgStart is still False.
                Exit Try
            End If

            bgStart = True
            'DB登録処理　開始
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bgStart = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub

    'F6キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF6Syori()

        Dim strMsg As String = ""

        Try

            ' The editor is hidden first, so the reload or the confirmation works on the grid and
            ' not on an editor that is still open.
            HideEditor(True)


            '登録ボタンが使用可能な場合
            '再読込をする前に確認メッセージを表示する
            If Me.btnF5.Enabled = True Then
                ' The confirmation is asked only while the F5 button is enabled. Answering No puts
                ' the editor back on the last cell, or on row 0 column 2 when m_curRow is
                ' negative, and skips the reload.
                If MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "口座登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                    If m_curRow < 0 Then
                        ShowEditor(0, 2)
                    Else
                        ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Try
                End If
            End If

            '一覧表示
            FncShowItiran()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                    & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    'F7キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF7Syori()

    End Sub

    'F8キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF8Syori()

    End Sub

    'F9キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF9Syori()

    End Sub

    'F10キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF10Syori()

        ' F10 opens FRM_M24_003 as a modal dialog. The F10 button is marked in use while the
        ' dialog is open and usable again afterwards, and the dialog is disposed explicitly
        ' because a form shown with ShowDialog is not disposed when it closes.
        Dim FRM_COM01_003 As New FRM_M24_003

        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)

        FRM_COM01_003.ShowDialog(Me)

        FRM_COM01_003.Dispose()

        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

    End Sub

    'F11キー押下時動作
    'IN:なし
    'IN:なし
    'IN:なし
    'OUT:なし
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""
        Dim frmM24_002 As FRM_M24_002 = Nothing

        Try

            With Me.spdMaster.ActiveSheet

                ' F11 works only on a row whose m_trkCol cell is not empty; otherwise the user is
                ' told to register the account first.
                If .Cells(.ActiveRowIndex, m_trkCol).Text = "" Then

                    MessageBox.Show("先に口座を登録してください", "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Try
                End If

                ' The sub-form receives the code in column 2 and the name in column 3 of the
                ' active row.
                frmM24_002 = New FRM_M24_002(.Cells(.ActiveRowIndex, 2).Text, .Cells(.ActiveRowIndex, 3).Text)

                '画面を起動
                frmM24_002.ShowDialog(Me)

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine _
                   & sf.GetMethod.ReflectedType.ToString & vbNewLine _
                   & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The sub-form is disposed in Finally, so it is released even when showing it throws.
            If frmM24_002 Is Nothing = False Then
                frmM24_002.Dispose()
                frmM24_002 = Nothing
            End If

        End Try


    End Sub
#End Region

End Class
