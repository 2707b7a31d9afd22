' Runs the floating in-cell editor for the main spread grid. SetEditor picks and configures one
' editor control for the current cell, keyed by its field index. EditorUpdateFromCell loads the
' cell's value into that editor, ResizeEditor places it over the cell, and HideEditor calls
' CellUpdateFromEditor, hides the editor and clears it. The methods share m_curEditor, m_curRow,
' m_curCol and m_SpdInfo. SetEditor must run first: the other three do nothing while m_curEditor
' is Nothing. Every method except ResizeEditor catches its own exceptions and shows them in a
' message box rather than rethrowing.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "エディタ設定"
    '=========================================================================
    '       機能      :エディタを現在のセルに配置
    '       返り      :
    '       機能説明  :
    '       備考      :
    '=========================================================================
    Private Sub SetEditor()
        ' strAns holds the error text shown in the Finally block. It is also passed to
        ' FK07_SetBikouLst in case 19, so any text left in it when the method ends is shown in the
        ' same box.
        Dim strAns As String = ""
        Dim c, SpdRow As Integer
        Dim SetFlg As Boolean = False

        Try
            ' Cleared first so that an early exit, an exception, a non-editable cell or an
            ' unmatched field index all leave no editor selected, which the other methods test
            ' for.
            m_curEditor = Nothing

            '未編集セル
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Sub

            '列順をエディタタイプに変換
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, c, 0)

            '呼び出し元で指定した行・列に対応するエディタタイプだった場合…
            '   SpdComm2.GetSpdFldIdx:列順をエディタタイプに変換するメソッド

            SetFlg = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)
            ' Each record spans DanSuu grid rows, so this rounds the current row down to the
            ' record's first row. For example, with DanSuu 2 and m_curRow 5, the result is 5 - 1 =
            ' 4. A DanSuu of zero makes Mod throw, which lands in the Catch.
            SpdRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Dim DenpyoSyu As String = ""

            '伝票種
            With m_SpdInfo.Fld(23)
                ' The row is the record base plus the field's own Dan offset, so the slip kind is
                ' read from the same record whichever of its sub-rows the cursor is on.
                DenpyoSyu = SpdComm.GetCellValue_String(spd1_Main, SpdRow + .Dan, .Retu)
            End With

            ' c is the field index from GetSpdFldIdx. Indexes with no Case here (6, 8, 13 and
            ' anything above 20) leave m_curEditor as Nothing, so no editor appears for them.
            ' Every case also requires SetFlg, so non-editable cells never get an editor.
            Select Case c
                Case 1
                    '伝票区分
                    If SetFlg Then
                        m_curEditor = cboEditor_Denku
                    End If

                ' The code editor shares txtEditorStr_Cd with field 7, so each case resets
                ' MaxLength, format, IME and button state rather than relying on what the previous
                ' cell left behind.
                Case 2 '商品コード
                    If SetFlg Then
                        With txtEditorStr_Cd
                            .MaxLength = 14
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            If SetFlg Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = False
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = True
                            End If
                        End With
                        m_curEditor = txtEditorStr_Cd
                    End If

                ' txtEditorStr_Nm is shared by fields 3, 4, 5, 10 and 20, which is why each of
                ' these cases sets every property it depends on.
                Case 3 '棚
                    If SetFlg Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .Format = ""
                            .AllowSpace = 3
                            .ImeMode = ImeMode.Hiragana
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            '該当の行の伝票種コードが"790"[棚卸修正]の場合はアイコンを表示
                            If DenpyoSyu = "790" Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                '伝票区分が棚卸の場合はウィンドウを出さない
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            End If
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 4 '作成日
                    If SetFlg Then
                        With txtEditorStr_Nm
                            .MaxLength = 40
                            .Format = ""
                            .AllowSpace = 3
                            .ImeMode = ImeMode.Hiragana
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 5

                    ' Field 5 also needs its field definition to be both IsYuko and IsDisp. If
                    ' either is False, no editor is chosen even though the cell is editable.
                    If SetFlg AndAlso m_SpdInfo.Fld(5).IsYuko AndAlso m_SpdInfo.Fld(5).IsDisp Then
                        With txtEditorStr_Nm
                            .MaxLength = 4
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = ""
                            .ImeMode = ImeMode.Disable
                            If SetFlg = False Then
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            Else
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            End If
                            .ReadOnly = False
                            .SideButtons(0).Enabled = True

                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If
                Case 7 '出庫区分

                    ' Field 27 of the same record acts as a gate: the field 7 editor is only set
                    ' up when that value is exactly 1.
                    Dim ShukkoKbn As Integer = SpdComm.GetCellValue_Integer(spd1_Main, SpdRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu)

                    '日付区分が出庫のみアクティブにする
                    If ShukkoKbn = 1 Then

                        If SetFlg AndAlso m_SpdInfo.Fld(7).IsYuko AndAlso m_SpdInfo.Fld(7).IsDisp Then
                            With txtEditorStr_Cd
                                .MaxLength = 12
                                .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
                                .Format = FK01.gusrEditerCharSet_MstCd.Format
                                .ImeMode = ImeMode.Disable
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways

                                '滞留リストの時はリードオンリーを解除する(詳細ボタン押下後)
                                If cboSyoriKbn.SelectedIndex = 1 Or cboSyoriKbn.SelectedIndex = 4 And DenpyoSyu = "711" Then
                                    .ReadOnly = Not SetFlg
                                Else
                                    '在庫照会以外は全てのセルをリードオンリーにする
                                    .ReadOnly = True
                                End If

                                .SideButtons(0).Enabled = True
                            End With

                            m_curEditor = txtEditorStr_Cd
                        End If
                    End If

                ' The date editor is used as it is, with no per-field setup.
                Case 9 '日付

                    If SetFlg Then
                        m_curEditor = txtEditorYmd
                    End If

                Case 10
                    If SetFlg Then
                        With txtEditorStr_Nm
                            ' A single-character, centered cell with IME disabled and no side
                            ' button.
                            .MaxLength = 1
                            .ContentAlignment = Drawing.ContentAlignment.MiddleCenter
                            .Format = "A"
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .ImeMode = ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

                Case 11
                    If SetFlg Then
                        With txtEditorNum
                            ' The range 0 to 999999 allows no negative input. The six digits given
                            ' to SetInputFields match the six-digit maximum, and SetDisplayFields
                            ' adds comma grouping.
                            .orgMinValue = 0
                            .orgMaxValue = 999999
                            .SetInputFields(6, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 12
                    If SetFlg Then
                        With txtEditorNum
                            ' Field 12 allows negatives and uses five digits to match its plus or
                            ' minus 99999 range.
                            .orgMinValue = -99999
                            .orgMaxValue = 99999
                            .SetInputFields(5, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 15
                    If SetFlg Then
                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            ' Fields 15 and 14 share the same plus or minus 9999999 range. They
                            ' take their decimal-place counts from different FK01 globals, so each
                            ' can show a different precision.
                            .SetInputFields(7, FK01.gKetaJUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaJUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 14
                    If SetFlg Then
                        With txtEditorNum
                            .orgMinValue = -9999999
                            .orgMaxValue = 9999999
                            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 16
                    If SetFlg Then
                        cboEditor_Tani.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Tani
                    End If

                Case 17
                    If SetFlg Then
                        With txtEditorNum
                            .orgMinValue = -999999999
                            .orgMaxValue = 999999999
                            ' The unit-price field takes its decimal places from
                            ' FK01.gKetaTANKA_SYOSU_DISP and allows nine integer digits.
                            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If

                Case 18
                    If SetFlg Then
                        With txtEditorNum
                            ' The D suffix makes these Decimal literals, matching the 11 digits
                            ' given to SetInputFields.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorNum
                    End If


                Case 19
                    If SetFlg Then
                        ' The note list is rebuilt from m_Bikou each time this cell gets the
                        ' editor, before the IME mode is set.
                        FK07_SetBikouLst(m_Bikou, cboEditor_Bikou, strAns, "", True)
                        cboEditor_Bikou.ImeMode = ImeMode.Hiragana
                        m_curEditor = cboEditor_Bikou
                    End If

                Case 20 '倉庫
                    If SetFlg Then
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = 3
                            .ImeMode = ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = txtEditorStr_Nm
                    End If

            End Select

            ' Only the two text editors have side buttons configured above. AllowDrop follows the
            ' button's visibility, so the drop-down is permitted only when the button is shown.
            If m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                If CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 Then
                    If CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                        CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                    Else
                        CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = False
                    End If
                End If
            End If

            ' Stores the field index on the chosen editor so that later code can tell which field
            ' it is serving.
            If Not m_curEditor Is Nothing Then m_curEditor.Tag = c

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message names this
            ' class and method rather than the frame where the exception was raised.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            strAns = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString() & vbCrLf & frame.GetMethod.Name()

        Finally
            ' Errors are reported here and not rethrown, so the caller carries on with m_curEditor
            ' possibly still Nothing.
            If strAns <> "" Then
                MessageBox.Show(strAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '=========================================================================
    '       機能      :エディタをセルに反映
    '       返り      :
    '       機能説明  :
    '       備考      :
    '=========================================================================
    Private Sub EditorUpdateFromCell()
        ' intDan is passed to GetSpdFldIdx and then used as the record's base row for reading
        ' field 23, the role SpdRow plays in SetEditor.
        Dim c, p, rowIndex, intDan As Integer
        Dim strAns As String = ""
        Dim valSign As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.None
        Dim WK_DENPYOSYU As String
        Dim qty As Decimal

        Try

            ' Nothing is loaded when SetEditor chose no editor.
            If m_curEditor Is Nothing Then Exit Sub

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, c, intDan)

            '伝票種
            With m_SpdInfo.Fld(23)
                WK_DENPYOSYU = SpdComm.GetCellValue_String(spd1_Main, intDan + .Dan, .Retu)
            End With
            ' p is the position of this slip kind in m_Denku. It drives the sign rules for the
            ' numeric fields and is used directly as the combo index for field 1.
            p = FK07_GetDenkuIdx(m_Denku, WK_DENPYOSYU)
            ' Dispatches on the runtime class name of the shared editor, compared with each
            ' control class's Name.
            Select Case TypeName(m_curEditor)
                Case GetType(Ctl_GcColorText).Name
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case GetType(Ctl_GcColorNum).Name
                    qty = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    ' valSign starts as None. Field 11 becomes Positive only when the cell holds
                    ' zero or more; otherwise it stays None.
                    Select Case c
                        Case 11
                            If qty >= 0 Then
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                            End If

                        ' Except for slip kind "713", these quantity fields get a Negative sign
                        ' when the slip's SUR_FUGO is -1 and the value is zero or less. For
                        ' example, SUR_FUGO -1 with qty -5 gives Negative, while qty 3 gives None.
                        ' For "713" the sign stays None.
                        Case 12, 14, 15
                            If Not WK_DENPYOSYU = "713" Then
                                If m_Denku(p).SUR_FUGO = -1 AndAlso qty <= 0 Then
                                    valSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                                Else
                                    valSign = GrapeCity.Win.Editors.ValueSignControl.None
                                End If
                            End If

                        Case 17
                            If m_Denku(p).TANKA_FUGO = -1 AndAlso qty <= 0 Then
                                valSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                            Else
                                valSign = GrapeCity.Win.Editors.ValueSignControl.None
                            End If
                        Case 18
                            If Not WK_DENPYOSYU = "713" Then
                                ' The amount sign is the product of the quantity and unit-price
                                ' signs. For example, -1 × 1 gives -1 (Negative when qty is zero
                                ' or less). If either sign is 0 the product is 0, and the slip's
                                ' own KNG_FUGO is used instead.
                                Dim KNG_FUGO As Integer = m_Denku(p).SUR_FUGO * m_Denku(p).TANKA_FUGO
                                If KNG_FUGO = 0 Then KNG_FUGO = m_Denku(p).KNG_FUGO
                                If KNG_FUGO = -1 AndAlso qty <= 0 Then
                                    valSign = GrapeCity.Win.Editors.ValueSignControl.Negative
                                Else
                                    valSign = GrapeCity.Win.Editors.ValueSignControl.None
                                End If
                            End If


                    End Select
                    With CType(m_curEditor, Ctl_GcColorNum)
                        ' The sign mode is applied before the value is assigned, and Modified is
                        ' then cleared so that loading the cell does not count as an edit.
                        .ValueSign = valSign
                        .Value = qty
                        .Modified = False
                    End With

                Case GetType(Ctl_GcColorDate).Name
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case GetType(Ctl_GcColorCombo).Name
                    Select Case c
                        Case 1
                            ' The combo's SelectedIndex is the m_Denku position, so the combo's
                            ' items must be in the same order as m_Denku.
                            rowIndex = p
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = rowIndex
                                .Modified = False
                            End With
                        ' Fields 16 and 19 load the cell text straight into the combo's Text
                        ' rather than selecting by index.
                        Case 16
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                        Case 19
                            With CType(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With

                    End Select

            End Select

            ' The three detail-input helpers are reset each time an editor is loaded, after its
            ' value has been set.
            m_MeisaiInput_Hin.Initialize()
            m_MeisaiInput_LotNo.Initialize()
            m_MeisaiInput_Souko.Initialize()


        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            strAns = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString() & vbCrLf & frame.GetMethod.Name()
        Finally
            If strAns <> "" Then
                MessageBox.Show(strAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '=========================================================================
    '       機能      :エディタ配置のリサイズ処理
    '       返り      :
    '       機能説明  :
    '       パラメタ  :
    '       備考      :
    '=========================================================================
    Private Sub ResizeEditor()
        ' Shrinks the editor by 2 pixels on each side of the cell rectangle. For example, a 100×20
        ' cell at (10,30) gives a 96×16 editor at (12,32). There is no Try here, so an exception
        ' reaches the caller.
        Dim rc As New Rectangle
        If Not m_curEditor Is Nothing Then

            rc = SpdComm.GetCellRectangle(MainSpread, spd1_Main, m_curRow, m_curCol)

            With m_curEditor
                .Width = rc.Width - 4
                .Height = rc.Height - 4
                .Left = rc.Left + 2
                .Top = rc.Top + 2
            End With
        End If
    End Sub

    ''' <summary>
    ''' PI_SpdFocus defaults to True, which returns focus to MainSpread. Pass False when focus
    ''' should go elsewhere.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strAns As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' CellUpdateFromEditor runs while m_curEditor still refers to the editor. If it
            ' throws, the editor stays visible and m_curEditor is not cleared.
            CellUpdateFromEditor(Nothing)
            m_curEditor.Hide()
            If PI_SpdFocus Then
                MainSpread.Focus()
            End If
            ' Cleared last, so that a later EditorUpdateFromCell, ResizeEditor or HideEditor call
            ' does nothing until SetEditor picks a new editor.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            strAns = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString() & vbCrLf & frame.GetMethod.Name()
        Finally
            If strAns <> "" Then
                MessageBox.Show(strAns, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
