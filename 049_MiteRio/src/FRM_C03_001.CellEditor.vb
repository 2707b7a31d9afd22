' Switches the grid-editing screen between its modes and runs an in-place editor over the spread
' sheet, where one numeric box is laid over the active cell. ShowEditor picks and fills the editor
' through SetEditor and EditorUpdateFromCell, then places it with ResizeEditor. HideEditor and the
' key handler write the value back through CellUpdateFromEditor. A write-back that changes a cell
' marks its row and may enable the update button. The methods share m_curRow, m_curCol,
' m_curEditor and m_Mode, so the editor must be hidden before the current cell moves and shown
' again on the new cell.
Option Explicit On
Imports FarPoint.Win.Spread

Imports FarPoint.Win

Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------------------
    'メードを切り替える
    '---------------------------------------------------------------------------

    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Every method here reports problems through a local message string: a non-empty value at
        ' the end of the Try is shown as a warning in Finally, so both bad input and caught
        ' exceptions reach the user the same way.
        Dim LW_ErrMsg As String = ""
        Try
            ' Each mode sets which of the key, header and body groups are shown and usable, and
            ' which function keys F5 to F11 are available.
            Select Case PI_Mode
                ' The initialisation-error mode hides all three groups and puts every function key
                ' from F5 to F11 out of use, leaving nothing to edit.
                Case MyMode.InitErr
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Key-input mode shows only the key group and hides the header and body groups.
                Case MyMode.KeyInp
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The key inputs are enabled again explicitly because data-input mode disables
                    ' them; without this they would stay locked after returning from data input.
                    SetChildCtrlEnabled(pnlKey, True)

                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' Data-input mode shows all three groups, but the key controls stay visible and
                ' read-only so the selected key cannot change while its data is on screen.
                Case MyMode.DataInp
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(pnlKey, False)

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' When the screen permission does not allow editing, the header group stays
                    ' visible but its inputs are disabled one by one through the recursive helper.
                    If (m_GamenKyoka.EditValue = False) Then
                        SetChildCtrlEnabled(pnlHd, False)
                    End If

                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With

                    ' This needs an item selected in cboSaibanhou; its Tag is the numbering
                    ' method. The body grid stays visible only for Tuki and Nen.
                    Dim LW_SaibanHou As FKDef.genmSaibanHou = CInt(cboSaibanhou.SelectedItem.Tag)
                    Select Case (LW_SaibanHou)
                        Case FKDef.genmSaibanHou.Tuki, FKDef.genmSaibanHou.Nen
                        Case Else
                            grpBd.Visible = False
                    End Select

                    ' In data input only F6 starts usable; F5 stays out of use until an edited
                    ' cell changes, when ChangeKosinBtnStateToCanUse enables it.
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' An unknown mode only prepares a warning, and m_Mode below is still assigned the
                ' value passed in.
                Case Else
                    LW_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"
            End Select

            ' m_Mode is recorded only after the switch completes; if a control call throws first,
            ' the previous mode is kept.
            m_Mode = PI_Mode
        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' this method and its class rather than the place where the exception started.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally runs on both the normal and the exception path, so one MessageBox call
            ' covers both kinds of message.
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Sets Enabled on the input-type controls inside a container and recurses into nested Panels
    ''' and GroupBoxes, so a single call reaches controls at any depth. Controls of other types,
    ''' such as labels, keep their state.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each LW_Ctrl As System.Windows.Forms.Control In PI_Container.Controls
            ' Select Case True takes the first Case whose expression is True, so each control is
            ' matched to exactly one branch by its type.
            Select Case True
                Case TypeOf LW_Ctrl Is Ctl_GcColorText, _
                        TypeOf LW_Ctrl Is Ctl_GcColorNum, _
                        TypeOf LW_Ctrl Is Ctl_GcColorDate, _
                        TypeOf LW_Ctrl Is Ctl_GcColorCombo, _
                        TypeOf LW_Ctrl Is Ctl_GcCdBox, _
                        TypeOf LW_Ctrl Is Ctl_ColorCheck, _
                        TypeOf LW_Ctrl Is Ctl_ColorRadio, _
                        TypeOf LW_Ctrl Is Button

                    LW_Ctrl.Enabled = PI_ChildEnabled

                ' A nested container is not itself enabled or disabled; only its children are, so
                ' the container stays usable as a parent.
                Case TypeOf LW_Ctrl Is Panel, TypeOf LW_Ctrl Is GroupBox

                    If LW_Ctrl.HasChildren = True Then
                        SetChildCtrlEnabled(LW_Ctrl, PI_ChildEnabled)
                    End If

            End Select
        Next

    End Sub
    ''' <summary>
    ''' Clears the Modified flag on the custom input controls inside each given container, recursing
    ''' into Panels and GroupBoxes. Check boxes, radio buttons and buttons are not matched, so their
    ''' state is left as it is.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        For LW_i = 0 To PI_Container.Length - 1
            For Each LW_Ctrl As System.Windows.Forms.Control In PI_Container(LW_i).Controls
                Select Case True
                    Case TypeOf LW_Ctrl Is Ctl_GcColorText : CType(LW_Ctrl, Ctl_GcColorText).Modified = False
                    Case TypeOf LW_Ctrl Is Ctl_GcColorNum : CType(LW_Ctrl, Ctl_GcColorNum).Modified = False
                    Case TypeOf LW_Ctrl Is Ctl_GcColorDate : CType(LW_Ctrl, Ctl_GcColorDate).Modified = False
                    Case TypeOf LW_Ctrl Is Ctl_GcColorCombo : CType(LW_Ctrl, Ctl_GcColorCombo).Modified = False
                    Case TypeOf LW_Ctrl Is Ctl_GcCdBox : CType(LW_Ctrl, Ctl_GcCdBox).Modified = False
                    ' The recursive call passes one container, which the ParamArray receives as a
                    ' one-element array.
                    Case TypeOf LW_Ctrl Is Panel, TypeOf LW_Ctrl Is GroupBox
                        If LW_Ctrl.HasChildren = True Then
                            InitChildCtrlModified(LW_Ctrl)
                        End If
                End Select
            Next
        Next
    End Sub
    ''' <summary>
    ''' Enables F5 only when the screen is in data input, the screen allows database updates, F5 is
    ''' currently disabled and the user's rights allow editing; if any one of these is false it does
    ''' nothing, and it never disables the button.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If m_Mode = MyMode.DataInp Then
            If m_GamenKyoka.DbKousin = True Then
                If btnF5.Enabled = False Then
                    If m_Kengen.Edit = True Then
                        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Makes the given cell active and shows the editor that fits it. A negative row or column
    ''' skips the cell selection, and SetEditor then leaves no editor, so the method returns without
    ''' showing anything.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, _
                           ByVal PI_Col As Integer, _
                   Optional ByVal PI_EditorFocus As Boolean = True, _
                   Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim LW_ErrMsg As String = ""
        Try
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' The editor is cleared first so that only SetEditor's choice for the new cell decides
            ' what gets shown.
            m_curEditor = Nothing

            ' The help text is refreshed only when the editor will take focus, which is the case
            ' for every call made from the key handler.
            If PI_EditorFocus = True Then ShowSetumei("", PI_Row, PI_Col)

            '選択セルがあればセルフォーカス設定
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            ' SetEditor leaves m_curEditor as Nothing for a cell that cannot be edited or has no
            ' field index in 1 to 13; returning here keeps the spread itself as the focused
            ' control.
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub

            ' The editor gets the cell's value and a cleared Modified flag before it appears, so a
            ' later write-back happens only if the user changes it.
            EditorUpdateFromCell()

            ' The editor is sized and placed over the cell before Show so it does not appear at
            ' its old position first.
            ResizeEditor()
            m_curEditor.Show()
            If PI_EditorFocus = True Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the editor control for m_curRow and m_curCol by the field index that GetSpdFldIdx
    ''' finds for that cell, and stores that index in the editor's Tag.
    ''' </summary>
    Private Sub SetEditor()
        Dim LW_FldIdx As Integer
        Dim LW_ErrMsg As String = ""
        Try

            '----------------------------------------------------------------------------------------------------
            'コントロール表示
            '----------------------------------------------------------------------------------------------------
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                ' Cells that the sheet reports as not editable get no editor, so locked cells can
                ' be selected but never typed into.
                If GetCellState_Editable(spd1_Main, m_curRow, m_curCol) = True Then
                    ' The field index comes back through the fourth argument; for a cell that
                    ' matches no field, it keeps a value that falls to Case Else below.
                    GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, LW_FldIdx, 0)

                    Select Case LW_FldIdx
                        ' The two items together cover every index from 1 to 13, and all of them
                        ' share the numeric editor.
                        Case 1, 2 To 13
                            With txtEditorNum
                                ' The editor copies its range, integer digit count and displayed
                                ' decimals from txtEiqNo, so grid input follows the same limits as
                                ' that box; with 0 passed as the second argument, no decimal input
                                ' is set up.
                                .orgMinValue = txtEiqNo.orgMinValue
                                .orgMaxValue = txtEiqNo.orgMaxValue
                                .SetInputFields(txtEiqNo.Fields.IntegerPart.MaxDigits, 0, "")
                                .SetDisplayFields(txtEiqNo.orgDisplayDecKeta, "")
                                ' Side buttons are cleared so that no buttons from an earlier
                                ' setup remain on the shared editor.
                                .SideButtons.Clear()
                                .ReadOnly = False
                            End With
                            m_curEditor = txtEditorNum

                        Case Else
                            m_curEditor = Nothing
                    End Select
                Else
                    m_curEditor = Nothing
                End If
            Else
                m_curEditor = Nothing
            End If

            ' CellUpdateFromEditor reads this Tag to find which field to write; a Tag that is not
            ' numeric makes it stop with a warning.
            If m_curEditor Is Nothing = False Then m_curEditor.Tag = LW_FldIdx

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies the current cell's value into the editor and clears its Modified flag. Text, numeric
    ''' and date editors are covered; any other editor type is left unchanged.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        Dim LW_ErrMsg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            Dim LW_FldInfo As gtypSpdFldInfo
            Dim LW_Dan As Integer
            ' The field index is looked up again from the current cell, with the same call
            ' SetEditor uses.
            GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, LW_Dan, 0)
            LW_FldInfo = m_SpdInfo.Fld(LW_Dan)

            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    CType(m_curEditor, Ctl_GcColorText).Text = GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    ' Resetting Modified right after loading means loading the value does not
                    ' count as a user edit.
                    CType(m_curEditor, Ctl_GcColorText).Modified = False
                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    CType(m_curEditor, Ctl_GcColorNum).Value = GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorNum).Modified = False
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    CType(m_curEditor, Ctl_GcColorDate).Text = GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorDate).Modified = False
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Places the editor 2 pixels inside the cell on each side, for example a cell at Left 100, Top
    ''' 40, 80 wide and 20 high gives an editor at 102, 42 with size 76 by 16, so the cell's grid
    ''' lines stay visible.
    ''' </summary>
    Private Sub ResizeEditor()
        Dim LW_rectCell As System.Drawing.Rectangle = New Rectangle

        If m_curEditor Is Nothing = False Then
            LW_rectCell = GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            'ヘッダー分ずらす
            With m_curEditor
                .Width = LW_rectCell.Width - 4
                .Height = LW_rectCell.Height - 4
                .Left = LW_rectCell.Left + 2
                .Top = LW_rectCell.Top + 2
            End With
        End If
    End Sub
    ''' <summary>
    ''' Commits the editor's value to the cell, hides the editor and, by default, gives focus back
    ''' to the spread. It does nothing when no editor is shown.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim LW_ErrMsg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            'エディターの内容をスプレッドに反映
            CellUpdateFromEditor()

            ' The editor is hidden only after the write-back, because CellUpdateFromEditor still
            ' reads its value and Tag.
            m_curEditor.Hide()

            If PI_SpdFocus Then spd1.Focus()
            ' Clearing m_curEditor makes any further HideEditor or CellUpdateFromEditor call a
            ' no-op until ShowEditor runs again.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Writes the editor's value to its cell when the user changed it, then marks the row as
    ''' changed and may enable F5. The field index comes from the editor's Tag and the target row
    ''' from the current row's block of DanSuu sheet rows.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        Dim LW_ErrMsg As String = ""
        Dim LW_EditDan As Integer = -1
        Dim LW_CellIsModifiedByUserEditor As Boolean = False
        Dim LW_TwVal_Num As Decimal = 0
        Dim LW_TwVal_Str As String = ""
        Dim LW_TwVal_Idx As Integer = 0
        Dim LW_TwVal_Text As String = ""
        Dim LW_TwBIsModified As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub

            '移動先へフォーカスセット
            Me.ActiveControl = btnF12 '念のためエディターが残らないように
            ' With no target control given, focus ends on the editor again after passing through
            ' btnF12.
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' Each record spans DanSuu sheet rows, so this rounds down to the block's first row;
            ' with DanSuu 2 and m_curRow 5, LW_BaseRow is 5 minus 1, which is 4.
            Dim LW_BaseRow As Integer = m_curRow - (m_curRow Mod (m_SpdInfo.DanSuu))

            ' A Tag that is missing or not numeric leaves LW_EditDan at -1, which prepares a
            ' warning and stops before any write.
            If IsNumeric(m_curEditor.Tag) Then LW_EditDan = CInt(m_curEditor.Tag)
            If LW_EditDan = -1 Then
                LW_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & m_curEditor.Tag
                GoTo Exit_Function
            End If

            ' Each editor type gives its Modified flag and its value in the form it holds; text
            ' entries are trimmed before use.
            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    LW_CellIsModifiedByUserEditor = CType(m_curEditor, Ctl_GcColorText).Modified
                    '入力されたデータの前後の空白を除去する(2019/09/20)
                    LW_TwVal_Str = Trim(CType(m_curEditor, Ctl_GcColorText).Text)

                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    LW_CellIsModifiedByUserEditor = CType(m_curEditor, Ctl_GcColorNum).Modified
                    LW_TwVal_Num = CType(m_curEditor, Ctl_GcColorNum).Value

                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    LW_CellIsModifiedByUserEditor = CType(m_curEditor, Ctl_GcColorDate).Modified

                    '入力されたデータの前後の空白を除去する(2019/09/20)
                    If CType(m_curEditor, Ctl_GcColorDate).Value Is Nothing = False Then _
                        LW_TwVal_Str = Trim(CType(m_curEditor, Ctl_GcColorDate).Text)

                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    LW_CellIsModifiedByUserEditor = CType(m_curEditor, Ctl_GcColorCombo).Modified

                    '入力されたデータの前後の空白を除去する(2019/09/20)
                    If CType(m_curEditor, Ctl_GcColorCombo).DropDownStyle = ComboBoxStyle.DropDownList Then
                        'ドロップダウンリスト形式の場合
                        LW_TwVal_Idx = CType(m_curEditor, Ctl_GcColorCombo).SelectedIndex
                        ' In drop-down list style this reads the selected item, so a list with no
                        ' selection throws here and the Catch turns that into a warning.
                        LW_TwVal_Str = CType(m_curEditor, Ctl_GcColorCombo).SelectedItem.Tag
                        LW_TwVal_Text = CType(m_curEditor, Ctl_GcColorCombo).SelectedItem.Text
                    Else
                        '上記以外の形式の場合
                        LW_TwVal_Str = Trim(CType(m_curEditor, Ctl_GcColorCombo).Text)
                    End If

            End Select

            ' An editor the user did not change skips the write, so just moving through cells
            ' never marks a row as changed.
            If LW_CellIsModifiedByUserEditor = False Then GoTo Exit_Function

            Select Case LW_EditDan
                ' Fields 1 to 13 write the numeric editor's value, at the field's own row offset
                ' within the block and its own column.
                Case 1, 2 To 13  '♯-13, エラー率▽[↓0.00%] [↑0.00%],

                    With m_SpdInfo.Fld(LW_EditDan)
                        SetCellValue_Decimal(spd1_Main, LW_BaseRow + .Dan, .Retu, LW_TwVal_Num, LW_TwBIsModified)
                    End With
                Case Else
                    LW_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & m_curEditor.Tag
                    GoTo Exit_Function
            End Select

            ' The setter reports through LW_TwBIsModified whether the cell actually changed; only
            ' then is the row marked.
            If LW_TwBIsModified = True Then
                ' Field 14 holds the row's changed flag, set to True in the same block of rows.
                With m_SpdInfo.Fld(14)
                    SetCellValue_Boolean(spd1_Main, LW_BaseRow + .Dan, .Retu, True, False)
                End With

                ' The header of the block's first row gets the changed-row color so the user can
                ' see which records are pending.
                spd1_Main.RowHeader.Rows(LW_BaseRow).BackColor = FK01.gcolorChangeRow

                '修正ボタン使用可
                ChangeKosinBtnStateToCanUse()
            End If

Exit_Function:

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Handles Tab while one of the editors has focus so that focus leaves the grid area instead of
    ''' cycling inside it; all other keys, and Tab on other controls, go to the base form.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Editor controls are recognised by characters 4 to 9 of their name, so for txtEditorNum
        ' these are "Editor"; any new editor needs a name in this same form.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            '編集エリア

            If keyData = Keys.Tab Then
                ' Focus moves to the next tab stop after spd1 in forward order, wrapping at the
                ' end, and returning True stops further processing of the Tab.
                Me.SelectNextControl(spd1, True, True, True, True)
                Return True 'これ以上キー処理しない
            End If
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
#Region "スプレッドイベント処理関数"
    ''' <summary>
    ''' Key handler for the grid and its editors; it returns whether the key was consumed. Enter and
    ''' the arrow keys without Ctrl, Alt or Shift commit the editor, then move to the cell that
    ''' SearchNextCell finds and reopen the editor there. A key with a modifier leaves e.Handled as
    ''' it was.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim LW_ErrMsg As String = ""
        Dim LW_y As Integer
        Dim LW_x As Integer

        Try
            ' While a drop-down of the sending control is open, keys are left for the drop-down.
            If GetCustomControlIsDroppedDown(sender) = True Then GoTo Exit_Function

            'サンプル表示なければキャンセル
            If spd1.ActiveSheet.RowCount = 0 Then GoTo Exit_Function

            ' An empty sheet has already returned above, so every branch here has at least one row
            ' to move within.
            Select Case e.KeyCode
                Case Keys.Enter
                    'デフォルトのEnterイベントを使用
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select

                    ' The value is committed before the search so the search sees the updated
                    ' cell.
                    CellUpdateFromEditor()
                    ' Enter searches for the next editable cell; when the search returns the same
                    ' cell, the key is left unhandled and the editor stays where it is.
                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, LW_y, LW_x)
                    If LW_y = m_curRow AndAlso LW_x = m_curCol Then GoTo Exit_Function
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(LW_y, LW_x)
                    ' Only Enter passes True for the last argument; the arrow keys keep its
                    ' default of False.
                    ShowEditor(LW_y, LW_x, , True)

                Case Keys.Up
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    ' At the sheet's edge in the key's direction no search is made and the key
                    ' stays unhandled; the same holds for the last row, the first column and the
                    ' last displayed column below.
                    If m_curRow = 0 Then GoTo Exit_Function
                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Up, LW_y, LW_x)
                    If LW_y = m_curRow AndAlso LW_x = m_curCol Then GoTo Exit_Function
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(LW_y, LW_x)
                    ShowEditor(LW_y, LW_x, , False)
                Case Keys.Down
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    If m_curRow = (spd1_Main.RowCount - 1) Then GoTo Exit_Function
                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Down, LW_y, LW_x)
                    If LW_y = m_curRow AndAlso LW_x = m_curCol Then GoTo Exit_Function
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(LW_y, LW_x)
                    ShowEditor(LW_y, LW_x, , False)
                Case Keys.Left
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    If m_curCol = 0 Then GoTo Exit_Function
                    ' In an editable text box, Left leaves the cell only when the caret is at
                    ' position 0 with nothing selected; otherwise the key moves the caret inside
                    ' the text.
                    If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .ReadOnly = False Then
                                If .SelectionStart = 0 And .SelectionLength = 0 Then
                                    'そのまま
                                Else
                                    GoTo Exit_Function
                                End If
                            Else
                                'そのまま
                            End If
                        End With
                    End If
                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Left, LW_y, LW_x)
                    If LW_y = m_curRow AndAlso LW_x = m_curCol Then GoTo Exit_Function
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(LW_y, LW_x)
                    ShowEditor(LW_y, LW_x, , False)
                Case Keys.Right
                    If e.Control = True Then Exit Select
                    If e.Alt = True Then Exit Select
                    If e.Shift = True Then Exit Select
                    If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then GoTo Exit_Function
                    If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                        With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If .ReadOnly = False Then
                                ' Right leaves the cell only when the caret is at the end with no
                                ' selection; with text "123", a caret at 3 moves to the next cell,
                                ' while a caret at 1 stays in the box.
                                If .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    'そのまま
                                Else
                                    GoTo Exit_Function
                                End If
                            Else
                                'そのまま
                            End If
                        End With
                    End If
                    SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SearchDirection.Right, LW_y, LW_x)
                    If LW_y = m_curRow AndAlso LW_x = m_curCol Then GoTo Exit_Function
                    e.Handled = True
                    HideEditor()
                    spd1_Main.SetActiveCell(LW_y, LW_x)
                    ShowEditor(LW_y, LW_x, , False)
            End Select

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo Exit_Function
        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
Exit_Function:
        ' The Catch jumps here after its Finally has shown the warning, so the method returns
        ' e.Handled both normally and after an error.
        Return e.Handled
    End Function
#End Region
End Class
