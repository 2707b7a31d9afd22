' Commits the value of a floating editor control back into the multi-row spread grid and moves
' that editor between grid cells from the keyboard. CellUpdateFromEditor reads the editor's
' Modified flag and value according to its runtime type. It writes the value into the cell at the
' record's first physical row plus the field's Dan offset, then calls the field's follow-up
' routine. FncItiranKeyDown calls it on Enter before searching the next cell, and every move hides
' the editor, sets the active cell and shows an editor there. All of this shares m_curEditor,
' m_curRow, m_curCol and m_SpdInfo, and each method reports errors through one message box in its
' Finally block.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "入力処理(CELL)"

    ''' <summary>
    ''' Writes the current editor's value into its grid cell and runs that field's recalculation.
    ''' PI_NewFocusCtl is where focus ends up afterwards; when omitted, focus returns to the editor
    ''' itself.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional PI_NewFocusCtl As Control = Nothing)
        ' Any text left in strTrgMsg when Finally runs is shown as a warning, so validation exits
        ' and caught exceptions report through the same path.
        Dim strTrgMsg As String = ""
        Try
            Dim iTgtCol As Integer = -1
            Dim intRow As Integer
            Dim blnModify As Boolean = False
            Dim strTgtText As String = ""
            Dim decTgtValue As Decimal = 0    '-- 数値入力の場合に確定値を受け取る
            Dim strTgtValue As String = "" 'cboエディタの入力
            Dim strTgtText2 As String = "" 'cboエディタの表示
            Dim strTrg As String
            Dim blnHasData As Boolean = False

            If m_curEditor Is Nothing Then Exit Sub

            'フォーカスをボタンに移す（入力値を確定させる）
            Me.ActiveControl = btnF12
            ' Focus has just been moved to btnF12 so the editor commits its typed text before
            ' Modified, Value or Text are read below; focus is then placed on the editor or on the
            ' requested control.
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor  'フォーカスを現在のアクティブセルにもどす
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' A logical record spans DanSuu physical rows, and this rounds down to its first row;
            ' with DanSuu = 2 and m_curRow = 5, intRow = 5 - 1 = 4, and each field's Dan offset is
            ' added to 4.
            intRow = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            '-- スプレッドのカラム位置を設定
            If IsNumeric(m_curEditor.Tag) Then iTgtCol = CType(m_curEditor.Tag, Integer)
            ' The editor's Tag must hold a numeric fldId index; otherwise nothing is written and
            ' the message is shown.
            If iTgtCol = -1 Then
                strTrgMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                                & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If

            '-- エディタコントロール毎の処理
            Select Case TypeName(m_curEditor)
                ' Matching is on the TypeName string, so an editor of any other class leaves
                ' blnModify False and the method exits before writing.
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        blnModify = .Modified
                        strTgtText = .Text
                    End With
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        blnModify = .Modified
                        decTgtValue = .Value
                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        blnModify = .Modified
                        ' A cleared date leaves strTgtText empty, so the SELL_BY_YMD cell is
                        ' written with an empty value.
                        If CType(CType(m_curEditor, Ctl_GcColorDate).Value, Date?).HasValue Then
                            strTgtText = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        blnModify = .Modified
                        ' In a drop-down list the stored value comes from the selected item's Tag
                        ' and the display text from its Text, and only the DENKU_RM branch uses
                        ' these; an editable combo supplies its trimmed text instead.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim iTgtIdx As Integer = .SelectedIndex
                            strTgtValue = .SelectedItem.Tag
                            strTgtText2 = .SelectedItem.Text

                        Else
                            strTgtText = Trim(.Text)
                        End If
                    End With
            End Select
            ' An unmodified editor writes nothing and does not enable the update button.
            If Not blnModify Then Exit Sub

