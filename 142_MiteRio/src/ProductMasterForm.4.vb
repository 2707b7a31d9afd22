' Controls which cells of the spdMaster grid can be edited, which function-key buttons can be
' used, and which of two panels is shown: pnl1 for the list or _detailPanel for a single record.
' SetSpdCellLock sets editability for a range of rows from the permission flags and from whether
' column 112 of the first row is blank. It then hands off to SetSpdCellLock_ByVal for states that
' depend on cell values. ShowItiranPanel and ShowKobetuPanel swap the panels and both end by
' calling SubChangeMode, which sets buttons F5 to F11 for the new mode and stores it in m_mode.
' The Integer functions return 0 on success and -255 on failure; the two lock functions pass error
' text back through PO_ErrMsg, while the others show it in a message box.
Imports FarPoint.Win.Spread

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Sets edit states for rows PI_FirstRow to PI_LastRow. Only the first row's column 112 is
    ''' read, so every row in the range gets the same treatment. A blank column 112 is checked
    ''' against the add permission and a filled one against the edit permission.
    ''' </summary>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer _
                       , ByRef PO_ErrMsg As String) As Integer

        Dim lngColumn As Integer
        Dim lngColumn2 As Integer
        ' Stays -255 unless the end of the Try is reached, so an exception or a failure of the
        ' inner call both return -255.
        Dim intRtn As Integer = -255

        Try

            ' Cleared first so a caller checking the text after a successful call never sees an
            ' old message.
            PO_ErrMsg = ""
            ' Column 2 is editable when the user has delete permission or the first row's column
            ' 112 is blank. For example, with no delete permission and column 112 holding a value,
            ' column 2 is made uneditable and locked. The Locked property is set alongside each
            ' state call.
            If m_kengenDel = True Or Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 112).Text = "" Then
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2 _
                                              , PI_LastRow, 2, SpdComm.genmCellState.Editable_Skip)
                Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = False
            Else
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2 _
                                              , PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 2, PI_LastRow, 2).Locked = True
            End If

            ' The row is opened for editing only when the permission matches the row: add
            ' permission for a blank column 112, edit permission for a filled one.
            If (m_kengenAdd = True And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 112).Text = "") Or
               (m_kengenEdt = True And Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 112).Text <> "") Then

                ' Opens every column from 3 to the last one, then closes the fixed columns below.
                ' The later calls overwrite this one, so this call must come first.
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 3 _
                                           , PI_LastRow, (Me.spdMaster.ActiveSheet.ColumnCount - 1), SpdComm.genmCellState.Editable_NoSkip)

                ' Column 3 is closed once column 112 has a value, so it can only be typed into on
                ' rows where column 112 is blank.
                If Me.spdMaster.ActiveSheet.Cells(PI_FirstRow, 112).Text <> "" Then
                    SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 3 _
                                               , PI_LastRow, 3, SpdComm.genmCellState.UnEditable_Skip)
                End If
                ' Columns 14, 28, 30, 32, 34, 36, 38, 61 and 63 stay read-only whatever the
                ' permissions.
                lngColumn = 14
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 28
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 30
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 32
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 34
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 36
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 38
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 61
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 63
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                lngColumn = 111
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn, SpdComm.genmCellState.UnEditable_Skip)

                ' One call covers the whole range of columns 112 to 115.
                lngColumn = 112
                lngColumn2 = 115
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, lngColumn _
                                           , PI_LastRow, lngColumn2, SpdComm.genmCellState.UnEditable_Skip)

                ' Runs last so its value-dependent states override the fixed ones above. It
                ' overwrites PO_ErrMsg, and when the inner call fails this function returns
                ' -255 as well.
                If SetSpdCellLock_ByVal(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then
                    Return intRtn
                End If

            Else

                ' Without a matching permission, everything from column 2 to the last column is
                ' made read-only through SetCellState, which also covers column 2 whose state was
                ' set above.
                SpdComm.SetCellState(Me.spdMaster.ActiveSheet, PI_FirstRow, 2 _
                                           , PI_LastRow, (Me.spdMaster.ActiveSheet.ColumnCount - 1), SpdComm.genmCellState.UnEditable_Skip)

            End If

            ' Reached only when every step above succeeded.
            intRtn = 0

        Catch ex As Exception

            ' Frame 0 is the method that created the StackTrace, so the message names this class
            ' and SetSpdCellLock.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Applies per-row states that depend on cell values in columns 1, 15, 39 and 43. These states
    ''' affect columns 12, 16 and 39 to 46. It returns 0 on success and -255 with PO_ErrMsg filled
    ''' on failure.
    ''' </summary>
    Private Function SetSpdCellLock_ByVal(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer _
                       , ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Both ends are inclusive. If PI_FirstRow is greater than PI_LastRow the loop does not
            ' run and the function returns 0.
            For i As Integer = PI_FirstRow To PI_LastRow

                ' An empty cell converts to 0 and so is skipped. Text that is not numeric throws,
                ' which ends the loop and returns -255. A value of 1 makes columns 12 and 39
                ' read-only.
                If CType(Me.spdMaster.ActiveSheet.Cells(i, 15).Value, Integer) = 1 Then
                    Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 12, SpdComm.genmCellState.UnEditable_Skip)
                    Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 39, SpdComm.genmCellState.UnEditable_Skip)
                    Me.spdMaster.ActiveSheet.Cells(i, 39).Locked = True
                End If

                'ミハライオプション有りの場合
                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then

                    ' When column 1 is greater than 0, column 39 is closed, so its current value
                    ' can no longer be changed in the grid.
                    If CType(Me.spdMaster.ActiveSheet.Cells(i, 1).Value, Integer) > 0 Then
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 39, SpdComm.genmCellState.UnEditable_Skip)
                        Me.spdMaster.ActiveSheet.Cells(i, 39).Locked = True
                    End If

                    ' The value of column 39 is used as a Boolean, and an empty cell counts as
                    ' False. When it is True, columns 40 to 43 open and columns 12 and 16 close.
                    ' When it is False, the opposite happens. With the option on, this branch sets
                    ' column 12 last, so it overrides the column 15 rule above.
                    If Me.spdMaster.ActiveSheet.Cells(i, 39).Value Then
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 40, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 41, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 42, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 43, SpdComm.genmCellState.Editable_NoSkip)
                        ' Unlocked here because the other branch locks column 43. Without this,
                        ' turning column 39 back on would leave column 43 locked.
                        Me.spdMaster.ActiveSheet.Cells(i, 43).Locked = False

                        Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 12, SpdComm.genmCellState.UnEditable_Skip)
                        Me.spdMaster.ActiveSheet.Cells(i, 12).Locked = True

                        Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 16, SpdComm.genmCellState.UnEditable_Skip)
                        Me.spdMaster.ActiveSheet.Cells(i, 16).Locked = True
                    Else
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 40, SpdComm.genmCellState.UnEditable_Skip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 41, SpdComm.genmCellState.UnEditable_Skip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 42, SpdComm.genmCellState.UnEditable_Skip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 43, SpdComm.genmCellState.UnEditable_Skip)
                        Me.spdMaster.ActiveSheet.Cells(i, 43).Locked = True

                        Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 12, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster_Sheet1, i, 16, SpdComm.genmCellState.Editable_NoSkip)
                    End If
                    ' Uses the stored value of column 43 whatever state column 43 itself was just
                    ' given. For example, column 39 False with column 43 True leaves columns 40 to
                    ' 43 read-only and columns 44 to 46 editable.
                    If Me.spdMaster.ActiveSheet.Cells(i, 43).Value Then
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 44, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 45, SpdComm.genmCellState.Editable_NoSkip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 46, SpdComm.genmCellState.Editable_NoSkip)
                    Else
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 44, SpdComm.genmCellState.UnEditable_Skip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 45, SpdComm.genmCellState.UnEditable_Skip)
                        Call SpdComm.SetCellState(Me.spdMaster.ActiveSheet, i, 46, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End If

            Next i

            intRtn = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Sets function-key buttons F5 to F11 for the requested mode and the user's permission flags,
    ''' then records the mode in m_mode. Errors are shown in a message box instead of being
    ''' returned.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErr As String = ""

        Try

            Select Case PI_Mode
                ' Hides both panels and disables every button. The Show functions use this as
                ' their starting state and as their fallback when an error occurs.
                Case MyMode.InitErr
                    '全体のﾊﾟﾈﾙを非表示化
                    Me._detailPanel.Visible = False
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '前行複写
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '照会
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '削除
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '更新
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '追加更新

                ' F8 is relabelled for switching to the single-record view. _displayButton and F10
                ' follow the view permission, and F11 follows the add permission.
                Case MyMode.ItiranInit
                    Me.btnF8.Text = "個別表示"
                    If m_kengenHyj = True Then
                        Me._displayButton.Enabled = True
                    Else
                        Me._displayButton.Enabled = False
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '新規
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)  '前行複写
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '照会
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)  '個別表示
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    If m_kengenHyj = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)  '追加更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '追加更新
                    End If

                ' Acts only while F5 is disabled, enabling it when any of the add, edit or delete
                ' permissions is set. It never disables an F5 that is already enabled.
                Case MyMode.ItiranChanged
                    If Me.btnF5.Enabled = False Then
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse) '新規
                        Else
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '新規
                        End If

                    End If

                ' F8 is relabelled for switching back to the list, and F10 is the only other
                ' button that can be enabled here.
                Case MyMode.KobetuInit
                    Me.btnF8.Text = "一覧表示"

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '前行複写
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '照会
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '一覧表示
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    If m_kengenHyj = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If

                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '追加更新

                ' F5 follows the add permission. F6 and F8 are always usable, and F10 follows the
                ' view permission.
                Case MyMode.KobetuAdd

                    If m_kengenAdd = True Then
                        '新規ボタン押せる
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '新規
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)  '前行複写
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '照会
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)  '一覧表示
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    If m_kengenHyj = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '更新
                    End If
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '追加更新

                ' The only mode in which F9 can be enabled, and then only with delete permission.
                Case MyMode.KobetuEdit
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '新規
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)  '前行複写
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '照会
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)  '一覧表示
                    If m_kengenDel = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)  '削除
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除
                    End If
                    If m_kengenHyj = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '更新
                    End If
                    If m_kengenAdd = True Then
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)  '追加更新
                    Else
                        Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '追加更新
                    End If

                ' Has no Else, so without edit permission F5 stays disabled. An enabled F5 is left
                ' as it is.
                Case MyMode.KobetuEditChanged
                    If Me.btnF5.Enabled = False Then
                        If m_kengenEdt = True Then
                            Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '新規
                        End If
                    End If

                ' No buttons change for an unknown mode. The error is shown in Finally, but m_mode
                ' still takes the value below.
                Case Else
                    strErr = "入力パラメータが不正です。" & vbCrLf _
                           & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' Skipped when an exception is thrown, so m_mode keeps its previous mode in that case.
            m_mode = PI_Mode

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Putting this in Finally shows the unknown-mode error and the exception error from
            ' one place.
            If strErr <> "" Then MessageBox.Show(strErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub
    ''' <summary>
    ''' Switches the form to the list panel, reloads settings and columns, and resets the grid to
    ''' one row. It returns 0 on success and -255 on failure.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer

        Dim strErr As String = ""
        Dim intRtn As Integer = -255

        Try

            m_curTaisyo = enmTaisyo.Itiran

            ' Disables all buttons first, so if a later step fails the user is left with nothing
            ' usable instead of a half-set list screen.
            Call SubChangeMode(MyMode.InitErr)

            ' Selects sheet 0 before the settings and column calls, because the code below works
            ' on ActiveSheet.
            Me.spdMaster.ActiveSheetIndex = 0

            Call ReadSetteiFile()

            Call SetColumnHyoji_Itiran()

            Me.radSearchNm.Checked = True

            Me.txtJoken.Text = ""

            Me.lblCurrentName.Text = ""

            ' Hides the inline editor controls so none from a previous session stay over the
            ' cleared grid.
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.cboItiranCombo.Visible = False
            Me.cboItiranTaniNm.Visible = False

            Me.txtItiranBugyoKmk.Visible = False
            Me.txtItiranBugyoHjo.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranDaijinKmk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            Me.cboItiranTankaFlNm.Visible = False
            Me.cboItiranGTankaFlNm.Visible = False
            Me.cboItiranZaiTankaFlNm.Visible = False


            ' Clears every row and then adds one through SpdAddRow. If that fails, the code jumps
            ' to PROC_EXIT with strErr still empty, so it returns -255 with no message, panels
            ' hidden and buttons unusable.
            Me.spdMaster.ActiveSheet.RowCount = 0
            If SpdAddRow() < 0 Then
                GoTo PROC_EXIT
            End If

            ' The first call scrolls row 0 to the top. The second then moves the active cell to
            ' column 2, scrolling only as far as needed to show it.
            Me.spdMaster.ActiveSheet.SetActiveCell(0, 5)
            Me.spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            Me.spdMaster.ActiveSheet.SetActiveCell(0, 2)
            Me.spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Reset to -1, which is outside any row index, because the grid was just rebuilt.
            m_curRow = -1

            ' Docks and shows pnl1 before hiding _detailPanel, then undocks _detailPanel so the
            ' two panels do not compete for Fill.
            Me.pnl1.Dock = DockStyle.Fill
            Me.pnl1.Visible = True
            Me._detailPanel.Visible = False
            Me._detailPanel.Dock = DockStyle.None
            Me.ActiveControl = Me.txtJoken

            ' Run only after every step above has succeeded, replacing the InitErr state set at
            ' the start.
            Call SubChangeMode(MyMode.ItiranInit)

            intRtn = 0

' Jump target for the SpdAddRow failure. It skips setting intRtn to 0.
PROC_EXIT:


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            ' Falls back to the all-disabled state. The error is then shown in Finally.
            Call SubChangeMode(MyMode.InitErr)

        Finally
            If strErr <> "" Then MessageBox.Show(strErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return intRtn

    End Function
    ''' <summary>
    ''' Switches the form to the single-record panel. If PI_Cd is not blank after trimming, the code
    ''' is placed in txtCd. It returns 0 on success and -255 on failure.
    ''' </summary>
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer

        Dim strErr As String = ""
        Dim intRtn As Integer = -255

        Try

            ' Trimmed so that a code made only of spaces counts as no code in the check below.
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Individual

            Call KobetuInitContorl()

            ' Registers txtNm1 with the GrapeCity IME component in Append mode, so reading strings
            ' from text composed in txtNm1 are added to the end of KanaNameText.
            Me.ImeComp.SetReadingStringOutput(Me.txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(Me.KanaNameText, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.None
            Me._detailPanel.Dock = DockStyle.Fill
            Me._detailPanel.Visible = True
            Me.ActiveControl = Me.txtCd

            Call SubChangeMode(MyMode.KobetuInit)

            ' For example, "  A01 " becomes "A01", is written to txtCd, and focus moves forward. A
            ' code of "   " leaves txtCd empty with focus on it.
            If PI_Cd <> "" Then
                Me.txtCd.Text = PI_Cd
                ' The arguments are forward, tab stops only, nested controls and wrap, which is
                ' the same move as the user pressing Tab in txtCd.
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            Call SubChangeMode(MyMode.InitErr)

        Finally
            If strErr <> "" Then MessageBox.Show(strErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Rebuilds the list through FncShowItiran.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles _displayButton.Click
        FncShowItiran()
    End Sub

    ''' <summary>
    ''' Runs the same routine, SubF8Syori, as the grid double-click below.
    ''' </summary>
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick
        Call SubF8Syori()
    End Sub

    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick
        ' Only double-clicks on column 3 trigger SubF8Syori. Double-clicks on other columns are
        ' ignored.
        If e.Column = 3 Then
            Call SubF8Syori()
        End If
    End Sub
End Class
