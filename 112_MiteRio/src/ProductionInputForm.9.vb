' Manages a single floating editor control laid over the current cell of the spread grid.
' SetEditor works out the field index at m_curRow/m_curCol, then picks and configures one of
' several shared editor controls into m_curEditor, or leaves it Nothing. EditorUpdateFromCell then
' loads the cell's value into that editor, with sign handling taken from the m_Denku table, and
' ResizeEditor fits the editor inside the cell. HideEditor writes the value back through
' CellUpdateFromEditor, hides the editor and clears m_curEditor. SetEditor must run first, because
' the other three methods do nothing while m_curEditor is Nothing.
Imports GrapeCity.Win.Editors

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '#########################################################################
    ' Sub      : SetEditor
    '          : 現在位置のエディタをセット
    '
    ' Date     : 2015/09/29
    '#########################################################################
    Private Sub SetEditor()
        ' strMSG doubles as the error flag: the Finally block shows a warning only when the Catch
        ' has filled it.
        Dim strMSG As String = ""
        Dim spdFIdx As Integer
        Dim bEditable As Boolean = False
        Try
            ' Cleared first, so an early exit, a non-editable cell or an unlisted field index
            ' leaves no editor, and the later methods become no-ops.
            m_curEditor = Nothing
            ' A negative row or column means there is no current cell.
            If m_curRow < 0 OrElse m_curCol < 0 Then
                Exit Sub
            End If

            Dim mstFl As genmLotFl
            Dim spdDRow As Integer = 0
            ' Maps the grid position to the field index spdFIdx that drives the Select Case below;
            ' spdDRow is not used in this method.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, spdFIdx, spdDRow)
            bEditable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Each detail spans DanSuu grid rows, so this rounds down to the detail's first row;
            ' e.g. DanSuu 3 and m_curRow 7 give 7 - 1 = 6.
            Dim curD As Integer = m_curRow - m_curRow Mod m_SpdInfo.DanSuu    '明細の最初の行

            Dim stDenku As String = ""
            ' Field 22 is read from the detail's first row plus the field's row offset (Dan) in
            ' its column (Retu); case 3 compares this value with "A90".
            stDenku = SpdComm.GetCellValue_String(spd1_Main, curD + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)

            ' Field indexes with no Case here (for example 6, 8 or anything above 19) leave
            ' m_curEditor as Nothing.
            Select Case spdFIdx
                Case 1   '電区
                    If bEditable Then
                        m_curEditor = cboEditor_Denku
                    End If

                Case 2  '品目ｺｰﾄﾞ
                    ' Unlike most cases, the code editor is set up even when the cell is not
                    ' editable, as read-only with the side button hidden; it only needs the field
                    ' to be valid and displayed.
                    If m_SpdInfo.Fld(2).IsYuko AndAlso m_SpdInfo.Fld(2).IsDisp Then
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
                            If bEditable Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                ' txtEditorStr_Nm is shared by fields 3, 4, 10 and 19, so each case resets every
                ' property it relies on; otherwise settings from the previously edited field would
                ' carry over.
                Case 3  '品目名
                    If bEditable Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = AllowSpace.Both
                            .ImeMode = ImeMode.Hiragana
                            '品名検索は電区がA90の時のみ
                            If stDenku = "A90" Then
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 4  '明細名(列)
                    If bEditable Then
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

                Case 5  'ロットNo/倉庫コード
                    ' The flag is read from field 25 on the detail's first row and cast to
                    ' genmLotFl; it is only used to decide whether the side button is shown.
                    mstFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, curD + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu), genmLotFl)

                    If m_SpdInfo.Fld(5).IsYuko AndAlso m_SpdInfo.Fld(5).IsDisp Then
                        With txtEditorStr_Cd
                            .MaxLength = 4      '倉庫ｺｰﾄﾞ入力
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .AllowSpace = AllowSpace.None
                            .Format = gusrEditerCharSet_MstCd.Format
                            .ImeMode = ImeMode.Disable
                            ' The side button is hidden only for a Lot-flagged row that is not
                            ' editable; in every other case it stays visible, even on a read-only
                            ' cell.
                            If mstFl = genmLotFl.Lot AndAlso Not bEditable Then
                                .SideButtons(0).Visible = ButtonVisibility.NotShown
                            Else
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                            End If
                            .ReadOnly = Not bEditable
                            ' Re-enabled on every entry, because txtEditorStr_Cd is shared with
                            ' fields 2 and 7.
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                Case 7   '共通キー
                    'ﾏｽﾀ設定フラグ
                    '=1:ロットNo,:製造年月日,:荷姿(Lot)
                    If SpdComm.GetCellValue_Integer(spd1_Main, curD + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu) = 1 Then
                        If bEditable AndAlso m_SpdInfo.Fld(7).IsYuko AndAlso m_SpdInfo.Fld(7).IsDisp Then
                            With txtEditorStr_Cd
                                .MaxLength = 12
                                .ContentAlignment = ContentAlignment.MiddleLeft
                                .AllowSpace = AllowSpace.Narrow
                                .Format = gusrEditerCharSet_MstCd.Format
                                .ImeMode = ImeMode.Disable
                                .SideButtons(0).Visible = ButtonVisibility.ShowAlways
                                ' Typing is blocked even though the cell is editable; the side
                                ' button stays visible and enabled.
                                .ReadOnly = True
                                .SideButtons(0).Enabled = True
                            End With
                            m_curEditor = txtEditorStr_Cd
                        End If

                    End If

                Case 9  '入荷日付
                    If bEditable Then
                        m_curEditor = txtEditorYmd
                    End If

                Case 10  '展開回数
                    If bEditable Then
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

                Case 11  '処理数量
                    If bEditable Then
                        With txtEditorNum
                            ' txtEditorNum is shared by fields 11, 12, 14, 15, 16 and 17, so the
                            ' range and digit settings are reset every time. The first
                            ' SetInputFields argument matches the digit count of the maximum: 7
                            ' for 9999999, 9 for 999999999 and 11 for 99999999999. The decimal
                            ' places come from the gKeta* globals.
                            .orgMinValue = 0
                            .orgMaxValue = 9999999
                            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 12  '不良処理数量
                    If bEditable Then
                        With txtEditorNum
                            ' The defect fields allow negatives down to -9999999, while the plain
                            ' quantity and weight fields start at 0.
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            .SetInputFields(7, gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 13  '処理単位
                    If bEditable Then
                        m_curEditor = cboEditor_Tani
                    End If

                Case 14  '処理重量
                    If bEditable Then
                        With txtEditorNum
                            .orgMinValue = 0
                            .orgMaxValue = 9999999
                            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 15  '不良処理重量
                    If bEditable Then
                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = +9999999
                            .SetInputFields(7, gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 16  '処理単価
                    If bEditable Then
                        With txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            .SetInputFields(9, gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 17  '処理金額
                    If bEditable Then
                        With txtEditorNum
                            ' The D suffix makes these Decimal literals, since 11 digits exceed
                            ' the Integer range; the amount field takes no decimal places.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 18  '備考
                    If bEditable Then
                        ' The remark list is rebuilt from m_Bikou every time a remark cell is
                        ' entered.
                        Call FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strMSG, "", True)
                        cboEditor_Bikou.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Bikou
                    End If

                Case 19  '備考(システム)
                    If bEditable Then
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

            End Select

            ' This applies only to the two text editors. The drop-down is allowed when side button
            ' 0 exists and is visible, and is disabled otherwise so a hidden button cannot open
            ' it.
            If (m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm) AndAlso CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 _
                AndAlso CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                'GcColorText はﾄﾞﾛｯﾌﾟﾀﾞｳﾝﾘｽﾄを表示させる為に値の設定が必要（値は何でも良い）
                CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
            ElseIf m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
            End If

            If Not m_curEditor Is Nothing Then
                ' The field index is stored in Tag so code handling the editor later can tell
                ' which field it serves.
                m_curEditor.Tag = spdFIdx
            End If
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally
            If strMSG <> "" Then
                ' The exception is swallowed here. The user sees a warning, and m_curEditor keeps
                ' whatever it held when the error occurred.
                MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '#########################################################################
    ' Sub      : EditorUpdateFromCell
    '          : エディタの値を現在位置のセルにセット
    '
    ' Date     : 2015/11/29
    '#########################################################################
    Private Sub EditorUpdateFromCell()
        Dim spdFIdx As Integer
        Dim spdDRow As Integer
        Dim strMSG As String = ""
        Dim m_curRow_y As Integer = 0
        Dim stDenku As String
        Dim denkuIdx As Integer
        Dim dValue As Decimal
        Dim SignState As ValueSignControl = ValueSignControl.None
        Try
            ' Nothing is loaded until SetEditor has chosen an editor for the cell.
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '現在位置のSPDの項目ﾃﾞｰﾀﾍﾞｰｽインデックスを取得
            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, spdFIdx, spdDRow)

            ' The field 22 lookup uses spdDRow from GetSpdFldIdx as the base row; the result is
            ' turned into denkuIdx, which drives both the sign rules and the field 1 combo
            ' selection.
            stDenku = SpdComm.GetCellValue_String(spd1_Main, spdDRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)

            denkuIdx = FK07_GetDenkuIdx(m_Denku, stDenku)

            ' The dispatch compares the runtime type name as a string, so an editor of any other
            ' type loads nothing and keeps its previous value.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    CType(m_curEditor, Ctl_GcColorText).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    ' Modified is reset so the freshly loaded value does not count as a user edit.
                    CType(m_curEditor, Ctl_GcColorText).Modified = False
                Case "Ctl_GcColorNum"
                    dValue = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    Select Case spdFIdx
                        ' Quantity and weight are marked Positive only when the value is zero or
                        ' more; a negative value stays None.
                        Case 11, 14
                            If dValue >= 0 Then
                                SignState = ValueSignControl.Positive
                            End If
                        Case 12, 15
                            ' Negative is used only when the denku's quantity sign is -1 and the
                            ' value is not positive. For example, SUR_FUGO -1 with -5 gives
                            ' Negative, and with 3 gives None.
                            If m_Denku(denkuIdx).SUR_FUGO = -1 AndAlso dValue <= 0 Then
                                SignState = ValueSignControl.Negative
                            Else
                                SignState = ValueSignControl.None
                            End If
                        Case 16
                            If m_Denku(denkuIdx).TANKA_FUGO = -1 AndAlso dValue <= 0 Then
                                SignState = ValueSignControl.Negative
                            Else
                                SignState = ValueSignControl.None
                            End If
                        Case 17
                            ' The amount's sign is the product of the quantity and unit-price
                            ' signs. For example, -1 times 1 gives -1 (Negative when the value is
                            ' 0 or less), and -1 times -1 gives 1 (None). A product of 0 falls
                            ' back to KNG_FUGO.
                            Dim FugoFNG% = m_Denku(denkuIdx).SUR_FUGO * m_Denku(denkuIdx).TANKA_FUGO
                            If FugoFNG% = 0 Then
                                FugoFNG% = m_Denku(denkuIdx).KNG_FUGO
                            End If
                            If FugoFNG% = -1 AndAlso dValue <= 0 Then
                                SignState = ValueSignControl.Negative
                            Else
                                SignState = ValueSignControl.None
                            End If
                    End Select
                    With CType(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = SignState
                        .Value = dValue
                        .Modified = False
                    End With
                Case "Ctl_GcColorDate"
                    CType(m_curEditor, Ctl_GcColorDate).Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                    CType(m_curEditor, Ctl_GcColorDate).Modified = False
                Case "Ctl_GcColorCombo"
                    Select Case spdFIdx
                        Case 1
                            ' The combo index is set straight to the denku table index, so the
                            ' combo items must be in the same order as m_Denku.
                            m_curRow_y = denkuIdx
                            CType(m_curEditor, Ctl_GcColorCombo).SelectedIndex = m_curRow_y

                            CType(m_curEditor, Ctl_GcColorCombo).Modified = False
                        Case 13
                            ' The unit and remark combos are matched by text rather than by index.
                            CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            CType(m_curEditor, Ctl_GcColorCombo).Modified = False
                        Case 18
                            CType(m_curEditor, Ctl_GcColorCombo).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                            CType(m_curEditor, Ctl_GcColorCombo).Modified = False
                    End Select


            End Select
            ' The three m_MeisaiInput_* objects are reset after every successful load, whichever
            ' editor type was handled.
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_Souko.Initialize()
            m_MeisaiInput_LotNo.Initialize()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    '#########################################################################
    ' Sub      : ResizeEditor
    '          : エディタサイズ修正処理
    '
    ' Date     : 2015/09/29
    '#########################################################################
    Private Sub ResizeEditor()
        Dim cellRect As New Rectangle
        ' Without an editor this is a no-op. There is no Try here, so errors from GetCellRectangle
        ' reach the caller.
        If Not m_curEditor Is Nothing Then
            cellRect = SpdComm.GetCellRectangle(Spread, spd1_Main, m_curRow, m_curCol)
            With m_curEditor
                ' The editor sits 2 pixels inside each cell edge. For example, an 80x20 cell at
                ' (100,50) gives a 76x16 editor at (102,52).
                .Width = cellRect.Width - 4
                .Height = cellRect.Height - 4
                .Left = cellRect.Left + 2
                .Top = cellRect.Top + 2
            End With
        End If
    End Sub

    '#########################################################################
    ' Sub      : HideEditor
    '          : エディタの非表示
    ' Argument : PI_SpdFocus   'スプレッドにフォーカス設定するかどうか
    '
    ' Date     : 2015/09/29
    '#########################################################################
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strMSG As String = ""
        Try
            If Not m_curEditor Is Nothing Then
                ' The value is written back before hiding so the edit is kept. If this call
                ' throws, the Catch skips the rest, and the editor stays visible and assigned.
                Call CellUpdateFromEditor(Nothing)  'エディタの値をセルに反映

                m_curEditor.Hide()
                ' Callers pass False when focus should move somewhere other than the grid.
                If PI_SpdFocus Then
                    Spread.Focus()   'スプレッドにフォーカス設定
                End If
                ' Cleared last, so that EditorUpdateFromCell, ResizeEditor and a repeated
                ' HideEditor do nothing until SetEditor runs again.
                m_curEditor = Nothing
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                            & sf.GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


End Class
