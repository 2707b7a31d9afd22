' Helpers for a spreadsheet entry form. Two recursive walks over container controls clear the
' Modified flag on the form's custom editors and turn on drop-down dropping. A rule enables the F5
' button, and the rest places a floating editor over the active cell of spd1. ShowEditor stores
' the target cell in m_curRow and m_curCol, then calls SetEditor, which looks up the cell's field
' type in m_SpdInfo, configures one of the shared editor controls, stores it in m_curEditor and
' tags it with that type. ShowEditor then loads the cell value, sizes and shows the editor, and
' may run the F4 key handler of txtEditorNum. Both editor methods catch every exception and report
' it in a message box from their Finally block instead of rethrowing.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001


    ''' <summary>
    ''' Clears Modified on every supported editor found inside the given containers, so later change
    ''' checks start from an unmodified state. ParamArray lets a caller pass several containers in
    ''' one call.
    ''' </summary>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                ' TypeName compares the exact runtime class name. A control derived from one of
                ' these classes under another name is not matched, unlike the TypeOf test used in
                ' InitChildCtrlAllowDrop.
                Select Case TypeName(ctrl)
                    Case "Ctl_GcColorText"
                        DirectCast(ctrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(ctrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(ctrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(ctrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(ctrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        ' Only Panel and GroupBox are walked into. Editors inside any other kind
                        ' of container keep their Modified value.
                        If ctrl.HasChildren = True Then
                            InitChildCtrlModified(New Control() {ctrl})
                        End If

                End Select
            Next
        Next
    End Sub


    ''' <summary>
    ''' Turns on DropDown.AllowDrop for each Ctl_GcColorText in the containers whose first side
    ''' button is shown. This walk only ever sets the flag to True; SetEditor is where it is
    ''' switched back off.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                ' Select Case True runs the first Case whose TypeOf test holds, so a derived class
                ' is matched here as well.
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        With DirectCast(ctrl, Ctl_GcColorText)
                            ' The Count check comes first so that a text box with no side buttons
                            ' never indexes SideButtons(0). AndAlso stops the second test from
                            ' running in that case.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    ' Nested panels and group boxes are walked by recursion, wrapping the child in
                    ' a one-element array to fit the ParamArray signature.
                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(New Control() {ctrl})
                        End If
                End Select
            Next
        Next
    End Sub

    '=========================================================================================
    '機能：ボタンの使用可変更
    '
    '引数：
    '戻値：
    '
    '備考：
    '=========================================================================================
    Private Sub ChangeKosinBtnStateToCanUse()
        ' F5 is enabled only when all four conditions hold: an editing mode, the screen allows DB
        ' updates, the button is currently disabled and the user has edit rights. This method
        ' never disables the button, and if F5 is already enabled nothing is called.
        If m_Mode = MyMode.Edit_2 OrElse m_Mode = MyMode.QuickEditWithAutoUnload Then
            If m_GamenKyoka.DbKousin = True Then
                If btnF5.Enabled = False Then
                    If m_Kengen.Edit = True Then
                        Me.SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' PI_EditorFocus decides whether the editor takes focus and whether the description area is
    ''' refreshed. PI_AutoSansyo asks for the automatic F4 step at the end, which can only run when
    ''' the editor ends up focused.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                           Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)

        Dim strErr As String = ""

        Try

            ' SetEditor reads m_curRow and m_curCol, so they must be stored before it is called.
            ' m_curEditor is cleared so that a failed or skipped lookup cannot leave the previous
            ' cell's editor in place.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            ' The description area is refreshed only when the editor will take focus.
            If PI_EditorFocus = True Then
                Call ShowSetumei("", PI_Row, PI_Col)
            End If

            ' A negative row or column skips selecting the cell. SetEditor then returns without an
            ' editor and the method exits at the Nothing check below.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            ' SetEditor sets m_curEditor to the configured control, or leaves it Nothing when the
            ' field has no editor or the cell is locked.
            SetEditor()

            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The cell value is loaded into the editor before it is sized and shown, so the editor
            ' appears already holding the cell's content.
            EditorUpdateFromCell()
            ResizeEditor()

            ' BringToFront keeps the editor drawn above the spreadsheet it covers.
            m_curEditor.Show()
            m_curEditor.BringToFront()

            If PI_EditorFocus = True Then
                m_curEditor.Focus()
            End If

            ' SetEditor stores the field type in Tag, and the automatic step runs only for Tag 22.
            ' Focused is tested rather than PI_EditorFocus, so nothing happens if the Focus call
            ' did not take effect.
            If MDL_Main.g_Settei.Kinou_ItemValue(0) = True Then
                If IsNumeric(m_curEditor.Tag) AndAlso CInt(m_curEditor.Tag) = 22 Then '単価の時
                    If m_curEditor.Focused = True Then
                        '税込外税計算
                        If PI_AutoSansyo = True Then
                            ' A synthetic F4 KeyEventArgs is passed straight to
                            ' txtEditorNum_KeyDown, so the same code path runs as when the user
                            ' presses F4 in the numeric editor.
                            Dim PI_e As New KeyEventArgs(Keys.F4)
                            Call txtEditorNum_KeyDown(Me.txtEditorNum, PI_e)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class and this method's name.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine
            strErr &= sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
            Exit Sub

        Finally
            ' Exit Sub in the Catch block still runs Finally, which is the one place the message
            ' box is shown. A non-empty strErr is the only signal that something failed.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub


    '=========================================================================================
    '機能：編集コントロールタイプセット
    '
    '引数：なし
    '戻値: なし
    '
    '備考：
    '=========================================================================================
    Private Sub SetEditor()

        Dim strErr As String = ""

        Dim EditorType As Integer
        Dim EditorEnabled As Boolean = False

        Try

            ' Cleared first so that every early exit and every Case that finds no editor leaves
            ' m_curEditor as Nothing.
            m_curEditor = Nothing

            If m_curRow < 0 OrElse m_curCol < 0 Then
                Exit Sub
            End If


            Dim wFirstRow As Integer
            ' GetSpdFldIdx turns the sheet row and column into a field id in EditorType. The
            ' Select Case below switches on that id.
            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, EditorType, wFirstRow)

            ' Most cases open an editor only when this is True. HIN_CD and SOUKO_CD still show a
            ' read-only editor on a locked cell.
            EditorEnabled = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Rounds the row down to the first sheet row of the record, which spans DanSuu rows.
            ' For example, with DanSuu 2 and m_curRow 5, 5 - (5 Mod 2) gives 4, and a field with
            ' Dan 1 is then read from row 5.
            Dim m_Retu_Dan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '適用区分
            Dim m_ShityoKbn_Tekiyou As String = ""
            ' DENKU_CD and HDATA_NO are read from the same record as the current cell.
            ' Several cases below depend on them.
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                m_ShityoKbn_Tekiyou = SpdComm.GetCellValue_String(spd1_Main, m_Retu_Dan + .Dan, .Retu)
            End With
            '売上コード(内部コード)
            Dim m_ShiireCd_Tekiyou As Integer
            With m_SpdInfo.Fld(fldId.HDATA_NO)
                ' A non-zero value here narrows the DENKU_RM list below.
                m_ShiireCd_Tekiyou = SpdComm.GetCellValue_Integer(spd1_Main, m_Retu_Dan + .Dan, .Retu)
            End With


            ' txtEditorStr_Cd, txtEditorStr_Nm and txtEditorNum are shared by many fields, and the
            ' settings from the last field stay on them. Each case must therefore set every
            ' property its field relies on. SELL_BY_YMD, TANI_NM and KAZEI_RM only pick their
            ' editor and leave its settings as they are.
            Select Case EditorType
                Case fldId.HTU_NO

                    If EditorEnabled = True Then

                        ' The slip number takes no typing (ReadOnly True), but its side button is
                        ' shown and enabled, so the field is used only through the button.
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

                Case fldId.DENKU_RM
                    If EditorEnabled = True Then

                        ' When the record's HDATA_NO is non-zero, every list item whose Tag is not
                        ' one of the six listed values is hidden, and the listed ones are left as
                        ' ChangeVisible_cboDenkuList set them.
                        Call ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                        If m_ShiireCd_Tekiyou <> 0 Then
                            For Each objItem As GrapeCity.Win.Editors.ListItem In cboEditor_Denku.Items
                                Select Case CStr(objItem.Tag)
                                    Case "110", "120", "130", "111", "121", "131"
                                    Case Else
                                        objItem.Visible = False
                                End Select
                            Next
                        End If

                        m_curEditor = cboEditor_Denku
                    End If

                Case fldId.HIN_CD

                    ' HIN_CD opens an editor whenever the field is active and displayed, even on a
                    ' locked cell. EditorEnabled then decides only whether typing and the side
                    ' button are allowed.
                    If m_SpdInfo.Fld(fldId.HIN_CD).IsYuko = True AndAlso _
                                  m_SpdInfo.Fld(fldId.HIN_CD).IsDisp = True Then

                        With txtEditorStr_Cd

                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode

                            If EditorEnabled = True Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With

                        m_curEditor = txtEditorStr_Cd

                    End If

                Case fldId.HIN_NM1
                    If EditorEnabled = True Then

                        With txtEditorStr_Nm

                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana

                            'F7ボタン表示
                            If m_ShityoKbn_Tekiyou = "190" Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            End If

                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.KIKAKU
                    If EditorEnabled = True Then

                        With txtEditorStr_Nm

                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana

                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorStr_Nm

                    End If

                Case fldId.SOUKO_CD
                    ' The record's Hin_LOT_FL cell is read here because it decides whether the
                    ' SOUKO_CD button is hidden.
                    Dim ITEM_DenkuKbn As FKDef.genmLotFl
                    With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                        ITEM_DenkuKbn = CType(SpdComm.GetCellValue_Integer(spd1_Main, m_Retu_Dan + .Dan, .Retu), FKDef.genmLotFl)
                    End With

                    If m_SpdInfo.Fld(fldId.SOUKO_CD).IsYuko = True AndAlso _
                                  m_SpdInfo.Fld(fldId.SOUKO_CD).IsDisp = True Then

                        With txtEditorStr_Cd

                            .MaxLength = 4
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable

                            ' The button is hidden only when the item is lot-managed and the cell
                            ' is locked. In every other case, including an unlocked lot-managed
                            ' item, it is shown.
                            If ITEM_DenkuKbn = FKDef.genmLotFl.Lot AndAlso EditorEnabled = False Then
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            End If

                            ' A locked cell still gets an editor, but typing is blocked and only
                            ' the enabled button stays usable.
                            .ReadOnly = (EditorEnabled = False)
                            .SideButtons(0).Enabled = True
                        End With

                        m_curEditor = txtEditorStr_Cd

                    End If

                Case fldId.LOT_NO
                    Dim KetuCdBangou_lotkubun As Integer
                    With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                        KetuCdBangou_lotkubun = SpdComm.GetCellValue_Integer(spd1_Main, m_Retu_Dan + .Dan, .Retu)
                    End With

                    ' The lot-number editor is offered only when the record's Hin_LOT_FL cell
                    ' is 1. Any other value leaves m_curEditor as Nothing.
                    If KetuCdBangou_lotkubun = 1 Then
                        ' Besides the Hin_LOT_FL check, the cell must be editable and the LOT_NO
                        ' field active and displayed.
                        If EditorEnabled = True AndAlso m_SpdInfo.Fld(fldId.LOT_NO).IsYuko = True AndAlso _
                            m_SpdInfo.Fld(fldId.LOT_NO).IsDisp = True Then


                            With txtEditorStr_Cd
                                .MaxLength = 12
                                .ContentAlignment = ContentAlignment.MiddleLeft
                                .AllowSpace = AllowSpace.Narrow
                                .Format = FK01.gusrEditerCharSet_MstCd.Format
                                .ImeMode = ImeMode.Disable

                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways

                                '2011/03/16 修正 No.1 ---------->>>>>
                                If m_ShityoKbn_Tekiyou = "111" OrElse m_ShityoKbn_Tekiyou = "121" OrElse m_ShityoKbn_Tekiyou = "131" Then
                                    ' For these three DENKU_CD values the lot number can only be
                                    ' set through the side button. For any other value, typing
                                    ' follows EditorEnabled, which is True at this point, so
                                    ' typing is allowed.
                                    .ReadOnly = True
                                Else
                                    .ReadOnly = Not EditorEnabled
                                End If
                                .SideButtons(0).Enabled = True
                                '2011/03/16 修正 No.1 <<<<<----------
                            End With

                            m_curEditor = txtEditorStr_Cd

                        End If
                    End If


                ' txtEditorYmd is used exactly as previous use left it; no property is set here.
                Case fldId.SELL_BY_YMD
                    If EditorEnabled = True Then
                        m_curEditor = txtEditorYmd
                    End If

                Case fldId.G_TANKA_FL

                    If EditorEnabled = True Then
                        With txtEditorStr_Nm

                            ' G_TANKA_FL takes exactly one character, with IME off and no button.
                            .MaxLength = 1
                            ' Format "A" is applied together with MaxLength 1, so the single
                            ' character must pass that format.
                            .ContentAlignment = ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = AllowSpace.None
                            .ImeMode = ImeMode.Disable

                            'F7ボタン表示
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorStr_Nm
                    End If

                Case fldId.IRI_SUR
                    If EditorEnabled = True Then

                        With txtEditorNum
                            ' orgMinValue and orgMaxValue bound the value, and SetInputFields sets
                            ' the integer and decimal digits. Six integer digits with no decimals
                            ' matches the 0 to 999999 range.
                            .orgMinValue = 0
                            .orgMaxValue = 999999
                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If
                Case fldId.CASE_SUR
                    If EditorEnabled = True Then

                        With txtEditorNum
                            ' CASE_SUR allows negative values, with five integer digits and no
                            ' decimals.
                            .orgMinValue = -99999
                            .orgMaxValue = 99999
                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If

                Case fldId.JUR
                    If EditorEnabled = True Then

                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            ' The decimal places come from the FK01 setting, so the same seven
                            ' integer digits can carry a different number of decimals on another
                            ' setup.
                            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If

                Case fldId.SUR
                    If EditorEnabled = True Then

                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If

                Case fldId.TANI_NM
                    If EditorEnabled = True Then

                        ' cboEditor_Tani only gets its IME mode set; its item list is not rebuilt
                        ' here.
                        cboEditor_Tani.ImeMode = ImeMode.Hiragana


                        m_curEditor = cboEditor_Tani
                    End If

                Case fldId.TANKA
                    If EditorEnabled = True Then

                        With txtEditorNum
                            ' TANKA shows its side button (ShowAlways). This is the numeric field
                            ' that ShowEditor's F4 step can act on when Tag is 22.
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            'F4ボタン表示
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If

                Case fldId.KIN
                    If EditorEnabled = True Then

                        '****容量不足暫定対応****
                        With txtEditorNum
                            ' The D suffix makes these Decimal literals, since eleven digits do
                            ' not fit in an Integer.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case fldId.GAI_TANKA
                    If EditorEnabled = True Then

                        With txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            ' GAI_TANKA and GAI_KIN take their decimal places from the current
                            ' m_Target, not from an FK01 setting, so they can differ from one
                            ' target to the next.
                            .SetInputFields(9, m_Target.GAI_TANKA_KETA, "")
                            .SetDisplayFields(m_Target.GAI_TANKA_KETA, ",")
                            'F4ボタン表示
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways

                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum

                    End If

                Case fldId.GAI_KIN
                    If EditorEnabled = True Then

                        '****容量不足暫定対応****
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

                Case fldId.BIKOU
                    If EditorEnabled = True Then

                        ' The list is rebuilt from m_Bikou on each visit. strErr is passed in
                        ' here, and the Finally block shows a message whenever strErr is
                        ' non-empty, whatever set it.
                        FK07.FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strErr, "", True)

                        cboEditor_Bikou.ImeMode = ImeMode.Hiragana

                        m_curEditor = cboEditor_Bikou

                    End If

                Case fldId.BIKOU2
                    If EditorEnabled = True Then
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

                Case fldId.KAZEI_RM
                    If EditorEnabled = True Then

                        ' Like SELL_BY_YMD and TANI_NM, this only picks the control and relies on
                        ' settings made elsewhere.
                        m_curEditor = cboEditor_Kazei


                    End If

                Case fldId.JYU_NO
                    If EditorEnabled = True Then

                        ' JYU_NO is set up the same way as HTU_NO: right-aligned slip-number
                        ' format, typing blocked, and the side button shown and enabled.
                        With txtEditorStr_Cd

                            .MaxLength = 9
                            .ContentAlignment = ContentAlignment.MiddleRight
                            .AllowSpace = AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_DenNo.Format
                            .ImeMode = ImeMode.Disable

                            'F4ボタン表示
                            .SideButtons(0).Visible = ButtonVisibility.ShowAlways

                            'KEY移動のみ
                            .ReadOnly = True

                            .SideButtons(0).Enabled = True
                        End With


                        m_curEditor = txtEditorStr_Cd

                    End If

            End Select

            ' This keeps AllowDrop on the shared text editors in step with their first side
            ' button, True when it is shown and False otherwise, so the previous field's value is
            ' not carried over. txtEditorNum and the combo boxes are left as they are.
            If m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                If DirectCast(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 AndAlso _
                   DirectCast(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                    DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                Else
                    DirectCast(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                End If
            End If

            ' The field id is stored in Tag so that ShowEditor and other handlers can tell which
            ' field the shared control is editing.
            If Not (m_curEditor Is Nothing) Then
                m_curEditor.Tag = EditorType
            End If

        Catch ex As Exception
            ' As in ShowEditor, the message names this method. Exit Sub still passes through
            ' Finally, and m_curEditor keeps whatever had been set before the exception.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbNewLine & vbNewLine
            strErr &= sf.GetMethod().ReflectedType.ToString & vbNewLine & sf.GetMethod().Name
            Exit Sub

        Finally
            ' Errors are shown here, not rethrown, so ShowEditor carries on and finds m_curEditor
            ' as SetEditor left it.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


End Class