#Disable Warning BC42016 ' 暗黙的な型変換です。  'SpreadのCell値をRsetなどに設定する場合は、Cellの情報(Dan,Retu,DateTyp)に合せる必要がある。
            ' The record's current DENKU_CD cell is read before any field branch runs and passed
            ' to FK07_GetDenkuIdx together with m_Denku.
            strTrg = SpdComm.GetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu)

            '伝区Idxを再取得
            FK07.FK07_GetDenkuIdx(m_Denku, strTrg)

            ' Each branch writes its cell through SpdComm and then tests blnHasData; that flag
            ' gates the follow-up routine and, at the end, enabling of the update button.
            Select Case iTgtCol
                Case fldId.DENKU_RM : '伝区

                    ' The combo's Tag value goes into the DENKU_CD cell, and the display name goes
                    ' into DENKU_RM only when that write reports data.
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, m_SpdInfo.Fld(fldId.DENKU_CD).Retu, strTgtValue, blnHasData)

                    If blnHasData Then '表示名をセット
                        SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.DENKU_RM).Dan, m_SpdInfo.Fld(fldId.DENKU_RM).Retu, strTgtText2, False)
                        SpdInput_On_Denku(intRow, True)

                    End If
                '-------------------------------
                Case fldId.HIN_CD : '品番
                    '-- 品番マスタから該当データ(gtypHin_Rec)を取得
                    If strTgtText = "" Then
                        '入力クリア ==> lost focus時の処理と同等の処理を行う
                        m_MeisaiInput_Hin.Initialize()
                    ElseIf strTgtText = m_MeisaiInput_Hin.HIN_CD Then
                        '変更なし

                    ElseIf FK02.FK02_Search_Hin(strTgtText, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 1, 0, 0, "", 0, 0, 0, 0) = 0 Then
                        ' A return value of 0 means the search found the item, whose record is
                        ' copied for use by the row routines below.
                        m_MeisaiInput_Hin = FK02.gusrFK02_Hin
                    Else
                        'なければクリア
                        CType(m_curEditor, Ctl_GcColorText).Text = ""
                        ' Resetting Modified together with the text stops the rejected code from
                        ' being committed again, and emptying strTgtText sends the row down the
                        ' clear path below.
                        CType(m_curEditor, Ctl_GcColorText).Modified = False
                        m_MeisaiInput_Hin.Initialize()
                        strTgtText = ""
                    End If

                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu, strTgtText, blnHasData)


                    ' Empty text runs the clear routine and any other text fills the row from
                    ' m_MeisaiInput_Hin.
                    If blnHasData Then
                        If strTgtText = "" Then
                            '-- 入力クリアの場合の処理
                            SpdInput_On_HinCd_Clear(intRow, True)
                        Else
                            SpdInput_On_HinCd_Input(intRow, m_MeisaiInput_Hin, True)
                        End If
                        ' Pending window messages are processed here, after the row has been
                        ' refilled.
                        Application.DoEvents()
                    End If

                '-------------------------------
                Case fldId.SOUKO_CD : '倉庫

                    ' This branch writes from m_MeisaiInput_Souko rather than the editor text;
                    ' only when no code is held does it search by the name typed in
                    ' txtEditorStr_Nm.
                    If m_MeisaiInput_Souko.SOUKO_CD.Trim = "" Then
                        '-- 名称のみを入力し、コードを入力していない場合、名称による再検索処理を行う
                        '倉庫マスタから検索   倉庫名が入力されている場合、あいまい検索を行う
                        FK02.FK02_Search_Souko(txtEditorStr_Nm.Text.Trim, False, FK02.FK02Siyokbn.SiyoAll, "", -1)
                        ' Code, name and JIGYOU_CD are all copied from the search result so the
                        ' held record stays consistent.
                        m_MeisaiInput_Souko.SOUKO_CD = FK02.gusrFK02_Souko.SOUKO_CD
                        m_MeisaiInput_Souko.SOUKO_RM = FK02.gusrFK02_Souko.SOUKO_RM
                        m_MeisaiInput_Souko.Souko_JIGYOU_CD = FK02.gusrFK02_Souko.JIGYOU_CD
                    End If

                    ' The name is written into SOUKO_RM only when the code write reports data, and
                    ' then the row's cell states are refreshed.
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, m_MeisaiInput_Souko.SOUKO_CD, blnHasData)
                    If blnHasData Then
                        SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, m_MeisaiInput_Souko.SOUKO_RM, False)
                        SpdSetCellState_OneLine(intRow)

                    End If

                Case fldId.LOT_NO : 'ロットNo
                    ' The lot number is written first, then LOT_IN_YMD from m_MeisaiInput_LotNo,
                    ' and the lot-number write's blnHasData result is passed on to
                    ' SpdInput_On_LotNo.
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.LOT_NO).Dan, m_SpdInfo.Fld(fldId.LOT_NO).Retu, strTgtText, blnHasData)
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.LOT_IN_YMD).Dan, m_SpdInfo.Fld(fldId.LOT_IN_YMD).Retu, m_MeisaiInput_LotNo.LOT_IN_YMD, True)
                    SpdInput_On_LotNo(intRow, blnHasData)
                Case fldId.SELL_BY_YMD
                    ' Written through the date setter, and strTgtText is empty when the date was
                    ' cleared.
                    SpdComm.SetCellValue_Date(spd1_Main, intRow + m_SpdInfo.Fld(fldId.SELL_BY_YMD).Dan, m_SpdInfo.Fld(fldId.SELL_BY_YMD).Retu, strTgtText, blnHasData)
                Case fldId.G_TANKA_FL
                    ' The item record is reloaded from the row's own HIN_CD cell, so
                    ' SpdInput_On_GTankaFl works with this row's item and not the last one looked
                    ' up elsewhere.
                    Dim strHinCdRuiCd As String = SpdComm.GetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
                    FK02.FK02_Search_Hin(strHinCdRuiCd, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0)
                    m_MeisaiInput_Hin = FK02.gusrFK02_Hin

                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu, strTgtText, blnHasData)
                    If blnHasData Then
                        SpdInput_On_GTankaFl(intRow, m_MeisaiInput_Hin)
                    End If
                ' 入数 and ケース share one handler, and iTgtCol picks the target cell.
                Case fldId.CASE_SUR, fldId.IRI_SUR
                    ' Both fields share one path and take Dan and Retu from iTgtCol, so the value
                    ' lands in whichever of the two cells was edited.
                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + m_SpdInfo.Fld(iTgtCol).Dan, m_SpdInfo.Fld(iTgtCol).Retu, decTgtValue, blnHasData)
                    If blnHasData Then
                        SpdInput_On_IriSur_CaseSur(intRow, True, True)
                    End If

                Case fldId.JUR
                    ' The numeric value from the number editor is stored, and the row is
                    ' recalculated only when the write reports data.
                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, decTgtValue, blnHasData)
                    If blnHasData Then
                        SpdInput_On_Jur(intRow, True)
                    End If
                Case fldId.SUR
                    ' Same pattern as the field above, with SpdInput_On_Sur as the follow-up
                    ' routine.
                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, decTgtValue, blnHasData)
                    If blnHasData Then
                        SpdInput_On_Sur(intRow, True)
                    End If
                Case fldId.TANI_NM
                    ' The text goes through Com06_StrCut with length 4 and is trimmed before it is
                    ' stored.
                    strTgtText = Com06.Com06_StrCut(strTgtText, 4, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan, m_SpdInfo.Fld(fldId.TANI_NM).Retu, strTgtText, blnHasData)

                Case fldId.TANKA
                    ' Stores the value and, when data is present, recalculates the row through
                    ' SpdInput_On_Tanka.
                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, decTgtValue, blnHasData)
                    If blnHasData Then
                        SpdInput_On_Tanka(intRow, True)
                    End If
                Case fldId.KIN
                    ' Only the totals are refreshed here; the row is not recalculated.
                    SpdComm.SetCellValue_Decimal(spd1_Main, intRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, decTgtValue, blnHasData)
                    If blnHasData Then
                        RefreshTotal(intRow)
                    End If
                Case fldId.HIN_NM1, fldId.KIKAKU
                    ' Both fields store the editor text as typed, taking Dan and Retu from
                    ' iTgtCol, and run no follow-up routine.
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(iTgtCol).Dan, m_SpdInfo.Fld(iTgtCol).Retu, strTgtText, blnHasData)
                Case fldId.BIKOU
                    'strTgtTextから複数行かどうかを判断する⇒複数行なら1-2行目を抽出。

                    Dim str1 As String = "" : Dim str2 As String = ""
                    If strTgtText <> "" Then
                        Dim SplitList As List(Of String) = New List(Of String)
                        ' CRLF and LF are both turned into CR before splitting, so "ab" CRLF "cd"
                        ' gives two entries; a trailing line break adds one extra empty entry.
                        Dim lines As String() = New IO.StringReader(strTgtText).ReadToEnd().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(vbCr)
                        For Each Rec As String In lines
                            SplitList.Add(Rec)
                        Next

                        ' A single line writes only the upper cell, so the lower 備考２ cell keeps its
                        ' previous value.
                        If SplitList.Count - 1 = 0 Then '単一行の場合

                            ' The single line is trimmed, cut to 20 through Com06_StrCut and
                            ' written into BIKOU.
                            str1 = Com06.Com06_StrCut(SplitList(0).Trim, 20, "L", False).Trim
                            SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, str1, blnHasData)
                        Else '複数行の場合

                            ' Only entries 0 and 1 are used; with three lines the third is
                            ' dropped, and blnHasData ends up holding the BIKOU2 write's result.
                            For iLoop = 0 To SplitList.Count - 1
                                Select Case iLoop
                                    Case 0
                                        str1 = Com06.Com06_StrCut(SplitList(iLoop).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, str1, blnHasData)

                                    Case 1
                                        str2 = Com06.Com06_StrCut(SplitList(iLoop).Trim, 20, "L", False).Trim
                                        SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.BIKOU2).Dan, m_SpdInfo.Fld(fldId.BIKOU2).Retu, str2, blnHasData)

                                End Select

                            Next
                        End If

                    Else
                        ' Clearing the text empties BIKOU only, and BIKOU2 is left as it was.
                        str1 = ""
                        SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.BIKOU).Dan, m_SpdInfo.Fld(fldId.BIKOU).Retu, str1, blnHasData)
                    End If

                Case fldId.BIKOU2
                    ' Cut to 20 through Com06_StrCut and trimmed, the same limit applied to each
                    ' line of BIKOU.
                    strTgtText = Com06.Com06_StrCut(strTgtText, 20, "L", False).Trim
                    SpdComm.SetCellValue_String(spd1_Main, intRow + m_SpdInfo.Fld(fldId.BIKOU2).Dan, m_SpdInfo.Fld(fldId.BIKOU2).Retu, strTgtText, blnHasData)

                Case Else
                    ' A Tag that is numeric but names no handled field ends here with the same
                    ' message, and no cell is written.
                    strTrgMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                                & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select
