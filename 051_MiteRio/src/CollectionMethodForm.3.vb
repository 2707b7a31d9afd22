' Drives the collection-method list screen. It shows help text for the focused grid column or
' function button, fills drop-down candidates for grid cell editors, and routes Enter, arrow, Home
' and End keys from those editors so the editor moves between cells of spdMaster. FncShowItiran
' disables the form and starts bgWorkerHyoji: its DoWork fills m_kaisyuData, and its completion
' handler writes the rows into spdItiran, bands row groups and re-enables the form. F5 validates
' with FncErrCheck and then starts bgWorkerKousin. SetItiranCboList sets m_curRow and m_curCol,
' and FncItiranKeyDown reads them as the cell being edited.
Imports FarPoint.Win.Spread

Partial Public Class CollectionMethodForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "メンバー変数定義"
#End Region

#Region "内部データ設定"

    ''' <summary>
    ''' 説明表示処理
    ''' </summary>
    Private Sub ShowSetumei_Itiran(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Columns 5/14, 7/16 and 9/18 share text because the completion handler fills each pair
        ' with the same field for the first and second method (for example KAISYU_MON_1 and
        ' KAISYU_MON_2). Unlisted columns such as 3, 6, 8, 10 and 15 clear the label.
        Select Case PI_Col
            Case 0
                lblSetumei.Text = "【コード】回収方法コードです。設定した回収方法コードは得意先登録、仕入先登録で使用します。" & vbCrLf & _
                                  "          9で始まるコードは伝票入力時に回収予定を作成するため、請求時(支払時)外税の得意先・仕入先は9で始まる回収方法コードを指定できません"
            Case 1
                lblSetumei.Text = "【名称】回収方法の名称です"
            Case 2
                lblSetumei.Text = "【行No】同一回収方法コードの行連番です"
            Case 4
                lblSetumei.Text = "【上限額】この行の回収方法を適用する上限額です"
            Case 5, 14
                lblSetumei.Text = "【回収加算月】締日より何ヶ月後に回収するかの設定です。" & vbCrLf & _
                                  "              回収加算月と回収日の両方が 0 の場合は請求締日が回収予定日になります。回収日のみ 0 の場合は請求締日の○ヶ月後が回収予定日になります。"
            Case 7, 16
                lblSetumei.Text = "【回収日】締日より○ヶ月後の何日に回収するかの日付指定です。末日は99です。" & vbCrLf & _
                                  "          0 を指定した場合は締日より○ヶ月後の締日同日が設定されます"
            Case 9, 18
                lblSetumei.Text = "【回収種別】回収方法（振込、現金など）です"
            Case 11
                lblSetumei.Text = "【配分方法】超過分または率指定で回収方法１と回収方法２に振り分けます"
            Case 12
                lblSetumei.Text = "【基準額】配分方法で「超過分」を選択している場合に設定します。利用する回収方法１と２を分ける基準額です"
            Case 13
                lblSetumei.Text = "【配分率】配分方法で「率指定」を選択している場合に設定します。回収方法２の占める割合です"
            Case Else
                lblSetumei.Text = ""
        End Select

    End Sub

    ''' <summary>
    ''' 説明表示処理
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        ' Dispatches on the control's Name, so a button whose name is not listed falls to Case
        ' Else and clears the label; btnF11 also clears it.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = "【新規】新規回収方法の入力画面を表示します"
            Case "btnF8"
                lblSetumei.Text = "【修正】現在行の回収方法の修正画面を表示します"
            Case "btnF9"
                lblSetumei.Text = "【削除】現在行の回収方法を削除します"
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

    ''' <summary>
    ''' 一覧コンボボックスの候補表示処理(ドロップダウン前)
    ''' </summary>
    ''' <param name="PI_Row">行No</param>
    ''' <param name="PI_Col">列No</param>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Dim L_WK_MSG As String = ""
        Dim L_WK_IDX As Integer
        Dim L_WK_LIST As List(Of MstDef.gtypValList) = Nothing

        Try

            ' Records the target cell in m_curRow/m_curCol; FncItiranKeyDown later moves the
            ' editor starting from this position.
            m_curCol = PI_Col
            m_curRow = PI_Row

            'コンボボックスリスト初期化
            cboItiranCombo.Items.Clear()

            ' Only columns 7, 16 and 9 get a candidate list; for any other column L_WK_LIST stays
            ' Nothing and the combo is left empty after the Clear above.
            Select Case m_curCol
                Case 7, 16
                    L_WK_LIST = MDL_M23_Main.m_listKaisyuSyuFl
                Case 9
                    L_WK_LIST = MDL_M23_Main.m_listHaibunHouFl
            End Select

            '候補設定
            If L_WK_LIST IsNot Nothing Then
                ' Each entry is added with its display name nm and its stored value, in list
                ' order.
                For L_WK_IDX = 0 To L_WK_LIST.Count - 1
                    cboItiranCombo.AddList(L_WK_LIST(L_WK_IDX).nm, L_WK_LIST(L_WK_IDX).value)
                Next
            End If

            ' Preselects the combo item matching the text of the cell immediately to the left
            ' (PI_Col - 1) in spdMaster; the remaining arguments go to FK04 as given.
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' A StackTrace created here has the current method at frame 0, so the message ends
            ' with this class and method name; every handler below uses the same pattern.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            ' The message is shown in Finally, so an error caught above is reported once, after
            ' the Try body has been left.
            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Despite the name, this handles txtItiranNum; Up and Down are explicitly left unmarked as
    ''' input keys for that editor, whose KeyDown is routed to FncItiranKeyDown.
    ''' </summary>
    Private Sub cboItiranCombo_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtItiranNum.PreviewKeyDown
        If e.KeyData = Keys.Up Or e.KeyData = Keys.Down Then
            e.IsInputKey = False
        End If
    End Sub

