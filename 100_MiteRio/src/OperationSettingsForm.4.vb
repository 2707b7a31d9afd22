' Drives a single floating editor over the settings grid. Entering a cell picks an editor from the
' key text in column 0 of that row, loads the cell's value into it and lays it over the cell.
' Leaving the cell writes the editor's text back and marks changed rows. Both spread controls
' route their events to the same handlers, but positioning and cell reads always use spdMain. The
' handlers share the current row and column, the current editor (Nothing when none is open) and a
' flag set on mouse down; errors in showing, hiding and writing back are reported in a message box
' rather than thrown.
Imports GrapeCity.Win.Editors

Partial Public Class OperationSettingsForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' When the grid gains focus by keyboard rather than by a click, focus is passed on to the open
    ''' editor so typing goes into it; a click leaves focus on the grid. Either way the flag is
    ''' cleared afterwards and the description for the current cell is refreshed.
    ''' </summary>
    Private Sub spdMain_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spdMain.Enter, FpSpread1.Enter

        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso
               m_curEditor.Visible AndAlso
               m_curEditor.Enabled Then
                Me.ActiveControl = m_curEditor

            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)

    End Sub

    ''' <summary>
    ''' Clears the mouse flag so a later Enter is not taken as a click, then opens the editor for
    ''' the new cell.
    ''' </summary>
    Private Sub spdMain_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMain.EnterCell, FpSpread1.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

    End Sub

    ''' <summary>
    ''' Key handling is delegated to FncItiranKeyDown with the original sender and arguments.
    ''' </summary>
    Private Sub spdMain_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMain.KeyDown, FpSpread1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' Leaving a cell commits the editor's text into the row through HideEditor before the editor
    ''' is released.
    ''' </summary>
    Private Sub spdMain_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMain.LeaveCell, FpSpread1.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub

    Private Sub spdMain_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMain.LeftChange, FpSpread1.LeftChange

        ' Frozen columns do not move on horizontal scroll, so only a cell in the scrolling area
        ' needs its editor moved, hidden or built again.
        If m_curCol >= spdMain.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' Marks that the grid is being clicked, so the Enter handler keeps focus on the grid instead
    ''' of moving it to the editor.
    ''' </summary>
    Private Sub spdMain_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMain.MouseDown, FpSpread1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMain_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMain.TopChange, FpSpread1.TopChange

        ' Frozen rows do not move on vertical scroll, so only a cell in the scrolling area needs
        ' its editor moved, hidden or built again.
        If m_curRow >= spdMain.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' Makes the given cell current and scrolls it into view. When SetEditor finds an editor for
    ''' it, fills that editor from the cell and places it over the cell. Out-of-range indexes end
    ''' the method at once, but Exit Sub inside Try still runs Finally, so focus is set there on
    ''' every exit.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim WW_ERR_MES As String = ""
        Try
            If PI_Row < 0 Or spdMain.ActiveSheet.RowCount <= PI_Row Or
               PI_Col < 0 Or spdMain.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            ' The description is refreshed only when the cell actually changes, so re-showing the
            ' same cell, as ResizeEditor does, does not redraw it.
            If m_curCol <> PI_Col Or m_curRow <> PI_Row Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If
            m_curEditor = Nothing

            '編集可能列の場合
            spdMain.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' SetEditor reads m_curRow and m_curCol, which were set above, not the parameters.
            SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If
            ' Combo boxes are filled by SetItiranCboList, so nothing is loaded here. Number
            ' editors get the cell value through CDec, so a value that cannot convert throws and
            ' is reported by the Catch. Date editors get the cell text without slashes, so a
            ' slash-separated date reaches them as digits only.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                m_curEditor.Text = Replace(spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMain.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset 4 pixels from the cell's top-left corner and its size shrinks by
            ' 4, so its right and bottom edges line up with the cell's; a cell at (100, 40) sized
            ' 80 by 20 gives an editor at (104, 44) sized 76 by 16.
            Dim rcCell As Drawing.Rectangle = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = rcCell.Top + 4
            m_curEditor.Left = rcCell.Left + 4
            m_curEditor.Width = rcCell.Width - 4
            m_curEditor.Height = rcCell.Height - 4

            ' Brought to the front so it paints over the grid it sits on.
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method along with the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + st.GetMethod().ReflectedType.ToString() + vbNewLine + st.GetMethod().Name
            Exit Sub

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every exit, including the early ones: focus goes to the editor if one is
            ' set, otherwise back to the grid.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMain
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the current cell after a scroll. A left or top edge at or below zero is taken to
    ''' mean the cell is out of view; the editor is then hidden, which also commits its text and
    ''' clears m_curEditor. When the cell is visible and no editor is set, ShowEditor builds one
    ''' anew. Otherwise only its bounds are updated, with the same 4-pixel inset as ShowEditor.
    ''' </summary>
    Private Sub ResizeEditor()

        Dim rcCell As Drawing.Rectangle
        rcCell = SpdComm.GetCellRectangle(spdMain, spdMain.ActiveSheet, m_curRow, m_curCol)
        If rcCell.Left <= 0 Or rcCell.Top <= 0 Then
            'セルがスクロールアウトした場合、エディタ非表示
            HideEditor()
        Else
            If m_curEditor Is Nothing Then
                ShowEditor(m_curRow, m_curCol)

            Else
                m_curEditor.Top = rcCell.Top + 4
                m_curEditor.Left = rcCell.Left + 4
                m_curEditor.Width = rcCell.Width - 4
                m_curEditor.Height = rcCell.Height - 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Chooses the editor for the current cell from the key text in column 0 of its row. Only
    ''' column 3 is edited, and only when the grid reports the cell as editable. The text, number
    ''' and combo controls are shared by many rows, so each branch sets the limits and input mode
    ''' its row needs before choosing the control.
    ''' </summary>
    Private Sub SetEditor()
        Dim WW_COL As String
        m_curEditor = Nothing
        If SpdComm.GetCellState_Editable(spdMain.ActiveSheet, m_curRow, m_curCol) AndAlso m_curCol = 3 Then 'CNT00000
            WW_COL = spdMain.ActiveSheet.Cells(m_curRow, 0).Text
            Select Case WW_COL
                Case "KAISI_YMD"
                    m_curEditor = txtItiranDate
                Case "KESSAN_MD"
                    ' Four digits only, with no spaces and IME off.
                    txtItiranStr.MaxLength = 4
                    txtItiranStr.Format = "9"
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Disable
                    txtItiranStr.AllowSpace = AllowSpace.None
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "INP_MIN_YMD", "INP_MIN_YMD_JYUHTU"
                    m_curEditor = txtItiranDate
                Case "INP_MAX_YMD", "INP_MAX_YMD_JYUHTU"
                    m_curEditor = txtItiranDate
                Case "TAX_LAST_LINE_NO" 'CNT00000
                    ' orgMaxValue and orgMinValue bound the number editor to 1 through 256 for
                    ' this row.
                    txtItiranNum.orgMaxValue = 256
                    txtItiranNum.orgMinValue = 1
                    m_curEditor = txtItiranNum
                ' These keys have an empty branch, so m_curEditor stays Nothing and ShowEditor
                ' stops before showing anything.
                Case "DLT_LOG_YMD", "DLT_SETL_YMD", "SEIQ_SIM_YMD", "SHA_SIM_YMD"
                ' Free text of up to 10 characters, with hiragana input and spaces allowed; the
                ' next three key groups use the same settings.
                Case "TOKSK_KBN1", "TOKSK_KBN2", "TOKSK_KBN3", "TOKSK_KBN4", "TOKSK_KBN5"
                    txtItiranStr.MaxLength = 10
                    txtItiranStr.Format = ""
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.AllowSpace = AllowSpace.Both
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "SIRSK_KBN1", "SIRSK_KBN2", "SIRSK_KBN3", "SIRSK_KBN4", "SIRSK_KBN5"
                    txtItiranStr.MaxLength = 10
                    txtItiranStr.Format = ""
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.AllowSpace = AllowSpace.Both
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "HIN_KBN1", "HIN_KBN2", "HIN_KBN3", "HIN_KBN4", "HIN_KBN5"
                    txtItiranStr.MaxLength = 10
                    txtItiranStr.Format = ""
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.AllowSpace = AllowSpace.Both
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "HIN_BNR1", "HIN_BNR2", "HIN_BNR3", "HIN_BNR4", "HIN_BNR5", "HIN_BNR6"
                    txtItiranStr.MaxLength = 10
                    txtItiranStr.Format = ""
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.AllowSpace = AllowSpace.Both
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "KIKAKU_TITLE"
                    txtItiranStr.MaxLength = 10
                    txtItiranStr.Format = ""
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Hiragana
                    txtItiranStr.AllowSpace = AllowSpace.Both
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                ' SetItiranCboList loads the choices for this key and row before the shared combo
                ' is used.
                Case "TOKHIN_TANKA_KBN", "SIRHIN_TANKA_KBN"
                    SetItiranCboList(WW_COL, m_curRow)
                    m_curEditor = cboItiranCombo
                Case "SMTP_SERVER"
                    ' Up to 256 characters, with no spaces and IME off.
                    txtItiranStr.MaxLength = 256
                    txtItiranStr.Format = "9aA@"
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Disable
                    txtItiranStr.AllowSpace = AllowSpace.None
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "MAIL_SECURITY"
                    SetItiranCboList(WW_COL, m_curRow)
                    m_curEditor = cboItiranCombo
                Case "PORT"
                    txtItiranStr.MaxLength = 5
                    txtItiranStr.Format = "9"
                    txtItiranStr.ImeMode = Windows.Forms.ImeMode.Disable
                    txtItiranStr.AllowSpace = AllowSpace.None
                    txtItiranStr.SideButtons.Clear()
                    m_curEditor = txtItiranStr
                Case "NISSU_LOT_DISP"
                    txtItiranNum.orgMaxValue = 365
                    txtItiranNum.orgMinValue = 1
                    m_curEditor = txtItiranNum
                Case "ZAIKO_KAISI_YMD"
                    m_curEditor = txtItiranDate
                ' Range 0 through 9999999, left-aligned, with IME off and side buttons removed.
                Case "MST_SEARCH_TOP", "DEN_SEARCH_TOP"
                    txtItiranNum.ContentAlignment = ContentAlignment.MiddleLeft
                    txtItiranNum.orgMinValue = 0
                    txtItiranNum.orgMaxValue = 9999999
                    txtItiranNum.ImeMode = Windows.Forms.ImeMode.Disable
                    txtItiranNum.SideButtons.Clear()
                    m_curEditor = txtItiranNum

                    'Noneニ文字列’0’を設定した場合にNULLを登録するようにする
                    txtItiranNum.AlternateText.DisplayNull.Text = "0"
                    txtItiranNum.AlternateText.DisplayZero.Text = "0"
                    txtItiranNum.AlternateText.Null.Text = "0"
                    txtItiranNum.AlternateText.Zero.Text = "0"
                ' These keys set MinValue and MaxValue rather than orgMinValue and orgMaxValue,
                ' giving a range of 1 through 99999999999.
                Case "FB_NYUKIN_TESURYO_MIN", "FB_NYUKIN_TESURYO_MAX"
                    txtItiranNum.ContentAlignment = ContentAlignment.MiddleLeft
                    txtItiranNum.MinValue = 1
                    txtItiranNum.MaxValue = 99999999999D
                    txtItiranNum.ImeMode = Windows.Forms.ImeMode.Disable
                    txtItiranNum.SideButtons.Clear()
                    m_curEditor = txtItiranNum

                    'Noneニ文字列’0’を設定した場合にNULLを登録するようにする
                    txtItiranNum.AlternateText.DisplayNull.Text = "0"
                    txtItiranNum.AlternateText.DisplayZero.Text = "0"
                    txtItiranNum.AlternateText.Null.Text = "0"
                    txtItiranNum.AlternateText.Zero.Text = "0"
                ' Any other key is edited through the combo, with a list built for that key and
                ' row.
                Case Else
                    SetItiranCboList(WW_COL, m_curRow)
                    m_curEditor = cboItiranCombo
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Commits the editor's text into the row, moves focus to the grid and hides the editor. It
    ''' then clears m_curEditor so ResizeEditor and ShowEditor know none is open. With no editor
    ''' open it does nothing.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim WW_ERR_MES As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            CellUpdateFromEditor()
            ' Focus moves to the grid before Hide so the hidden control does not keep focus.
            Me.ActiveControl = spdMain
            m_curEditor.Hide()
            If PI_SpdFocus Then
                Me.ActiveControl = spdMain
            End If
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + st.GetMethod().ReflectedType.ToString() + vbNewLine + st.GetMethod().Name
            Exit Sub

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the editor's content into the current row: column 3 gets the displayed text and
    ''' column 4 the stored value. The row header is coloured when column 4 no longer equals column
    ''' 2.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim WW_ERR_MES As String = ""
        Dim WW_COL As String
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Moving focus away to txtDummy and back makes the editor leave and re-enter, so its
            ' pending input is processed before Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor

            With spdMain.ActiveSheet
                ' For a combo, column 4 takes the Tag of the selected item. With nothing selected,
                ' SelectedItem is Nothing and the Tag read throws after column 3 is already
                ' written; the Catch then reports it.
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    Dim m_cmbFrom As GrapeCity.Win.Editors.GcComboBox
                    m_cmbFrom = m_curEditor
                    .Cells(m_curRow, 3).Text = Trim(m_curEditor.Text)           'CNT00000
                    .Cells(m_curRow, 4).Text = CStr(m_cmbFrom.SelectedItem.Tag) 'CNT00000
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                    ' Dates keep the raw editor text in column 4 and the form built by
                    ' Com06_DayFmt in column 3.
                    .Cells(m_curRow, 3).Text = Com06.Com06_DayFmt(Trim(m_curEditor.Text))           'CNT00000
                    .Cells(m_curRow, 4).Text = Trim(m_curEditor.Text) 'CNT00000
                Else
                    .Cells(m_curRow, 3).Text = Trim(m_curEditor.Text)                 'CNT00000
                    .Cells(m_curRow, 4).Text = Trim(m_curEditor.Text) 'CNT00000
                End If

                '変更行とする
                WW_COL = .Cells(m_curRow, 2).Text
                ' Column 2 holds the value the row is compared against; any difference from the
                ' new column 4 value colours the row header with FK01.gcolorChangeRow.
                If WW_COL <> .Cells(m_curRow, 4).Text Then
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + st.GetMethod().ReflectedType.ToString() + vbNewLine + st.GetMethod().Name
            Exit Sub

        Finally
            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, "運用設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
