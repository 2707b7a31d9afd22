' Switches a grid-based maintenance screen between three sheets (Jigyou, Buka, Tanto) and loads
' each sheet's list on a background worker. A radio-button change, after an optional discard
' prompt, calls one of the FncShowItiran functions. That function disables the form, starts the
' progress animation, sets m_curSht, clears the active sheet and starts bgWorkerHyoji. DoWork
' reads lists into the shared fields m_jgData, m_bkData and m_tnData and reports success through
' e.Result; RunWorkerCompleted then fills the grid, sets the column-index fields and lock states,
' and sets the mode. m_curSht must be set before RunWorkerAsync, because both worker handlers read
' it.
Option Strict On

Imports System.ComponentModel
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class StaffMasterForm
    Inherits FRM_COM01_001


    '事業所データ格納用リスト
    '部課データ格納用リスト
    '担当者データ格納用リスト

    '現在表示中のシート

    '変更フラグ列番号
    '削除フラグ列番号
    'コード列番号
    '名称列番号
    '略称列番号
    'データ生成日列番号
    'カウンター列番号

    '選択時色
    '対象ボタン配列

    Private Sub radTaisyo1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles radTaisyo3.CheckedChanged, radTaisyo2.CheckedChanged, radTaisyo1.CheckedChanged

        Dim strMsg As String = ""
        Dim chkFlg As Boolean = False

        Try

            ' CheckedChanged fires for the button losing its check as well as for the one gaining
            ' it, so only the newly checked button continues and the reload runs once per switch.
            If Not DirectCast(sender, RadioButton).Checked Then Return

            ' The editor is hidden before any switch; if the user then refuses to discard,
            ' ShowEditor below brings it back at the current active cell.
            Call HideEditor(True)

            Dim tmpRad As RadioButton = DirectCast(sender, RadioButton)

            ' An enabled F5 button stands for pending, unsaved edits. SubChangeMode(Init) disables
            ' it after every load, and ItiranChanged enables it. Clicking the current sheet's own
            ' button returns without a prompt, and with F5 disabled the switch goes ahead with no
            ' prompt at all.
            If btnF5.Enabled = True Then
                If _tabRadioButtons(m_curSht) Is tmpRad Then Return
                chkFlg = True
            End If

            If chkFlg Then
                ' Answering No re-checks the previous sheet's button. That raises this handler
                ' again for that button, and there F5 is still enabled and the button is the
                ' current sheet's, so it returns at the identity check and nothing is reloaded.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "担当者登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    '「いいえ」の場合
                    '入力セルに戻す
                    _tabRadioButtons(m_curSht).Checked = True
                    Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Return
                End If
            End If

            ' The sheet is chosen by the button's Text. Any text other than the two literals falls
            ' to the Tanto list, and exactly one button is given m_colorSelected.
            Select Case tmpRad.Text
                Case "事業所"
                    radTaisyo1.BackColor = m_colorSelected
                    radTaisyo2.BackColor = FK01.gcolorButtonBack
                    radTaisyo3.BackColor = FK01.gcolorButtonBack
                    Call FncShowItiranJigyou()

                Case "部課"
                    radTaisyo1.BackColor = FK01.gcolorButtonBack
                    radTaisyo2.BackColor = m_colorSelected
                    radTaisyo3.BackColor = FK01.gcolorButtonBack
                    Call FncShowItiranBuka()

                Case Else
                    radTaisyo1.BackColor = FK01.gcolorButtonBack
                    radTaisyo2.BackColor = FK01.gcolorButtonBack
                    radTaisyo3.BackColor = m_colorSelected
                    Call FncShowItiranTanto()

            End Select

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 of a StackTrace built here is this method itself, so the message names this
            ' class and method and not the frame where the exception was raised.
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                ' The message is shown in Finally, so one exit point covers both the exception
                ' path and the normal return.
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Function SetSpdCellLockTanto(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' -255 is the failure result. Only reaching the end of the Try block sets 0, and an
        ' exception leaves -255 with the text in PO_ErrMsg.
        SetSpdCellLockTanto = -255

        '特定の列をロックする
        Dim i As Integer
        ' The login-terminal read runs before the Try block, so its failure returns -255 with
        ' whatever message the read itself put into PO_ErrMsg.
        Dim ds As New DataSet

        'ログイン端末情報読込
        If FK01.FncRead_C01_TANMATU_NowLogin(ds, PO_ErrMsg) < 0 Then
            Exit Function
        End If

        Try

            PO_ErrMsg = ""

            '削除チェックボックスロック
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 15).Text = "" Then
                ' Only PI_FirstRow's column 15 is tested, and the result is applied to the whole
                ' range. An empty cell counts as a new row, whose delete checkbox is editable even
                ' without delete permission.
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If
            ' The other columns open for add permission on a new row or edit permission on an
            ' existing one. Otherwise the Else branch relocks everything from column 1, which
            ' overrides the checkbox state set just above.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 15).Text = "") _
                Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 15).Text <> "") Then

                '削除チェックボックス以外をロック解除
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' Column 4 is reopened by the call above, so for existing rows it is locked again
                ' here and stays read-only.
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 15).Text <> "" Then
                    Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 4, PI_LastRow, 4, SpdComm.genmCellState.UnEditable_Skip)
                End If

                ' Every terminal row is checked against every grid row. A grid row whose column 4
                ' is "9999" or equals a terminal row's INPMAN has its delete checkbox locked. For
                ' example, INPMAN "0012" locks the checkbox on the row whose column 4 reads
                ' "0012".
                For i = 0 To ds.Tables(0).Rows.Count - 1
                    For j As Integer = PI_FirstRow To PI_LastRow
                        If spdMaster.ActiveSheet.Cells(j, 4).Text = "9999" OrElse spdMaster.ActiveSheet.Cells(j, 4).Text = CStr(ds.Tables(0).Rows(i).Item("INPMAN")) Then
                            spdMaster.ActiveSheet.Cells(j, 1).Locked = True
                            Call SpdComm.SetCellState(spdMaster.ActiveSheet, j, 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                    Next
                Next

                ' Column 3 is always read-only in the editable case. m_trkCol through m_cnterCol
                ' come from the SetToSpread method of the current sheet (16 to 19 for Jigyou, 11
                ' to 14 for Buka), so those fields must be set before this runs.
                Dim iStart = 3
                Dim iEnd = 3
                '3列目ロック
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iStart, PI_LastRow, iEnd, SpdComm.genmCellState.UnEditable_Skip)

                iStart = m_trkCol
                iEnd = m_cnterCol
                '生成日～カウンター列ロック
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iStart, PI_LastRow, iEnd, SpdComm.genmCellState.UnEditable_Skip)
            Else

                '削除チェックボックスを含む全項目をロック
                Call SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

            End If

            SetSpdCellLockTanto = 0

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

        End Try

    End Function

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strMsg As String = ""
        'モード切り替え処理用

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    ' InitErr makes every function key from F5 to F11 unusable, which leaves only
                    ' actions outside this set available after a failed load.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期化時
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    ' Init enables F6, F8 and F10 and disables F5, which clears the unsaved-edit
                    ' signal that the radio-button handler checks.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' ItiranChanged only acts while F5 is disabled. It enables F5 when the user holds
                ' add, edit or delete permission, so repeated changes do not toggle it.
                Case MyMode.ItiranChanged
                    '一覧変更時
                    If btnF5.Enabled = False Then
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If

                    End If


                ' An unknown mode only builds a message; execution still falls through to the
                ' m_mode assignment after the Select.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            'モード更新
            m_mode = PI_Mode

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Function FncShowItiranJigyou() As Integer

        Dim strMsg As String = ""

        ' The result is 0 once the worker has started, and it says nothing about whether the data
        ' loaded; that outcome arrives in RunWorkerCompleted.
        FncShowItiranJigyou = -255

        Try

            'パネル非表示
            Me.pnl1.Visible = False
            lblSetumei.Text = ""

            'この中でエラーになったら、プログレスバー止める処理を行う必要あり
            Me.Enabled = False
            ' The form stays disabled until RunWorkerCompleted's Finally re-enables it; the Catch
            ' below undoes this only when the worker never started.
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '現在のシートをセット
            m_curSht = SheetKind.Jigyou
            ' m_curSht doubles as the sheet index, and both worker handlers read it to pick what
            ' to load and display. RowCount 0 drops the old rows before the reload.
            spdMaster.ActiveSheetIndex = m_curSht
            spdMaster.ActiveSheet.RowCount = 0

            ' RunWorkerAsync throws while the worker is busy; the form was disabled above so a
            ' second load cannot start, and such a throw would land in the Catch.
            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiranJigyou = 0

        Catch ex As Exception

            '例外となった場合

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            '制御を戻す
            Me.Enabled = True
            ' These three lines repeat what RunWorkerCompleted's Finally does, because no
            ' completion event follows a failed start.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    Private Function FncShowItiranBuka() As Integer

        Dim strMsg As String = ""

        ' Same sequence as FncShowItiranJigyou, differing only in the SheetKind that is stored and
        ' shown.
        FncShowItiranBuka = -255

        Try

            'パネル非表示
            Me.pnl1.Visible = False
            lblSetumei.Text = ""

            'この中でエラーになったら、プログレスバー止める処理を行う必要あり
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '現在のシートをセット
            m_curSht = SheetKind.Buka
            ' Setting ActiveSheetIndex from m_curSht relies on the SheetKind values matching the
            ' sheet order in spdMaster.
            spdMaster.ActiveSheetIndex = m_curSht
            spdMaster.ActiveSheet.RowCount = 0

            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiranBuka = 0

        Catch ex As Exception

            '例外となった場合

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            '制御を戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    Private Function FncShowItiranTanto() As Integer

        Dim strMsg As String = ""

        Try

            'パネル非表示
            Me.pnl1.Visible = False
            lblSetumei.Text = ""

            'この中でエラーになったら、プログレスバー止める処理を行う必要あり
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '現在のシートをセット
            m_curSht = SheetKind.Tanto
            spdMaster.ActiveSheetIndex = m_curSht
            spdMaster.ActiveSheet.RowCount = 0

            ' For this sheet the worker reads both the Tanto list and the Buka list.
            bgWorkerHyoji.RunWorkerAsync()

        Catch ex As Exception

            '例外となった場合

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            '制御を戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Function

    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strMsg As String = ""

        Try

            ' The result is preset to -255, so an early Exit Sub after a failed read, or an
            ' exception, reports failure to RunWorkerCompleted.
            e.Result = -255

            Select Case m_curSht
                Case SheetKind.Jigyou
                    ' Each sheet's own class has its condition object reset before its main read.
                    ' The second read (GetJigyou for Buka, GetBuka for Tanto) runs without
                    ' resetting that class's condition.
                    m_clsJg.m_Joken.Initialize()
                    '事業所データ読込
                    If m_clsJg.GetJigyou(m_jgData, strMsg) < 0 Then Exit Sub

                Case SheetKind.Buka
                    m_clsBk.m_Joken.Initialize()
                    '部課データ読込
                    If m_clsBk.GetBuka(m_bkData, strMsg) < 0 Then Exit Sub
                    '事業所データ読込
                    If m_clsJg.GetJigyou(m_jgData, strMsg) < 0 Then Exit Sub

                Case SheetKind.Tanto
                    m_clsTn.m_Joken.Initialize()
                    '担当者データ読込
                    If m_clsTn.GetTanto(m_tnData, strMsg) < 0 Then Exit Sub
                    '部課データ読込
                    If m_clsBk.GetBuka(m_bkData, strMsg) < 0 Then Exit Sub


            End Select

            e.Result = 0

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                ' This runs on the worker thread, and MessageBox.Show blocks it, so
                ' RunWorkerCompleted waits until the message is dismissed.
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strMsg As String = ""

        Try

            ' A negative result switches every function key off and passes the form handle to
            ' FK01_FncToTopGamenEx. Finally still re-enables the form and stops the progress
            ' animation.
            If CInt(e.Result) < 0 Then

                '初期化異常

                Call SubChangeMode(MyMode.InitErr)

                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strMsg)
                Exit Sub

            End If

            'パネル表示
            Me.pnl1.Visible = True

            ' Display needs view, edit or delete permission; add permission alone is not enough.
            ' Without it the grid stays at the zero rows set before loading, the panel is still
            ' shown, and the mode still becomes Init.
            If m_kengenHyj = False And m_kengenEdt = False And m_kengenDel = False Then
                MessageBox.Show("権限がないのでデータを表示できません", "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else

                '読込データをスプレッドにセットする
                Select Case m_curSht
                    Case SheetKind.Jigyou
                        Call SetToSpreadJigyou(strMsg)
                        btnOpenImgDir.Visible = False
                    Case SheetKind.Buka
                        Call SetToSpreadBuka(strMsg)
                        btnOpenImgDir.Visible = False
                    Case SheetKind.Tanto
                        Call SetToSpreadTanto(strMsg)
                        ' The image-folder button is shown only on the Tanto sheet, and only when
                        ' FK01.gunyGAIKOKU_RIYO equals genmKyokaKbn.Ari.
                        btnOpenImgDir.Visible = FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari
                End Select

            End If

            ' Any message from a SetToSpread method leaves the mode unchanged; Finally then
            ' displays that message.
            If strMsg <> "" Then Exit Sub

            '画面モードをデータ閲覧にする
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            '制御を戻す
            Me.Enabled = True
            ' Finally runs on every path, which ends the disabled state and progress animation
            ' started by the FncShowItiran functions.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            '各モジュールからのエラーメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub SetToSpreadJigyou(ByRef PO_ErrMsg As String)

        '事業所データを一覧にセットする
        'データがあればデフォルトで１行目を選択状態にする

        Try

            ' The message is cleared first, so a non-empty PO_ErrMsg after return means some step
            ' failed.
            PO_ErrMsg = ""

            '項目列設定
            m_chgCol = 0
            ' These fields are shared with the lock and edit code. In the Jigyou layout the code,
            ' name and remark sit in columns 2 to 4, and the generated date through the counter
            ' sit in columns 16 to 19.
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 4
            m_trkCol = 16
            m_cnterCol = 19

            'スプレッドにデータセット
            'スプレッドシート情報設定
            With spdMaster.ActiveSheet
                'スプレッドシート情報設定
                .RowCount = m_jgData.Count
                ' The text style covers columns 2 through the last column, and column 19 is
                ' restyled afterwards as an integer, so this order of assignments matters.
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_INTEGER


                ' Code, name, remark and account fields are trimmed, while the three print texts
                ' are copied as they are. Dates and the counter go through Value rather than Text.
                For i As Integer = 0 To m_jgData.Count - 1
                    .Cells(i, 2).Text = Trim(m_jgData(i).Code)
                    .Cells(i, 3).Text = Trim(m_jgData(i).Name)
                    .Cells(i, 4).Text = Trim(m_jgData(i).Remark)
                    .Cells(i, 5).Text = m_jgData(i).PRINT_MOJI1
                    .Cells(i, 6).Text = m_jgData(i).PRINT_MOJI2
                    .Cells(i, 7).Text = m_jgData(i).PRINT_MOJI3
                    .Cells(i, 8).Text = Trim(m_jgData(i).AccountCode1)
                    .Cells(i, 9).Text = Trim(m_jgData(i).AccountName1)
                    .Cells(i, 10).Text = Trim(m_jgData(i).AccountCode2)
                    .Cells(i, 11).Text = Trim(m_jgData(i).AccountName2)
                    .Cells(i, 12).Text = Trim(m_jgData(i).AccountCode3)
                    .Cells(i, 13).Text = Trim(m_jgData(i).AccountName3)
                    .Cells(i, 14).Text = Trim(m_jgData(i).AccountCode4)
                    .Cells(i, 15).Text = Trim(m_jgData(i).AccountName4)
                    .Cells(i, 16).Value = m_jgData(i).RegisteredDate
                    .Cells(i, 17).Value = m_jgData(i).UpdatedDate
                    .Cells(i, 18).Text = m_jgData(i).INPMAN
                    .Cells(i, 19).Value = m_jgData(i).CNTER

                Next


                ' Locks are applied over all loaded rows. On failure the method returns with the
                ' message that the lock method wrote into PO_ErrMsg.
                If SetSpdCellLockJigyou(0, .RowCount - 1, PO_ErrMsg) < 0 Then
                    Exit Sub
                End If

                ' The edit boxes are limited for this sheet to 2 characters for the code, 20 for
                ' the name and 10 for the remark.
                txtItiranCd.MaxLength = 2
                txtItiranNm.MaxLength = 20
                txtItiranRm.MaxLength = 10

            End With


            Dim intRtn As Integer
            intRtn = SpdAddRowJigyou()
            ' A negative result from SpdAddRowJigyou stops before any row is selected, and this
            ' method sets no message on that path.
            If intRtn < 0 Then
                Exit Sub
            End If

            ' The grid first scrolls so that column 4 of row 0 is at the top-left. The active cell
            ' then moves to row 0's delete checkbox with Nearest, which keeps that scroll
            ' position, and the editor and description open there.
            If spdMaster.ActiveSheet.RowCount > 0 Then

                '略称列をアクティブにする
                spdMaster.ActiveSheet.SetActiveCell(0, 4)
                'アクティブセルの設定
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                '１行目の削除チェックをアクティブ（実際にアクティブにはならない）
                spdMaster.ActiveSheet.SetActiveCell(0, 1)
                'アクティブセルの設定
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                'エディターの表示
                ShowEditor(0, 1)

                '説明表示
                ShowSetumei(0, 1)

            End If

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Sub
    Private Sub SetToSpreadBuka(ByRef PO_ErrMsg As String)

        '部課データを一覧にセットする
        'データがあればデフォルトで１行目を選択状態にする

        Try

            ' Cleared first, as in SetToSpreadJigyou, so a non-empty value marks a failed step.
            PO_ErrMsg = ""

            '項目列設定
            m_chgCol = 0
            ' In the Buka layout, columns 2 and 3 hold the Jigyou code and remark, so the code,
            ' name and remark move to columns 4 to 6. The generated date through the counter sit
            ' in columns 11 to 14.
            m_delCol = 1
            '部課CD列は事業所CD列を飛ばす
            m_cdCol = 4
            m_nmCol = 5
            m_rmCol = 6
            m_trkCol = 11
            m_cnterCol = 14


            'スプレッドにデータセット
            'スプレッドシート情報設定
            With spdMaster.ActiveSheet
                'スプレッドシート情報設定
                .RowCount = m_bkData.Count
                ' The text style is applied before the integer style on column 14 and the
                ' right-aligned style on columns 8 to 10, so those later styles take effect.
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 14, .RowCount - 1, 14).StyleName = C_STYLENAME_INTEGER
                .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 10, .RowCount - 1, 10).StyleName = C_STYLENAME_TEXT_RIGHT

                For i As Integer = 0 To m_bkData.Count - 1
                    .Cells(i, 2).Text = Trim(m_bkData(i).BusinessCode)
                    .Cells(i, 3).Text = Trim(m_bkData(i).BusinessRemark)
                    .Cells(i, 4).Text = Trim(m_bkData(i).Code)
                    .Cells(i, 5).Text = Trim(m_bkData(i).Name)
                    .Cells(i, 6).Text = Trim(m_bkData(i).Remark)
                    .Cells(i, 7).Text = m_bkData(i).YayoiDepartment
                    ' m_canUseBugyo decides where BugyoDepartment goes: untrimmed into column 8,
                    ' or trimmed into column 9. The other of the two columns stays empty.
                    If m_canUseBugyo = True Then
                        .Cells(i, 8).Text = m_bkData(i).BugyoDepartment
                    Else
                        .Cells(i, 9).Text = Trim(m_bkData(i).BugyoDepartment)
                    End If
                    .Cells(i, 10).Text = m_bkData(i).DAIJIN_BMN
                    .Cells(i, 11).Value = m_bkData(i).RegisteredDate
                    .Cells(i, 12).Value = m_bkData(i).UpdatedDate
                    .Cells(i, 13).Text = m_bkData(i).INPMAN
                    .Cells(i, 14).Value = m_bkData(i).CNTER
                Next


                If SetSpdCellLockBuka(0, .RowCount - 1, PO_ErrMsg) < 0 Then
                    Exit Sub
                End If


                ' Limits are 4 characters for the code, 20 for the name, 10 for the remark, 24 for
                ' the Yayoi field and 4 for each of the other three department fields.
                txtItiranCd.MaxLength = 4
                txtItiranNm.MaxLength = 20
                txtItiranRm.MaxLength = 10
                txtItiranYayoiBmn.MaxLength = 24
                txtItiranBugyoBmn.MaxLength = 4
                txtItiranBugyoBmn_i.MaxLength = 4
                txtItiranDaijinBmn.MaxLength = 4

            End With

            Dim intRtn As Integer
            intRtn = SpdAddRowBuka()
            ' A negative result from SpdAddRowBuka skips the row selection below, and this method
            ' leaves PO_ErrMsg empty on that path.
            If intRtn < 0 Then
                Exit Sub
            End If

            ' Same two-step positioning as for Jigyou, scrolling to the Buka remark column 6
            ' before the delete checkbox of row 0 is made active.
            If spdMaster.ActiveSheet.RowCount > 0 Then

                '部課略称列をアクティブにする
                spdMaster.ActiveSheet.SetActiveCell(0, 6)
                'アクティブセルの設定
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                '１行目の削除チェックをアクティブ（実際にアクティブにはならない）
                spdMaster.ActiveSheet.SetActiveCell(0, 1)
                'アクティブセルの設定
                spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

                'エディターの表示
                ShowEditor(0, 1)

                '説明表示
                ShowSetumei(0, 1)

            End If

        Catch ex As Exception

            '例外が発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Sub

End Class
