' Wires the keyboard, focus and scroll events of the form's header controls and its spread grid,
' and builds the grid's named styles, field layout and fixed combo lists. Enter on the header
' fields moves focus, while Enter on the document-class combo runs SubModeDataInp. Changing the
' numbering-method combo locks or unlocks txtEiqNo, rebuilds the grid from m_SaiOld.Ko and resets
' the cell states. Grid cell entry, exit and scrolling show, hide or reposition one overlay
' editor, m_curEditor, at m_curRow/m_curCol, and m_SpdMouseDownFlg tells a mouse click apart from
' keyboard navigation. The setup functions report RTN_OK or RTN_ERR and pass a message back
' through PO_ErrMsg, and SpdInitialize relies on the column counts and Fld entries that SetSpdInfo
' fills into m_SpdInfo.
Partial Public Class FRM_C03_001
    Inherits FRM_COM01_001

    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━
    '　定数定義(Const)
    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━

    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━
    '　変数宣言(Private)
    '━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━━

    '''<summary>
    ''' ENTERキーで次のコントロールへカーソルを移動させる処理
    '''</summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEiqNo.KeyDown, cboSaibanhou.KeyDown
        ' When CtlDef reports the sender's dropdown as open, the key is left alone so the open
        ' list handles it instead of focus moving away.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode
            'ENTERキー
            Case Keys.Return
                ' Marking Enter as handled keeps the control from processing the key itself after
                ' focus has moved on.
                e.Handled = True

                Dim org_ctl As Control
                org_ctl = DirectCast(sender, Control)
                ' Moves forward through nested controls and wraps around after the last one;
                ' tabStopOnly follows the sender's own TabStop, so from a control outside the tab
                ' order any selectable control can be reached.
                SelectNextControl(org_ctl, True, org_ctl.TabStop, True, True)
            Case Keys.Delete, Keys.Back
                ' The type is checked by its name string before the cast, so Delete/Back on any
                ' other control type passes through untouched; only the combo matched by name
                ' below is reset.
                If sender.GetType.Name = "Ctl_GcColorCombo" Then
                    Dim wcbo As Ctl_GcColorCombo

                    Select Case CType(sender, Control).Name
                        Case "???????????????"
                            e.Handled = True
                            wcbo = CType(sender, Ctl_GcColorCombo)
                            With wcbo
                                ' Exit Select when the combo is already at index 0 skips
                                ' ChangeKosinBtnStateToCanUse, so the update button is enabled
                                ' only when the selection really changes.
                                If .SelectedIndex = 0 Then Exit Select
                                .SelectedIndex = 0
                                ChangeKosinBtnStateToCanUse()
                            End With
                            wcbo = Nothing
                    End Select
                End If
        End Select

    End Sub

    '''<summary>
    ''' すべてのテキスト系コントロール共通　KeyPressイベントで
    ''' 全角スペースが入力された場合、半角スペースへ変換する
    '''</summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' A full-width space keypress is swallowed by setting Handled, so the character is never
        ' inserted.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            Dim org_ctl As Control
            Dim e1 As New KeyEventArgs(Keys.Space)
            org_ctl = DirectCast(sender, Control)
            Select Case org_ctl.Name

            End Select
        End If
    End Sub

    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim txt As GrapeCity.Win.Editors.GcTextBox
        ' The cast throws for any sender that is not a GcTextBox; for a text box, leading and
        ' trailing whitespace are removed before validation finishes.
        txt = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        txt.Text = txt.Text.Trim()
    End Sub

    '''<summary>
    ''' 伝票分類コンボ　Enterで検索
    '''</summary>
    Private Sub cboDenBnr_KeyDown(sender As Object, e As KeyEventArgs) Handles cboDenBnr.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode
            'ENTERキー
            Case Keys.Return
                e.Handled = True
                ' Enter here runs SubModeDataInp instead of moving focus, and Handled keeps the
                ' combo from also acting on the key.
                SubModeDataInp()
        End Select
    End Sub


    '''<summary>
    ''' 採番方法コンボ 選択変更イベント
    '''</summary>
    Private Sub cboSaibanhou_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSaibanhou.SelectedIndexChanged
        Dim WstrMsg As String
        WstrMsg = ""
        Try
            ' 採番方法コンボの情報Tagから採番方法が永久連番の時、企業連番を手入力可能にする
            If CType(cboSaibanhou.SelectedItem.Tag, Integer) = FKDEf.genmSaibanHou.EikyuRenban Then
                txtEiqNo.ReadOnly = False
            Else
                txtEiqNo.ReadOnly = True
                ' For every other method the number is locked and reset to m_SaiOld.EIQ_NO, which
                ' discards any value typed while it was editable.
                txtEiqNo.Value = m_SaiOld.EIQ_NO
            End If

            ' The overlay editor is hidden and released before the grid is rebuilt, so it is not
            ' left showing over the old cell contents.
            If (m_curEditor IsNot Nothing) Then
                m_curEditor.Visible = False
                m_curEditor = Nothing
            End If

            ' Exit Sub inside Try still runs the Finally block, so a message set by
            ' ReSetSpdFromList is shown before leaving.
            If ReSetSpdFromList(m_SaiOld.Ko, WstrMsg) <> RTN_OK Then Exit Sub

            ' Cell editability for every row is set from the selected method, after the rebuild so
            ' that it applies to the fresh rows.
            SpdSetCellState_AllLine(CType(cboSaibanhou.SelectedItem.Tag, FKDEf.genmSaibanHou))

            ' 採番方法が年別、月別の時、設定された期間　を表示
            Select Case CType(cboSaibanhou.SelectedItem.Tag, FKDEf.genmSaibanHou)
                ' Only monthly and yearly numbering show grpBd and place the editor on the current
                ' cell again; any other Tag hides the group and leaves the editor released.
                Case FKDEf.genmSaibanHou.Tuki, FKDEf.genmSaibanHou.Nen
                    grpBd.Visible = True
                    ShowEditor(m_curRow, m_curCol, False, False)
                Case Else
                    grpBd.Visible = False
            End Select
            ' Reached only when the rebuild succeeded and no exception occurred.
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message holds the exception text
            ' followed by the class and method names.
            With New StackTrace(0, False)
                WstrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With
        Finally
            ' Both the Catch block and a failed ReSetSpdFromList route here; an empty WstrMsg
            ' means success and nothing is shown.
            If WstrMsg <> "" Then
                MessageBox.Show(WstrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 開くイベントのキャンセル
    ''' </summary>
    ''' <param name="sender">イベントハンドラを呼び出したオブジェクト</param>
    ''' <param name="e">イベントに関連する情報</param>
    ''' <remarks></remarks>
    Private Sub txtEditor_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
                  Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening

        ' Cancelling the event keeps these editors' drop-down part from ever opening.
        e.Cancel = True
        Dim e1 As New KeyEventArgs(Keys.F4)
        Dim org_ctl As Control

        org_ctl = DirectCast(sender, Control)
        Select Case org_ctl.Name
        End Select
    End Sub

    '''<summary>
    ''' フォーカス取得イベント
    '''</summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, txtEditorYmd.GotFocus
        ' Every editor focus calls ShowSetumei for the current grid cell with an empty first
        ' argument.
        ShowSetumei("", m_curRow, m_curCol)

        Dim wtxtYmd As Ctl_GcColorDate

        If TypeOf sender Is Ctl_GcColorDate Then
            wtxtYmd = DirectCast(sender, Ctl_GcColorDate)
            ' When the date editor holds a value, the two characters starting at position 4 of its
            ' text are preselected so typing replaces them; with no value the selection is left as
            ' it is.
            If wtxtYmd.Value.HasValue = True Then
                wtxtYmd.SelectionStart = 4
                wtxtYmd.SelectionLength = 2
            End If
            wtxtYmd = Nothing
        End If
    End Sub

    '''<summary>
    ''' キーダウンイベント
    '''</summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorYmd.KeyDown, txtEditorStr_Nm.KeyDown, txtEditorNum.KeyDown
        ' An open dropdown keeps its keys, and in that case FncItiranKeyDown is not reached
        ' either.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Only the combo named cboEditor_Hinsyu is reset to index 0 on Delete/Back, and it
                ' is marked handled even when it is already at 0.
                If sender.GetType.Name = "Ctl_GcColorCombo" Then
                    Dim wcbo As Ctl_GcColorCombo

                    Select Case CType(sender, Control).Name
                        Case "cboEditor_Hinsyu"
                            e.Handled = True
                            wcbo = CType(sender, Ctl_GcColorCombo)
                            With wcbo
                                If .SelectedIndex = 0 Then Exit Select
                                .SelectedIndex = 0
                            End With
                            wcbo = Nothing
                    End Select
                End If
        End Select

        ' Any key not consumed above goes on to FncItiranKeyDown, the same routine spd1_KeyDown
        ' uses, so the grid and its editors share one key-handling path.
        If e.Handled = False Then FncItiranKeyDown(sender, e)

    End Sub

    '''<summary>
    ''' Enterイベント
    '''</summary>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        'カーソルセル移動によりEnterイベント発生時、必要なら編集コントロールにフォーカスを設定
        If m_SpdMouseDownFlg = False Then
            ' When focus reaches the grid without a mouse click, for example by Tab, focus is
            ' forwarded to the overlay editor, but only if it is visible and enabled.
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        ' The flag is cleared after every Enter so that the next one is judged afresh.
        m_SpdMouseDownFlg = False
    End Sub

    '''<summary>
    ''' スプレッドにカーソルセル移動時に編集コントロールのサイズ位置をセル個所に合わせて配置する
    '''</summary>
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ' Each new current cell repositions and shows the overlay editor at that cell's row and
        ' column.
        ShowEditor(e.Row, e.Column, True, False)
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' Leaving a cell hides the overlay editor, and the flag is cleared here as in EnterCell.
        HideEditor(True)
    End Sub

    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        If m_curEditor Is Nothing Then Exit Sub
        ' Frozen columns do not move on horizontal scrolling, so the editor only needs
        ' repositioning when it sits on a scrollable column.
        If m_curCol < spd1_Main.FrozenColumnCount Then Exit Sub
        ResizeEditor()
    End Sub

    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Set so that the Enter event raised by this click does not pull focus into the overlay
        ' editor.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        If m_curEditor Is Nothing Then Exit Sub
        ' Frozen rows do not move on vertical scrolling, so the editor is repositioned only for a
        ' scrollable row.
        If m_curRow < spd1_Main.FrozenRowCount Then Exit Sub
        ResizeEditor()
    End Sub


    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        ' When focus leaves the grid panel, the active control's value is written back to its cell
        ' so that an edit in progress is not lost.
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub

    '■データ更新
    '''<summary>
    ''' F5が押下された場合更新処理を行う
    '''</summary>
    Protected Overrides Sub SubF5Syori()

        ' 操作ログ
        FK01.FK01_WriteOpeLog("更新", "伝票分類:" & cboDenBnr.Text & ", 採番方法:" & cboSaibanhou.Text)

        SubDataUpdate()
    End Sub

    ''' <summary>
    ''' F6が押下された場合画面初期化
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' F6 hands the whole reset of the screen to SubModeInit.
        SubModeInit()
    End Sub

    ''' <summary>
    ''' F7 through F11 are overridden with empty bodies, so this form gives those keys no action of
    ''' its own.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub
    Protected Overrides Sub SubF11Syori()
    End Sub

    '''<summary>
    ''' NamedStyleの生成
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ設定先</param>
    ''' <returns>終了コード</returns>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        Dim RtnCode As Integer
        ' RtnCode starts as RTN_ERR and becomes RTN_OK only after the last style has been added
        ' without failure.
        RtnCode = RTN_ERR

        Try
            PO_ErrMsg = ""

            ' Each AddNamedStyle helper returns True on failure. Exit Try then keeps RtnCode at
            ' RTN_ERR and the message the helper set.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) Then Exit Try                                 'チェックボックス

            ' The three text styles share a maximum length of 255 and differ only in horizontal
            ' alignment: left, center and right.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) Then Exit Try                               'テキスト
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) Then Exit Try                               'テキスト
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) Then Exit Try                               'テキスト

            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) Then Exit Try                           '日付

            ' The money style accepts up to eleven digits, from -99999999999 to 99999999999, and
            ' the integer style below accepts nine; both limits come from converting string
            ' literals with CDbl.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, CDbl("-99999999999"), CDbl("99999999999"), True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) Then Exit Try          '金額
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, CDbl("-999999999"), CDbl("999999999"), False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) Then Exit Try          '整数用

            RtnCode = RTN_OK
        Catch ex As System.Exception
            With New StackTrace(0, False)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With
        End Try

        ' RTN_OK is returned only when every style was added.
        SpdMakeNamedStyle = RtnCode
    End Function

    '''<summary>
    ''' スプレッド情報変数の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ設定先</param>
    ''' <returns>終了コード</returns>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        ' Starts as RTN_ERR so that any Exit Try or exception returns an error.
        RtnCode = RTN_ERR

        Try
            PO_ErrMsg = ""

            'スプレッド項目情報の設定
            With m_SpdInfo
                ' A single tier; the column counts start at 0 and grow as the fields are placed.
                .DanSuu = 1
                .ColCnt_Dsp = 0 ' 後でセットする
                .ColCnt_All = 0 ' 後でセットする
                ' Fields 0 to 13 are displayed and field 14 is hidden, so Fld has 15 elements,
                ' indexes 0 to 14.
                .FldCnt_Dsp = 14
                .FldCnt_All = 15

                .Fld = New SpdComm2.gtypSpdFldInfo(.FldCnt_All - 1) {}

                .BlankCellStyleNm = C_STYLENAME_TEXT            ' 空白セル付近の罫線表示のためのスタイル名の設定
                .BlankCellValue = ""                           ' 空白セル付近の罫線表示のための空白セルに表示する値の設定

                Dim wFldIdx As Integer
                ' The index is converted to fldId for Nm, so this range and the Case order must
                ' follow the fldId enum definition.
                For wFldIdx = 0 To 13
                    With m_SpdInfo.Fld(wFldIdx)
                        .Initialize()   'SpdFldInfoを初期化（各種デフォルト値を設定：重要なもの順よりも後に実行！）

                        .Nm = CType(wFldIdx, fldId).ToString              ' 管理用の項目名をセット（ｸﾞﾘｯﾄﾞ作成時の列ヘッダ名とは関係なし）
                        .IsDisp = True                                  ' 画面表示する
                        .IsSkip = False                                 ' カーソルを止める
                        .CanEditAsNewRow = False                       ' 新規行の扱い＝編集ON(False)

                        Select Case wFldIdx

                            '壹) 表示する項目定義　＜fldId列挙型の定義順に設定すること＞

                            Case 0
                                ' Field 0 is a date cell that the cursor skips, with an empty
                                ' value for new rows.
                                .Retu = 0                   '  0: 項目列：開始列 （ 0 ～ カラム数(-1)の範囲で設定 ）
                                .Dan = 0                                    '  0: 項目段：開始段 （ 0 ～ 　段数(-1)　の範囲で設定 ）
                                .IsSkip = True
                                .CellStyleNm = C_STYLENAME_YMD             ' セルスタイル名を設定
                                .ValueAsNewRow = ""                      ' 新規行の場合のデフォルト表示値を設定したい場合に指定

                            Case 1
                                ' Fields 1 to 13 are integer cells placed at a column equal to
                                ' their index, with 0 for new rows.
                                .Retu = 1
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 2
                                .Retu = 2
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 3
                                .Retu = 3
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 4
                                .Retu = 4
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 5
                                .Retu = 5
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 6
                                .Retu = 6
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 7
                                .Retu = 7
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 8
                                .Retu = 8
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 9
                                .Retu = 9
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 10
                                .Retu = 10
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 11
                                .Retu = 11
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 12
                                .Retu = 12
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case 13
                                .Retu = 13
                                .Dan = 0
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0

                            Case Else             ' ここは絶対通らないルートのハズです
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                ' Exit Try leaves RtnCode at RTN_ERR, with this message in
                                ' PO_ErrMsg.
                                Exit Try
                        End Select
                        '貳) その他の内部制御用セル位置＜fldId列挙型の定義順に設定すること＞

                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' Keeps ColCnt_Dsp at the right edge of the widest displayed field;
                            ' with a ColSpan of 1, field 13 at column 13 gives 14.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If

                    End With
                Next

                Dim wtmp As Integer
                Dim wtmp2 As Integer
                ' The hidden fields start just right of the displayed columns; wtmp2 starts at -1
                ' so the first one lands at tier 0 of that column, and each further one would move
                ' one column right.
                wtmp = m_SpdInfo.ColCnt_Dsp
                wtmp2 = -1
                For wFldIdx = 14 To 14
                    wtmp2 = wtmp2 + 1
                    If wtmp2 > 0 Then
                        wtmp2 = 0
                        wtmp = wtmp + 1
                    End If
                    With m_SpdInfo.Fld(wFldIdx)
                        .Initialize()   'SpdFldInfoの初期化（各種デフォルト値を設定　後にオーバーライドすること）

                        .Nm = CType(wFldIdx, fldId).ToString              ' 管理用の項目名をセット（ｸﾞﾘｯﾄﾞ作成時の列ヘッダ名とは関係なし）
                        ' With ColCnt_Dsp at 14, field 14 is placed at column 14, tier 0.
                        .Retu = wtmp                                        ' ﾃﾞｰﾀ表示を行うセル開始列位置
                        .Dan = wtmp2                                          ' ﾃﾞｰﾀ表示を行うセル開始段位置
                        .IsDisp = False                             ' 画面表示しない
                        .IsSkip = True                                ' カーソルを止めない
                        .CanEditAsNewRow = False                     ' 新規行の扱い＝編集ON(False)

                        If wFldIdx = 14 Then
                            ' The hidden field holds a check box whose new-row value is False.
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                        Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                        End If

                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            ' ColCnt_All extends past ColCnt_Dsp to cover the hidden column, for
                            ' example 15 against 14.
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With
                Next

            End With
            'スプレッド項目情報 End
            RtnCode = RTN_OK
        Catch ex As System.Exception
            With New StackTrace(0, False)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With
        End Try

        ' Returns RTN_OK only when all 15 fields were set without an Exit Try or an exception.
        SetSpdInfo = RtnCode
    End Function

    '''<summary>
    ''' 固定明細コンボ内容の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ設定先</param>
    ''' <returns>終了コード</returns>
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        Dim RtnCode As Integer
        RtnCode = RTN_ERR

        Try
            PO_ErrMsg = ""


            '伝票分類コンボ用の内容（固定）
            With cboDenBnr
                ' Clearing first keeps repeated calls from duplicating the entries.
                .Items.Clear()

                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("発注", "", ContentAlignment.MiddleLeft, False, True)))
                ' Each entry's code is in its Tag, not its position; the codes are not in list
                ' order, and the fourth entry carries "C".
                .Items(.Items.Count - 1).Tag = "0"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("仕入", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "1"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("支払", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "3"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("見積", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "C"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("受注", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "4"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("売上", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "5"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("入金", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "6"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("入出庫", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "7"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("生産", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "A"
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("ロット", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = "B"
            End With

            '採番方法コンボ
            With cboSaibanhou
                .Items.Clear()
                ' A hidden blank item at index 0 with Tag 0 gives an empty state that cannot be
                ' picked from the list.
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Visible = False
                .Items(.Items.Count - 1).Tag = 0
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("手入力", "", ContentAlignment.MiddleLeft, False, True)))
                ' These Tags are genmSaibanHou values that cboSaibanhou_SelectedIndexChanged casts
                ' back to decide locking and which controls are shown.
                .Items(.Items.Count - 1).Tag = FKDef.genmSaibanHou.Nyuryoku
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("月別", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = FKDef.genmSaibanHou.Tuki
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("年別", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = FKDef.genmSaibanHou.Nen
                .Items.Add(New GrapeCity.Win.Editors.ListItem(New GrapeCity.Win.Editors.SubItem("永久連番", "", ContentAlignment.MiddleLeft, False, True)))
                .Items(.Items.Count - 1).Tag = FKDef.genmSaibanHou.EikyuRenban
            End With

            RtnCode = RTN_OK
        Catch ex As System.Exception
            With New StackTrace(0, False)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With
        End Try

        SetStaticCombo = RtnCode
    End Function

    '■データ初期化
    ''' <summary>
    ''' スプレッド関連の初期設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージ設定先</param>
    ''' <returns>終了コード</returns>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' ■スプレッド共通■
        Dim RtnCode As Integer
        ' Same pattern as the other setup functions: RTN_ERR until the end of the Try block is
        ' reached.
        RtnCode = RTN_ERR

        Try
            PO_ErrMsg = ""

            'タブ表示をしない
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            spd1.Dock = Windows.Forms.DockStyle.Fill

            SpdComm.SetFocusIndicator(spd1)                             'フォーカスインジケータの表示
            ' SpdComm is called to make Enter in the grid behave like Tab.
            SpdComm.ChangeInputmap(spd1)                                'Enter動作をTabと同じにする

            ' ■スプレッド編集■
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            ' ■シート表示■
            With spd1_Main

                ' Only one cell can be selected at a time, and block selection was already turned
                ' off above.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                ' Index -1 applies the setting to all columns or rows at once, so users cannot
                ' resize any column or row.
                .Columns(-1).Resizable = False                  ' ユーザの列幅変更を禁止
                .RowHeader.Columns(-1).Resizable = False        ' ユーザの行ヘッダ列幅変更を禁止
                .Rows.Default.Height = 20                       ' 行高さを標準の２０にする
                .Rows(-1).Resizable = False                     ' ユーザの行幅変更を禁止
                .ColumnHeader.Rows(-1).Resizable = False        ' ユーザの列ヘッダ行幅変更を禁止

                ' ※セットアップデザイナでシートの設定をしないため、ここで列数を定義します
                .ColumnCount = m_SpdInfo.ColCnt_All

                ' 非表示列の設定
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                '実際に設定した項目に対して必要としない列は非表示にする
                Dim wfFldIdx As Integer
                Dim wFldIdx As Integer
                Dim bDisp() As Boolean
                ' One flag per displayed column, all False at first; SetSpdInfo raised ColCnt_Dsp
                ' to the largest Retu+ColSpan of fields 0 to 13, so every index marked below stays
                ' in range.
                ReDim bDisp(m_SpdInfo.ColCnt_Dsp - 1)
                For wfFldIdx = 0 To bDisp.Length - 1
                    bDisp(wfFldIdx) = False
                Next
                For wFldIdx = 0 To 13
                    With m_SpdInfo.Fld(wFldIdx)
                        ' A displayed field marks every column it spans, so a column that no
                        ' displayed field covers stays False.
                        If .IsDisp = True Then
                            For wfFldIdx = .Retu To .Retu + .ColSpan - 1
                                bDisp(wfFldIdx) = True
                            Next
                        End If
                    End With
                Next
                For wfFldIdx = 0 To bDisp.Length - 1
                    ' The unmarked columns are hidden in addition to the range beyond ColCnt_Dsp
                    ' that was hidden earlier.
                    If bDisp(wfFldIdx) = False Then spd1_Main.Columns(wfFldIdx).Visible = False
                Next

            End With

            RtnCode = RTN_OK
        Catch ex As System.Exception
            With New StackTrace(0, False)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod.Name
            End With
        End Try


        ' Returns RTN_OK only when the whole sheet setup ran without an exception.
        SpdInitialize = RtnCode
    End Function

End Class
