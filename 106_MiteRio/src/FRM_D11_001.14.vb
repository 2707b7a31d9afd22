' Manages the single in-cell editor that floats over the spread sheet's current cell (m_curRow,
' m_curCol). SetEditor picks a text, numeric or combo editor from the cell's column type and
' editability, configures it, stores it in m_curEditor and tags it with that column type.
' EditorUpdateFromCell then copies the cell's value into the editor and sets the numeric sign mode
' from the row's denku record, and ResizeEditor fits the editor inside the cell rectangle.
' HideEditor writes the value back through CellUpdateFromEditor, hides the editor and clears
' m_curEditor. EditorUpdateFromCell, ResizeEditor and HideEditor do nothing while m_curEditor is
' Nothing, so SetEditor has to run first for them to act. The methods that catch exceptions show
' them in a warning box instead of rethrowing.
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "エディタ処理"
    ''' <summary>
    ''' Chooses the editor by column type after resetting m_curEditor, so a type not listed below,
    ''' or a listed type whose conditions fail, leaves no editor at all.
    ''' </summary>
    Private Sub SetEditor()
        Dim strErr As String = ""
        Dim intColType As Integer, bInpMode As Boolean = False
        Dim strDenku As String, intJissekiFl As Integer
        Try
            m_curEditor = Nothing
            ' A negative row or column means no cell is current, and the method returns with
            ' m_curEditor already Nothing.
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Sub

            Dim intFirstRow As Integer
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intColType, intFirstRow)
            ' Most cases assign no editor when bInpMode is False, but types 4 and 7 still show a
            ' read-only one.
            bInpMode = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Each record spans DanSuu sheet rows, so integer division rounds the current row down
            ' to the record's first row. With DanSuu 3 and row 7, 7 \ 3 = 2 and intRowSt is 6; the
            ' record's other fields are read at intRowSt plus their Dan offset.
            Dim intRowSt As Integer = (m_curRow \ m_SpdInfo.DanSuu) * m_SpdInfo.DanSuu
            strDenku = ""
            ' Field 39 holds the record's denku code, which decides the side button for type 5.
            With m_SpdInfo.Fld(39)
                strDenku = SpdComm.GetCellValue_String(spd1_Main, intRowSt + .Dan, .Retu)
            End With
            ' A nonzero value in field 37 narrows the denku combo in case 3.
            With m_SpdInfo.Fld(37)
                intJissekiFl = SpdComm.GetCellValue_Integer(spd1_Main, intRowSt + .Dan, .Retu)
            End With
            Select Case intColType
                Case 1
                    If bInpMode Then
                        ' The code can't be typed because the editor is read-only, but its side
                        ' button stays enabled and visible.
                        With txtEditorStr_Cd
                            .MaxLength = 9
                            .ContentAlignment = ContentAlignment.MiddleRight
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_DenNo.Format
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If
                Case 3
                    Dim dRec As ListItem, strD As String
                    If bInpMode Then
                        ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                        ' When intJissekiFl is nonzero, every combo item whose Tag is not one of
                        ' the six listed codes is hidden; this loop only hides items and never
                        ' makes any visible again.
                        If intJissekiFl <> 0 Then
                            For Each dRec In cboEditor_Denku.Items
                                strD = CStr(dRec.Tag)
                                If strD <> "510" AndAlso
                                    strD <> "520" AndAlso
                                    strD <> "530" AndAlso
                                    strD <> "511" AndAlso
                                    strD <> "521" AndAlso
                                    strD <> "531" Then
                                    dRec.Visible = False
                                End If
                            Next
                        End If
                        m_curEditor = cboEditor_Denku
                    End If
                Case 4
                    ' This case does not require bInpMode. If field 4 is valid and displayed, the
                    ' editor is shown either editable with its side button or read-only without
                    ' it.
                    If m_SpdInfo.Fld(4).IsYuko AndAlso m_SpdInfo.Fld(4).IsDisp Then
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            If bInpMode Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 5
                    If bInpMode Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            ' The side button appears only when the record's denku is 590.
                            If strDenku = "590" Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 6
                    ' Type 6 matches type 5 except that the side button is never shown.
                    If bInpMode Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 7
                    ' Field 55 of the record is read as the lot flag; case 9 reads the same field
                    ' as a plain integer.
                    Dim genLotFl As FKDef.genmLotFl = SpdComm.GetCellValue_Integer(spd1_Main, intRowSt + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu)
                    If m_SpdInfo.Fld(7).IsYuko AndAlso m_SpdInfo.Fld(7).IsDisp Then
                        With txtEditorStr_Cd
                            .MaxLength = 4
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable
                            ' The side button is hidden only for a lot row that is not editable,
                            ' and every other combination shows it. ReadOnly simply follows the
                            ' cell's editability.
                            .SideButtons(0).Visible = If(genLotFl = FKDef.genmLotFl.Lot AndAlso Not bInpMode, ButtonVisibility.NotShown, ButtonVisibility.ShowAlways)
                            .ReadOnly = Not bInpMode
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If
                Case 9
                    Dim zFlg As Integer
                    zFlg = SpdComm.GetCellValue_Integer(spd1_Main, intRowSt + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu)
                    ' The editor is offered only when field 55 equals 1 and the cell is editable;
                    ' any other value gives type 9 no editor.
                    If zFlg = 1 AndAlso bInpMode Then
                        If m_SpdInfo.Fld(9).IsYuko AndAlso m_SpdInfo.Fld(9).IsDisp Then
                            With txtEditorStr_Cd
                                .MaxLength = 12
                                .ContentAlignment = ContentAlignment.MiddleLeft
                                .AllowSpace = AllowSpace.Narrow
                                .Format = FK01.gusrEditerCharSet_MstCd.Format
                                .ImeMode = ImeMode.Disable
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = True
                                .SideButtons(0).Enabled = True
                            End With
                            m_curEditor = txtEditorStr_Cd
                        End If
                    End If
                Case 14
                    ' Numeric types set a value range, the integer and decimal digits for input,
                    ' and the display decimals with comma grouping. Type 14 accepts 0 to 999999 as
                    ' six integer digits, and it is the only numeric type here whose minimum
                    ' excludes negatives.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = 0D
                            .orgMaxValue = 999999D
                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 15
                    ' Five integer digits match the ±99999 range.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -99999D
                            .orgMaxValue = 99999D
                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 12
                    If bInpMode Then
                        With txtEditorStr_Nm
                            .MaxLength = 1
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 13
                    If bInpMode Then
                        With txtEditorStr_Nm
                            .MaxLength = 1
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 17
                    ' Decimal places for types 16 and 17 come from FK01 settings, so their
                    ' precision follows those settings while the range stays ±9999999.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -9999999D
                            .orgMaxValue = 9999999D
                            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 16
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -9999999D
                            .orgMaxValue = 9999999D
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 19
                    If bInpMode Then
                        ' The type 19 combo only gets its IME mode set here; its text is loaded in
                        ' EditorUpdateFromCell.
                        cboEditor_Tani.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Tani
                    End If
                Case 22
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -999999999D
                            .orgMaxValue = 999999999D
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 23
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 24
                    ' Type 24 matches type 22 except for the visible side button; 20 and 24 are
                    ' the only numeric types that show it.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -999999999D
                            .orgMaxValue = 999999999D
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 25
                    ' Type 25 is set up exactly like type 23.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 20
                    ' Decimal places for types 20 and 21 come from m_Target rather than the FK01
                    ' settings.
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -999999999D
                            .orgMaxValue = 999999999D
                            .SetInputFields(9, m_Target.GAI_TANKA_KETA, "")
                            .SetDisplayFields(m_Target.GAI_TANKA_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 21
                    If bInpMode Then
                        With txtEditorNum
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, m_Target.GAI_KIN_KETA, "")
                            .SetDisplayFields(m_Target.GAI_KIN_KETA, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If
                Case 26
                    If bInpMode Then
                        ' The list for the type 26 combo is refilled from m_Bikou each time this
                        ' editor is chosen.
                        FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strErr, "", True)
                        cboEditor_Bikou.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Bikou
                    End If
                Case 27
                    ' Type 27 is like type 6 but limited to 20 characters.
                    If bInpMode Then
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 30
                    If bInpMode Then
                        ' The combo is used as it stands; its selected item is set later from
                        ' field 41 in EditorUpdateFromCell.
                        m_curEditor = cboEditor_Kazei
                    End If
            End Select

            ' For the two text editors, dropping is allowed exactly when the first side button is
            ' visible in any mode, so hiding the button also turns AllowDrop off. The Count check
            ' covers an editor with no side buttons.
            If m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                If CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                   CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                    CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                Else
                    CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                End If
            End If
            If m_curEditor IsNot Nothing Then
                ' The column type the editor was set up for travels with it on its Tag.
                m_curEditor.Tag = intColType
            End If

        Catch ex As Exception
            ' A StackTrace created here starts at this method, so frame 0 names SetEditor and its
            ' class. The exception is not rethrown, only shown in Finally.
            With New StackTrace
                strErr = ex.Message & vbCrLf & vbCrLf &
                    .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With

        Finally
            ' The warning box appears only when strErr holds a message.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current cell's value into the editor chosen by SetEditor. Modified is reset to
    ''' False so that it later reflects only edits made after this load.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        Dim intColType, intRowSt As Integer, strErr As String = ""
        Dim intIdxD As Integer = 0, strDenku As String, strKazei As String
        Dim decNum As Decimal
        Dim numsign As GrapeCity.Win.Editors.ValueSignControl = 0
        ' This return comes before the Try, so with no editor nothing is loaded and the cached
        ' detail-line values are not cleared.
        If m_curEditor Is Nothing Then Exit Sub
        Try
            Dim spdR As Integer, spdS As Integer
            ' The record's first row here comes back from GetSpdFldIdx itself rather than from the
            ' DanSuu division that SetEditor uses.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intColType, spdR)

            intRowSt = spdR

            strDenku = SpdComm.GetCellValue_String(spd1_Main, intRowSt + m_SpdInfo.Fld(39).Dan, m_SpdInfo.Fld(39).Retu)
            ' spdS is the index of the record's denku code in m_Denku; it selects the sign rules
            ' below and the combo index for type 3.
            spdS = FK07_GetDenkuIdx(m_Denku, strDenku)
            ' Dispatch is by runtime class name, so an editor class with no case here gets no
            ' value loaded.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    CType(m_curEditor, Ctl_GcColorText).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorText).Modified = False

                Case "Ctl_GcColorNum"
                    decNum = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    ' When DEN_NO equals 999999999, no sign rule is applied and numsign keeps its
                    ' initial 0.
                    If Not m_UriNew.DEN_NO = 999999999 Then
                        Select Case intColType
                            ' A negative stored value leaves numsign at 0, while zero or positive
                            ' values force the positive sign mode.
                            Case 14
                                'Δ許容
                                If decNum < 0 Then
                                Else
                                    numsign = ValueSignControl.Positive
                                End If
                            Case 15, 16, 17
                                ' A quantity sign of -1 with a zero or negative value holds input
                                ' to negative. For example, SUR_FUGO -1 with 0 or -3 gives
                                ' Negative, and with 5 gives NonSpecified.
                                If m_Denku(spdS).SUR_FUGO = -1 AndAlso decNum <= 0 Then
                                    numsign = ValueSignControl.Negative
                                Else
                                    numsign = ValueSignControl.NonSpecified
                                End If
                            Case 20, 22, 24
                                ' This is the same rule, keyed on TANKA_FUGO instead.
                                If m_Denku(spdS).TANKA_FUGO = -1 AndAlso decNum <= 0 Then
                                    numsign = ValueSignControl.Negative
                                Else
                                    numsign = ValueSignControl.NonSpecified
                                End If
                            Case 21, 23, 25
                                ' For types 21, 23 and 25 the sign is the product of both signs,
                                ' falling back to KNG_FUGO when either is 0. For example, -1 × 1 =
                                ' -1 gives Negative for values ≤ 0, while -1 × -1 = 1 gives
                                ' NonSpecified.
                                Dim iFugo As Integer = m_Denku(spdS).SUR_FUGO * m_Denku(spdS).TANKA_FUGO
                                If iFugo = 0 Then iFugo = m_Denku(spdS).KNG_FUGO
                                If iFugo = -1 AndAlso decNum <= 0 Then
                                    numsign = ValueSignControl.Negative
                                Else
                                    numsign = ValueSignControl.NonSpecified
                                End If
                        End Select
                    End If
                    ' The sign mode is set before the value, so the value is assigned under the
                    ' mode just chosen.
                    With CType(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = numsign
                        .Value = decNum

                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    CType(m_curEditor, Ctl_GcColorDate).Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)

                    CType(m_curEditor, Ctl_GcColorDate).Modified = False

                Case "Ctl_GcColorCombo"
                    Select Case intColType
                        Case 3
                            ' SelectedIndex is taken straight from the m_Denku index, so the combo
                            ' items must be in m_Denku's order.
                            intIdxD = spdS
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intIdxD
                                .Modified = False
                            End With

                        Case 19
                            CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            CType(m_curEditor, Ctl_GcColorCombo).Modified = False

                        Case 30
                            ' The tax code comes from field 41 of the record, not from the current
                            ' cell, and is turned into a combo index through m_KazeiUri.
                            strKazei = SpdComm.GetCellValue_String(spd1_Main, intRowSt + m_SpdInfo.Fld(41).Dan, m_SpdInfo.Fld(41).Retu)
                            intIdxD = FK07_GetKazeiIdx(m_KazeiUri, strKazei)

                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = intIdxD
                                .Modified = False
                            End With
                        Case 26
                            CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            CType(m_curEditor, Ctl_GcColorCombo).Modified = False
                    End Select
            End Select

            '明細入力用に読み込んだ行情報をクリア
            m_MeisaiInput_JLineNo.Initialize()
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_LotNo.Initialize()
            m_MeisaiInput_Sirsk.Initialize()

        Catch ex As Exception
            With New StackTrace
                strErr = ex.Message & vbCrLf & vbCrLf &
                    .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fits the editor 2 pixels inside the current cell on every side, and does nothing when there
    ''' is no editor. A 100×20 cell at (50,30) gives a 96×16 editor at (52,32).
    ''' </summary>
    Private Sub ResizeEditor()
        Dim rectCell As New Rectangle
        If m_curEditor IsNot Nothing Then
            rectCell = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            With m_curEditor
                .Width = rectCell.Width - 4
                .Height = rectCell.Height - 4
                .Left = rectCell.Left + 2
                .Top = rectCell.Top + 2
            End With
        End If
    End Sub

    ''' <summary>
    ''' When PI_SpdFocus is False, focus is not moved back to the spread.
    ''' </summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim strErr As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' The value is written back first, while m_curEditor still refers to the editor.
            CellUpdateFromEditor(Nothing)

            m_curEditor.Hide()
            If PI_SpdFocus Then spd1.Focus()

            ' If any step above throws, this line is skipped and m_curEditor keeps its editor, so
            ' a later call repeats the write-back and hide.
            m_curEditor = Nothing

        Catch ex As Exception
            With New StackTrace
                strErr = ex.Message & vbCrLf & vbCrLf &
                    .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

End Class
