' Manages the two views of the customer entry form: a list grid (spdMaster inside pnl1) and a
' detail panel (_detailPanel), plus one editor control laid over the active grid cell.
' ShowItiranPanel and ShowKobetuPanel swap which panel fills the form, then call SubChangeMode,
' which sets the F5–F11 buttons from the mode and the m_kengen* flags and stores the mode in
' m_mode. Grid events route to ShowEditor, ResizeEditor and HideEditor, which share m_curRow,
' m_curCol and m_curEditor to keep the editor 2 pixels inside the current cell.
' SetSpdCellLock_ByLine sets per-row editability from the values in grid columns 28, 68 and 8.
' m_SpdMouseDownFlg is set on mouse down and cleared on enter and leave, so a grid entry made with
' the mouse does not hand focus to the editor.
Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 on success, or -255 if anything throws; PO_ErrMsg then holds the message plus this
    ''' method's type and name. Cells are collected as Point(X = column, Y = row) and applied after
    ''' the loop. Rows run from PI_FirstRow to PI_LastRow inclusive, so if PI_FirstRow is greater
    ''' than PI_LastRow no cell changes.
    ''' </summary>
    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer
        ' The 0 is assigned only as the last step of the Try, so any exception leaves -255 as the
        ' result.
        SetSpdCellLock_ByLine = -255
        Dim LockList As New List(Of Point)
        Dim UnLockList As New List(Of Point)

        Try
            PO_ErrMsg = ""

            ' For each row, column 28 picks the branch. When it is 0, column 30 is editable and
            ' the dependent group (31–33, 51–62, 64, 66–67, 69–77, 113–115) is locked. Otherwise
            ' the group is editable, column 30 is locked, and columns 70–77 follow column 68.
            ' Example: with column 28 = 1 and column 68 = 0, columns 31–69 of that group open,
            ' 70–77 lock and 30 locks.
            For i As Integer = PI_FirstRow To PI_LastRow
                ' CInt(Nothing) is 0 in VB, so an empty cell value takes this branch; a value CInt
                ' cannot convert throws and ends in the Catch with -255.
                If CInt(spdMaster.ActiveSheet.Cells(i, 28).Value) = 0 Then
                    UnLockList.Add(New Point(30, i))

                    LockList.Add(New Point(31, i))
                    LockList.Add(New Point(32, i))
                    LockList.Add(New Point(33, i))

                    LockList.Add(New Point(51, i))
                    LockList.Add(New Point(52, i))
                    LockList.Add(New Point(53, i))

                    LockList.Add(New Point(54, i))
                    LockList.Add(New Point(57, i))
                    LockList.Add(New Point(58, i))

                    LockList.Add(New Point(55, i))
                    LockList.Add(New Point(56, i))
                    LockList.Add(New Point(64, i))

                    LockList.Add(New Point(113, i))
                    LockList.Add(New Point(114, i))
                    LockList.Add(New Point(115, i))

                    LockList.Add(New Point(59, i))
                    LockList.Add(New Point(60, i))
                    LockList.Add(New Point(61, i))
                    LockList.Add(New Point(62, i))

                    LockList.Add(New Point(66, i))
                    ' Column 67 also has its Locked property set here at once, before the batched
                    ' SetCellState calls below run for it.
                    spdMaster.ActiveSheet.Cells(i, 67).Locked = True
                    LockList.Add(New Point(67, i))

                    LockList.Add(New Point(69, i))

                    LockList.Add(New Point(70, i))
                    LockList.Add(New Point(71, i))
                    LockList.Add(New Point(72, i))
                    LockList.Add(New Point(73, i))
                    LockList.Add(New Point(74, i))
                    LockList.Add(New Point(75, i))
                    LockList.Add(New Point(76, i))
                    LockList.Add(New Point(77, i))

                Else
                    UnLockList.Add(New Point(31, i))
                    UnLockList.Add(New Point(32, i))
                    UnLockList.Add(New Point(33, i))

                    UnLockList.Add(New Point(51, i))
                    UnLockList.Add(New Point(52, i))
                    UnLockList.Add(New Point(53, i))

                    UnLockList.Add(New Point(54, i))
                    UnLockList.Add(New Point(57, i))
                    UnLockList.Add(New Point(58, i))

                    UnLockList.Add(New Point(55, i))
                    UnLockList.Add(New Point(56, i))
                    UnLockList.Add(New Point(64, i))

                    UnLockList.Add(New Point(113, i))
                    UnLockList.Add(New Point(114, i))
                    UnLockList.Add(New Point(115, i))

                    UnLockList.Add(New Point(59, i))
                    UnLockList.Add(New Point(60, i))
                    UnLockList.Add(New Point(61, i))
                    UnLockList.Add(New Point(62, i))

                    UnLockList.Add(New Point(66, i))
                    spdMaster.ActiveSheet.Cells(i, 67).Locked = False
                    UnLockList.Add(New Point(67, i))

                    UnLockList.Add(New Point(69, i))

                    ' Columns 70–77 consult column 68 only in this branch; when column 28 is 0
                    ' they are locked whatever column 68 holds.
                    If CInt(spdMaster.ActiveSheet.Cells(i, 68).Value) = 0 Then
                        LockList.Add(New Point(70, i))
                        LockList.Add(New Point(71, i))
                        LockList.Add(New Point(72, i))
                        LockList.Add(New Point(73, i))
                        LockList.Add(New Point(74, i))
                        LockList.Add(New Point(75, i))
                        LockList.Add(New Point(76, i))
                        LockList.Add(New Point(77, i))
                    Else
                        UnLockList.Add(New Point(70, i))
                        UnLockList.Add(New Point(71, i))
                        UnLockList.Add(New Point(72, i))
                        UnLockList.Add(New Point(73, i))
                        UnLockList.Add(New Point(74, i))
                        UnLockList.Add(New Point(75, i))
                        UnLockList.Add(New Point(76, i))
                        UnLockList.Add(New Point(77, i))
                    End If

                    LockList.Add(New Point(30, i))
                End If


                ' Column 10 does not depend on the column 28 branch; it is editable only when
                ' column 8 is non-zero.
                If CInt(spdMaster.ActiveSheet.Cells(i, 8).Value) = 0 Then
                    LockList.Add(New Point(10, i))
                Else
                    UnLockList.Add(New Point(10, i))
                End If
            Next

            ' Each cell of a row lands in exactly one of the two lists, so applying locks before
            ' unlocks does not decide any cell's final state.
            For i As Integer = 0 To LockList.Count - 1
                ' SetCellState takes row then column, hence Y before X.
                SpdComm.SetCellState(spdMaster.ActiveSheet, LockList(i).Y, LockList(i).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            For i As Integer = 0 To UnLockList.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, UnLockList(i).Y, UnLockList(i).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            SetSpdCellLock_ByLine = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names this
            ' method and its declaring type.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        End Try
    End Function
    '----------------------------------------------------------------------------------    
    ' 機能  : 画面モード切替処理
    ' 引数  : PI_Mode  モード種別
    ' 戻り値: 
    '----------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' A non-empty strMsg, set by an unknown mode or by an exception, makes the Finally block
        ' show a message box.
        Dim strMsg As String = ""

        Try
            ' Each case sets the function-key buttons through SyoriBtnChg; the m_kengen* flags
            ' decide which of them become CanUse.
            Select Case PI_Mode
                ' InitErr hides both panels and disables F5–F11; ShowItiranPanel uses it as a
                ' blank state while rebuilding and after an error.
                Case MyMode.InitErr
                    _detailPanel.Visible = False
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranInit
                    ' The F8 caption is set here and again in KobetuInit, so one button carries a
                    ' different label in each panel.
                    btnF8.Text = "個別表示"
                    If m_kengenHyj = True Then
                        _displayButton.Enabled = True
                    Else
                        _displayButton.Enabled = False
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Only enables F5, and only while it is still disabled, if any of the add, edit or
                ' delete flags is set; the other buttons keep their state, so repeated calls after
                ' further edits change nothing.
                Case MyMode.ItiranChanged
                    If btnF5.Enabled = False Then
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' In add mode F5 depends on the add flag alone, and F9 and F11 stay disabled.
                Case MyMode.KobetuAdd
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit mode starts with F5 disabled; KobetuEditChanged enables it after a change.
                Case MyMode.KobetuEdit
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    If m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' Like ItiranChanged this only enables F5, here requiring just the edit flag; it
                ' never disables it.
                Case MyMode.KobetuEditChanged
                    If btnF5.Enabled = False Then
                        If m_kengenEdt = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If
                ' An unrecognized mode builds an error message but still falls through to the
                ' assignment below, so m_mode takes the value anyway.
                Case Else
                    strMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            ' m_mode is updated only when no exception occurred; after an exception the previous
            ' mode remains.
            m_mode = PI_Mode
            ' Exit Sub inside Try still runs Finally, so the message for an unknown mode is shown.
            Exit Sub
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧表示処理
    ' 引数  : 
    ' 戻り値: 0:正常終了、0以外:異常終了
    '----------------------------------------------------------------------------------
    Private Function ShowItiranPanel() As Integer
        Dim strMsg As String = ""
        ' Stays -255 unless every step completes, including SpdAddRow returning a non-negative
        ' value.
        ShowItiranPanel = -255

        Try
            m_curTaisyo = enmTaisyo.Itiran
            ' InitErr first disables all keys and hides both panels; ItiranInit at the end
            ' re-enables keys by permission. If SpdAddRow fails, the GoTo skips both ItiranInit
            ' and the pnl1.Visible assignment, leaving the list hidden with no message.
            SubChangeMode(MyMode.InitErr)
            spdMaster.ActiveSheetIndex = 0

            radSearchNm.Checked = True

            txtJoken.Text = ""
            lblCurrentName.Text = ""
            ' Every overlay editor is hidden so none left over from a previous cell floats above
            ' the emptied grid.
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranNum.Visible = False
            cboItiranKeisyoNm.Visible = False
            cboItiranNyukinGrpKbn.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ' Clears all rows, then SpdAddRow adds the starting row; a negative return exits with
            ' -255 and shows no message box.
            spdMaster.ActiveSheet.RowCount = 0
            If SpdAddRow() < 0 Then GoTo ExitProc
            ' Scrolls to the top-left first, then activates column 1 with Nearest, so the view
            ' starts at the left edge rather than wherever it was last scrolled.
            spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ' -1 matches no row, so the next ShowEditor or EnterCell call treats any row as new
            ' and calls SetCurrentName.
            m_curRow = -1

            ' The panel swap docks pnl1 to fill and undocks the detail panel, so only one panel
            ' occupies the form.
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True
            _detailPanel.Visible = False
            _detailPanel.Dock = DockStyle.None

            ' Focus starts in the search condition box rather than the grid.
            Me.ActiveControl = txtJoken

            SubChangeMode(MyMode.ItiranInit)

            ShowItiranPanel = 0

ExitProc:
            Exit Function
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Dim strMsg As String = ""
        ShowKobetuPanel = -255

        Try
            ' A code that is empty after trimming opens the detail panel with no code filled in.
            PI_Cd = Trim(PI_Cd)
            m_curTaisyo = enmTaisyo.DetailTarget
            KobetuInitContorl()
            ' Links txtNm1's IME reading output to _kanaTextBox in full-width form, so typing a
            ' name also fills the kana box.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(_kanaTextBox, GrapeCity.Win.Editors.ReadingStringOutputMode.FullWidth))

            pnl1.Visible = False
            pnl1.Dock = DockStyle.None
            _detailPanel.Dock = DockStyle.Fill
            _detailPanel.Visible = True
            Me.ActiveControl = txtCd

            ' KobetuInit is applied before any code is set, so the buttons start restricted until
            ' later modes open them.
            SubChangeMode(MyMode.KobetuInit)

            If PI_Cd <> "" Then
                ' After the code is set, focus moves forward from txtCd as a Tab press would, so
                ' the Leave and validation events of txtCd run with the given code.
                txtCd.Text = PI_Cd
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            ShowKobetuPanel = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles _displayButton.Click
        FncShowItiran()
    End Sub

    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        SubF8Syori()
    End Sub

    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Only a double-click on column 2 calls SubF8Syori; other columns ignore it.
        If e.Column = 2 Then
            SubF8Syori()
        End If
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧画面数値項目以外データ変更処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        With spdMaster.ActiveSheet
            ' A button in column 67 marks the row in m_chgCol with "1" and colors the row header
            ' of m_curRow, not e.Row; other button columns go through SetLineBackColor(e.Row).
            ' Both paths then may enable F5 through ItiranChanged.
            If .ActiveColumnIndex = 67 Then
                .Cells(spdMaster.ActiveSheet.ActiveRowIndex, m_chgCol).Value = "1"
                .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

            Else
                SetLineBackColor(e.Row)
            End If
        End With

        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧行高さ変更処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧画面フォーカス入処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        ' When the grid gets focus without a mouse click, focus is passed on to the current editor
        ' if it is visible and enabled; after a click the grid keeps focus and EnterCell places
        ' the editor.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True And m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If

        ' Cleared on each entry so the next keyboard entry is not treated as a mouse entry.
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧セルフォーカス入処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' ShowEditor already calls SetCurrentName and updates m_curRow on a row change, so the
        ' check below fires only when ShowEditor returned early for an out-of-range cell.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧セルキー入力操作処理
    ' 引数  : sender(I)  イベント生成元オブジェクト
    '       : e     (I)  イベント引数
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧セルフォーカス出処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell hides the editor with the same argument ResizeEditor uses when the cell
        ' scrolls out of view.
        HideEditor(True)
    End Sub

    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧画面水平スクロール処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Horizontal scrolling moves only unfrozen columns, so the editor is repositioned only
        ' when the current column is at or beyond FrozenColumnCount.
        If m_curEditor IsNot Nothing Then
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧画面マウスクリック押下処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : 一覧画面垂直スクロール処理
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' Same rule as LeftChange for rows: cells in frozen rows do not move when scrolling
        ' vertically.
        If m_curEditor IsNot Nothing Then
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------    
    ' 機能  : エディタ表示処理
    ' 引数  : PI_Row  一覧行インデックス
    '       : PI_Col  一覧列インデックス
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strMsg As String = ""

        Try
            ' Out-of-range indices return at once; Finally still runs and focuses whatever
            ' m_curEditor already holds, or the grid if it is Nothing.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row _
                Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            If m_curRow <> PI_Row Then

                SetCurrentName(PI_Row)
            End If

            ' Help text from ShowSetumei is refreshed only when the cell actually changes.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the permission checks, so any early exit below leaves m_curEditor
            ' Nothing and Finally focuses the grid.
            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' A row whose m_trkCol text is empty needs the add flag for any editor; other rows
            ' need the edit flag, and the code column m_cdCol never gets one.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub

            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If

            ' SetEditor chooses m_curEditor for the current cell; Nothing means this cell has no
            ' editor.
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub

            ' Combo boxes in general are not loaded from the cell here; the two named combos are
            ' given the cell text just below.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' CDec(Nothing) is 0, so a blank cell shows 0; a value CDec cannot convert throws
                ' into the Catch.
                CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' Every "/" is removed from the cell text before it goes to the date editor, which
                ' receives digits only.
                CType(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text

            End If

            If m_curEditor Is cboItiranKeisyoNm Or m_curEditor Is cboItiranNyukinGrpKbn Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim cellRect As Rectangle

            cellRect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor sits 2 pixels inside the cell: a cell at Left 100, Top 40, Width 80,
            ' Height 20 gives an editor at Left 102, Top 42, Width 76, Height 16.
            m_curEditor.Top = cellRect.Top + 2
            m_curEditor.Left = cellRect.Left + 2
            m_curEditor.Width = cellRect.Width - 4
            m_curEditor.Height = cellRect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Focus is reassigned in every case, even after an error, to the editor if one exists
            ' or otherwise to the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub
    '----------------------------------------------------------------------------------    
    ' 機能  : エディタ再表示
    ' 引数  : 
    ' 戻り値: 
    '----------------------------------------------------------------------------------    
    Private Sub ResizeEditor()
        Dim cellRect As Rectangle

        ' Uses the stored m_curRow and m_curCol rather than the sheet's active cell.
        cellRect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A left or top of 0 or less is treated as the cell being out of view, so the editor is
        ' hidden instead of moved.
        If cellRect.Left <= 0 Or cellRect.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        ' With no editor yet, ShowEditor is called, which repeats the range and permission checks
        ' before creating one.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        ' Same 2-pixel inset as ShowEditor, so a resized column or row keeps the editor inside the
        ' cell borders.
        m_curEditor.Top = cellRect.Top + 2
        m_curEditor.Left = cellRect.Left + 2
        m_curEditor.Width = cellRect.Width - 4
        m_curEditor.Height = cellRect.Height - 4
    End Sub

End Class
