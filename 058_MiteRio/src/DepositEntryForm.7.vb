' Runs in-place cell editing on a spread grid where each record spans DanSuu grid rows. SetEditor
' picks and configures an editor control for the field under m_curRow/m_curCol, and
' EditorUpdateFromCell loads the cell's value into it. ResizeEditor lays the editor over the cell,
' and CellUpdateFromEditor writes the edited value back along with the hidden code cells and
' display cells that depend on it. The editor's Tag carries the field index from SetEditor to
' CellUpdateFromEditor. HideEditor commits, hides and clears m_curEditor. ProcessDialogKey sends
' Tab from any editor to the next control.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

    '--------------------------------------------------------------
    '伝区
    '--------------------------------------------------------------

    '--------------------------------------------------------------
    '口座
    '--------------------------------------------------------------

    '------------------------------------------------
    'エディタセット処理(スプレッドからエディタへのデータ移動)
    'in m_curRow 更新行
    '   m_curCol 更新列
    '------------------------------------------------
    Private Sub SetEditor()
        ' sErrInfo collects exception text, and the Finally block shows it in a message box only
        ' when it is non-empty, so errors here are reported to the user and not rethrown.
        Dim sErrInfo As String = ""
        Dim nFldIdx As Integer

        Try
            '編集可能なセルのみエディタを割り当てる
            If m_curRow >= 0 AndAlso m_curCol >= 0 AndAlso SpdComm.GetCellState_Editable(Me.spd1_Main, m_curRow, m_curCol) Then

                ' Only the field index is needed here; the last out argument, which
                ' EditorUpdateFromCell uses as the record's first grid row, is discarded.
                Dim dummy As Integer
                SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, nFldIdx, dummy)

                ' Fields 1 and 2 get combos, 3, 8 and 9 share one text editor, 4 and 5 share a
                ' date editor and 7 gets the numeric editor; any other index, such as 6, gets no
                ' editor.
                Select Case nFldIdx
                    Case 1
                        m_curEditor = cboEditor_Denku

                    Case 2
                        m_curEditor = cboEditor_Koza

                    Case 3
                        '摘要
                        With Me.txtEditorStr_Nm
                            ' txtEditorStr_Nm is reconfigured by fields 3, 8 and 9, so each case
                            ' must set every property it depends on; nothing is reset between
                            ' uses.
                            .MaxLength = 10
                            .Format = "H"
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .ImeMode = Windows.Forms.ImeMode.Off
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm

                    Case 4, 5
                        m_curEditor = Me.txtEditorYmd

                    Case 7
                        With txtEditorNum
                            ' The limits of eleven nines pair with the 11 passed to
                            ' SetInputFields, and SetDisplayFields shows thousands separators with
                            ' no decimals.
                            .orgMinValue = -99999999999
                            .orgMaxValue = 99999999999
                            .SetInputFields(11, 0, "")
                            .SetDisplayFields(0, ",")
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorNum

                    Case 8
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = Windows.Forms.ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With
                        m_curEditor = Me.txtEditorStr_Nm

                    Case 9
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = Windows.Forms.ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            ' Field 9 cannot be typed into; only the side button is usable, and
                            ' CellUpdateFromEditor takes field 9's code and name from
                            ' m_MeisaiInput_Sirsk rather than from this text.
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True
                        End With
                        m_curEditor = Me.txtEditorStr_Nm
                    Case Else
                        m_curEditor = Nothing
                End Select
            Else
                m_curEditor = Nothing
            End If

            If Not m_curEditor Is Nothing Then
                ' CellUpdateFromEditor reads this Tag to choose which grid cells to write, and
                ' treats a non-numeric Tag as an error.
                m_curEditor.Tag = nFldIdx
            End If

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message names this class
            ' and method.
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            sErrInfo = ex.Message & vbCrLf & vbCrLf & _
                      stFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                      stFrm.GetMethod.Name
        Finally
            If Not sErrInfo = "" Then
                MessageBox.Show(sErrInfo, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '--------------------------------------------------------------
    'エディタデータ更新処理(セルからエディタへの更新)
    '--------------------------------------------------------------
    Private Sub EditorUpdateFromCell()
        Dim sErrInfo As String = ""
        Dim nDanIdx As Integer
        Dim nFldIdx As Integer
        Dim nSelectIdx As Integer = 0
        Dim sTemp As String
        Dim dTemp As Decimal
        Dim InpSts As ValueSignControl = ValueSignControl.NoControl
        Dim wkDenkuIdx As Integer
        Dim wkKozaIdx As Integer
        Dim wkKozaCd As String
        Dim stSpdCell As SpdComm2.gtypSpdFldInfo

        Try
            ' SetEditor must have chosen an editor first; with none, nothing is loaded and the
            ' lookup variables below are not reset.
            If m_curEditor Is Nothing Then Exit Sub

            'スプレッドから差分のセル取得
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, nFldIdx, nDanIdx)

            '伝区
            stSpdCell = m_SpdInfo.Fld(12)
            ' Hidden field 12 holds the record's denku code, read at the record's first row plus
            ' the field's row offset Dan, in column Retu; its index into m_Denku drives the amount
            ' sign and the denku combo selection.
            sTemp = SpdComm.GetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu)

            '伝区Idx取得
            wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, sTemp)

            ' Dispatch is on the runtime type name as a string, so an editor class whose name is
            ' not listed here is shown without loading any value.
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case "Ctl_GcColorNum"
                    dTemp = SpdComm.GetCellValue_Decimal(Me.spd1_Main, m_curRow, m_curCol)
                    If nFldIdx = 7 Then  '金額の場合
                        Dim nKngFugo As Integer
                        ' The sign is the product of the two denku signs: SUR_FUGO -1 and
                        ' TANKA_FUGO 1 give -1. If either is 0, the product is 0 and KNG_FUGO is
                        ' used instead.
                        nKngFugo = m_Denku(wkDenkuIdx).SUR_FUGO * m_Denku(wkDenkuIdx).TANKA_FUGO
                        If nKngFugo = 0 Then
                            nKngFugo = m_Denku(wkDenkuIdx).KNG_FUGO
                        End If

                        ' With sign -1, an amount of -500 or 0 sets ValueSign to Negative. An
                        ' amount of 300 already in such a row keeps NoControl, so the existing
                        ' positive value can still be loaded.
                        If nKngFugo = -1 AndAlso dTemp <= 0 Then
                            InpSts = ValueSignControl.Negative
                        Else
                            InpSts = ValueSignControl.NoControl
                        End If

                    End If
                    '金額エディター
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = InpSts
                        .Value = dTemp
                        .Modified = False
                    End With
                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(Me.spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case "Ctl_GcColorCombo"
                    Select Case nFldIdx
                        Case 1  '伝区Idx
                            nSelectIdx = wkDenkuIdx
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = wkDenkuIdx
                                .Modified = False
                            End With
                        Case 2  '口座
                            ' Hidden field 13 holds the account code, which is mapped to its
                            ' position in _bankAccounts; the combo's item order must therefore
                            ' match _bankAccounts.
                            stSpdCell = m_SpdInfo.Fld(13)
                            wkKozaCd = SpdComm.GetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu)
                            wkKozaIdx = FK07.FK07_GetKozaIdx(_bankAccounts, wkKozaCd)
                            ' An unknown or empty account code selects the first account rather
                            ' than leaving the combo unselected.
                            If wkKozaIdx < 0 Then 'ない時
                                wkKozaIdx = 0
                            End If
                            '選択口座
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .SelectedIndex = wkKozaIdx
                                .Modified = False
                            End With
                        Case 8
                            With DirectCast(m_curEditor, Ctl_GcColorCombo)
                                .Text = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                                .Modified = False
                            End With
                    End Select

            End Select

            'カレントセル⇔隠し項目の照らし合わせに使用する変数を初期化
            m_MeisaiInput_Koza.Initialize()
            ' Both lookup holders are cleared on every load, so a value looked up for an earlier
            ' cell cannot be written by field 9's commit, which copies m_MeisaiInput_Sirsk into
            ' the grid.
            m_MeisaiInput_Sirsk.Initialize()

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            sErrInfo = ex.Message & vbCrLf & vbCrLf & _
                      stFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                      stFrm.GetMethod.Name
        Finally
            If Not sErrInfo = "" Then
                MessageBox.Show(sErrInfo, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '------------------------------------------------
    'エディタの大きさ合わせ処理
    '   in m_curEditor
    '------------------------------------------------
    Private Sub ResizeEditor()
        Dim rcCell As Rectangle = New Rectangle
        If Not m_curEditor Is Nothing Then
            ' The editor is inset 2 pixels on each side: a 100×20 cell at (50,40) yields a 96×16
            ' editor at (52,42), leaving the cell border visible.
            rcCell = SpdComm.GetCellRectangle(Me.DetailSheet, Me.spd1_Main, m_curRow, m_curCol)
            m_curEditor.Width = rcCell.Width - 4
            m_curEditor.Height = rcCell.Height - 4
            m_curEditor.Left = rcCell.Left + 2
            m_curEditor.Top = rcCell.Top + 2
        End If
    End Sub

    '------------------------------------------------
    'エディタを隠す処理
    '   in m_curEditor
    '------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim sErrInfo As String = ""

        Try
            ' Hiding always commits first, so an edit in progress reaches the grid before the
            ' editor disappears.
            If m_curEditor Is Nothing Then Exit Sub

            'セルデータ更新処理
            CellUpdateFromEditor()

            m_curEditor.Hide()  'これがないとSetFocusにて無限ループになる
            ' Passing False leaves focus where the commit put it, for callers that move focus
            ' elsewhere themselves.
            If PI_SpdFocus Then
                Me.DetailSheet.Focus() 'スプレッドにフォーカスを移す
            End If
            ' With m_curEditor cleared, EditorUpdateFromCell, ResizeEditor, HideEditor and
            ' CellUpdateFromEditor do nothing until SetEditor assigns a new editor.
            m_curEditor = Nothing   'エディタなしにする

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            sErrInfo = ex.Message & vbCrLf & vbCrLf & _
                      stFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                      stFrm.GetMethod.Name
        Finally
            If Not sErrInfo = "" Then
                MessageBox.Show(sErrInfo, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '------------------------------------------------
    'セルデータ更新処理(エディタの値を更新)
    '   in m_curEditor  エディタコントロール
    '                   エディタの更新が必要な場合Enterキーを発行する事
    '   PI_NewFocusCtl  エディタ後に移すコントロール(Nothing時エディタを継続)
    '------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Windows.Forms.Control = Nothing)

        Dim sErrInfo As String = ""
        Dim nFldIdx As Integer = -1
        Dim nDanIdx As Integer
        Dim bModified As Boolean = False
        Dim sText As String = ""
        Dim dNum As Decimal = 0
        Dim nCboIdx As Integer = 0
        Dim sCboDanCd As String = ""
        Dim sCboDanNm As String = ""
        Dim wkDenkuIdx As Integer
        Dim bRet As Boolean = False


        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' Focus passes through btnF12 before landing on its target, so the editor leaves focus
            ' even when the target is the editor itself.
            Me.ActiveControl = btnF12

            'フォーカス先の移動
            If PI_NewFocusCtl Is Nothing Then
                '現セルにもどす
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            '各単位行先頭のRow位置を求める
            nDanIdx = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' nDanIdx is the record's first grid row: with DanSuu 2 and m_curRow 7, 7 - 1 = 6. The
            ' Tag set by SetEditor gives the field; a missing or non-numeric Tag leaves -1, which
            ' is reported below.
            If IsNumeric(m_curEditor.Tag) Then
                nFldIdx = CInt(m_curEditor.Tag)
            End If

            If nFldIdx = -1 Then
                sErrInfo = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                           "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                ' Exit Sub inside Try still runs Finally, so this message is shown.
                Exit Sub
            End If

            'エディタから値を取得
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        bModified = .Modified
                        sText = .Text
                    End With
                Case "Ctl_GcColorNum"
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        bModified = .Modified
                        dNum = .Value.GetValueOrDefault()
                    End With
                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        bModified = .Modified
                        ' An empty date leaves sText as "", which writes a blank date to the cell.
                        If .Value IsNot Nothing Then
                            sText = Trim(.Text)
                        End If
                    End With
                Case "Ctl_GcColorCombo"
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        bModified = .Modified
                        ' A DropDownList combo yields an index, the code from the item's Tag and
                        ' the display text. Other styles yield typed text. An index of -1 leaves
                        ' the code and name empty.
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            nCboIdx = .SelectedIndex
                            If nCboIdx >= 0 Then
                                sCboDanCd = CStr(.SelectedItem.Tag)
                                sCboDanNm = .SelectedItem.Text
                            End If
                        Else
                            sText = Trim(.Text)
                        End If
                    End With
            End Select

            ' An unmodified editor writes nothing, adds no row and does not enable the update
            ' button.
            If bModified = False Then Exit Sub

            '伝区区分取得
            Dim stSpdCell As SpdComm2.gtypSpdFldInfo
            Dim sTemp As String
            stSpdCell = m_SpdInfo.Fld(12)
            sTemp = SpdComm.GetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu)
            '伝区Idx取得
            wkDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, sTemp)

            '値セット
            Select Case nFldIdx
                Case 1  '伝区
                    stSpdCell = m_SpdInfo.Fld(12)
                    ' The hidden code is written first; the visible name in field 1 and
                    ' SpdInput_On_Denku follow only when that write succeeds.
                    SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sCboDanCd, bRet)
                    If bRet = True Then
                        stSpdCell = m_SpdInfo.Fld(1)
                        SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sCboDanNm)

                        'コントロールセット
                        SpdInput_On_Denku(nDanIdx, True)  '貸借
                    End If

                Case 2  '口座No
                    stSpdCell = m_SpdInfo.Fld(13)
                    ' nCboIdx indexes _bankAccounts directly, the same ordering that
                    ' EditorUpdateFromCell relies on; on success, the account name and its type
                    ' name (field 6) are filled in too.
                    SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, _bankAccounts(nCboIdx).KOZA_CD, bRet)
                    If bRet = True Then
                        stSpdCell = m_SpdInfo.Fld(2)
                        SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, _bankAccounts(nCboIdx).KOZA_NM)

                        stSpdCell = m_SpdInfo.Fld(6)
                        SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, GetKozaSyuNm(_bankAccounts(nCboIdx).KOZA_SYU))
                    End If

                Case 4  '手形期日
                    stSpdCell = m_SpdInfo.Fld(4)
                    SpdComm.SetCellValue_Date(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sText, bRet)
                    ' When a non-blank bill date is accepted, the payment date in field 5 is
                    ' recalculated as that date plus TEGATA_SITE days. For example, a site of 30
                    ' gives 30 days later. It is formatted as yyyyMMdd with invariant culture, and
                    ' any payment date already entered is overwritten.
                    If bRet AndAlso sText.Trim <> "" Then
                        Dim dtTekiyoDt As Date
                        Dim sSiharaiDt As String
                        dtTekiyoDt = Com06.Com06_ToDate(sText, Com06.DATESTR_TYPE.YMD)
                        dtTekiyoDt = dtTekiyoDt.AddDays(m_Toksk.TEGATA_SITE)
                        sSiharaiDt = dtTekiyoDt.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                        '支払期日
                        stSpdCell = m_SpdInfo.Fld(5)
                        SpdComm.SetCellValue_Date(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sSiharaiDt)
                    End If

                Case 5  '支払期日
                    stSpdCell = m_SpdInfo.Fld(5)
                    SpdComm.SetCellValue_Date(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sText, bRet)

                Case 7  '金額
                    stSpdCell = m_SpdInfo.Fld(7)
                    ' An empty numeric editor gives 0 through GetValueOrDefault, so clearing the
                    ' amount stores zero.
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, dNum, bRet)

                Case 9  '送り先コード
                    stSpdCell = m_SpdInfo.Fld(14)
                    ' The code and name come from m_MeisaiInput_Sirsk, which EditorUpdateFromCell
                    ' reset when this cell was loaded.
                    SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, m_MeisaiInput_Sirsk.SIRSK_CD, bRet)

                    If bRet = True Then
                        stSpdCell = m_SpdInfo.Fld(9)
                        SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, m_MeisaiInput_Sirsk.SIRSK_RM)
                    End If

                Case 3  '摘要
                    ' Fld(nFldIdx) here is Fld(3), the summary field.
                    stSpdCell = m_SpdInfo.Fld(nFldIdx)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sText, bRet)

                Case 8
                    ' Cut to 20 by Com06_StrCut and trimmed, matching the MaxLength 20 set in
                    ' SetEditor.
                    sText = Com06.Com06_StrCut(sText, 20, "L", False).Trim
                    stSpdCell = m_SpdInfo.Fld(8)
                    SpdComm.SetCellValue_String(Me.spd1_Main, nDanIdx + stSpdCell.Dan, stSpdCell.Retu, sText, bRet)

                Case Else
                    ' Reached for any field index without a write rule, such as 6.
                    sErrInfo = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                           "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select

            ' Row growth, totals and the update button react only to a write that the grid
            ' accepted.
            If bRet Then

                ' Editing the last record block (for example, RowCount 10 and DanSuu 2 give
                ' nDanIdx 8) appends a fresh record with the initial denku, so a blank entry
                ' record stays at the bottom. If deletion is allowed, field 0 of the edited record
                ' is first unlocked and made editable. SpdReNumber then runs.
                If m_GamenKyoka.RowAdd AndAlso _
                    nDanIdx = Me.spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    If m_GamenKyoka.RowDel Then
                        With m_SpdInfo.Fld(0)
                            Me.spd1_Main.Cells(nDanIdx + .Dan, .Retu).Locked = False
                            SpdComm.SetCellState_Editable(Me.spd1_Main, nDanIdx + .Dan, .Retu, True)
                        End With
                    End If

                    With m_Denku(m_nInitDenkuIdx)
                        SpdAddNewRow(Me.spd1_Main.RowCount, .DENKU_CD, .DENKU_RM)
                    End With
                    SpdReNumber()
                End If

                '合計
                If nFldIdx = 7 Then
                    ' Totals are recalculated only when the amount field changes.
                    RefreshTotal(nDanIdx)
                End If

                ChangeKosinBtnStateToCanUse()    '更新ボタンの状態を「更新可」へ

            End If

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            sErrInfo = ex.Message & vbCrLf & vbCrLf & _
                      stFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                      stFrm.GetMethod.Name
        Finally
            If Not sErrInfo = "" Then
                MessageBox.Show(sErrInfo, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------
    'キーマクロ
    '------------------------------------------------
    'エディタでTabキー時のフォーカス移動
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Windows.Forms.Keys) As Boolean
        ' Characters 4–9 of the name select editors by naming convention: txtEditorNum and
        ' cboEditor_Denku both yield "Editor", so any editor needs a three-letter prefix followed
        ' by "Editor".
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            Select Case keyData

                Case Keys.Tab
                    Com09.SetFocusToNextControl(Me, DetailSheet, True, True, True)
                    ' Returning True marks Tab as handled, so the default form navigation does not
                    ' also move focus.
                    Return True

                Case Else
                    Return MyBase.ProcessDialogKey(keyData)

            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)

        End If
    End Function

End Class
