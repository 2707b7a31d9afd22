' Manages the floating editor controls that are laid over cells of the spd1_Main grid while a cell
' is being edited. SetEditor picks and configures an editor from the current cell's field index
' and stores that index in the editor's Tag. EditorUpdateFromCell then loads the cell value into
' it and clears its Modified flag, and ResizeEditor fits it to the cell. HideEditor ends the edit
' through CellUpdateFromEditor, which writes changed values back, fills dependent cells, may
' append a new row block, may add a fee line, and refreshes totals. All of them share m_curEditor,
' m_curRow and m_curCol, and each one does nothing once m_curEditor is Nothing.
Option Explicit On

Imports System.Windows.Forms

Partial Public Class FRM_D81_001
    Inherits MiteRio.FRM_COM01_001

    '------------------------------------------------------------------------------
    ' 定数宣言
    '------------------------------------------------------------------------------

    '------------------------------------------------------------------------------
    ' モジュール変数宣言
    '------------------------------------------------------------------------------

    ' 画面制御に関する情報

    '支払情報

    '電区社情報（管理情報）

    '明細項目('1'で始まる)電区社が未選択の場合の初期値として用います

    '口座情報

    '明細口座情報

    '明細取引先情報

    ''' <summary>
    ''' エディタータイプに応じたエディターをセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetEditor()
        ' Any exception is turned into a message holding the exception text plus the type and
        ' method name from the current stack frame, and the Finally block shows it in a box titled
        ' C_GAMEN_NAME. The other methods in this file report errors the same way.
        Dim strMsg As String = ""
        Dim nFldIdx As Integer

        Try
            ' An editor is chosen only for a real, editable cell. Every other case falls through
            ' to the Nothing assignment below, so no editor is shown.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                If SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) Then

                    ' Works out which field of the multi-row record the current cell belongs to.
                    ' That field index decides the editor type below.
                    SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, nFldIdx, 0)

                    ' Each matched case jumps to SET_END, so it skips the fall-through assignment
                    ' of Nothing that follows the Select.
                    Select Case nFldIdx

                        Case fldId.DENKU_RM
                            m_curEditor = cboEditor_Denku
                            GoTo SET_END
                        Case fldId.KOZA_NM
                            m_curEditor = cboEditor_Koza
                            GoTo SET_END
                        ' txtEditorStr_Nm is shared by fields 3, 9 and fldId.TOKSK_RM. Any
                        ' property a case does not set keeps the value from whichever case
                        ' configured the editor last, so each case must set everything it relies
                        ' on.
                        Case 3
                            'アルファベット
                            With txtEditorStr_Nm
                                ' Field 3 gets at most 10 characters, format "H", no spaces and
                                ' the IME turned off.
                                .MaxLength = 10
                                .Format = "H"
                                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                                .ImeMode = ImeMode.Off
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = False
                            End With
                            m_curEditor = txtEditorStr_Nm
                            GoTo SET_END

                        Case fldId.FUR_YMD, fldId.TEG_YMD
                            m_curEditor = txtEditorYmd
                            GoTo SET_END
                        Case fldId.KIN, fldId.MIHA_KIN
                            With txtEditorNum
                                ' The range of ±99999999999 matches the 11 integer digits and 0
                                ' decimals set on the next line, with a comma separator for
                                ' display.
                                .orgMinValue = -99999999999D
                                .orgMaxValue = +99999999999D
                                .SetInputFields(11, 0, "") 'DecimalPlaces=0にするとReadOnlyになる
                                .SetDisplayFields(0, ",")
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = False
                            End With
                            m_curEditor = txtEditorNum
                            GoTo SET_END
                        Case 9
                            With txtEditorStr_Nm
                                ' Field 9 allows 20 characters, spaces on both sides and Hiragana
                                ' IME input. It sets the alignment and clears the format itself,
                                ' because field 3 may have changed them last.
                                .MaxLength = 20
                                .ContentAlignment = ContentAlignment.MiddleLeft
                                .Format = ""
                                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                                .ImeMode = ImeMode.Hiragana
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                                .ReadOnly = False
                            End With
                            m_curEditor = txtEditorStr_Nm
                            GoTo SET_END

                        Case fldId.TOKSK_RM
                            With txtEditorStr_Nm
                                ' The partner name editor is read-only, has its IME disabled, and
                                ' shows its side button always and enabled. The value therefore
                                ' arrives through the side button, not by typing.
                                .MaxLength = 20
                                .ContentAlignment = ContentAlignment.MiddleLeft
                                .Format = ""
                                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                                .ImeMode = ImeMode.Disable
                                .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                                .ReadOnly = True
                                .SideButtons(0).Enabled = True
                            End With
                            m_curEditor = txtEditorStr_Nm
                            GoTo SET_END

                        Case Else
                            m_curEditor = Nothing
                            GoTo SET_END

                    End Select
                End If
            End If

            ' Reached only when the position is negative or the cell is not editable.
            m_curEditor = Nothing

