' Manages a grid-based list view and a single-record view on one form, switching between them by
' showing one panel and hiding the other, then setting the F5–F11 button states for the new mode
' from the permission flags m_kengenAdd, m_kengenEdt, m_kengenDel and m_kengenHyj. The two
' row-range lock methods scan rows of spdMaster, gather cell positions into lock and unlock lists,
' and then apply the cell states in two passes. In the list view, one floating editor control,
' m_curEditor, sits over the active cell: ShowEditor chooses and places it, ResizeEditor moves it
' after scrolling or resizing, and LeaveCell hides it. The fields m_curRow, m_curCol, m_curEditor
' and m_SpdMouseDownFlg are shared by these handlers, so the order in which they update them
' matters. Errors are caught in each method and either returned through PO_ErrMsg or shown in a
' warning box.
Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region " 変更後（行単位） 2016.2.22  "

    '----------------------------------------------------------------------
    '　機能：テスト仕入先に対してセルロックをかける（行単位）
    '　引数：PI_FirstRow -> 先頭の行
    '　　　：PI_LastRow  -> 最終の行
    '　　　：PO_ErrMsg   <- エラーメッセージ
    '　機能：0 -> 成功, 0以外 -> 失敗
    '----------------------------------------------------------------------
    Private Function SetSpdCellLock_ByLine_Tesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Private Function SetSpdCellLock_ByLine_Tesu() As Integer"

        ' The return value is preset to -255 because the Catch block does not assign one, so any
        ' exception returns -255; only reaching Return 0 reports success.
        SetSpdCellLock_ByLine_Tesu = -255
        Dim intI As Integer

        'ロックをかけるセル位置を格納したコレクション
        Dim ListUnEditable As New List(Of Point)
        ' Each Point holds the column in X and the row in Y, and the SetCellState calls below pass
        ' Y as the row and X as the column.
        Dim ListEditable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            ' The range includes both ends; if PI_FirstRow is greater than PI_LastRow, the loop
            ' does not run and the method returns 0 with nothing changed.
            For intI = PI_FirstRow To PI_LastRow

                ' Rows whose column 47 value is not 1 are skipped, and their cells keep their
                ' current state; an empty (Nothing) value converts to 0, while a non-numeric
                ' string makes CInt throw, so the method returns -255.
                If CInt(spdMaster.ActiveSheet.Cells(intI, 47).Value) <> 1 Then Continue For

                ' Three cases decide columns 99–101. If column 73 is 0, all three are locked;
                ' otherwise, if column 99 is 0, columns 99 and 100 are unlocked and 101 is locked;
                ' otherwise all three are unlocked. Example: a row with column 47 = 1, column 73 =
                ' 2 and column 99 = 0 unlocks 99 and 100 and locks 101.
                If CInt(spdMaster.ActiveSheet.Cells(intI, 73).Value) = 0 Then

                    ListUnEditable.Add(New Point(99, intI))
                    ListUnEditable.Add(New Point(100, intI))
                    ListUnEditable.Add(New Point(101, intI))

                ElseIf CInt(spdMaster.ActiveSheet.Cells(intI, 99).Value) = 0 Then

                    ListEditable.Add(New Point(99, intI))
                    ListEditable.Add(New Point(100, intI))
                    ListUnEditable.Add(New Point(101, intI))

                Else

                    ListEditable.Add(New Point(99, intI))
                    ListEditable.Add(New Point(100, intI))
                    ListEditable.Add(New Point(101, intI))

                End If

            Next

            'ロックをかけるセル
            For intI = 0 To ListUnEditable.Count - 1
                ' Every cell that is looked at goes into exactly one of the two lists, so running
                ' the lock pass before the unlock pass causes no conflict.
                SpdComm.SetCellState(spdMaster.ActiveSheet, ListUnEditable(intI).Y, ListUnEditable(intI).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'ロックを開除するセル
            For intI = 0 To ListEditable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, ListEditable(intI).Y, ListEditable(intI).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' function rather than the place inside the framework where the exception was raised.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：Ｆ／Ｂテスト仕入先に対してセルロックをかける（行単位）
    '　引数：PI_FirstRow -> 先頭の行
    '　　　：PI_LastRow  -> 最終の行
    '　　　：PO_ErrMsg   <- エラーメッセージ
    '　機能：0 -> 成功, 0以外 -> 失敗
    '----------------------------------------------------------------------
    Private Function SetSpdCellLock_ByLine_FBTesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "Private Function SetSpdCellLock_ByLine_FBTesu() As Integer"

        SetSpdCellLock_ByLine_FBTesu = -255
        Dim intI As Integer

        'ロックをかけるセル位置を格納したコレクション
        Dim ListUnEditable As New List(Of Point)
        Dim ListEditable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            ' The range includes both ends; an empty range leaves every cell untouched and returns
            ' 0.
            For intI = PI_FirstRow To PI_LastRow

                ' The same column 47 = 1 filter as the method above applies; rows that fail it are
                ' not changed.
                If CInt(spdMaster.ActiveSheet.Cells(intI, 47).Value) <> 1 Then Continue For

                ' Only column 101 is decided here: it is locked when column 99 is 0 and unlocked
                ' otherwise. Columns 99 and 100 are not touched, and column 73 is not read.
                If CInt(spdMaster.ActiveSheet.Cells(intI, 99).Value) = 0 Then

                    ListUnEditable.Add(New Point(101, intI))

                Else

                    ListEditable.Add(New Point(101, intI))

                End If

            Next

            'ロックをかけるセル
            For intI = 0 To ListUnEditable.Count - 1
                ' The cells listed for locking are set UnEditable_Skip before the cells listed for
                ' unlocking are set Editable_NoSkip.
                SpdComm.SetCellState(spdMaster.ActiveSheet, ListUnEditable(intI).Y, ListUnEditable(intI).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'ロックを開除するセル
            For intI = 0 To ListEditable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, ListEditable(intI).Y, ListEditable(intI).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            ' 0 is returned only after both passes finish; an exception leaves the preset -255 and
            ' fills PO_ErrMsg.
            Return 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        End Try

    End Function
#End Region

#Region "モード変更"
    ''' <summary>
    ''' Sets the enabled state of the function-key buttons for the requested mode, with several
    ''' buttons depending on the permission flags, and then stores the mode in m_mode. Any error is
    ''' collected in strErr and shown once in the Finally block.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Const FUNCTION_NAME As String = "Private Sub SubChangeMode"
        Dim strErr As String = ""

        Try

            Select Case PI_Mode
                ' Hides both panels and disables F5 through F11. ShowItiranPanel uses this first
                ' as a reset and both Show methods use it as the fallback after an exception.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '修正ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'テスト仕入先追加
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '個別表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '一覧表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '前へボタン
                ' F6 and F8 are enabled without checks. F10 and the search button btnHyoji follow
                ' m_kengenHyj, F11 follows m_kengenAdd, and F5 starts disabled until an
                ' ItiranChanged call turns it on.
                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    If m_kengenHyj = True Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    'F5     追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    'F6　　　　　   修正ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    'F7     F/Bテスト仕入先追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    'F8　　　　　   詳細表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    'F9     削除ボタン 
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    'F10　　　　　  一覧表示ボタン
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    'F11　　　　　　前へボタン
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If
                Case MyMode.ItiranChanged
                    ' Acts only while btnF5 is disabled, so repeated change events make no further
                    ' calls once F5 is on. F5 is enabled if any one of the add, edit or delete
                    ' flags is True.
                    If btnF5.Enabled = False Then
                        '編集可能なものがあるときは
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            'F5     追加ボタン
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                Case MyMode.KobetuInit
                    ' The F8 caption is switched from the list-view wording set in ItiranInit to
                    ' the other label while this view is shown.
                    btnF8.Text = "一覧表示"
                    'F5     追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    'F6　　　　　   修正ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    'F7     F/Bテスト仕入先追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    'F8　　　　　   詳細表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    'F9     削除ボタン 
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    'F10　　　　　  一覧表示ボタン
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    'F11　　　　　　前へボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Unlike the list and edit modes, F5 is set from m_kengenAdd at once instead of
                ' waiting for a change event.
                Case MyMode.KobetuAdd
                    'F5     追加ボタン
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    'F6　　　　　   修正ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    'F7     F/Bテスト仕入先追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    'F8　　　　　   詳細表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    'F9     削除ボタン 
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    'F10　　　　　  一覧表示ボタン
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    'F11　　　　　　前へボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' F5 stays disabled until a KobetuEditChanged call; F9 follows m_kengenDel and F11
                ' follows m_kengenAdd.
                Case MyMode.KobetuEdit
                    'F5     追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    'F6　　　　　   修正ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    'F7     F/Bテスト仕入先追加ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    'F8　　　　　   詳細表示ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    'F9     削除ボタン
                    If m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    'F10　　　　　  一覧表示ボタン
                    If m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    'F11　　　　　　前へボタン
                    If m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If
                ' Enables F5 only with edit permission; there is no Else branch, so this mode
                ' never disables F5.
                Case MyMode.KobetuEditChanged
                    'F5     追加ボタン
                    If btnF5.Enabled = False Then
                        '編集可能なものがあるときは
                        If m_kengenEdt = True Then SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If

                Case Else
                    ' The message shows the mode's integer value, for example "PI_Mode = 9" for an
                    ' enum value of 9.
                    strErr = "入力パラメータが不正です。" & vbCrLf &
                            "PI_Mode = " & CType(PI_Mode, Integer) & "  SubChangeModeプロシージャ"
            End Select
            ' Assigned after the Select, so m_mode takes PI_Mode for Case Else too; it is skipped
            ' only when a button call throws.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            ' One warning box covers both an invalid mode and a caught exception.
            If strErr <> "" Then
                MessageBox.Show(strErr, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "一覧パネルのみ表示"
    ''' <summary>
    ''' Returns 0 when the list view is ready and -255 otherwise.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer
        Const FUNCTION_NAME As String = "Private Sub SubShowItiranPanel"
        Dim strErr As String = ""
        ShowItiranPanel = -255
        Try

            m_curTaisyo = enmTaisyo.Itiran
            ' Buttons are disabled first, so if anything below fails, the form is left in the
            ' InitErr state.
            SubChangeMode(MyMode.InitErr)

            spdMaster.ActiveSheetIndex = 0

            radSearchNm.Checked = True
            txtJoken.Text = ""
            lblCurrentName.Text = ""

            ' Every list-view editor is hidden, so no editor remains floating over the grid after
            ' it is emptied.
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranNum.Visible = False
            cboItiranKeisyoNm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            spdMaster.ActiveSheet.RowCount = 0
            ' Setting RowCount to 0 discards all rows first. If SpdAddRow reports a negative
            ' result, the function leaves with -255 and no message, keeping the InitErr button
            ' state and the panels as they were.
            If SpdAddRow() < 0 Then Exit Function

            ' Making cell (0, 4) active and showing it at the top-left resets the scroll position;
            ' the active cell is then moved to column 1 with Nearest so that only minimal
            ' scrolling happens.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            ' Setting -1 makes the next ShowEditor see a row change, so it calls SetCurrentName
            ' and ShowSetumei for the first cell entered.
            m_curRow = -1

            ' The visible panel is docked to fill the form and the hidden one is undocked, so the
            ' two never compete for layout space.
            pnl1.Visible = True
            pnl1.Dock = DockStyle.Fill
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            Me.ActiveControl = txtJoken

            ' ItiranInit is applied last, after the panel and focus are in place.
            SubChangeMode(MyMode.ItiranInit)

            ShowItiranPanel = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

            SubChangeMode(MyMode.InitErr)

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function
#End Region

#Region "個別パネルのみ表示"
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Const FUNCTION_NAME As String = "Private Sub ShowKobetuPanel"
        Dim strErr As String = ""
        ShowKobetuPanel = -255
        Try
            ' Trimming first means a code made only of spaces counts as empty and is not placed in
            ' txtCd.
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Kobetu
            KobetuInitContorl()

            ' The GrapeCity IME helper sends the reading of text typed into txtNm1 into txtKm.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm))
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None
            pnlKobetu.Visible = True
            pnlKobetu.Dock = DockStyle.Fill
            SubChangeMode(MyMode.KobetuInit)

            Me.ActiveControl = txtCd

            SubChangeMode(MyMode.KobetuInit)

            ' With a code supplied, it is placed in txtCd and focus moves to the next control in
            ' tab order, as though the user had left txtCd.
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            ShowKobetuPanel = 0

        Catch ex As Exception
            ' On failure the buttons fall back to InitErr and the function returns the preset
            ' -255.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

            SubChangeMode(MyMode.InitErr)

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function
#End Region

#Region "検索ボタン押下"
    ''' <summary>
    ''' The search button only delegates to FncShowItiran.
    ''' </summary>
    Private Sub btnHyoji_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHyoji.Click

        FncShowItiran()

    End Sub
#End Region

#Region "スプレッドダブルクリック"
    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItiranCd.DoubleClick
        SubF8Syori()
    End Sub
    ''' <summary>
    ''' A double-click in grid column 2, or on the txtItiranCd editor that can cover it, goes to
    ''' SubF8Syori; double-clicks on other columns are ignored.
    ''' </summary>
    Private Sub spdMaster_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        If e.Column = 2 Then
            SubF8Syori()
        End If
    End Sub
#End Region

#Region "フォーカス充当"

    ''' <summary>
    ''' A button-cell click recolours its row and calls ItiranChanged, which may enable F5.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        SetLineBackColor(e.Row)
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    ''' <summary>
    ''' When a column's width or a row's height changes, the cell's rectangle changes too, so the
    ''' editor is refitted.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' If focus arrives by keyboard rather than a mouse-down on the grid, it is passed on to the
    ''' floating editor when that editor is visible and enabled. The flag is cleared each time, so
    ''' it affects only one entry.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False

        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False

        'セルが入ったときにエディタ表示
        ShowEditor(e.Row, e.Column)

        ' ShowEditor normally updates m_curRow to e.Row already, so this call runs only when
        ' ShowEditor returned or failed before that update.
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If

    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        'カーソルが抜けるときにエディタを非表示
        HideEditor(True)
    End Sub

    ''' <summary>
    ''' Frozen columns do not move when the grid scrolls sideways, so the editor is repositioned
    ''' only when the current column is past them.
    ''' </summary>
    Private Sub spdMaster_LeftChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing AndAlso
           m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' The flag tells the Enter handler that focus came from a mouse click, so it does not move
    ''' focus to the editor.
    ''' </summary>
    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' Frozen rows do not move during vertical scrolling, so only an editor on a non-frozen row is
    ''' repositioned.
    ''' </summary>
    Private Sub spdMaster_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing AndAlso
           m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    'マウスでクリックするとセルにエディタを表示
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        Const FUNCTION_NAME As String = "Private Sub ShowEditor"
        Dim strErr As String = ""

        Try
            ' Out-of-range cells leave at once; the Finally block still runs and moves focus to
            ' m_curEditor or the grid.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then Exit Sub

            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If
            ' The description refresh and the stored position change only when the cell differs
            ' from the current one.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If
            ' The editor is cleared before the permission checks, so an early exit makes the
            ' Finally block focus the grid instead of an old editor.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Rows with empty text in column m_trkCol need m_kengenAdd. Other rows need
            ' m_kengenEdt, and their m_cdCol column gets no editor.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If

            SetEditor()
            ' SetEditor may leave m_curEditor as Nothing, in which case the cell gets no overlay.
            If m_curEditor Is Nothing Then Exit Sub

            '空を入れるとエラーになるものがあるため排除
            If Not TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
                Else
                    m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If

            ' cboItiranKeisyoNm is the one combo box that receives the cell text.
            If m_curEditor.Name = "cboItiranKeisyoNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            ' The editor is set 2 pixels inside the cell on every side. Example: a cell at (100,
            ' 40) measuring 80×20 gives an editor at (102, 42) measuring 76×16.
            Dim curRect As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = curRect.Top + 2
            m_curEditor.Left = curRect.Left + 2
            m_curEditor.Width = curRect.Width - 4
            m_curEditor.Height = curRect.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & objStackFrame.GetMethod().Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Focus is set again here so that both the normal path and the early exits end on the
            ' editor or on the grid.
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Refits the editor to the current cell after scrolling or resizing, and recreates it through
    ''' ShowEditor when there is none.
    ''' </summary>
    Private Sub ResizeEditor()

        Dim curRect As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)

        ' A Left or Top of 0 or less is treated as the cell being out of view, so the editor is
        ' hidden rather than drawn at the edge.
        If curRect.Left <= 0 Or curRect.Top <= 0 Then
            HideEditor(True)
        Else
            If m_curEditor Is Nothing Then
                ' ShowEditor runs its full permission and editor choice again, so a cell that may
                ' not be edited stays without an editor.
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = curRect.Top + 2
                m_curEditor.Left = curRect.Left + 2
                m_curEditor.Width = curRect.Width - 4
                m_curEditor.Height = curRect.Height - 4
            End If
        End If

    End Sub

#End Region

End Class