#End Region

#Region "内容確認後処理"
    ''' <summary>
    ''' Shared KeyDown entry for the grid editors, including the numeric editor's KeyDownArrow
    ''' event; the Boolean result of FncItiranKeyDown is discarded, only e.Handled reaches the event
    ''' source.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, cboItiranCombo.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Tab from any control whose name starts with txtItiran or cboItiran moves focus to the tab
    ''' stop following spdMaster, wrapping at the end, instead of the one following the editor;
    ''' returning True stops default Tab handling. Mid returns the whole name when it is shorter
    ''' than nine characters, so short names simply fail the match.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
        Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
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
    ''' Moves the floating cell editor for plain navigation keys only; with Ctrl, Alt or Shift held
    ''' nothing happens. Every move calls HideEditor(True) and then ShowEditor on the target cell,
    ''' in that order. An early Exit Try leaves e.Handled False, so the key keeps its normal effect
    ''' inside the editor, and the return value mirrors e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        Dim L_WK_MSG As String = ""
        Dim L_WK_NEXTROW As Integer
        Dim L_WK_NEXTCOL As Integer

        Try

            'コンボボックスドロップダウン中の場合は終了
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    'shiftなしの場合(tabの場合に呼ばれる)
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        HideEditor(True)
                        ' SubSearchNextCell is given the current cell and fills
                        ' L_WK_NEXTROW/L_WK_NEXTCOL with the cell to move to.
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, L_WK_NEXTROW, L_WK_NEXTCOL)
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Row 0 is the top boundary; Up there is left unhandled.
                        If m_curRow = 0 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow - 1
                        L_WK_NEXTCOL = m_curCol
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        '最終行チェック
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Exit Try
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow + 1
                        L_WK_NEXTCOL = m_curCol
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' At column 0 there is no column to the left, so Left is left to the
                        ' editor.
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        'テキストボックスの場合、先頭にキャレットを持つ時のみ処理を行う。
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim L_wkGcT As GrapeCity.Win.Editors.GcTextBox = sender
                            ' Only a collapsed caret at position 0 lets Left leave the editor;
                            ' otherwise Left just moves the caret within the text.
                            If L_wkGcT.SelectionStart = 0 And L_wkGcT.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                            'GcNumber
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim L_wkGcN As GrapeCity.Win.Editors.GcNumber = sender
                            If L_wkGcN.SelectionStart = 0 And L_wkGcN.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow
                        L_WK_NEXTCOL = m_curCol
                        ' Scans leftwards for the nearest visible column, skipping hidden ones;
                        ' from column 7 with column 6 hidden and 5 visible, the editor goes to 5.
                        ' If none is visible, L_WK_NEXTCOL stays m_curCol and the editor reopens
                        ' on the same cell.
                        For L_i As Integer = m_curCol - 1 To 0 Step -1
                            If spdMaster.ActiveSheet.Columns(L_i).Visible = True Then
                                L_WK_NEXTCOL = L_i
                                Exit For
                            End If
                        Next L_i
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        'テキストボックスの場合、末尾にキャレットを持つ時のみ処理を行う。
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim L_wkGcT As GrapeCity.Win.Editors.GcTextBox = sender
                            ' For Right the caret must sit at the end with nothing selected: in
                            ' the text "123" SelectionStart must be 3.
                            If L_wkGcT.SelectionStart = L_wkGcT.Text.Length And L_wkGcT.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                            'GcNumber
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim L_wkGcN As GrapeCity.Win.Editors.GcNumber = sender
                            If L_wkGcN.SelectionStart = L_wkGcN.Text.Length And L_wkGcN.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow
                        L_WK_NEXTCOL = m_curCol
                        ' Mirror of the left scan: the first visible column to the right is
                        ' chosen, and if none is found the current column is kept.
                        For L_i As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(L_i).Visible = True Then
                                L_WK_NEXTCOL = L_i
                                Exit For
                            End If
                        Next L_i
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then
                            Exit Try
                        End If

                        'テキストボックスの場合、先頭にキャレットを持つ時のみ処理を行う。
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim L_wkGcT As GrapeCity.Win.Editors.GcTextBox = sender
                            If L_wkGcT.SelectionStart = 0 And L_wkGcT.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                            'GcNumber
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim L_wkGcN As GrapeCity.Win.Editors.GcNumber = sender
                            If L_wkGcN.SelectionStart = 0 And L_wkGcN.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow
                        ' Home jumps straight to column 0 without checking its visibility, under
                        ' the same caret-at-start condition as Left.
                        L_WK_NEXTCOL = 0
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Exit Try
                        End If

                        'テキストボックスの場合、末尾にキャレットを持つ時のみ処理を行う。
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim L_wkGcT As GrapeCity.Win.Editors.GcTextBox = sender
                            If L_wkGcT.SelectionStart = L_wkGcT.Text.Length And L_wkGcT.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If

                            'GcNumber
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim L_wkGcN As GrapeCity.Win.Editors.GcNumber = sender
                            If L_wkGcN.SelectionStart = L_wkGcN.Text.Length And L_wkGcN.SelectionLength = 0 Then
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)

                        L_WK_NEXTROW = m_curRow
                        ' End uses the caret-at-end condition of Right but always targets column
                        ' 20, and is blocked only when the editor is already on the sheet's last
                        ' column.
                        L_WK_NEXTCOL = 20
                        ShowEditor(L_WK_NEXTROW, L_WK_NEXTCOL)
                    End If
            End Select

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

        ' Reached after Finally on every path, including Exit Try and caught exceptions.
        Return e.Handled

    End Function

#End Region

#Region "内容一覧表示処理"
    ''' <summary>
    ''' Starts an asynchronous reload of the list. Returns 0 once bgWorkerHyoji has been started, or
    ''' -255 when the user keeps unsaved input or an exception occurs. On success the form stays
    ''' disabled with the progress display running until bgWorkerHyoji_RunWorkerCompleted re-enables
    ''' it.
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim L_WK_MSG As String = ""
        Dim L_WK_RESULT As Integer = -255

        Try

            'データが変更されている場合は確認
            If btnF5.Enabled = True Then
                ' The prompt defaults to No (Button2); answering No returns -255 with focus on
                ' txtNm and the form still enabled.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "回収・支払方法登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Me.ActiveControl = txtNm
                    Exit Try
                End If
            End If

            '編集解除
            Call HideEditor(True)

            lblSetumei.Text = ""
            ' The form is disabled before the worker starts, so no input can arrive while
            ' m_kaisyuData is refilled on the background thread.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            ' spdMaster is emptied here, while the completion handler fills spdItiran.
            spdMaster.ActiveSheet.RowCount = 0
            '非同期処理開始
            bgWorkerHyoji.RunWorkerAsync()

            ' Set only after RunWorkerAsync returns, so a throw from it, for example while the
            ' worker is already busy, leaves -255.
            L_WK_RESULT = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
            ' The completion handler does not run after a failure here, so Catch undoes the
            ' disabled state set above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any caught error also switches the screen to InitErr mode after the message.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

        FncShowItiran = L_WK_RESULT

    End Function

    ''' <summary>
    ''' 一覧表示 ＆ 更新処理(非同期)
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        ' Runs on a worker thread and only fetches data; grid cells are written only in the
        ' completion handler on the UI thread.
        Dim L_WK_MSG As String = ""

        Try
            'エラー設定
            e.Result = -255

            '回収方法一覧データ取得
            If MDL_M23_Main.m_clsKaisyu.GetKaisyu(m_kaisyuData, L_WK_MSG, "", 0D) < 0 Then
                ' A negative result from GetKaisyu leaves e.Result at -255, and Finally still
                ' shows any message GetKaisyu put into L_WK_MSG.
                Exit Sub
            End If

            ' 0 tells the completion handler that m_kaisyuData is ready to display.
            e.Result = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally

            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 一覧表示 ＆ 更新処理(進捗時)
    ''' </summary>
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    ''' <summary>
    ''' 明細表示 ＆ 更新処理(完了時)
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim L_WK_MSG As String = ""

        Try

            ' -255 from DoWork, after a failed fetch or an exception, switches to InitErr and
            ' calls FK01_FncToTopGamenEx with the form handle; Exit Try still runs Finally, which
            ' re-enables the form.
            If CInt(e.Result) < 0 Then
                Call SubChangeMode(MyMode.InitErr)
                FK01.FK01_FncToTopGamenEx(Me.Handle, L_WK_MSG)
                Exit Try
            End If

            '一覧表示
            With spdItiran.ActiveSheet
                '行数設定
                .RowCount = m_kaisyuData.Count

                ' With no rows the styling is skipped, since every range below ends at RowCount -
                ' 1.
                If .RowCount = 0 Then
                Else
                    '一覧初期表示
                    '罫線を内部のみに設定(スタイル解除時に外部も全てなくなるため)
                    .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    'セル型設定
                    .Cells(0, 2, .RowCount - 1, 2).StyleName = C_STYLENAME_INTEGER '行
                    .Cells(0, 3, .RowCount - 1, 3).StyleName = C_STYLENAME_INTEGER '下限額
                    .Cells(0, 4, .RowCount - 1, 4).StyleName = C_STYLENAME_INTEGER '上限額
                    .Cells(0, 12, .RowCount - 1, 12).StyleName = C_STYLENAME_INTEGER '基準額
                    .Cells(0, 13, .RowCount - 1, 13).StyleName = C_STYLENAME_INTEGER '回収率（率で分ける場合）
                    .Cells(0, 5, .RowCount - 1, 5).StyleName = C_STYLENAME_INTEGER '回収加算月数1
                    .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_INTEGER '回収日1
                    .Cells(0, 14, .RowCount - 1, 14).StyleName = C_STYLENAME_INTEGER '回収加算月数2
                    .Cells(0, 16, .RowCount - 1, 16).StyleName = C_STYLENAME_INTEGER '回収日2
                    .Cells(0, 22, .RowCount - 1, 22).StyleName = C_STYLENAME_INTEGER  'ROW_CNT
                    'その他の設定
                    .Cells(0, 6, .RowCount - 1, 6).Text = "ヶ月後"
                    .Cells(0, 15, .RowCount - 1, 15).Text = "ヶ月後"
                    '一覧設定
                    For L_i As Integer = 0 To m_kaisyuData.Count - 1
                        ' Each row copies one m_kaisyuData entry. Columns 8, 10 and 17 keep the
                        ' raw flag value, while 9, 11 and 18 show its name looked up with
                        ' MstDef.GetValListNm in the matching list.
                        .Cells(L_i, 0).Text = Trim(m_kaisyuData(L_i).KAISYU_CD)
                        .Cells(L_i, 1).Text = Trim(m_kaisyuData(L_i).KAISYU_NM)
                        .Cells(L_i, 2).Value = m_kaisyuData(L_i).LINE_NO
                        .Cells(L_i, 3).Value = m_kaisyuData(L_i).MIN_KIN

                        .Cells(L_i, 4).Value = m_kaisyuData(L_i).MAX_KIN
                        .Cells(L_i, 5).Value = m_kaisyuData(L_i).KAISYU_MON_1
                        .Cells(L_i, 7).Value = m_kaisyuData(L_i).KAISYU_DAY_1
                        .Cells(L_i, 8).Text = m_kaisyuData(L_i).KAISYU_SYU_FL_1
                        .Cells(L_i, 9).Text = MstDef.GetValListNm(MDL_M23_Main.m_listKaisyuSyuFl, m_kaisyuData(L_i).KAISYU_SYU_FL_1)
                        .Cells(L_i, 10).Text = m_kaisyuData(L_i).HAIBUN_HOU_FL
                        .Cells(L_i, 11).Text = MstDef.GetValListNm(MDL_M23_Main.m_listHaibunHouFl, m_kaisyuData(L_i).HAIBUN_HOU_FL)
                        .Cells(L_i, 13).Value = m_kaisyuData(L_i).HAIBUN_RITU
                        .Cells(L_i, 12).Value = m_kaisyuData(L_i).KIJUN_KIN
                        .Cells(L_i, 16).Value = m_kaisyuData(L_i).KAISYU_DAY_2
                        .Cells(L_i, 14).Value = m_kaisyuData(L_i).KAISYU_MON_2
                        .Cells(L_i, 17).Text = m_kaisyuData(L_i).KAISYU_SYU_FL_2
                        .Cells(L_i, 18).Text = MstDef.GetValListNm(MDL_M23_Main.m_listKaisyuSyuFl, m_kaisyuData(L_i).KAISYU_SYU_FL_2)
                        .Cells(L_i, 19).Text = m_kaisyuData(L_i).TRK_YMD
                        .Cells(L_i, 20).Text = m_kaisyuData(L_i).MNT_YMD
                        .Cells(L_i, 21).Text = m_kaisyuData(L_i).INPMAN_RM
                        .Cells(L_i, 22).Value = m_kaisyuData(L_i).CNTER
                    Next

                    ' A row whose column 2 (LINE_NO) is 1 starts a new group, and groups alternate
                    ' between light blue and the default colour. L_WK_COLOR holds the colour of
                    ' the group just closed and L_WK_START its first row; a group is painted only
                    ' when the next one starts. Example with groups at rows 0-2, 3-4 and 5: at row
                    ' 3 rows 0-2 turn light blue, at row 5 rows 3-4 stay white, and the block
                    ' after the loop paints row 5.
                    Dim L_WK_START As Integer = 0
                    Dim L_WK_COLOR As Color = Color.White
                    For L_i As Integer = 0 To .RowCount - 1
                        If L_i = 0 Then
                            L_WK_START = 0
                        ElseIf CInt(.Cells(L_i, 2).Value) = 1 Then
                            If L_WK_COLOR = Color.White Then
                                L_WK_COLOR = FK01.gcolorLightBlue
                                .Cells(L_WK_START, 0, L_i - 1, .ColumnCount - 1).BackColor = L_WK_COLOR
                            Else
                                L_WK_COLOR = Color.White
                            End If
                            L_WK_START = L_i
                        End If
                    Next L_i

                    ' The last group is still open after the loop; it is painted light blue only
                    ' when the previous group stayed white and the last row's column 2 is 1.
                    If L_WK_COLOR = Color.White And CInt(.Cells(.RowCount - 1, 2).Value) = 1 Then
                        L_WK_COLOR = FK01.gcolorLightBlue
                        .Cells(L_WK_START, 0, .RowCount - 1, .ColumnCount - 1).BackColor = L_WK_COLOR
                    End If
                End If
            End With
            '先頭セルにアクティブに設定 
            spdItiran.ActiveSheet.SetActiveCell(0, 2)
            '先頭セルが表示されるようにスクロール
            Call spdItiran.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            'ステータスが(共通処理の非表示する関数[FncHide])で見えない状態になるのを防止
            spdItiran.ActiveSheet.SetActiveCell(0, 0)
            Call spdItiran.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '画面下部の個別説明
            Call ShowSetumei_Kobetu(0, 0)
            '画面操作状態制御(初期表示後へ)
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' Runs after success, failure and Exit Try alike, ending the disabled state begun in
            ' FncShowItiran.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "F5押下時処理"

    ''' <summary>
    ''' F5押下時処理
    ''' ※共通処理からオーナードローされる
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        ' Validates with FncErrCheck and, when validation passes, starts bgWorkerKousin.
        ' L_WK_ASYNC tells Finally whether the worker was started. While it is False (failed
        ' validation or an exception before the start) the form is re-enabled here; once it is
        ' True, the form stays disabled with the progress display running.
        Dim L_WK_MSG As String = ""
        Dim L_WK_ASYNC As Boolean = False
        Try
            '編集解除
            Call HideEditor(True)

            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' エラーチェック
            If FncErrCheck() < 0 Then
                ' Exit Sub inside Try still runs Finally, which restores the form because
                ' L_WK_ASYNC is still False.
                Exit Sub
            End If

            '非同期処理中フラグ設定
            L_WK_ASYNC = True

            '処理実行
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If L_WK_ASYNC = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
#End Region

#Region "F6押下時処理"

    ''' <summary>
    ''' F6押下時処理
    ''' ※共通処理からオーナードローされる
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' Reloads the list through FncShowItiran; a negative result, from a declined discard
        ' prompt or an error, ends the method here.
        Dim L_WK_MSG As String = ""

        Try

            '編集解除
            Call HideEditor(True)

            ' 再表示
            If FncShowItiran() < 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            L_WK_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' If FncShowItiran started bgWorkerHyoji, its completion handler restores the form.
            ' Otherwise, such as after answering No to the discard prompt, the form is re-enabled
            ' here.
            If Not bgWorkerHyoji.IsBusy Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
            If L_WK_MSG <> "" Then
                MessageBox.Show(L_WK_MSG, "回収・支払方法登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
