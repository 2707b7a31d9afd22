' Handles events on the product grid spdMaster and edits its cells through one floating editor
' control laid over the active cell. Entering a cell runs ShowEditor, which records m_curRow and
' m_curCol, checks permissions and asks SetEditor to pick and configure a control for that column.
' Scroll and resize events call ResizeEditor to keep the control aligned. Leaving a cell runs
' HideEditor, which calls CellUpdateFromEditor to write the value back, flag the row as changed
' and apply dependent column defaults. m_curEditor, m_curRow, m_curCol and m_SpdMouseDownFlg are
' shared by all of these, and m_curRow and m_curCol must be set before SetEditor reads them.
Option Strict On
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Column 2 only recolours the line and switches mode. Columns 39 and 43 hold boolean values
    ''' that enable their groups of dependent cells (40 to 42 and 44 to 46), so changing either one
    ''' clears or fills those cells and re-applies the row's locks.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        Dim strMsg As String = ""

        Select Case e.Column
            Case 2
                SetLineBackColor(e.Row)
                SubChangeMode(MyMode.ItiranChanged)
            Case 39, 43
                If CBool(spdMaster.ActiveSheet.Cells(e.Row, 39).Value) = False Then
                    spdMaster.ActiveSheet.Cells(e.Row, 40).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 41).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 42).Text = ""
                    ' Forcing column 43 to False means the check below also clears 44 to 46.
                    ' Unchecking column 39 therefore empties all six dependent cells.
                    spdMaster.ActiveSheet.Cells(e.Row, 43).Value = False
                Else
                    ' When column 39 is True, column 11 gets code 0 and column 12 gets that code's
                    ' display name from m_listZaikoYouhi, so the code/name pair stays consistent.
                    spdMaster.ActiveSheet.Cells(e.Row, 11).Value = CStr(0)
                    spdMaster.ActiveSheet.Cells(e.Row, 12).Text = MstDef.GetValListNm(m_listZaikoYouhi, CStr(0))
                End If
                If CBool(spdMaster.ActiveSheet.Cells(e.Row, 43).Value) = False Then
                    spdMaster.ActiveSheet.Cells(e.Row, 44).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 45).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 46).Text = ""
                End If
                ' The row's lock state is recomputed after the values change, so the cleared cells
                ' take the editability that matches the new check values.
                SetSpdCellLock_ByVal(e.Row, e.Row, strMsg)
                spdMaster.ActiveSheet.RowHeader.Rows(e.Row).BackColor = FK01.gcolorChangeRow
                ' Writing "1" to m_chgCol and colouring the row header is the same change marking
                ' that CellUpdateFromEditor applies after a typed edit.
                spdMaster.ActiveSheet.Cells(e.Row, m_chgCol).Value = "1"
                SubChangeMode(MyMode.ItiranChanged)
        End Select
    End Sub

    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ' A column or row resize moves the cell under the editor, so the editor is resized to stay
        ' aligned with it.
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    ''' <summary>
    ''' When focus reaches the grid by keyboard, m_SpdMouseDownFlg is False and focus moves on to
    ''' the visible, enabled editor. A mouse click sets the flag first, so focus stays on the grid
    ''' and the click is handled there.
    ''' </summary>
    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    ActiveControl = m_curEditor
                End If
            End If
        End If
        ' The flag is cleared after every use, so one mouse press affects only the next focus or
        ' cell transition.
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        ' ShowEditor normally calls SetCurrentName and sets m_curRow to e.Row itself. This call
        ' therefore runs only when ShowEditor returned before updating m_curRow, for example for
        ' an out-of-range cell.
        If m_curRow = e.Row Then Exit Sub
        SetCurrentName(e.Row)
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        ' Key handling for the list is delegated to FncItiranKeyDown.
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell commits and hides the editor (see HideEditor) before the next EnterCell
        ' opens a new one.
        HideEditor()
    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor Is Nothing Then Exit Sub
        ' Frozen columns do not scroll horizontally, so an editor over a frozen column is already
        ' in place and needs no resize.
        If m_curCol < spdMaster.ActiveSheet.FrozenColumnCount Then Exit Sub
        ResizeEditor()
    End Sub

    Private Sub spdMaster_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Raised before the grid's Enter and EnterCell events for a click, so those handlers can
        ' tell a mouse entry from a keyboard entry.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor Is Nothing Then Exit Sub
        ' Frozen rows do not scroll vertically, so an editor over a frozen row keeps its position.
        If m_curRow < spdMaster.ActiveSheet.FrozenRowCount Then Exit Sub
        ResizeEditor()
    End Sub

    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strMsg As String = ""

        Try
            ' Indexes outside the sheet are ignored. Every condition is a plain integer
            ' comparison, so evaluating all of them with Or is harmless.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If
            If m_curRow <> PI_Row Then SetCurrentName(PI_Row)

            ' The current position and ShowSetumei are updated only when the cell actually
            ' changes, so re-entering the same cell does not redo that work.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If
            ' The editor is cleared before any permission check. An early exit therefore leaves no
            ' editor, and the Finally block then gives focus to the grid.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' An empty m_trkCol cell selects the m_kengenAdd permission. Any other row needs
            ' m_kengenEdt and may never edit the m_cdCol column.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If

            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub

            ' Non-combo editors are loaded from the cell. A GcNumber takes the cell Value
            ' converted to Decimal, which gives 0 for an empty cell; other editors take the cell's
            ' display text.
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox = False Then
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    CType(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CType(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value, Decimal)
                Else
                    m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
                End If
            End If
            ' These four combo boxes are loaded with the cell text directly. Other combos keep the
            ' state SetEditor and SetItiranCboList left them in.
            If m_curEditor.Name = "cboItiranTaniNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            If m_curEditor.Name = "cboItiranTankaFlNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            If m_curEditor.Name = "cboItiranGTankaFlNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            If m_curEditor.Name = "cboItiranZaiTankaFlNm" Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The editor is inset by 2 pixels on each side. For example, a cell at (100, 50) of
            ' size 80×20 gives an editor at (102, 52) of size 76×16.
            Dim rct As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = rct.Top + 2
            m_curEditor.Left = rct.Left + 2
            m_curEditor.Width = rct.Width - 4
            m_curEditor.Height = rct.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()
            ActiveControl = m_curEditor
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the declaring type
            ' and the method in which the exception was caught.
            Dim stkFm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & stkFm.GetMethod().ReflectedType.ToString & vbCrLf & stkFm.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Focus always ends on the editor if one was set up, or on the grid otherwise, even
            ' after an error.
            If m_curEditor IsNot Nothing Then
                ActiveControl = m_curEditor
            Else
                ActiveControl = spdMaster
            End If
        End Try
    End Sub

    Private Sub ResizeEditor()
        Dim rct As Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A non-positive left or top is treated as the cell being scrolled out of view. The editor
        ' is hidden, which also commits its value through HideEditor.
        If rct.Left <= 0 Or rct.Top <= 0 Then
            HideEditor()
            Exit Sub
        End If
        ' If the editor was hidden earlier by scrolling and the cell is visible again, ShowEditor
        ' rebuilds it for the same position.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If
        m_curEditor.Top = rct.Top + 2
        m_curEditor.Left = rct.Left + 2
        m_curEditor.Width = rct.Width - 4
        m_curEditor.Height = rct.Height - 4
    End Sub

    Private Sub SetEditor()
        ' Cells that SpdComm reports as not editable never get an editor, so the caller simply
        ' leaves the grid focused.
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curCol
            Case 3
                ' Column 3 is editable only while column 112 of the row is empty; otherwise no
                ' editor is offered.
                If spdMaster.ActiveSheet.Cells(m_curRow, 112).Text = "" Then
                    m_curEditor = txtItiranCd
                Else
                    m_curEditor = Nothing
                End If
            Case 4
                ' txtItiranStr is one text box shared by many columns. It takes its MaxLength,
                ' ImeMode and Format from the matching detail field so the limits match that
                ' field, and each case sets all three so none leaks over from the previous column.
                txtItiranStr.MaxLength = txtNm1.MaxLength
                txtItiranStr.ImeMode = txtNm1.ImeMode
                txtItiranStr.Format = txtNm1.Format
                m_curEditor = txtItiranStr
                ' txtItiranKm is cleared and receives the reading output of txtItiranStr while
                ' column 4 is edited. CellUpdateFromEditor then appends it to column 6.
                txtItiranKm.Text = ""
                ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, CType(0, ReadingStringOutputMode)))
            Case 5
                txtItiranStr.MaxLength = txtNm2.MaxLength
                txtItiranStr.ImeMode = txtNm2.ImeMode
                txtItiranStr.Format = txtNm2.Format
                m_curEditor = txtItiranStr
            Case 6
                txtItiranStr.MaxLength = KanaNameText.MaxLength
                txtItiranStr.ImeMode = KanaNameText.ImeMode
                txtItiranStr.Format = KanaNameText.Format
                m_curEditor = txtItiranStr
            Case 7
                txtItiranStr.MaxLength = txtRm.MaxLength
                txtItiranStr.ImeMode = txtRm.ImeMode
                txtItiranStr.Format = txtRm.Format
                m_curEditor = txtItiranStr
            Case 8
                m_curEditor = cboItiranTaniNm
            Case 10
                ' SetItiranCboList fills the shared combo with the item list for this row and
                ' column before it is shown.
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 13
                ' txtItiranMstCd is one code box reused for several masters. orgTargetMaster
                ' selects which master it checks the code against for this column.
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Souko
                m_curEditor = txtItiranMstCd
            Case 16
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            ' Select Case matches by value, so the order of the cases does not affect which branch
            ' is taken.
            Case 48, 50
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 27
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                m_curEditor = txtItiranMstCd
            Case 29
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
                m_curEditor = txtItiranMstCd
            Case 31
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
                m_curEditor = txtItiranMstCd
            Case 33
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr4
                m_curEditor = txtItiranMstCd
            Case 35
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr5
                m_curEditor = txtItiranMstCd
            Case 37
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr6
                m_curEditor = txtItiranMstCd
            Case 40
                txtItiranBugyoKmk.MaxLength = txtBugyoKariKmk.MaxLength
                txtItiranBugyoKmk.ImeMode = txtBugyoKariKmk.ImeMode
                txtItiranBugyoKmk.Format = txtBugyoKariKmk.Format
                m_curEditor = txtItiranBugyoKmk
            Case 41
                txtItiranYayoiHjo.MaxLength = txtYayoiKariKmk.MaxLength
                txtItiranYayoiHjo.ImeMode = txtYayoiKariKmk.ImeMode
                txtItiranYayoiHjo.Format = txtYayoiKariKmk.Format
                m_curEditor = txtItiranYayoiHjo
            Case 42
                txtItiranDaijinKmk.MaxLength = txtDaijinKariKmk.MaxLength
                txtItiranDaijinKmk.ImeMode = txtDaijinKariKmk.ImeMode
                txtItiranDaijinKmk.Format = txtDaijinKariKmk.Format
                m_curEditor = txtItiranDaijinKmk
            Case 44
                txtItiranBugyoHjo.MaxLength = txtBugyoKariHjo.MaxLength
                txtItiranBugyoHjo.ImeMode = txtBugyoKariHjo.ImeMode
                txtItiranBugyoHjo.Format = txtBugyoKariHjo.Format
                m_curEditor = txtItiranBugyoHjo
            Case 45
                txtItiranYayoiHjo.MaxLength = txtYayoiKariHjo.MaxLength
                txtItiranYayoiHjo.ImeMode = txtYayoiKariHjo.ImeMode
                txtItiranYayoiHjo.Format = txtYayoiKariHjo.Format
                m_curEditor = txtItiranYayoiHjo
            Case 46
                txtItiranDaijinHjo.MaxLength = txtDaijinKariHjo.MaxLength
                txtItiranDaijinHjo.ImeMode = txtDaijinKariHjo.ImeMode
                txtItiranDaijinHjo.Format = txtDaijinKariHjo.Format
                m_curEditor = txtItiranDaijinHjo
            Case 51 To 55
                txtItiranStr.MaxLength = txtHinKbn1.MaxLength
                txtItiranStr.ImeMode = txtHinKbn1.ImeMode
                txtItiranStr.Format = txtHinKbn1.Format
                m_curEditor = txtItiranStr
            Case 64
                ' The numeric editor takes its integer and decimal digit counts and its min and
                ' max from the corresponding detail field.
                txtItiranNum.SetInputFields(txtTaniJur.orgInputIntKeta, txtTaniJur.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtTaniJur.orgMaxValue
                txtItiranNum.orgMinValue = txtTaniJur.orgMinValue
                m_curEditor = txtItiranNum
            Case 65
                m_curEditor = cboItiranTaniNm
            Case 66
                txtItiranNum.SetInputFields(txtHiriSur.orgInputIntKeta, txtHiriSur.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtHiriSur.orgMaxValue
                txtItiranNum.orgMinValue = txtHiriSur.orgMinValue
                m_curEditor = txtItiranNum
            Case 22
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranTankaFlNm
            Case 24
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranGTankaFlNm
            Case 26
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranZaiTankaFlNm
            Case 67
                m_curEditor = cboItiranTaniNm
            Case 12, 18, 20, 57, 59
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            Case 60
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                m_curEditor = txtItiranMstCd
            Case 62
                txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk
                m_curEditor = txtItiranMstCd
            Case 68 To 105
                ' All 38 columns from 68 to 105 share the input limits of txtHgenTnkNuki.
                txtItiranNum.SetInputFields(txtHgenTnkNuki.orgInputIntKeta, txtHgenTnkNuki.orgInputDecKeta, "")
                txtItiranNum.orgMaxValue = txtHgenTnkNuki.orgMaxValue
                txtItiranNum.orgMinValue = txtHgenTnkNuki.orgMinValue
                m_curEditor = txtItiranNum
            Case 106
                txtItiranStr.MaxLength = txtBikou.MaxLength
                txtItiranStr.ImeMode = txtBikou.ImeMode
                txtItiranStr.Format = txtBikou.Format
                m_curEditor = txtItiranStr
            Case 107
                txtItiranStr.MaxLength = txtBikou2.MaxLength
                txtItiranStr.ImeMode = txtBikou2.ImeMode
                txtItiranStr.Format = txtBikou2.Format
                m_curEditor = txtItiranStr
            Case 108
                txtItiranStr.MaxLength = txtBikou3.MaxLength
                txtItiranStr.ImeMode = txtBikou3.ImeMode
                txtItiranStr.Format = txtBikou3.Format
                m_curEditor = txtItiranStr
            Case 110
                SetItiranCboList(m_curRow, m_curCol)
                m_curEditor = cboItiranCombo
            ' Columns 39 and 43 are changed through ButtonClicked. m_curEditor is left untouched
            ' here, and it is already Nothing when the call comes from ShowEditor.
            Case 39, 43
            Case Else
                m_curEditor = Nothing
        End Select
    End Sub

    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim strMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' The value is written back while the editor still holds its text, before it is hidden
            ' and released.
            CellUpdateFromEditor()
            ' Focus is moved to the grid before Hide, so hiding the focused editor does not send
            ' focus to some other control.
            ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus Then ActiveControl = spdMaster
            ' Clearing the reference makes ResizeEditor and the scroll handlers treat the cell as
            ' having no editor until the next ShowEditor.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim stkFm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & stkFm.GetMethod().ReflectedType.ToString & vbCrLf & stkFm.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub CellUpdateFromEditor()
        Dim strMsg As String = ""
        Dim blnChange As Boolean = False

        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' Moving focus away to txtRm and back runs the editor's WinForms leave and validation
            ' handling, so its Text reflects the final input before it is read.
            ActiveControl = txtRm
            ActiveControl = m_curEditor
            With spdMaster.ActiveSheet
                If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then
                    ' Combos in columns 8, 65 and 67 store only their display text. Other combos
                    ' also store the selected item's Tag as a code in the column to the left.
                    If m_curCol = 8 Or m_curCol = 65 Or m_curCol = 67 Then
                        If .Cells(m_curRow, m_curCol).Text <> Trim(CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).Text) Then
                            blnChange = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    Else
                        ' The change test compares codes only. For example, picking an item with
                        ' Tag "1" in column 16 writes "1" into column 15. If no item is selected,
                        ' SelectedItem is Nothing, the access throws, and the Catch shows the
                        ' message.
                        If .Cells(m_curRow, m_curCol - 1).Text <> CType(CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedItem.Tag, String) Then
                            blnChange = True
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, m_curCol - 1).Text = CType(CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedItem.Tag, String)
                        End If
                    End If
                ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                    ' Commas are removed from the cell text before comparing, so a cell showing
                    ' "1,200" matches an editor value of 1200 and is not counted as a change.
                    If Replace(Trim(.Cells(m_curRow, m_curCol).Text), ",", "") <> Trim(m_curEditor.Text) Then
                        blnChange = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    End If
                Else
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        ' CdCheck runs before the comparison so that m_Rm is current when it is
                        ' copied into the next column below.
                        txtItiranMstCd.CdCheck()
                    End If
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        blnChange = True
                        .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        If m_curCol = m_nmCol Then
                            ' A non-empty name is also copied into the m_rmCol column, and into
                            ' txtRm, but only when that column is still empty, so an existing
                            ' value is never overwritten.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The reading captured during this edit is appended to the text
                            ' already in column 6. For example, "ab" followed by captured "cd"
                            ' gives "abcd".
                            txtItiranKm.Text = .Cells(m_curRow, 6).Text & txtItiranKm.Text
                            .Cells(m_curRow, 6).Text = txtItiranKm.Text
                        End If
                        If m_curEditor.Name = "txtItiranMstCd" Then
                            .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                        End If
                    End If
                End If
                ' Only a real change marks the row, so leaving a cell unchanged does not flag it
                ' for saving.
                If blnChange Then
                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow
                    Select Case m_curCol
                        Case 16
                            ' Column 15 holds the code written from the column 16 combo. When it
                            ' is 1, columns 11/12 are set to code 1, columns 17 to 20 to code 21
                            ' with names from m_listGenkaHou, and column 39 is forced False and
                            ' locked.
                            If CInt(spdMaster_Sheet1.Cells(m_curRow, 15).Value) = 1 Then
                                Dim strCode As String = CStr(1)
                                spdMaster_Sheet1.Cells(m_curRow, 11).Text = strCode
                                spdMaster_Sheet1.Cells(m_curRow, 12).Text = MstDef.GetValListNm(m_listZaikoYouhi, strCode)
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 12, SpdComm.genmCellState.UnEditable_Skip)
                                strCode = CStr(21)
                                spdMaster_Sheet1.Cells(m_curRow, 19).Text = strCode
                                spdMaster_Sheet1.Cells(m_curRow, 20).Text = MstDef.GetValListNm(m_listGenkaHou, strCode)
                                strCode = CStr(21)
                                spdMaster_Sheet1.Cells(m_curRow, 17).Text = strCode
                                spdMaster_Sheet1.Cells(m_curRow, 18).Text = MstDef.GetValListNm(m_listGenkaHou, strCode)
                                spdMaster_Sheet1.Cells(m_curRow, 39).Value = False
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 39, SpdComm.genmCellState.UnEditable_Skip)
                                spdMaster.ActiveSheet.Cells(m_curRow, 39).Locked = True
                            Else
                                ' Any other code makes column 12 editable again and resets columns
                                ' 17 to 20 to the GENKA_HOU and TANA_HOU values of a freshly
                                ' initialized gtypHin. Column 39 is cleared and unlocked.
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 12, SpdComm.genmCellState.Editable_NoSkip)
                                Dim strCode As String
                                Dim ts As New CLS_M52_Hin.gtypHin
                                ts.Initialize(True)
                                strCode = CStr(ts.GENKA_HOU)
                                spdMaster_Sheet1.Cells(m_curRow, 19).Text = strCode
                                spdMaster_Sheet1.Cells(m_curRow, 20).Text = MstDef.GetValListNm(m_listGenkaHou, strCode)
                                strCode = CStr(ts.TANA_HOU)
                                spdMaster_Sheet1.Cells(m_curRow, 17).Text = strCode
                                spdMaster_Sheet1.Cells(m_curRow, 18).Text = MstDef.GetValListNm(m_listGenkaHou, strCode)
                                spdMaster_Sheet1.Cells(m_curRow, 39).Value = False
                                SpdComm.SetCellState(spdMaster_Sheet1, m_curRow, 39, SpdComm.genmCellState.Editable_NoSkip)
                                spdMaster.ActiveSheet.Cells(m_curRow, 39).Locked = False
                            End If
                    End Select
                    ' Changing a value in the last row calls SpdAddRow, so a further row is added
                    ' below it.
                    If m_curRow = .RowCount - 1 Then
                        SpdAddRow()
                    End If
                    ' Columns 3 to 5 are the ones that refresh the current-row name through
                    ' SetCurrentName.
                    If m_curCol = 3 Or m_curCol = 4 Or m_curCol = 5 Then SetCurrentName(m_curRow)
                    SubChangeMode(MyMode.ItiranChanged)
                End If
            End With
        Catch ex As Exception
            Dim stkFm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message() & vbCrLf & vbCrLf & stkFm.GetMethod().ReflectedType.ToString & vbCrLf & stkFm.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

End Class
