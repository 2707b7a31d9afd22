' Commits the value typed in the floating editor over the production input spread back into that
' record's cells, and drives keyboard movement between cells. CellUpdateFromEditor reads the
' current editor (m_curEditor, whose Tag holds the field index) and writes the value into the grid
' at the record's base row plus the field's Dan offset, in column Retu. It then calls the matching
' SpdInput_On_* routine to recalculate dependent cells. FncItiranKeyDown handles keys from the
' editors: it commits on Enter, then hides the editor, moves the active cell and shows the editor
' again, in that order. ProcessDialogKey hands Tab from editor controls to SetFocusToNextControl
' instead of normal dialog handling, and both methods collect errors in a message string shown
' once from Finally.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Called after an edit, it does nothing when there is no current editor or the editor reports
    ''' no modification. PI_NewFocusCtl lets a caller choose where focus ends up after the commit;
    ''' when it is omitted, focus returns to the editor itself.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        ' Any text left here is shown in a message box by the Finally block, including on the
        ' early Exit Sub paths, because Exit Sub inside Try still runs Finally.
        Dim strErrMsg As String = ""
        ' -1 marks "no field index"; it stays -1 when the editor's Tag is not numeric.
        Dim iColIdx As Integer = -1
        Dim iBaseRow As Integer
        Dim bModified As Boolean = False
        Dim strText As String = ""
        Dim decVal As Decimal = 0
        Dim strHinbanCd As String = ""
        Dim strHinbanNm As String = ""
        Dim strDenkuCd As String
        ' Filled by the SetCellValue_* calls below; when True it triggers the dependent
        ' recalculation for the field and, at the end, enables the update button.
        Dim bSet As Boolean = False

        Try
            '----　カレントエディタが無い⇒既に更新済　----
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            '----　Enterキーなどの典型的なキーでCtl_GcMenuItemEx.Clickを使用した場合にも、  ----
            '----　エディタにて内容変更したものの更新を確定できるようにする（要素技術）　　----
            Me.ActiveControl = btnF12       'Enter系で確定済ならフォーカスあり、未確定なら移動
            ' The final target is the editor itself unless a caller passes another control, so the
            ' round trip through btnF12 leaves focus where the caller wants it.
            If PI_NewFocusCtl Is Nothing Then '終端処理を回避して反映処理を繰り返し呼び出されることがあるかもしれないため念のため。
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' Each record occupies m_SpdInfo.DanSuu grid rows, so this rounds down to the record's
            ' first row; e.g. DanSuu 2 and m_curRow 5 give 5 - 1 = 4. Every cell below is
            ' addressed as iBaseRow plus the field's Dan, in column Retu.
            iBaseRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            If IsNumeric(m_curEditor.Tag) Then
                iColIdx = CInt(m_curEditor.Tag)
            End If
            If iColIdx = -1 Then
                strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                            "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            ' Only these four editor types are read; any other type leaves bModified False, so the
            ' method exits just after.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        bModified = .Modified
                        strText = .Text
                    End With
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        bModified = .Modified
                        ' This reads the editor's nullable Value. An empty numeric editor gives 0,
                        ' so the cleared cell is written as 0.
                        decVal = .Value.GetValueOrDefault()
                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        bModified = .Modified
                        ' When the date editor holds no value, strText stays empty, and the date
                        ' cases then write an empty cell.
                        If .Value IsNot Nothing Then
                            strText = Trim(.Text)
                        End If
                    End With
                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        bModified = .Modified
                        ' In list style the code comes from SelectedItem.Tag and the name from its
                        ' Text. Only case 1 uses them.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            'コンボ：リスト形式の場合
                            '.SelectedItem.Tagに入っている項目コードをとってくる
                            '.SelectedItem.TextにはName入ってる
                            If .SelectedIndex >= 0 Then
                                strHinbanCd = CStr(.SelectedItem.Tag)   'ここに入れるのはCode
                                strHinbanNm = .SelectedItem.Text
                            End If
                        Else
                            '通常コンボ(DropDown)
                            strText = Trim(.Text)
                        End If
                    End With
            End Select

            ' An unchanged editor writes nothing and leaves the update button state alone.
            If bModified = False Then
                'エディタが編集されていいなければ終了
                Exit Sub
            End If

            ' For every modified edit, the record's Denku code is read from field 22 and passed to
            ' FK07_GetDenkuIdx before any case runs.
            With m_SpdInfo.Fld(22)
                strDenkuCd = SpdComm.GetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu)
            End With
            FK07.FK07_GetDenkuIdx(m_Denku, strDenkuCd)

            Dim strHinban_Kbn As String
            ' Field 10 is read here because case 7 chooses its unit price by it.
            With m_SpdInfo.Fld(10)
                strHinban_Kbn = SpdComm.GetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu)
            End With
            ' The case value is the field index taken from the editor's Tag; each case writes one
            ' or more cells and, when bSet comes back True, runs the recalculation for that field.
            Select Case iColIdx
                Case 1  '区分
                    With m_SpdInfo.Fld(22)
                        ' The combo's code goes into field 22 and its name into field 1; with a
                        ' non-list combo or no selection both stay empty, so field 22 is written
                        ' as empty.
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strHinbanCd, bSet)
                    End With
                    If bSet Then
                        With m_SpdInfo.Fld(1)
                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strHinbanNm, False)
                        End With
                        SpdInput_On_Denku(iBaseRow, True)
                    End If
                Case 2  '品番
                    ' There are three paths: empty text clears the item; text equal to the loaded
                    ' item's HIN_CD skips the search; any other text is looked up with
                    ' FK02_Search_Hin.
                    If (strText = "") Then  '消去
                        m_MeisaiInput_Hin.Initialize()
                    Else
                        If (strText <> m_MeisaiInput_Hin.HIN_CD) Then
                            ' A return of 0 is taken as found and gusrFK02_Hin becomes the row's
                            ' item; any other return clears the editor text and its Modified flag,
                            ' so a repeat call exits early, and the cell is then written as empty.
                            If FK02.FK02_Search_Hin(strText, False, FK02Siyokbn.SiyoOn, "", "", "", 0, 3, 0, "", 0, 0, 0, 0) = 0 Then
                                m_MeisaiInput_Hin = gusrFK02_Hin
                            Else
                                'エディタ初期化+スプレッド初期化
                                With CType(m_curEditor, Ctl_GcColorText)
                                    .Text = ""
                                    .Modified = False
                                End With
                                m_MeisaiInput_Hin.Initialize()
                                strText = ""
                            End If
                        End If
                    End If
                    ' strText may have been emptied by a failed search, so a missing item clears
                    ' the cell and goes through SpdInput_On_HinCd_Clear.
                    With m_SpdInfo.Fld(2)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText, bSet)
                    End With
                    If bSet Then
                        If strText = "" Then
                            SpdInput_On_HinCd_Clear(iBaseRow, True)
                        Else
                            SpdInput_On_HinCd_Input(iBaseRow, m_MeisaiInput_Hin, True)
                        End If
                        ' Lets pending window messages run once the row has been refilled.
                        Application.DoEvents()
                    End If

                Case 5  '倉庫
                    ' The warehouse search runs only when no warehouse code is loaded yet; it
                    ' takes its code from txtEditorStr_Cd, and its result is read from
                    ' gusrFK02_Souko.
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim, False, FK02Siyokbn.SiyoAll, "", -1)
                        With m_MeisaiInput_Souko
                            .SOUKO_CD = gusrFK02_Souko.SOUKO_CD.Trim
                            .SOUKO_RM = gusrFK02_Souko.SOUKO_RM.Trim
                            .Souko_JIGYOU_CD = gusrFK02_Souko.JIGYOU_CD.Trim
                        End With
                    End If
                    With m_SpdInfo.Fld(5)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_CD, bSet)
                    End With
                    ' A changed warehouse blanks fields 7, 8, 9 and 31, the same fields case 7
                    ' fills from the lot, so no lot values from the previous warehouse stay on the
                    ' row.
                    If bSet Then
                        With m_SpdInfo.Fld(6)
                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        End With
                        With m_SpdInfo.Fld(7)
                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, "", False)
                        End With
                        With m_SpdInfo.Fld(8)
                            SpdComm.SetCellValue_Integer(Me.spd1_Main, iBaseRow + .Dan, .Retu, 0, False)
                        End With
                        With m_SpdInfo.Fld(9)
                            SpdComm.SetCellValue_Date(Me.spd1_Main, iBaseRow + .Dan, .Retu, "", False)
                        End With
                        With m_SpdInfo.Fld(31)
                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, "", False)
                        End With
                        SpdInput_On_Souko(iBaseRow, True)
                    End If
                Case 7  'ロット
                    Dim bTanka As Boolean = False
                    Dim bTanij As Boolean = False
                    Dim decVal1 As Decimal
                    With m_SpdInfo.Fld(7)
                        ' The lot text is written from the editor, while the serial number, date
                        ' fields and cost come from m_MeisaiInput_LotNo; bSet follows only the
                        ' field 8 write.
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText.Trim, False)
                    End With
                    With m_SpdInfo.Fld(8)
                        SpdComm.SetCellValue_Integer(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_LotNo.LOT_RENBAN, bSet)
                    End With
                    With m_SpdInfo.Fld(9)
                        SpdComm.SetCellValue_Date(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_LotNo.SELL_BY_YMD, False)
                    End With
                    With m_SpdInfo.Fld(31)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_LotNo.LOT_IN_YMD, False)
                    End With
                    ' Example: with "K" in field 10 the cost comes from LOT_GENTANKA_JYU; with any
                    ' other value, including empty, it comes from LOT_GENTANKA.
                    If strHinban_Kbn = "K" Then
                        decVal1 = m_MeisaiInput_LotNo.LOT_GENTANKA_JYU
                    Else
                        decVal1 = m_MeisaiInput_LotNo.LOT_GENTANKA
                    End If
                    With m_SpdInfo.Fld(16)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal1, bTanka)
                    End With
                    With m_SpdInfo.Fld(13)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, m_MeisaiInput_LotNo.TANI_NM, bTanij)
                    End With
                    ' Each follow-up runs only when its own write reported a change, so an
                    ' unchanged unit price or unit name skips its recalculation.
                    If bTanka Then SpdInput_On_Tanka(iBaseRow, True)
                    If bTanij Then SpdInput_On_KouseiJur(iBaseRow)

                Case 10  'G単価
                    Dim strHinCD As String
                    With m_SpdInfo.Fld(2)
                        strHinCD = SpdComm.GetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu)
                    End With
                    ' The item is searched again from the code already in field 2; gusrFK02_Hin
                    ' then becomes the row's item and is passed to SpdInput_On_GTankaFl when field
                    ' 10 changes.
                    FK02.FK02_Search_Hin(strHinCD, False, FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                    m_MeisaiInput_Hin = gusrFK02_Hin
                    With m_SpdInfo.Fld(10)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText, bSet)
                    End With
                    If bSet Then
                        SpdInput_On_GTankaFl(iBaseRow, m_MeisaiInput_Hin, True)
                    End If

                ' The numeric fields 11, 12, 14, 15, 16 and 17 take decVal, so a cleared editor
                ' writes 0; each has its own follow-up recalculation.
                Case 11 '構成数量
                    With m_SpdInfo.Fld(iColIdx)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    If bSet Then
                        SpdInput_On_KouseiSur(iBaseRow, True, True)
                    End If
                Case 12 '完成数量
                    With m_SpdInfo.Fld(12)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    If bSet Then
                        SpdInput_On_Sur(iBaseRow, True)
                    End If
                Case 13 '単位
                    ' Unit text is limited by Com06_StrCut with a length argument of 4 before
                    ' writing; no recalculation follows.
                    strText = Com06_StrCut(strText, 4, "L", False).Trim
                    With m_SpdInfo.Fld(13)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText, bSet)
                    End With
                Case 14 '構成重量
                    With m_SpdInfo.Fld(iColIdx)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    ' In a single-line If, every statement after Then belongs to it, so
                    ' RefreshTotal runs only when the weight changed, and after
                    ' SpdInput_On_KouseiJur.
                    If bSet Then SpdInput_On_KouseiJur(iBaseRow) : RefreshTotal(iBaseRow)
                Case 15 '完成重量
                    With m_SpdInfo.Fld(15)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    If bSet Then SpdInput_On_Jur(iBaseRow)
                Case 16 '単価
                    With m_SpdInfo.Fld(16)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    If bSet Then SpdInput_On_Tanka(iBaseRow, True)
                Case 17 '金額
                    With m_SpdInfo.Fld(17)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, iBaseRow + .Dan, .Retu, decVal, bSet)
                    End With
                    ' An amount edit calls only RefreshTotal here.
                    If bSet Then RefreshTotal(iBaseRow)

                ' Dates are written as the trimmed editor text; a date editor with no value writes
                ' an empty string.
                Case 3, 4   '仕入日、納品日
                    With m_SpdInfo.Fld(iColIdx)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText, bSet)
                    End With
                Case 18     '製造備考１
                    Dim strtext1 As String = ""
                    Dim strtext2 As String = ""
                    ' A multi-line note is spread over two fields: line breaks are normalised to
                    ' CR, the first line goes to field 18 and the second to field 19, each limited
                    ' by Com06_StrCut with 20, and later lines are dropped. Example: "abc", "def",
                    ' "ghi" on three lines gives field 18 = "abc" and field 19 = "def".
                    If strText <> "" Then
                        'テキストボックスの行数を取得する。
                        Dim liststr As New List(Of String)
                        For Each line As String In New System.IO.StringReader(strText).ReadToEnd.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(vbCr)
                            liststr.Add(line)
                        Next

                        '行数毎に処理をする。
                        If (liststr.Count - 1) = 0 Then
                            '1行しか入力されていない場合
                            strtext1 = Com06_StrCut(liststr(0).Trim, 20, "L", False).Trim
                            ' A single line writes only field 18 and leaves field 19 as it was.
                            With m_SpdInfo.Fld(18)
                                SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strtext1, bSet)
                            End With
                        Else
                            '2行以上入力されている場合、改行毎に処理をする。
                            For i As Integer = 0 To (liststr.Count - 1)
                                ' With two or more lines, bSet ends as the flag from the field 19
                                ' write.
                                Select Case i
                                    Case 0
                                        strtext1 = Com06_StrCut(liststr(i).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(18)
                                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strtext1, bSet)
                                        End With
                                    Case 1
                                        strtext2 = Com06_StrCut(liststr(i).Trim, 20, "L", False).Trim
                                        With m_SpdInfo.Fld(19)
                                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strtext2, bSet)
                                        End With
                                    Case Else
                                        Exit For
                                End Select
                            Next i

                        End If
                    Else
                        ' Empty text clears field 18 only; field 19 keeps its value.
                        strtext1 = ""
                        With m_SpdInfo.Fld(18)
                            SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strtext1, bSet)
                        End With
                    End If
                Case 19     '製造備考２
                    ' Editing field 19 directly applies the same length-20 cut as the second note
                    ' line.
                    strText = Com06_StrCut(strText, 20, "L", False).Trim
                    With m_SpdInfo.Fld(19)
                        SpdComm.SetCellValue_String(Me.spd1_Main, iBaseRow + .Dan, .Retu, strText, bSet)
                    End With
                ' An unknown index shows the message and exits before the update button is
                ' touched.
                Case Else
                    strErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                                "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            '更新ボタン使用可能
            If bSet Then ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names its declaring
            ' type and method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' This is the single place where errors reach the user, for both validation messages
            ' and exceptions.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Intercepts Tab before normal dialog handling when the active control's name has "Editor" at
    ''' characters 4 to 9, e.g. "txtEditorStr_Cd"; other keys and controls go to the base class.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                ' Returning True consumes the Tab, so the default focus order does not also move
                ' focus.
                SetFocusToNextControl(Me, Me.Spread, True, True, True)

                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Key handler shared by the cell editors; it returns e.Handled, so a caller can tell whether
    ''' the key was consumed. Each move searches for the next cell and does nothing when the search
    ''' returns the current cell.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As System.Object, _
                              ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strErrMsg As String = ""
        Dim intNextRow As Integer
        Dim intNextCol As Integer

        Try
            ' While a dropdown is open, keys are left to it; Exit Try still runs Finally and
            ' returns e.Handled unchanged.
            If GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Enter commits the edit before searching, so the next cell is found with
                        ' the updated row values.
                        CellUpdateFromEditor()          '値確定
                        SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, intNextRow, intNextCol)
                        ' If no other editable cell is found, the key is not marked handled.
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then Exit Try

                        e.Handled = True
                        ' The editor is hidden before the active cell moves and shown again on the
                        ' new cell; only Enter passes True as ShowEditor's last argument.
                        HideEditor(True)
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        ShowEditor(intNextRow, intNextCol, True, True)
                    End If
                Case Keys.Up
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' The top row has nothing above it, so Up is left to the editor.
                        If m_curRow = 0 Then Exit Try

                        SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Up, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        ShowEditor(intNextRow, intNextCol, True, False)
                    End If
                Case Keys.Down
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' The same bound applies for Down, at RowCount - 1.
                        If m_curRow = Me.spd1_Main.RowCount - 1 Then Exit Try

                        SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Down, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        ShowEditor(intNextRow, intNextCol, True, False)
                    End If
                Case Keys.Left
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Left leaves the cell only when the editor is read-only or the caret sits
                        ' at the very start with nothing selected; otherwise the arrow moves the
                        ' caret inside the text.
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If Not (.ReadOnly OrElse .SelectionStart = 0 And .SelectionLength = 0) Then Exit Try

                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If Not .ReadOnly AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                            End With
                        End If

                        SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Left, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        ShowEditor(intNextRow, intNextCol, True, False)
                    End If
                Case Keys.Right
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' The rightmost displayed column is ColCnt_Dsp - 1.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        ' Right leaves the cell only when the editor is read-only or the caret is
                        ' at the end with no selection; e.g. with text "123", a caret at 3 moves
                        ' on and a caret at 1 stays. Among combos only cboEditor_Bikou is checked,
                        ' so other combos move right at once.
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    'OK
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    'OK
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GcComboBox Then
                            With CType(sender, GcComboBox)
                                If .Name = "cboEditor_Bikou" Then

                                    If Not .ReadOnly AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                        Exit Try
                                    End If
                                End If

                            End With
                        End If


                        SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SearchDirection.Right, intNextRow, intNextCol)
                        If intNextRow = m_curRow AndAlso intNextCol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        Me.spd1_Main.SetActiveCell(intNextRow, intNextCol)
                        ShowEditor(intNextRow, intNextCol, True, False)
                    End If
                Case Keys.I                         '行挿入
                    ' The shortcut is marked handled before the checks, so Ctrl+I, Ctrl+U and
                    ' Ctrl+D are consumed even when the menu item is disabled.
                    If e.Control And Not e.Alt And Not e.Shift Then
                        e.Handled = True
                        ' ChangeMenuEnabled must return 0 and the item must then be enabled before
                        ' its Click handler is called directly; any message it puts in strErrMsg
                        ' is shown in Finally.
                        If ChangeMenuEnabled(m_curRow, strErrMsg) = 0 Then
                            If mnuRowIns.Enabled Then mnuRowIns_Click(mnuRowIns, Nothing)
                        End If
                    End If
                Case Keys.U                         '行上移動
                    If e.Control And Not e.Alt And Not e.Shift Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrMsg) = 0 Then
                            If mnuRowUp.Enabled Then mnuRowUp_Click(mnuRowUp, Nothing)
                        End If
                    End If
                Case Keys.D                         '行下移動
                    If e.Control And Not e.Alt And Not e.Shift Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strErrMsg) = 0 Then
                            If mnuRowDown.Enabled Then mnuRowDown_Click(mnuRowUp, Nothing)
                        End If
                    End If

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Also returned after an exception, with whatever Handled held at that point.
        Return e.Handled
    End Function
End Class
