' Runs one floating editor control over the cell being edited in the spd1 grid. ShowEditor stores
' the target cell in m_curRow and m_curCol, then calls SetEditor to pick and configure a control
' for that cell's field, EditorUpdateFromCell to load the cell's value into it, and ResizeEditor
' to lay it over the cell before showing it. HideEditor writes the value back through
' CellUpdateFromEditor, hides the control and clears m_curEditor, which holds the active control
' or Nothing. A record spans m_SpdInfo.DanSuu grid rows. Every method except ResizeEditor catches
' its own exceptions and shows them in a message box instead of rethrowing.
Partial Class FRM_D21_001
    Inherits MiteRio.FRM_COM01_001

    '----------------------------------------------------
    'エディタ表示処理
    '----------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        ' Stays empty unless the Catch fills it; the Finally shows a message box only when it is
        ' non-empty.
        Dim strErrMsg As String = ""

        Try
            ' The position is stored first because SetEditor, EditorUpdateFromCell and
            ' ResizeEditor take no parameters and read the cell from these fields.
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Cleared so that an early return or a failure in SetEditor cannot leave the previous
            ' cell's editor in place.
            m_curEditor = Nothing

            If PI_EditorFocus Then
                ' The cell's help text is refreshed only when the editor will take the focus.
                ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column means no cell: the active cell is not moved, and SetEditor
            ' then returns with no editor.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Nearest scrolls only as far as needed to bring the cell into view. This runs
                    ' before ResizeEditor, which places the editor from the cell's rectangle.
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            SetEditor()

            ' Nothing means the field has no editor or its cell is locked, so the method ends
            ' without showing anything.
            If m_curEditor Is Nothing Then
                Return
            End If

            ' Order matters: SetEditor configures the control, the cell value is loaded into it,
            ' and only then is it sized and shown.
            EditorUpdateFromCell()
            ResizeEditor()

            m_curEditor.Show()
            m_curEditor.BringToFront()
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

            ' Tag holds the field index that SetEditor stored, and IsNumeric guards CInt. Field 18
            ' always uses txtEditorNum with its side button shown. When setting Kinou_ItemValue(0)
            ' is on, the editor has focus and the caller asks for it, an F4 press is simulated to
            ' open the reference lookup at once.
            If MDL_Main.g_Settei.Kinou_ItemValue(0) AndAlso IsNumeric(m_curEditor.Tag) AndAlso CInt(m_curEditor.Tag) = 18 AndAlso m_curEditor.Focused Then
                If PI_AutoSansyo Then
                    Dim keyArgs As New KeyEventArgs(Keys.F4)
                    ' txtEditorNum is passed as sender because field 18 is always edited with it.
                    txtEditorNum_KeyDown(txtEditorNum, keyArgs)
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------
    'セルの状態に応じてエディタをセットする
    '----------------------------------------------------
    Private Sub SetEditor()
        ' Usually empty. Case 20 can fill it without an exception, and the Finally then shows it.
        Dim strErrMsg As String = ""
        Dim intFldIdx As Integer
        Dim blnEditable As Boolean = False
        Dim intTopRow As Integer
        Dim strDenkuCd As String
        Dim wkLotFl As FKDef.genmLotFl

        Try
            m_curEditor = Nothing

            ' Without a cell there is nothing to map, and m_curEditor stays Nothing.
            If m_curRow < 0 OrElse m_curCol < 0 Then
                Return
            End If

            ' Maps the grid cell to the field number that the Select Case below switches on.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldIdx, 0)

            ' Most fields get an editor only when the cell is editable. Fields 3 and 7 get one
            ' whenever the field is enabled and displayed, and are made read-only when the cell is
            ' locked.
            blnEditable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Rounds down to the record's first grid row. Example: DanSuu 3 and m_curRow 7 give 7
            ' Mod 3 = 1, so intTopRow = 6. Other fields of the same record are then read at
            ' intTopRow + Fld(n).Dan.
            intTopRow = m_curRow - m_curRow Mod m_SpdInfo.DanSuu

            strDenkuCd = ""
            ' Field 29 of the same record holds the code that case 4 tests against "090".
            With m_SpdInfo.Fld(29)
                strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, intTopRow + .Dan, .Retu)
            End With

            Select Case intFldIdx
                Case 1
                    If blnEditable Then
                        ' The combo's item list is adjusted from m_Target.GENKAKE_FL before the
                        ' combo becomes the editor.
                        ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                        m_curEditor = cboEditor_Denku
                    End If

                Case 2
                    If blnEditable Then
                        m_curEditor = cboEditor_Nyuuka
                    End If

                Case 3
                    ' Shown even for a locked cell, so the code can still be viewed or looked up
                    ' read-only.
                    If m_SpdInfo.Fld(3).IsYuko AndAlso m_SpdInfo.Fld(3).IsDisp Then
                        With txtEditorStr_Cd
                            ' Allows up to 14 characters with no spaces, using the shared
                            ' character set for master codes.
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            ' Editable cells show the lookup button. Locked cells hide it and make
                            ' the text read-only.
                            If blnEditable Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 4
                    If blnEditable Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            ' The lookup button appears only when field 29 of the same record
                            ' holds "090".
                            If strDenkuCd = "090" Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 5
                    If blnEditable Then
                        ' Fields 4, 5, 9 and 21 share txtEditorStr_Nm, and fields 3, 7 and 22
                        ' share txtEditorStr_Cd. Each case therefore resets length, format,
                        ' spacing, IME and button settings, or the previous field's settings would
                        ' carry over.
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 7
                    If m_SpdInfo.Fld(7).IsYuko AndAlso m_SpdInfo.Fld(7).IsDisp Then
                        ' The grid holds no lot flag, so it is read from the record's item (field 3).
                        If FK02.FK02_Search_Hin(SpdComm.GetCellValue_String(spd1_Main, intTopRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu), False) = 0 Then
                            wkLotFl = FK02.gusrFK02_Hin.LOT_FL
                        End If
                        With txtEditorStr_Cd
                            .MaxLength = 4
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable
                            ' The lookup button is hidden only for a lot-managed item in a locked
                            ' cell. In every other case it shows, even when the text is read-only.
                            If wkLotFl = FKDef.genmLotFl.Lot AndAlso Not blnEditable Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            End If
                            .ReadOnly = Not blnEditable
                            ' Forced on so the visible button always works, even over read-only
                            ' text.
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 6
                    If blnEditable Then
                        ' Field 6 uses the date editor, which needs no per-field setup.
                        m_curEditor = txtEditorYmd
                    End If

                Case 9
                    If blnEditable Then
                        With txtEditorStr_Nm
                            ' A single character, centred, with Format "A" and IME disabled.
                            .MaxLength = 1
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 10
                    If blnEditable Then
                        With txtEditorNum
                            ' Field 10 is 0 to 999999: six integer digits, no decimals, with comma
                            ' grouping in the display.
                            .orgMinValue = 0
                            .orgMaxValue = 999999
                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 11
                    If blnEditable Then
                        With txtEditorNum
                            ' Field 11 allows negatives, from -99999 to 99999, with five integer
                            ' digits.
                            .orgMinValue = -99999
                            .orgMaxValue = 99999
                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 13
                    If blnEditable Then
                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            ' Input and display share the decimal count from
                            ' FK01.gKetaJUR_SYOSU_DISP, so typed and shown precision match.
                            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 12
                    If blnEditable Then
                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            ' Same range as field 13, but decimals come from
                            ' FK01.gKetaSUR_SYOSU_DISP.
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 15
                    If blnEditable Then
                        cboEditor_Tani.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Tani
                    End If

                Case 18
                    If blnEditable Then
                        With txtEditorNum
                            ' Nine integer digits with decimals from FK01.gKetaTANKA_SYOSU_DISP.
                            ' The side button shows here, which is the button ShowEditor's
                            ' automatic F4 relies on.
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 19
                    If blnEditable Then
                        With txtEditorNum
                            ' The D suffix makes these Decimal literals. 99999999999 is eleven
                            ' digits and would not fit in an Integer.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 16
                    If blnEditable Then
                        With txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            ' Decimals come from the record-level m_Target.GAI_TANKA_KETA rather
                            ' than from a global setting.
                            .SetInputFields(9, m_Target.GAI_TANKA_KETA, "")
                            .SetDisplayFields(m_Target.GAI_TANKA_KETA, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 17
                    If blnEditable Then
                        With txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            ' Eleven integer digits with decimals from m_Target.GAI_KIN_KETA.
                            .SetInputFields(11, m_Target.GAI_KIN_KETA, "")
                            .SetDisplayFields(m_Target.GAI_KIN_KETA, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 20
                    If blnEditable Then
                        ' The note list is rebuilt each time this editor opens. Any error text it
                        ' returns lands in strErrMsg and is shown by the Finally.
                        FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strErrMsg, "", True)
                        cboEditor_Bikou.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Bikou
                    End If

                Case 21
                    If blnEditable Then
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 22
                    If blnEditable Then
                        With txtEditorStr_Cd
                            .MaxLength = 9
                            .ContentAlignment = ContentAlignment.MiddleRight
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_DenNo.Format
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            ' Field 22 is read-only even when editable, so it can only be filled
                            ' through its enabled side button.
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 25
                    If blnEditable Then
                        m_curEditor = cboEditor_Kazei
                    End If
            End Select

            ' For the two text editors, the dropdown is allowed exactly when the first side button
            ' is visible, keeping the two in step.
            If m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                If CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                    CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                Else
                    CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                End If
            End If

            If m_curEditor IsNot Nothing Then
                ' Stores the field number on the control so later code can tell which field it is
                ' editing. ShowEditor uses it for the field 18 check.
                m_curEditor.Tag = intFldIdx
            End If

        Catch ex As Exception
            ' Frame 0 names this method in the message.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------
    'エディタ内容更新処理
    '----------------------------------------------------
    Private Sub EditorUpdateFromCell()
        Dim intFldIdx As Integer
        Dim intTopRow As Integer
        Dim strErrMsg As String = ""
        Dim intIdx As Integer = 0
        Dim strDenkuCd As String
        Dim intDenkuIdx As Integer
        Dim strKazeiCd As String
        Dim decValue As Decimal
        ' Starts as Both. Only field 10 and fields 11, 12, 13, 17 and 19 can change it below.
        Dim valSign As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.Both

        Try
            If m_curEditor Is Nothing Then
                Return
            End If

            ' This call also returns intTopRow, the record's first grid row, used for the fields
            ' 29, 42 and 31 lookups.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldIdx, intTopRow)

            With m_SpdInfo.Fld(29)
                strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, intTopRow + .Dan, .Retu)
            End With
            ' The position of field 29's code in m_DenkuHtu. It drives the sign rules and field
            ' 1's combo selection.
            intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, strDenkuCd)

            ' Dispatch uses the runtime type name, so these strings must match the control class
            ' names exactly.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        ' Modified is reset after loading so the loaded value itself does not
                        ' count as a user change.
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"
                    decValue = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    Select Case intFldIdx
                        Case 10
                            ' Example: a stored 0 or 120 locks the editor to Positive. A stored -3
                            ' keeps Both.
                            If decValue >= 0 Then
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                            End If
                        Case 11, 12, 13
                            ' Locked to Negative only when the code's SUR_FUGO is -1 and the value
                            ' is not positive. Example: -5 gives Negative, while 3 gives Both.
                            If m_DenkuHtu(intDenkuIdx).SUR_FUGO = -1 AndAlso decValue <= 0 Then
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                            Else
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Both
                            End If
                        Case 17, 19
                            ' Multiplies the two sign factors. Example: SUR_FUGO -1 and TANKA_FUGO
                            ' 1 give -1. If either factor is 0, the product is 0 and KNG_FUGO is
                            ' used instead.
                            Dim intFugo As Integer = m_DenkuHtu(intDenkuIdx).SUR_FUGO * m_DenkuHtu(intDenkuIdx).TANKA_FUGO
                            If intFugo = 0 Then
                                intFugo = m_DenkuHtu(intDenkuIdx).KNG_FUGO
                            End If
                            If intFugo = -1 AndAlso decValue <= 0 Then
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                            Else
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Both
                            End If
                    End Select
                    With CType(m_curEditor, Ctl_GcColorNum)
                        ' The sign rule is applied before the value is assigned.
                        .ValueSign = valSign
                        .Value = decValue
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"
                    Select Case intFldIdx
                        Case 1
                            intIdx = intDenkuIdx
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intIdx
                                .Modified = False
                            End With
                        Case 2
                            With m_SpdInfo.Fld(42)
                                ' Field 42 holds a 1-based number and SelectedIndex is 0-based.
                                ' Example: 1 selects the first item, and 0 gives -1.
                                intIdx = SpdComm.GetCellValue_Integer(spd1_Main, intTopRow + .Dan, .Retu)
                            End With
                            intIdx = intIdx - 1
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intIdx
                                .Modified = False
                            End With
                        Case 15
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case 25
                            With m_SpdInfo.Fld(31)
                                strKazeiCd = SpdComm.GetCellValue_String(spd1_Main, intTopRow + .Dan, .Retu)
                            End With
                            ' The selection comes from field 31's code in the same record, looked
                            ' up in m_KazeiSir.
                            intIdx = FK07.FK07_GetKazeiIdx(m_KazeiSir, strKazeiCd)
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intIdx
                                .Modified = False
                            End With
                        Case 20
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                    End Select
            End Select

            ' Both input helpers are reset after each load, so state from the previous cell does
            ' not carry over.
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 names this method in the message.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------
    'エディタ位置再調整
    '----------------------------------------------------
    Private Sub ResizeEditor()
        Dim rect As Rectangle
        ' No exception handling here. A failure propagates to the caller, which in ShowEditor is
        ' caught there.
        rect = Nothing

        If m_curEditor IsNot Nothing Then
            ' Insets the editor by 2 pixels on each side. Example: a cell at (100, 50) sized 80×20
            ' gives an editor at (102, 52) sized 76×16.
            rect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
            With m_curEditor
                .Width = rect.Width - 4
                .Height = rect.Height - 4
                .Left = rect.Left + 2
                .Top = rect.Top + 2
            End With
        End If
    End Sub

    '----------------------------------------------------
    'エディタ非表示処理
    '----------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Filled only by the Catch, and shown by the Finally.
        Dim strErrMsg As String = ""

        Try
            ' A second call, or a call when no editor was shown, does nothing because m_curEditor
            ' is Nothing.
            If m_curEditor Is Nothing Then
                Return
            End If

            ' The value is written back before hiding, while m_curEditor still refers to the
            ' control.
            CellUpdateFromEditor(Nothing)

            m_curEditor.Hide()
            If PI_SpdFocus Then
                ' The caller can skip returning focus to the grid, for example when focus is
                ' moving somewhere else.
                spd1.Focus()
            End If
            ' Cleared last so later calls treat the editor as closed.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 names this method in the message.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
