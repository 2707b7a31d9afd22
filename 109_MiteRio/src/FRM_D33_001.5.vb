' Handles keyboard, focus and scrolling events for the grid spd1 and its overlay numeric editor,
' and sets up the form's controls, grid styles and column layout. The grid handlers share
' m_curEditor, m_curRow, m_curCol and m_SpdMouseDownFlg: MouseDown raises the flag so that Enter
' does not pull focus into the editor on a click, EnterCell shows the editor for the new cell,
' LeaveCell hides it, and scroll events move it. Keys not marked handled by the grid or the editor
' are passed to FncItiranKeyDown. The F5 to F9 overrides start a mode change or run the data
' operation chosen by m_Mode. The setup functions return 0 or -255 with a message in PO_ErrMsg;
' SetSpdInfo gives fields the style names that SpdMakeNamedStyle registers, and
' DispSetting_By_DenpyoKinou reads the layout SetSpdInfo builds.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model


Partial Public Class FRM_D33_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Editor_DropDownOpenイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtEditorNum.DropDownOpening

        Dim _kEvent As KeyEventArgs

        ' Cancelling stops the built-in dropdown from opening; the open request is instead turned
        ' into a synthetic F4 key press, so opening the list and pressing F4 take the same key
        ' path.
        e.Cancel = True

        'イベント時コントロール判定(F4)
        _kEvent = New KeyEventArgs(Keys.F4)

        ' The sender is matched to txtEditorNum by control Name, and only then is the F4 event
        ' passed through txtEditorNum_KeyDown, which forwards it to FncItiranKeyDown unless it is
        ' marked handled.
        If CType(sender, Control).Name = CType(txtEditorNum, Control).Name Then
            Call txtEditorNum_KeyDown(sender, _kEvent)
        End If
    End Sub

    ''' <summary>
    ''' Editor_GotFocusイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorNum.GotFocus

        ' Passes the current cell position so that the guidance display follows the cell the
        ' editor is sitting on.
        Call ShowSetumei("", m_curRow, m_curCol)

        ' The type is checked by its name string, so only a control whose runtime type is named
        ' exactly Ctl_GcColorDate gets the selection below.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim _txtEditorDate As Ctl_GcColorDate

            _txtEditorDate = CType(sender, Ctl_GcColorDate)

            If Not IsNothing(_txtEditorDate.Value) Then
                ' When a value is present, the two characters starting at zero-based index 4 are
                ' preselected, so typing replaces that part first; an empty date keeps the default
                ' caret.
                _txtEditorDate.SelectionStart = 4
                _txtEditorDate.SelectionLength = 2
            End If

        End If
    End Sub


    ''' <summary>
    ''' エディタのイベントハンドラに共通するキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs)

        ' While the custom control's list is dropped down, keys are left to that control;
        ' otherwise keys not yet handled go to the shared list-key routine, as in the other
        ' KeyDown handlers.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Editor_KeyDownイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow
        Dim _ErrMsg As String = ""

        Try
            Dim _CurDan As Integer = m_curRow - m_curRow Mod m_SpdInfo.DanSuu 'UpFreeでも段位置と段数はこれで求まる。 

            'キー押下により分岐
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    With txtEditorNum
                        ' Back and Delete only act on the sign when the whole text is selected,
                        ' meaning the user is clearing the entry; partial deletions leave
                        ' ValueSign alone.
                        If .SelectedText = .Text Then '一旦updatecellは飛ばしている

                            ' Tag picks the behaviour for the field being edited; a missing Tag
                            ' converts to 0 and matches no case, while a non-numeric Tag throws
                            ' and ends up in the warning box below.
                            Select Case CInt(txtEditorNum.Tag)
                                Case 5
                                    If .ValueSign Then '符号がある時のみ
                                        .ValueSign = False
                                    End If

                                Case 6
                                    If .ValueSign Then '符号がある時のみ
                                        .ValueSign = False
                                    End If

                                Case 7

                                    ' For tags 5, 6 and 7 a negative sign is dropped, so a cleared
                                    ' value starts again as positive.
                                    If .ValueSign Then '符号があればプラスに
                                        .ValueSign = False
                                    End If
                            End Select
                        End If
                    End With

                Case Keys.Space
                    Select Case CInt(txtEditorNum.Tag)
                        Case 5
                        Case 6

                    End Select

                Case Keys.F4

                    Select Case CInt(txtEditorNum.Tag)
                        Case 5
                        Case 6

                    End Select

                Case Keys.F3

                    Select Case CInt(txtEditorNum.Tag)
                        Case 5
                        Case 6

                    End Select

            End Select

            ' Whatever key fell through the branches and was not marked handled is forwarded, so
            ' normal navigation keys still reach the shared list routine.
            If Not e.Handled Then
                FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this form's
            ' type and this handler.
            Dim st As New StackTrace()
            Dim sf = st.GetFrame(0)

            _ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod().Name
        Finally

            ' Errors are shown to the user as a warning with the screen name as caption and are
            ' not rethrown, so a failing key press never escapes the event handler.
            If _ErrMsg <> "" Then
                MessageBox.Show(_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Combo_KeyPressイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Only the full-width space character is intercepted; marking it handled keeps it out of
        ' the text, and each press flips the combo's dropdown between open and closed.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True

            With CType(sender, Ctl_GcColorCombo)
                If .DroppedDown = True Then
                    .DroppedDown = False
                Else
                    .DroppedDown = True
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' spd1_EnabledChangedイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged
        'NOP
    End Sub

    ''' <summary>
    ''' spd1_Enterイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        ' Focus reaching the grid by keyboard is passed straight to the overlay editor if it is
        ' shown and enabled; after a mouse click the flag is set and the grid keeps focus.
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Call m_curEditor.Focus()
                End If
            End If
        End If

        ' The flag is cleared after every Enter so that one click affects only the Enter it
        ' triggered.
        m_SpdMouseDownFlg = False
    End Sub

    ''' <summary>
    ''' spd1_EnterCellイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell

        m_SpdMouseDownFlg = False

        ' Each entered cell gets the overlay editor placed over it; the flag is cleared first so a
        ' later Enter is not treated as coming from a click.
        Call ShowEditor(e.Row, e.Column, True, False)

    End Sub

    ''' <summary>
    ''' スプレッドのイベントハンドラに共通するキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown

        ' Every grid key press is forwarded unconditionally, unlike the editor handlers, which
        ' check e.Handled first.
        Call FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' spd1_LeaveCellイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False

        ' The editor is hidden on every cell exit, before EnterCell shows it again for the next
        ' cell.
        Call HideEditor(True)
    End Sub

    ''' <summary>
    ''' spd1_LeftChangeイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange

        ' Horizontal scrolling moves only unfrozen columns, so the editor is repositioned only
        ' when its column index is at or past FrozenColumnCount.
        If Not (m_curEditor Is Nothing) AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' spd1_MouseDownイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Set here because MouseDown fires before the grid's Enter event, which checks this flag
        ' to tell a click from keyboard entry.
        m_SpdMouseDownFlg = True
    End Sub

    ''' <summary>
    ''' spd1_TopChangeイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange

        ' Vertical scrolling counterpart of LeftChange: rows below FrozenRowCount move, so the
        ' editor must follow them.
        If Not (m_curEditor Is Nothing) AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' pnlBd_Spd_Leaveイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        ' When focus leaves the panel that holds the grid, the value in the active control is
        ' written back to the cell so it is not lost.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' F5:実行にて発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()


        ' Only the second-stage modes run a database operation; in any other mode F5 does nothing.
        Select Case m_Mode
            Case MyMode.Add_2
                Call SubDataInsert()
            Case MyMode.Edit_2
                Call SubDataUpdate()
            Case MyMode.Delete_2
                Call SubDataDelete()
        End Select
    End Sub

    ''' <summary>
    ''' F6:取消にて発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        ' Cancel returns the form to its initial mode.
        Call SubModeInit()

    End Sub

    ''' <summary>
    ''' F7:(F8)追加モード開始③にて発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF7Syori()

        ' F7 starts add mode at its first stage; F5 later runs the insert once the mode has become
        ' Add_2.
        Call SubModeAdd_1()

    End Sub

    ''' <summary>
    ''' F8:修正にて発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()

        'スプレッド以外から修正モードに入る場合
        'グリッドキー情報が設定されていないので
        Call SubModeEdit_1(MyMode.Edit_1)

    End Sub

    ''' <summary>
    ''' F9:削除にて発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()

        'スプレッド以外から削除モードに入る場合
        'グリッドキー情報が設定されていないので
        Call SubModeEdit_1(MyMode.Delete_1)

    End Sub

    ''' <summary>
    ''' F10:(F11)前仕訳先頭で発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        'NOP

    End Sub

    ''' <summary>
    ''' F11:(F11)後仕訳先頭で発生する処理を行う
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()

        'NOP

    End Sub

    ''' <summary>
    ''' コントロールのプロパティ設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()

        ' Code field: format and IME mode come from the shared master-code settings, with input
        ' capped at 14 characters.
        With txtSirskCd
            .Format = gusrEditerCharSet_MstCd.Format
            .ImeMode = gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With
        txtSirskNm1.MaxLength = 100
        txtSirskNm2.MaxLength = 100


        ' Both date fields share the same allowed range, given as strings on the custom date
        ' control.
        With txtDenYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        With txtSimeYmd
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        txtTanCd.MaxLength = 4
        txtTekiCd.MaxLength = 7

        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20

        ' The bounds are eleven nines each way, which matches the 11 passed to SetInputFields; the
        ' display fields use a comma separator with 0 as the first argument.
        With txtZei
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtZei2
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        With txtZei3
            .orgMinValue = -99999999999
            .orgMaxValue = 99999999999
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With

        '品名コード
        m_Ctrl_HinCdList = New List(Of Ctl_GcCdBox)
        ' Eight controls per detail kind are stored in order, so list index n-1 refers to the
        ' control with suffix _n; all the lists below keep this order.
        m_Ctrl_HinCdList.Add(txtHinCd_1)
        m_Ctrl_HinCdList.Add(txtHinCd_2)
        m_Ctrl_HinCdList.Add(txtHinCd_3)
        m_Ctrl_HinCdList.Add(txtHinCd_4)
        m_Ctrl_HinCdList.Add(txtHinCd_5)
        m_Ctrl_HinCdList.Add(txtHinCd_6)
        m_Ctrl_HinCdList.Add(txtHinCd_7)
        m_Ctrl_HinCdList.Add(txtHinCd_8)
        ' Each code box is bound to the Hin master type, rejects spaces and is set to the SiyoOn
        ' usage flag.
        For _Cnt As Integer = 0 To m_Ctrl_HinCdList.Count - 1
            With m_Ctrl_HinCdList.Item(_Cnt)
                .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
                .ContentAlignment = ContentAlignment.MiddleLeft
                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
                .orgSiyoFlg = FK02Siyokbn.SiyoOn
            End With
        Next
        '品名エリア
        m_Ctrl_HinNm1List = New List(Of Ctl_GcColorText)
        m_Ctrl_HinNm1List.Add(txtHinNm1_1)
        m_Ctrl_HinNm1List.Add(txtHinNm1_2)
        m_Ctrl_HinNm1List.Add(txtHinNm1_3)
        m_Ctrl_HinNm1List.Add(txtHinNm1_4)
        m_Ctrl_HinNm1List.Add(txtHinNm1_5)
        m_Ctrl_HinNm1List.Add(txtHinNm1_6)
        m_Ctrl_HinNm1List.Add(txtHinNm1_7)
        m_Ctrl_HinNm1List.Add(txtHinNm1_8)
        ' The name boxes allow spaces on both sides, use no format and start in Hiragana IME mode,
        ' with 40 characters at most.
        For _Cnt As Integer = 0 To m_Ctrl_HinNm1List.Count - 1
            With m_Ctrl_HinNm1List.Item(_Cnt)
                .MaxLength = 40
                .ContentAlignment = ContentAlignment.MiddleLeft
                .Format = ""
                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                .ImeMode = Windows.Forms.ImeMode.Hiragana
            End With
        Next

        '規格エリア
        m_Ctrl_KikakuList = New List(Of Ctl_GcColorText)
        m_Ctrl_KikakuList.Add(txtKikaku_1)
        m_Ctrl_KikakuList.Add(txtKikaku_2)
        m_Ctrl_KikakuList.Add(txtKikaku_3)
        m_Ctrl_KikakuList.Add(txtKikaku_4)
        m_Ctrl_KikakuList.Add(txtKikaku_5)
        m_Ctrl_KikakuList.Add(txtKikaku_6)
        m_Ctrl_KikakuList.Add(txtKikaku_7)
        m_Ctrl_KikakuList.Add(txtKikaku_8)
        For _Cnt As Integer = 0 To m_Ctrl_KikakuList.Count - 1
            With m_Ctrl_KikakuList.Item(_Cnt)
                .MaxLength = 40
                .ContentAlignment = ContentAlignment.MiddleLeft
                .Format = ""
                .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                .ImeMode = Windows.Forms.ImeMode.Hiragana
            End With
        Next

        '金額
        m_Ctrl_KinList = New List(Of Ctl_GcColorNum)
        ' Amount boxes get the same ±99,999,999,999 range and 11-digit input as the tax boxes
        ' above.
        m_Ctrl_KinList.Add(txtKin_1)
        m_Ctrl_KinList.Add(txtKin_2)
        m_Ctrl_KinList.Add(txtKin_3)
        m_Ctrl_KinList.Add(txtKin_4)
        m_Ctrl_KinList.Add(txtKin_5)
        m_Ctrl_KinList.Add(txtKin_6)
        m_Ctrl_KinList.Add(txtKin_7)
        m_Ctrl_KinList.Add(txtKin_8)
        For _Cnt As Integer = 0 To m_Ctrl_KinList.Count - 1
            With m_Ctrl_KinList.Item(_Cnt)
                .orgMinValue = -99999999999
                .orgMaxValue = 99999999999
                .SetInputFields(11, 0, "")
                .SetDisplayFields(0, ",")
            End With
        Next

        '内外区分
        m_Ctrl_KbnList = New List(Of Panel)

        ' The panels are only collected here; no properties are set on them in this method.
        m_Ctrl_KbnList.Add(pnlKbn_1)
        m_Ctrl_KbnList.Add(pnlKbn_2)
        m_Ctrl_KbnList.Add(pnlKbn_3)
        m_Ctrl_KbnList.Add(pnlKbn_4)
        m_Ctrl_KbnList.Add(pnlKbn_5)
        m_Ctrl_KbnList.Add(pnlKbn_6)
        m_Ctrl_KbnList.Add(pnlKbn_7)
        m_Ctrl_KbnList.Add(pnlKbn_8)

        '課税対象区分
        m_Ctrl_RadioKanzeiList = New List(Of Ctl_ColorRadio)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_1)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_2)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_3)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_4)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_5)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_6)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_7)
        m_Ctrl_RadioKanzeiList.Add(radKanzei_8)

        '内税課税区分
        m_Ctrl_RadioSyokeihiList = New List(Of Ctl_ColorRadio)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_1)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_2)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_3)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_4)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_5)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_6)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_7)
        m_Ctrl_RadioSyokeihiList.Add(radSyokeihi_8)

        'その他課税区分
        m_Ctrl_RadioSonotaList = New List(Of Ctl_ColorRadio)
        m_Ctrl_RadioSonotaList.Add(radSonota_1)
        m_Ctrl_RadioSonotaList.Add(radSonota_2)
        m_Ctrl_RadioSonotaList.Add(radSonota_3)
        m_Ctrl_RadioSonotaList.Add(radSonota_4)
        m_Ctrl_RadioSonotaList.Add(radSonota_5)
        m_Ctrl_RadioSonotaList.Add(radSonota_6)
        m_Ctrl_RadioSonotaList.Add(radSonota_7)
        m_Ctrl_RadioSonotaList.Add(radSonota_8)

        '消費税額ｺﾝﾄﾛｰﾙリスト
        m_Ctrl_ZeiKinList = New List(Of Ctl_GcColorNum)
        ' Both three-item lists keep the order 1, 2, 3, so index 0 is txtZei and cboKazei.
        m_Ctrl_ZeiKinList.Add(txtZei)
        m_Ctrl_ZeiKinList.Add(txtZei2)
        m_Ctrl_ZeiKinList.Add(txtZei3)

        '課税区分コントロールリスト
        m_Ctrl_KazeiKbnList = New List(Of Ctl_GcColorCombo)
        m_Ctrl_KazeiKbnList.Add(cboKazei)
        m_Ctrl_KazeiKbnList.Add(cboKazei2)
        m_Ctrl_KazeiKbnList.Add(cboKazei3)


        'ドラック＆ドロップ不可
        Call InitChildCtrlAllowDrop(grpKey)
        Call InitChildCtrlAllowDrop(grpHd)

    End Sub


    ''' <summary>
    ''' スプレッドの名前付きスタイルを作成する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、-255：失敗</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure and becomes 0 only if every style is registered; any helper returning
        ' nonzero exits the Try with -255 and with the message the helper wrote into PO_ErrMsg.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            'チェックボックス中央寄せ
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '通常項目
            '半角英数字
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            '通常項目（中央寄せ）
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '通常項目（右寄せ）
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '年月ｽﾀｲﾙ
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '通貨スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, 0 - (10 ^ 11 - 1), 10 ^ 11 - 1, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '整数用スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0 - (10 ^ 9 - 1), 10 ^ 9 - 1, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '整数用(0抑止)スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, 0 - (10 ^ 9 - 1), 10 ^ 9 - 1, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If

            '数量用スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, 0 - (10 ^ 7 - 1), 10 ^ 7 - 1, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '重量用スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, 0 - (10 ^ 7 - 1), 10 ^ 7 - 1, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            '単価用スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, 0 - (10 ^ 9 - 1), 10 ^ 9 - 1, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            RtnSts = 0

        Catch ex As Exception
            ' On an exception RtnSts stays -255, so callers see failure together with a message
            ' naming the exception, the type and this method.
            Dim st As New StackTrace()
            Dim sf = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts

    End Function

    ''' <summary>
    ''' スプレッドの情報を設定する
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、-255：失敗</returns>
    ''' <remarks>スプレッドの情報を設定</remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' Fills m_SpdInfo, which maps each fldId value to a grid column, band row, style and
        ' new-row value; the field index is the fldId value itself.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            ' One band per record, so the band start row (row minus row Mod DanSuu) always equals
            ' the row itself.
            m_SpdInfo.DanSuu = 1                        'スプレッド全体での段数
            m_SpdInfo.ColCnt_Dsp = 0                    '表示項目数（画面に表示される列数）
            m_SpdInfo.ColCnt_All = 0                    '列数（列挙体としてはこの値＋１である）
            m_SpdInfo.FldCnt_Dsp = 13                   '表示項目数（画面に表示される列数）
            m_SpdInfo.FldCnt_All = 15                   '全項目数（列挙体としてはこの値＋１である）
            ' Gives Fld indices 0 to 14, so every fldId used below must be in that range or the
            ' assignment throws.
            ReDim m_SpdInfo.Fld(m_SpdInfo.FldCnt_All - 1)
            m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT     '空セルのスプレッドスタイル
            m_SpdInfo.BlankCellValue = ""             '空セルの値

            'データ項目（転送する項目：空行の初期値があるかもしれない）
            For _Cnt As Integer = 0 To fldId.Count_Dsp - 1   '0～データ項目数

                With m_SpdInfo.Fld(_Cnt)
                    .Initialize()   '初期化（すべてのプロパティにデフォルト値を設定する。）

                    ' The field name is the enum member's name, so renaming a member changes Nm.
                    .Nm = CType(_Cnt, fldId).ToString
                    .IsDisp = True
                    .IsSkip = False
                    .CanEditAsNewRow = False
                    Select Case _Cnt
                        Case fldId.DENKU_RM
                            .Retu = 0                                                   '列番号
                            .CellStyleNm = C_STYLENAME_TEXT                             'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = ""                                         '追加行値
                        Case fldId.HIN_CD
                            .Retu = 1 : .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                        Case fldId.HIN_NM1
                            .Retu = 2                                                   '列番号
                            .CellStyleNm = C_STYLENAME_TEXT                             'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = ""                                         '追加行値
                        Case fldId.KIKAKU
                            .Retu = 3                                                   '列番号
                            .Dan = 0
                            .CellStyleNm = C_STYLENAME_TEXT                             'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = ""                                         '追加行値
                        Case fldId.KIN
                            .Retu = 4                                                   '列番号
                            .CellStyleNm = C_STYLENAME_KIN                              'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            ' Numeric fields start new rows as Decimal 0 and text fields as an
                            ' empty string, matching their cell styles.
                            .ValueAsNewRow = CDec(0)                                    '追加行値
                        Case fldId.HAIFU_KIN_KANZEI
                            .Retu = 5                                                   '列番号
                            .CellStyleNm = C_STYLENAME_KIN                              'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値
                            ' Only the three HAIFU_KIN_KANZEI, SYOKEIHI and SONOTA fields are
                            ' editable on a new row; every other data field keeps the False set
                            ' before the Select.
                            .CanEditAsNewRow = True                                     '修正可否（新規行以外では常に修正不可）)"（1：YES)"
                        Case fldId.HAIFU_KIN_SYOKEIHI
                            .Retu = 6                                                   '列番号
                            .CellStyleNm = C_STYLENAME_KIN                              'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値
                            .CanEditAsNewRow = True                                     '修正可否（新規行以外では常に修正不可）)"（1：YES)"
                        Case fldId.HAIFU_KIN_SONOTA
                            .Retu = 7                                                   '列番号
                            .CellStyleNm = C_STYLENAME_KIN                              'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値
                            .CanEditAsNewRow = True                                     '修正可否（新規行以外では常に修正不可）)"（1：YES)"

                        Case fldId.HAIFU_KIN_GOKEI
                            .Retu = 8                                                  '列番号
                            .CellStyleNm = C_STYLENAME_KIN                              'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値

                        Case fldId.LOT_NO
                            .Retu = 9                                                   '列番号
                            .CellStyleNm = C_STYLENAME_TEXT                             'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = ""                                         '追加行値
                        Case fldId.LOT_RENBAN
                            .Retu = 10                                                   '列番号
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT                                 'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = ""                                         '追加行値

                        Case fldId.JUR
                            .Retu = 11                                                   '列番号
                            .CellStyleNm = C_STYLENAME_SUR                                 'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値
                        Case fldId.SUR
                            .Retu = 12
                            .CellStyleNm = C_STYLENAME_SUR                                 'ｽﾌﾟﾚｯﾄﾞｽﾀｲﾙ
                            .ValueAsNewRow = CDec(0)                                    '追加行値

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    '表示項目数（画面に表示される列数）をカウントアップ
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With

            Next

            Dim _PlusCol As Integer = 0
            Dim _PlusDan As Integer = 0

            _PlusCol = m_SpdInfo.ColCnt_Dsp

            ' Starting at -1 means the first hidden field gets band 0 in the first column after
            ' the visible ones.
            _PlusDan = -1

            'データ以外の項目
            For _Cnt As Integer = fldId.MEI_SEQ To fldId.BdLstIdx

                '段を初期化
                'fldId.のCount_DspからfldId.BdLstIdxまでは段ごとの項目なので
                _PlusDan += 1
                ' With one band, each later hidden field resets to band 0 and moves one column
                ' right; for D visible columns, MEI_SEQ lands in column D and the next field in
                ' D+1.
                If _PlusDan > 0 Then
                    _PlusDan = 0
                    _PlusCol += 1
                End If

                With m_SpdInfo.Fld(_Cnt)

                    .Initialize()   '初期化（すべてのプロパティにデフォルト値を設定する。）
                    .Nm = CType(_Cnt, fldId).ToString
                    .Retu = _PlusCol '列番号
                    .Dan = _PlusDan '段番号
                    ' Hidden fields are neither shown nor stopped on during cursor movement.
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case _Cnt
                        Case fldId.MEI_SEQ
                            .CellStyleNm = C_STYLENAME_INTEGER '画面表示されない項目なので項目の型にａｓる
                            .ValueAsNewRow = 0

                        Case fldId.BdLstIdx
                            .CellStyleNm = C_STYLENAME_INTEGER '画面表示されない項目なので項目の型にａｓる
                            .ValueAsNewRow = 0

                        ' Only MEI_SEQ and BdLstIdx are expected in the hidden range; any other
                        ' field makes setup fail.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf _
                                      & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    '列数をカウントアップ
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If

                End With

            Next

            RtnSts = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts

    End Function
    ''' <summary>
    ''' ショートカットキーを設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、-255：失敗</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        Dim RtnSts As Integer = -255
        ' The list stays empty, so SetShortcuts receives an empty array of key ids.
        Dim KeyIds As New List(Of String)

        Try
            PO_ErrMsg = ""

            KeyIds.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, KeyIds.ToArray, False)

            RtnSts = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts

    End Function

    ''' <summary>
    ''' コントロール表示情報
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0：成功、-255：失敗</returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' This function reads the field layout from m_SpdInfo, so a failed SetSpdInfo leaves it
        ' reading default Dan and Retu values.
        Dim RtnSts As Integer = -255

        Try

            PO_ErrMsg = ""

            '項目タイトル設定
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' This depends on SetSpdInfo having run first, because it reads the KIKAKU
                ' field's Dan and Retu (Dan 0, column 3).
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = gstrKIKAKU_TITLE
            End With

            ' Success only means the header cell was written; the title text is taken as it is
            ' from gstrKIKAKU_TITLE.
            RtnSts = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod().Name
        End Try

        Return RtnSts

    End Function


End Class