SET_END:
            '2015.08.11 検索ボタンへのフォーカス移動を抑止
            If m_curEditor Is txtEditorStr_Cd Then
                If txtEditorStr_Cd.SideButtons.Count > 0 Then
                    If txtEditorStr_Cd.SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                        txtEditorStr_Cd.DropDown.AllowDrop = True
                    End If
                End If
            End If

            '20180920 Tag情報保持
            If m_curEditor IsNot Nothing Then
                ' Saves the field index on the editor. CellUpdateFromEditor reads it back from Tag
                ' to know which cell or cells to write.
                m_curEditor.Tag = nFldIdx
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' エディタ－をセルの値に更新する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditorUpdateFromCell()
        Dim strMsg As String = ""
        Dim nFldIdx As Integer
        Dim nRowTop As Integer
        Dim nIdx As Integer = 0
        Dim strDenkuCd As String
        Dim strKozaCd As String
        Dim nDenkuIdx As Integer
        Dim opln As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.None

        Try
            ' Must run after SetEditor. It loads the current cell's value into the chosen editor.
            If m_curEditor Is Nothing Then Return

            ' nRowTop receives the first grid row of the record block that holds the current cell.
            ' Related fields are then addressed as nRowTop plus the field's Dan, with Retu as the
            ' column.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, nFldIdx, nRowTop)

            '現データ状況
            strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            ' The block's DENKU_CD is read first because both the amount sign and the DENKU_RM
            ' combo position depend on its index in m_DenkuSha.
            nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, strDenkuCd)

            ' Dispatches on the editor's runtime type name. Each branch clears Modified after
            ' loading, so CellUpdateFromEditor writes nothing back unless the user changes the
            ' value.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText" : Dim edit As Ctl_GcColorText = m_curEditor
                    edit.Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                    edit.Modified = False

                Case "Ctl_GcColorNum"
                    Dim nValue As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    Select Case nFldIdx
                        Case fldId.KIN, fldId.MIHA_KIN
                            Dim lngCalcFugo As Integer
                            ' Example: SUR_FUGO 1 times TANKA_FUGO -1 gives -1. When the product
                            ' is 0, KNG_FUGO is used instead.
                            lngCalcFugo = m_DenkuSha(nDenkuIdx).SUR_FUGO * m_DenkuSha(nDenkuIdx).TANKA_FUGO

                            '数量符号×単価符号が0の場合は金額変換符号で判断する
                            If lngCalcFugo = 0 Then
                                lngCalcFugo = m_DenkuSha(nDenkuIdx).KNG_FUGO
                            End If

                            ' Only a sign of -1 together with a value of zero or less sets
                            ' Negative. With sign -1, a value of -300 or 0 gives Negative, while
                            ' 300 gives None, as does any other sign.
                            If lngCalcFugo = -1 AndAlso nValue <= 0 Then
                                opln = GrapeCity.Win.Editors.ValueSignControl.Negative
                            Else
                                opln = GrapeCity.Win.Editors.ValueSignControl.None
                            End If
                            '------------------------------------------------------------------------------------------
                    End Select

                    Dim edit As Ctl_GcColorNum = m_curEditor
                    edit.ValueSign = opln
                    edit.Value = nValue
                    edit.Modified = False


                Case "Ctl_GcColorDate" : Dim edit As Ctl_GcColorDate = m_curEditor
                    edit.Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                    edit.Modified = False

                Case "Ctl_GcColorCombo" : Dim edit As Ctl_GcColorCombo = m_curEditor
                    Select Case nFldIdx
                        Case fldId.DENKU_RM
                            nIdx = nDenkuIdx
                            ' The combo's item order is assumed to match m_DenkuSha, since the
                            ' list index is used directly as the combo position.
                            edit.SelectedIndex = nIdx
                            edit.Modified = False

                        Case fldId.KOZA_NM
                            '---------------------------------------------
                            '現口座の配列インデックスを設定
                            strKozaCd = SpdComm.GetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.KOZA_CD).Dan, m_SpdInfo.Fld(fldId.KOZA_CD).Retu)

                            ' The list index from m_Koza is used as the combo position.
                            ' CellUpdateFromEditor indexes m_Koza with SelectedIndex in return, so
                            ' the combo items and m_Koza must stay in the same order.
                            nIdx = FK07.FK07_GetKozaIdx(m_Koza, strKozaCd)    '口座配列インデックス


                            ' When the lookup returns a negative index, the first account is
                            ' selected instead.
                            If nIdx < 0 Then nIdx = 0

                            edit.SelectedIndex = nIdx
                            edit.Modified = False

                    End Select

            End Select

            '以下の処理に必要なデータのクリア
            m_MeisaiInput_Koza.Initialize()
            ' Cleared on every editor load, so a partner chosen on an earlier row cannot be
            ' written into this row's fldId.TOKSK_CD.
            m_MeisaiInput_Toksk.Initialize()

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 入力コントロールのサイズ変更
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()
        ' Places the editor 2 pixels inside the cell on every side. For example, a 100×20 cell at
        ' (50,30) gives a 96×16 editor at (52,32).
        Dim r As New Rectangle

        If m_curEditor Is Nothing Then Exit Sub

        r = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

        With m_curEditor
            .Width = (r.Width) - 4
            .Height = (r.Height) - 4
            .Left = (r.Left) + 2
            .Top = r.Top + 2

        End With
    End Sub

    ''' <summary>
    ''' 編集コントロールを隠す
    ''' </summary>
    ''' <param name="PI_SpdFocus"></param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim strMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Commits before clearing m_curEditor, because CellUpdateFromEditor returns at once
            ' when m_curEditor is Nothing.
            CellUpdateFromEditor()
            m_curEditor.Hide()
            ' Callers can pass False to keep focus from going back to the grid, for example when
            ' focus is moving to another control.
            If PI_SpdFocus Then spd1.Focus()
            m_curEditor = Nothing

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' エディター側のデータをセル情報へ反映
    ''' </summary>
    ''' <param name="PI_NewFocusCtl"></param>
    ''' <remarks></remarks>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        Dim strMsg As String = ""
        Dim nFldIdx As Integer = -1
        Dim nRowTop As Integer
        Dim bModified As Boolean = False

        Dim strText As String = ""
        Dim decNum As Decimal = 0
        Dim nIdx As Integer = 0
        Dim strVal1 As String = ""
        Dim strVal2 As String = ""
        Dim strDenkuCd As String
        Dim nDenkuIdx As Integer
        Dim bPut As Boolean = False

        Try
            ' Writes back only when an editor is active and its Modified flag is set. Which cells
            ' get written is decided by the field index stored in Tag.
            If m_curEditor Is Nothing Then Return

            '掲示板の作業注意報対応
            '-- start ------------------------------------------------------------------------
            Me.ActiveControl = btnF12
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If
            '-- end --------------------------------------------------------------------------

            '開始行番号を取得
            nRowTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            'Tag情報(項目Idx)
            If IsNumeric(m_curEditor.Tag) Then
                nFldIdx = m_curEditor.Tag
            End If

            If nFldIdx = -1 Then
                strMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                            "m_curEditor.Tag = " & m_curEditor.Tag
                Exit Sub
            End If

            Select Case TypeName(m_curEditor)

                Case "Ctl_GcColorText"
                    With (CType(m_curEditor, Ctl_GcColorText))
                        bModified = .Modified
                        strText = .Text
                    End With

                Case "Ctl_GcColorNum"
                    With (CType(m_curEditor, Ctl_GcColorNum))
                        bModified = .Modified
                        ' An empty numeric editor is written back as 0.
                        decNum = .Value.GetValueOrDefault()

                    End With

                Case "Ctl_GcColorDate"
                    With (CType(m_curEditor, Ctl_GcColorDate))
                        bModified = .Modified
                        ' An empty date editor leaves strText as "". That empty text is what gets
                        ' written to the date cell.
                        If .Value IsNot Nothing Then
                            strText = Trim(.Text)
                        End If

                    End With

                Case "Ctl_GcColorCombo"
                    With (CType(m_curEditor, Ctl_GcColorCombo))
                        bModified = .Modified
                        ' In DropDownList style the selected item's Tag supplies the code and its
                        ' Text the display name. Other styles supply only the trimmed typed text.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            nIdx = .SelectedIndex       'コンボ番号
                            strVal1 = .SelectedItem.Tag 'Code
                            strVal2 = .SelectedItem.Text  'Text
                        Else
                            strText = Trim(.Text)
                        End If
                    End With

            End Select

            '変更がない場合
            If bModified = False Then Exit Sub


            '-------------------------------------
            '現明細状況
            '-------------------------------------
            '電区社
            strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuSha, strDenkuCd)


            ' Each SetCellValue call reports through bPut. Dependent cells, row addition, totals
            ' and the fee line all run only when bPut comes back True.
            Select Case nFldIdx
                Case fldId.DENKU_RM
                    '----------------------------------------------------
                    'コードの設定
                    SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu, strVal1, bPut)
                    If bPut = True Then

                        SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, strVal2, False)

                        Call SpdInput_On_Denku(nRowTop, True)

                    End If

                Case fldId.KOZA_NM
                    '口座情報が更新された場合

                    SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.KOZA_CD).Dan, m_SpdInfo.Fld(fldId.KOZA_CD).Retu, m_Koza(nIdx).KOZA_CD, bPut)
                    If bPut = True Then

                        SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.KOZA_NM).Dan, m_SpdInfo.Fld(fldId.KOZA_NM).Retu, m_Koza(nIdx).KOZA_NM, False)
                        SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.KOZA_SYU_NM).Dan, m_SpdInfo.Fld(fldId.KOZA_SYU_NM).Retu, GetKozaSyuNm(m_Koza(nIdx).KOZA_SYU), False)

                    End If

                Case fldId.FUR_YMD
                    '期日が更新された場合、手形期限を自動算出

                    SpdComm.SetCellValue_Date(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.FUR_YMD).Dan, m_SpdInfo.Fld(fldId.FUR_YMD).Retu, strText, bPut)
                    If bPut = True Then
                        If strText.Trim <> "" Then
                            '手形期限を設定→期日＋支払管理情報の手形サイト
                            Dim strTegtkgen_Ymd As String = Com06.Com06_ToDate(strText, Com06.DATESTR_TYPE.YMD).AddDays(m_Sirsk.TEGATA_SITE).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
                            SpdComm.SetCellValue_Date(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.TEG_YMD).Dan, m_SpdInfo.Fld(fldId.TEG_YMD).Retu, strTegtkgen_Ymd, False)
                        End If
                    End If

                Case fldId.TEG_YMD
                    SpdComm.SetCellValue_Date(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.TEG_YMD).Dan, m_SpdInfo.Fld(fldId.TEG_YMD).Retu, strText, bPut)

                Case fldId.KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, decNum, bPut)
                Case fldId.MIHA_KIN
                    SpdComm.SetCellValue_Decimal(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.MIHA_KIN).Dan, m_SpdInfo.Fld(fldId.MIHA_KIN).Retu, decNum, bPut)

                Case fldId.TOKSK_RM
                    ' The partner code comes from m_MeisaiInput_Toksk, not from the editor text.
                    ' That buffer is cleared at each editor load, so without a new selection the
                    ' code written is whatever Initialize leaves.
                    SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.TOKSK_CD).Dan, m_SpdInfo.Fld(fldId.TOKSK_CD).Retu, m_MeisaiInput_Toksk.TOKSK_CD, bPut)
                    If bPut = True Then
                        SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.TOKSK_RM).Dan, m_SpdInfo.Fld(fldId.TOKSK_RM).Retu, m_MeisaiInput_Toksk.TOKSK_RM, False)
                    End If

                Case 3
                    SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(nFldIdx).Dan, m_SpdInfo.Fld(nFldIdx).Retu, strText, bPut)

                Case 9
                    ' Cuts the text with Com06_StrCut using a limit of 20 and then trims it, which
                    ' keeps it within the editor's MaxLength of 20.
                    strText = Com06.Com06_StrCut(strText, 20, "L", False).Trim()
                    SpdComm.SetCellValue_String(spd1_Main, nRowTop + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, strText, bPut)

                ' A field index that no case handles is reported in the same way as a missing Tag.
                Case Else
                    strMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                                "m_curEditor.Tag = " & m_curEditor.Tag
                    Exit Sub

            End Select

            If bPut = True Then

                ' A successful write into the last block appends another block when adding rows is
                ' allowed. For example, with RowCount 10 and DanSuu 2, only a write into the block
                ' starting at row 8 triggers it.
                If m_GamenKyoka.RowAdd AndAlso nRowTop = spd1_Main.RowCount - m_SpdInfo.DanSuu Then

                    '行の最後の項目で行の追加がされる場合
                    If m_GamenKyoka.RowDel Then
                        ' The delete check of the block that is no longer last is unlocked and made editable
                        ' only when row deletion is allowed.
                        spd1_Main.Cells(nRowTop + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, nRowTop + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True)
                    End If
                    '行の追加
                    With m_DenkuSha(m_nInitDenkuIdx)
                        ' The new block starts with the code and name of
                        ' m_DenkuSha(m_nInitDenkuIdx). SpdReNumber then runs over the rows, now
                        ' including the new block.
                        Call SpdAddNewRow(spd1_Main.RowCount, .DENKU_CD, .DENKU_RM)
                    End With
                    Call SpdReNumber()
                End If

                ' Only the amount and unpaid-amount fields affect totals.
                If nFldIdx = fldId.KIN Or nFldIdx = fldId.MIHA_KIN Then
                    Call RefreshTotal(nRowTop)
                End If

                ' Any successful write puts the update button into its usable state.
                ChangeKosinBtnStateToCanUse()
            End If

            '---------------------------------------------------
            '支払入力明細入力後、手数料明細の自動追加処理
            '---------------------------------------------------
            If m_Sirsk.TESUURYO_FL = FKDef.genmTesuuryoFl.Senpou AndAlso Me.chkFbFl.Checked = True Then
                If strDenkuCd = "310" OrElse strDenkuCd = "380" Then
                    If nFldIdx = fldId.KIN OrElse nFldIdx = fldId.KOZA_NM Then '金額、口座
                        '上記２項目が更新された場合処理を行う
                        If bPut = True Then
                            Call SpdAutoAdd_TesuuryoMeisai(nRowTop)          '手数料明細行追加処理（手数料設定=先方）
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     sf.GetMethod.ReflectedType.ToString + vbCrLf + _
                     sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' コンボのAdvancedを使用すると、エスケープキーでスプレッドの入力が完了しない問題解決の為に追加
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Characters 4 to 9 of the active control's name are compared with "Editor". For example,
        ' "txtEditorNum" and "cboEditor_Denku" both match, so Tab inside an editor moves focus
        ' with Com09.SetFocusToNextControl.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Call Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                ' Returning True marks Tab as handled, so the base class does not process it.
                ' Every other key, in any control, goes to the base class.
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

End Class