#Enable Warning BC42016 ' 暗黙的な型変換です。

            '更新ボタンを有効にする
            If blnHasData Then ChangeKosinBtnStateToCanUse()
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the exception
            ' text, this class's type name and the method name.
            strTrgMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The single place where errors are shown, titled with C_GAMEN_NAME.
            If strTrgMsg <> "" Then MessageBox.Show(strTrgMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' Tab is taken over only while a cell editor has focus, so it moves to the next grid cell
    ''' instead of the next form control.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' The test looks at characters 4 to 9 of the control name; for "txtEditorStr_Nm" that
        ' gives "Editor".
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            '-- カレントCELLがエディタで表示されている場合の処理
            '-- エディタコントロールに非表示イベントを発生させてから次のcelllへ
            Select Case keyData
                Case Keys.Tab
                    ' Returning True stops the base class from also moving focus for the same Tab.
                    Call Com09.SetFocusToNextControl(Me, MainSpread, True, True, True)
                    Return True
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

#Region "キーイベント"

    ''' <summary>
    ''' Handles navigation and shortcut keys raised by the grid editors. It returns e.Handled, which
    ''' is True only when a cell move or a Ctrl shortcut used the key.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean


        ' Messages set by the branches or by ChangeMenuEnabled are shown once in Finally.
        Dim strTgtMsg As String = ""
        Try
            '-- ドロップダウン表示中は処理しない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            '-- イベントを発生したコントロール毎の処理
            Select Case e.KeyCode

                '--------------------------------------------------------------
                '-- エンター
                '--------------------------------------------------------------
                Case Keys.Enter
                    ' Enter with no modifier commits the editor before moving, and it moves only
                    ' to the next editable cell.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        'CELLをエディタからレンジに戻す
                        Dim iNewRow As Integer, iNewCol As Integer
                        CellUpdateFromEditor()
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, iNewRow, iNewCol)
                        ' When the search returns the current cell there is nowhere to go;
                        ' e.Handled stays False and the key is left unhandled.
                        If iNewRow = m_curRow AndAlso iNewCol = m_curCol Then Exit Try
                        e.Handled = True
                        ' Order matters: the old editor is hidden, the grid's active cell moves,
                        ' and only then is an editor shown at the new position.
                        Call HideEditor(True)
                        spd1_Main.SetActiveCell(iNewRow, iNewCol)
                        Call ShowEditor(iNewRow, iNewCol, True, True)
                    End If
                    '--------------------------------------------------------------
                    '-- 上
                    '--------------------------------------------------------------
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The top row has no cell above it, so the key is left unhandled.
                        If m_curRow = 0 Then Exit Try

                        '次のセルを検索
                        Dim iNewRow As Integer, iNewCol As Integer
                        ' Arrow moves skip CellUpdateFromEditor and go straight to the cell search
                        ' and editor swap.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, iNewRow, iNewCol)
                        If iNewRow = m_curRow AndAlso iNewCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        spd1_Main.SetActiveCell(iNewRow, iNewCol)
                        Call ShowEditor(iNewRow, iNewCol, True, False)
                    End If
                    '--------------------------------------------------------------
                    '-- 下
                    '--------------------------------------------------------------
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Down stops at the grid's last row.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        '次のセルを検索
                        Dim iNewRow As Integer, iNewCol As Integer
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, iNewRow, iNewCol)
                        If iNewRow = m_curRow AndAlso iNewCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        spd1_Main.SetActiveCell(iNewRow, iNewCol)
                        Call ShowEditor(iNewRow, iNewCol, True, False)
                    End If
                    '--------------------------------------------------------------
                    '-- 左
                    '--------------------------------------------------------------
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Column 0 has nothing to its left.
                        If m_curCol = 0 Then Exit Try

                        'カーソルが先頭にある場合のみ移動する
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                ' And binds tighter than OrElse, so this reads as ReadOnly OrElse
                                ' (caret at 0 with no selection); in any other case Left just
                                ' moves the caret inside the text.
                                If .ReadOnly OrElse .SelectionStart = 0 And .SelectionLength = 0 Then
                                    '通過
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                ' Same rule as the text box, written as a negated test.
                                If Not .ReadOnly AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                            End With
                        End If

                        '次のセルを検索
                        Dim iNewRow As Integer, iNewCol As Integer
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, iNewRow, iNewCol)

                        If iNewRow = m_curRow AndAlso iNewCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        spd1_Main.SetActiveCell(iNewRow, iNewCol)
                        Call ShowEditor(iNewRow, iNewCol, True, False)

                    End If
                    '--------------------------------------------------------------
                    '-- 右
                    '--------------------------------------------------------------
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' The right edge is the last displayed column, ColCnt_Dsp - 1, and not the
                        ' grid's full column count.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        'カーソルが末尾にある場合のみ移動する
                        If TypeOf (sender) Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                ' Right leaves the cell only when the caret sits after the last
                                ' character with nothing selected, or when the box is read-only.
                                If .ReadOnly OrElse .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    '通過
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcNumber Then
                            With CType(sender, GcNumber)
                                If .ReadOnly OrElse .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    '通過
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf (sender) Is GcComboBox Then
                            With CType(sender, GcComboBox)
                                ' Only cboEditor_Bikou keeps Right for caret movement; any other
                                ' combo moves to the next cell at once.
                                If .Name = "cboEditor_Bikou" Then
                                    If Not .ReadOnly AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                                End If
                            End With

                        End If


                        '次のセルを検索
                        Dim iNewRow As Integer, iNewCol As Integer
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, iNewRow, iNewCol)

                        If iNewRow = m_curRow AndAlso iNewCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor(True)
                        spd1_Main.SetActiveCell(iNewRow, iNewCol)
                        Call ShowEditor(iNewRow, iNewCol, True, False)
                    End If
                    '--------------------------------------------------------------
                    '-- s
                    '--------------------------------------------------------------
                Case Keys.S
                    ' The shortcut is marked handled before the menu check, so the key is consumed
                    ' even when the action does not run.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        ' A nonzero result stops the shortcut, and any message it placed in
                        ' strTgtMsg is shown in Finally.
                        If ChangeMenuEnabled(m_curRow, strTgtMsg) <> 0 Then Exit Try

                        ' The menu handler runs only if ChangeMenuEnabled left the menu item
                        ' enabled.
                        If StockMenu.Enabled Then Call mnuZaiko_Click(StockMenu, Nothing)

                    End If
                    '--------------------------------------------------------------
                    '-- i
                    '--------------------------------------------------------------
                Case Keys.I
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strTgtMsg) <> 0 Then Exit Try

                        ' Same pattern as Ctrl+S, running the row-insert menu handler.
                        If mnuRowIns.Enabled Then Call mnuRowIns_Click(mnuRowIns, Nothing)

                    End If
                    '--------------------------------------------------------------
                    '-- u
                    '--------------------------------------------------------------
                Case Keys.U
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strTgtMsg) <> 0 Then Exit Try

                        ' Same pattern, running the row-up menu handler.
                        If mnuRowUp.Enabled Then Call mnuRowUp_Click(mnuRowUp, Nothing)

                    End If
                    '--------------------------------------------------------------
                    '-- d
                    '--------------------------------------------------------------
                Case Keys.D
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, strTgtMsg) <> 0 Then Exit Try

                        ' Same pattern, running the row-down menu handler.
                        If mnuRowDown.Enabled Then Call mnuRowDown_Click(mnuRowUp, Nothing)

                    End If

            End Select

        Catch ex As Exception
            ' Builds the same exception message as CellUpdateFromEditor does, naming this class
            ' and method.
            strTgtMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strTgtMsg <> "" Then MessageBox.Show(strTgtMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


        ' Tells the caller whether the key was used, so an unhandled key keeps its normal effect.
        Return e.Handled
    End Function

#End Region

End Class
