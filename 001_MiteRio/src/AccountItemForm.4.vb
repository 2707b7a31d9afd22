' Manages the account-item screen's spreadsheet in two modes: key input, where a posting type is
' chosen, and data input, where five sheets are loaded from data. In data input, a floating editor
' (the btnEditor button) is laid over the current cell. ShowEditor records the target cell in
' m_curRow/m_curCol. SetEditor chooses whether the cell gets an editor and stores it in
' m_curEditor. ResizeEditor places it over the cell, and HideEditor removes it. Keys pressed on
' that button pass through ProcessDialogKey to FncItiranKeyDown. That method finds the next
' editable cell and calls HideEditor, then ShowEditor. SubModeDataInp runs
' HensuuClear_On_DataInput before reading data, so the sheets and current-cell state start empty.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class AccountItemForm
    Inherits FRM_COM01_001

    ''スプレッドがフォーカスGetした時のカレントセル
    ''  スプレッドにフォーカスがあって再表示(Show())した時に使用

    ''' <summary>
    '''  コントロールの変更ステータスをクリア（再帰）
    ''' </summary>
    ''' <remarks>次回Validating/LostFocus時に変更がない場合イベントがスキップされる為、処理開始前にクリア</remarks>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)

        ' Matching is by the runtime type name string, so only these exact control classes are
        ' reset. Panel and GroupBox children are handled by recursion, so inputs nested at any
        ' depth are cleared. Other control types are skipped.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case TypeName(ctl)
                    Case "Ctl_GcColorText" : DirectCast(ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum" : DirectCast(ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate" : DirectCast(ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo" : DirectCast(ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox" : DirectCast(ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctl.HasChildren = True Then InitChildCtrlModified(ctl)
                End Select
            Next
        Next

    End Sub

    ''' <summary>
    ''' Enables the update button (F5) only when all four conditions hold: data-input mode, screen
    ''' permission allows a database update, the button is still disabled, and the Excute permission
    ''' is set. Otherwise nothing changes, so calling this repeatedly is harmless.
    ''' </summary>
    Private Sub ChangeKosinBtnStateToCanUse()
        If (m_Mode = MyMode.DataInp) AndAlso (m_GamenKyoka.DbKousin = True) AndAlso _
           (btnF5.Enabled = False) AndAlso (m_Kengen.Excute = True) Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If
    End Sub

    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True)
        Dim wrkStr As String
        wrkStr = ""
        Try
            ' SetEditor and ResizeEditor read these fields rather than taking parameters, so they
            ' must be set first. The old editor reference is dropped without hiding it, which is
            ' why callers run HideEditor before this method.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing
            If PI_EditorFocus = True Then
                ' An empty control name sends ShowSetumei to its Case Else branch, which picks the
                ' help text from the cell's field index. When PI_EditorFocus is False, as in
                ' SubModeDataInp, the description is left unchanged.
                Call ShowSetumei("", PI_Row, PI_Col)
            End If

            '列見出し行をクリックした時、行=-1
            If (m_curRow >= 0 AndAlso m_curCol >= 0) Then
                With SpreadControl
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    ' Brings the cell into view before the editor is positioned over its
                    ' rectangle.
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            Call SetEditor()
            ' Nothing means the cell is not editable or its field index is not 3; in that case no
            ' editor is shown.
            If m_curEditor Is Nothing Then
                Exit Sub
            Else
                Call ResizeEditor()
            End If
            m_curEditor.Show()
            If PI_EditorFocus = True Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message carries the exception
            ' text plus the class and method name. It is shown in Finally instead of being
            ' rethrown, so callers continue after an error.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

   '------------------------------------------------------------------------------------'
    '機能      : 現在位置のセルからエディタを表示                                       '
    '引数      : なし                                                                  '
    '戻り値    : なし                                                                  '
    '------------------------------------------------------------------------------------'
    Private Sub SetEditor()
        Dim kmkIdx As Integer
        Dim wrkStr As String
        wrkStr = ""
        Try
            ' Example: after a header click (row -1), or after HensuuClear_On_DataInput sets both
            ' to -1, no editor is chosen.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                Dim bln As Boolean
                With SpreadControl
                    Dim ss As SheetView = .ActiveSheet
                    ' The same SheetView taken from ActiveSheet is assigned back after the helper
                    ' call, so the active sheet stays the one that was checked.
                    bln = GetCellState_Editable(ss, m_curRow, m_curCol)
                    .ActiveSheet = ss
                End With
                If bln = True Then
                    ' GetSpdFldIdx maps the cell to a field index in kmkIdx. Only field 3, the
                    ' edit button per ShowSetumei, gets an editor. An editable field-4 delete
                    ' checkbox cell gets none.
                    Call GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, kmkIdx, 0)
                    If kmkIdx = 3 Then      ' 科目入力ボタン表示
                        ' The single btnEditor control is reused for every row, and its caption is
                        ' reset on each use.
                        btnEditor.Text = "編集"
                        m_curEditor = btnEditor
                    Else                    ' ｴﾃﾞｨﾀｰOFF
                        m_curEditor = Nothing
                    End If
                Else
                    m_curEditor = Nothing
                End If
            Else
                m_curEditor = Nothing
            End If

            If m_curEditor IsNot Nothing Then
                ' The field index travels with the shown editor in Tag; when m_curEditor is
                ' Nothing, Tag is left untouched.
                m_curEditor.Tag = kmkIdx
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

   '----------------------------------------------------------------------------------'
    '機能      : 現在位置のセルに併せてサイズ、表示位置を調整                          '
    '引数      : なし                                                                  '
    '戻り値    : なし                                                                  '
    '----------------------------------------------------------------------------------'
    Private Sub ResizeEditor()
        ' A Button editor covers the whole cell rectangle. Any other editor is inset 2 pixels on
        ' every side. Example: for a cell at (100,40) sized 80x20, a non-button editor sits at
        ' (102,42) sized 76x16.
        Dim rc As Rectangle = New Rectangle
        If m_curEditor IsNot Nothing Then
            With SpreadControl
                Dim ss As SheetView = .ActiveSheet
                rc = GetCellRectangle(SpreadControl, ss, m_curRow, m_curCol)
                .ActiveSheet = ss
            End With
            If TypeOf (m_curEditor) Is Button Then
                With m_curEditor
                    .Width = rc.Width
                    .Height = rc.Height
                    .Left = rc.Left
                    .Top = rc.Top
                End With
            Else
                With m_curEditor
                    .Width = rc.Width - 4
                    .Height = rc.Height - 4
                    .Left = rc.Left + 2
                    .Top = rc.Top + 2
                End With
            End If
        End If
    End Sub

    '----------------------------------------------------------------------------------'
    '機能      : スプレッドの編集コントロールを隠す                                    '
    '引数      : なし                                                                  '
    '戻り値    : なし                                                                  '
    '----------------------------------------------------------------------------------'
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim wrkStr As String
        wrkStr = ""
        Try
            ' Does nothing when no editor is shown. Focus returns to the spreadsheet before the
            ' reference is cleared, so the hidden editor no longer holds focus.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                If PI_SpdFocus = True Then
                    SpreadControl.Focus()
                End If
                m_curEditor = Nothing
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '************************************************************
    '   キーイベント
    '************************************************************
    'フォーカスがコントロールにある場合（ProcessDialogKeyハンドリング）
    'フォーカスがスプレットシート内 → フォーカスがスプレットシート内
    '                              → フォーカスがスプレットシート外
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Runs before the focused control sees the key. For btnEditor, arrows, Enter and
        ' Ctrl+PageUp/PageDown go to FncItiranKeyDown, and True swallows the key. Tab selects the
        ' next tab stop after the spreadsheet, wrapping around, instead of the default order.
        ' Other keys take normal dialog handling.
        If TypeOf ActiveControl Is Button Then
            If ActiveControl.Name = "btnEditor" Then    '一覧表示ボタン
                If FncItiranKeyDown(btnEditor, New KeyEventArgs(keyData)) = True Then
                    Return True
                ElseIf keyData = Keys.Tab Then
                    SelectNextControl(SpreadControl, True, True, True, True)
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            Else
                '一覧表示ボタン以外の時の処理は
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            ' Characters 4 to 9 of the name must be "Editor", as in a name like "txtEditor". Such
            ' editors use the same Tab jump past the spreadsheet; all other keys keep default
            ' handling.
            If Mid(ActiveControl.Name, 4, 6) = "Editor" Then 'Spd内エディタ
                ''Spd内エディタ間のTAB遷移
                If keyData = Keys.Tab Then
                    SelectNextControl(SpreadControl, True, True, True, True)
                    Return True
                Else
                    Return MyBase.ProcessDialogKey(keyData)
                End If
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If
    End Function
    '***
    '*** 一覧呼出ボタンOnKeyDown
    '***
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        ' Returns e.Handled, which becomes True only when the key moved to another cell or was a
        ' plain Ctrl+PageUp/PageDown. Arrow or Enter keys combined with Ctrl, Alt or Shift stay
        ' unhandled.
        Dim i As Integer
        Dim j As Integer
        Dim wrkStr As String
        wrkStr = ""
        Try
            ''コンボがドロップダウン中の場合抜ける
            If GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = True OrElse e.Alt = True OrElse e.Shift = True Then Exit Select
                    With SpreadControl
                        Dim ss As SheetView = .ActiveSheet
                        ' SearchNextCell returns the target in i and j. Getting the current cell
                        ' back means there is no editable cell in that direction, so the key is
                        ' left unhandled.
                        Call SearchNextCell(m_SpdInfo, ss, m_curRow, m_curCol, SearchDirection.NextEditableNoSkip, i, j)
                        .ActiveSheet = ss
                        If i = m_curRow AndAlso j = m_curCol Then
                            'データ入力できないセルだったら
                            Exit Select
                        End If
                        e.Handled = True 'Beepを鳴らさない
                        ' The old editor must be hidden before ShowEditor runs, because ShowEditor
                        ' drops the m_curEditor reference without hiding it, which would leave the
                        ' button visible over the previous cell.
                        Call HideEditor(True)
                        SpreadControl.ActiveSheet.SetActiveCell(i, j)
                        Call ShowEditor(i, j)
                    End With
                Case Keys.Up
                    If e.Control = True OrElse e.Alt = True OrElse e.Shift = True Then Exit Select
                    ' There is no row above row 0, so no search is made.
                    If m_curRow = 0 Then Exit Select
                    With SpreadControl
                        Dim ss As SheetView = .ActiveSheet
                        Call SearchNextCell(m_SpdInfo, ss, m_curRow, m_curCol, SearchDirection.Up, i, j)
                        .ActiveSheet = ss
                        If i = m_curRow AndAlso j = m_curCol Then
                            'データ入力できないセルだったら
                            Exit Select
                        End If
                        e.Handled = True 'Beepを鳴らさない
                        Call HideEditor(True)
                        SpreadControl.ActiveSheet.SetActiveCell(i, j)
                        Call ShowEditor(i, j)
                    End With
                Case Keys.Down
                    If e.Control = True OrElse e.Alt = True OrElse e.Shift = True Then Exit Select
                    ' The last row is RowCount - 1; from there Down is left unhandled.
                    If m_curRow = SpreadControl.ActiveSheet.RowCount - 1 Then Exit Select
                    With SpreadControl
                        Dim ss As SheetView = .ActiveSheet
                        Call SearchNextCell(m_SpdInfo, ss, m_curRow, m_curCol, SearchDirection.Down, i, j)
                        .ActiveSheet = ss
                        If i = m_curRow AndAlso j = m_curCol Then
                            'データ入力できないセルだったら
                            Exit Select
                        End If
                        e.Handled = True 'Beepを鳴らさない
                        Call HideEditor(True)
                        SpreadControl.ActiveSheet.SetActiveCell(i, j)
                        Call ShowEditor(i, j)
                    End With
                Case Keys.Left
                    If e.Control = True OrElse e.Alt = True OrElse e.Shift = True Then Exit Select
                    If m_curCol = 0 Then Exit Select
                    ' In an editable text box, Left leaves the cell only when the caret is at
                    ' position 0 with nothing selected. Example: with the caret at 2 in "abc", the
                    ' key just moves the caret.
                    If TypeOf (sender) Is GcTextBox Then
                        With DirectCast(sender, GcTextBox)
                            If .ReadOnly = False AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Select
                        End With
                    End If
                    With SpreadControl
                        Dim ss As SheetView = .ActiveSheet
                        Call SearchNextCell(m_SpdInfo, ss, m_curRow, m_curCol, SearchDirection.Left, i, j)
                        .ActiveSheet = ss
                        If i = m_curRow AndAlso j = m_curCol Then
                            'データ入力できないセルだったら
                            Exit Select
                        End If
                        e.Handled = True 'Beepを鳴らさない
                        Call HideEditor(True)
                        SpreadControl.ActiveSheet.SetActiveCell(i, j)
                        Call ShowEditor(i, j)
                    End With
                Case Keys.Right
                    If e.Control = True OrElse e.Alt = True OrElse e.Shift = True Then Exit Select
                    ' The right edge is the displayed column count from m_SpdInfo, not the sheet's
                    ' column count.
                    If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Select
                    If TypeOf (sender) Is GcTextBox Then
                        With DirectCast(sender, GcTextBox)
                            ' Right leaves the cell only when the caret is at the end. Example: in
                            ' "abc", SelectionStart must be 3 with no selection.
                            If .ReadOnly = False AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Select
                        End With
                    End If
                    With SpreadControl
                        Dim ss As SheetView = .ActiveSheet
                        Call SearchNextCell(m_SpdInfo, ss, m_curRow, m_curCol, SearchDirection.Right, i, j)
                        .ActiveSheet = ss
                        If i = m_curRow AndAlso j = m_curCol Then
                            'データ入力できないセルだったら
                            Exit Select
                        End If
                        e.Handled = True 'Beepを鳴らさない
                        Call HideEditor(True)
                        SpreadControl.ActiveSheet.SetActiveCell(i, j)
                        Call ShowEditor(i, j)
                    End With
                Case Keys.PageUp
                    ' Ctrl+PageUp moves to the previous sheet and stops at the first. The key is
                    ' marked handled even at the first sheet, which suppresses the beep.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True        ''ページ上 Beep音を消す
                        With SpreadControl
                            If .ActiveSheetIndex > 0 Then
                                .ActiveSheetIndex -= 1
                            End If
                        End With
                    End If
                Case Keys.PageDown
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True        ''ページ下
                        With SpreadControl
                            ' Ctrl+PageDown moves to the next sheet and stops at the last, index
                            ' Sheets.Count - 1.
                            If .ActiveSheetIndex < .Sheets.Count - 1 Then
                                .ActiveSheetIndex += 1
                            End If
                        End With
                    End If
                ' End and Home are matched but do nothing, so they stay unhandled and fall back to
                ' default processing.
                Case Keys.End
                Case Keys.Home

            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Reached after Finally as well, so after an exception the result is whatever e.Handled
        ' held at that point.
        Return e.Handled
    End Function

    '''' <summary>
    ''''  説明欄に各コントロールの説明を表示
    '''' </summary>
    '''' <param name="PI_CtrlName">コントロール名</param>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        ' The label is cleared first, so any name or field without a case shows nothing. The F7 to
        ' F11 buttons get no text.
        Dim wwKmkIdx As Integer
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case "cboTenkiKbn"
                lblSetumei.Text = "【転記種類】リストから選択してください"
            Case btnF5.Name
                lblSetumei.Text = "【更新】仕訳科目の登録/修正/削除を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して転記種類選択に戻ります"
            Case btnF7.Name, btnF8.Name, btnF9.Name, btnF10.Name, btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                ' Cell help is chosen by field index: 3 is the edit button, 4 is the delete
                ' checkbox, and any other field gets the general text.
                Call GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, wwKmkIdx, 0)
                Select Case wwKmkIdx
                    Case 3
                        lblSetumei.Text = "【編集】仕訳科目の情報を編集するための個別設定画面を表示します"
                    Case 4
                        lblSetumei.Text = "【削除】この伝区の仕訳科目の情報を削除する場合はチェックをつけて下さい。削除するとその伝区は仕訳出力されなくなります"
                    Case Else
                        ' With the default -1 row and column, no cell is meant and the label stays
                        ' empty.
                        If PI_Row <> -1 AndAlso PI_Col <> -1 Then
                            lblSetumei.Text = "【科目情報】各伝区の仕訳科目の情報を表示しています。内容を編集したい場合はその行の編集ボタンを押してください"
                        End If
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Sets up key-input mode. It shows whether department usage applies, resets the posting type
    ''' to Denpyo, selects it in the combo and switches mode. Showing the form and setting focus
    ''' happen in Finally, so they run even after an error.
    ''' </summary>
    Private Sub SubModeKeyInp()
        Dim wrkStr As String
        wrkStr = ""
        Dim focusTarget As Control = Nothing
        Try
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                lblBmnSiyo.Text = "有り"
            Else
                lblBmnSiyo.Text = "無し"
            End If

            g_nTenkiKbn = MDL_Main.genmTenkiKbn.Denpyo
            ' The enum value is used directly as the combo index, so the combo's item order must
            ' match genmTenkiKbn.
            cboTenkiKbn.SelectedIndex = g_nTenkiKbn
            focusTarget = cboTenkiKbn

            ' 画面モードを設定
            Call SubChangeMode(MyMode.KeyInp)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Try
                ' The form is shown first because a control on a hidden form cannot take focus. If
                ' the combo cannot take focus, the first tab stop in pnlKey is selected instead.
                ' Focus errors are swallowed by the inner Try so they do not hide the main error
                ' message.
                Me.Show()
                If Not (focusTarget Is Nothing) AndAlso focusTarget.Enabled = True Then
                    focusTarget.Focus()
                Else
                    SelectNextControl(pnlKey, True, True, True, True)
                    ActiveControl.Focus()
                End If
                focusTarget = Nothing
            Catch ex As Exception

            End Try
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switches to data-input mode. It logs the chosen posting type, clears state, reads data and
    ''' fills sheets 0 to 4. A negative read result or a nonzero fill result exits before the mode
    ''' changes. Whatever text wrkStr holds afterward is shown in Finally.
    ''' </summary>
    Private Sub SubModeDataInp()
        Dim wrkStr As String
        wrkStr = ""
        Dim focusTarget As Control = Nothing
        Try
            ' The form is disabled during the load so user input cannot interleave. Finally
            ' re-enables it even after an early Exit Sub or an exception.
            Me.Enabled = False
            FK01.FK01_WriteOpeLog("表示", "転記種類: " & cboTenkiKbn.Text)
            ' 変数初期化
            Call HensuuClear_On_DataInput()
            ' データ取得
            If Read_C84_DAIJIN(wrkStr) < 0 Then Exit Sub
            ' 画面設定
            Dim i As Integer
            ' Indexes 0 to 4 are cast to DenBnrIdx in the same order as the sheets and the
            ' VoucherCategories entries set up in HensuuClear_On_DataInput.
            For i = 0 To 4
                If SetSpdFromList(CType(i, DenBnrIdx), wrkStr) <> 0 Then
                    Exit Sub
                End If
            Next
            ' The first sheet and g_nDenBnrIdx = Uri are set together so the shown sheet and the
            ' current voucher category agree.
            SpreadControl.ActiveSheetIndex = 0
            g_nDenBnrIdx = DenBnrIdx.Uri
            With SpreadControl.ActiveSheet
                ' Takes the active cell of sheet 0 after loading. The editor is then shown there
                ' without focus, because focusTarget stays Nothing here and Finally moves focus to
                ' the first tab stop in pnlKmk.
                m_curRow = .ActiveRowIndex
                m_curCol = .ActiveColumnIndex
            End With
            Call ShowEditor(m_curRow, m_curCol, False)

            ' 画面モードを設定
            Call SubChangeMode(MyMode.DataInp)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            Me.Enabled = True
            Try
                If Not (focusTarget Is Nothing) AndAlso focusTarget.Enabled = True Then
                    focusTarget.Focus()
                Else
                    SelectNextControl(pnlKmk, True, True, True, True)
                    ActiveControl.Focus()
                End If
                focusTarget = Nothing
            Catch ex As Exception

            End Try
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Acts only in data-input mode. An enabled F5 button means there are changes to lose, so the
    ''' user must confirm. Answering No leaves the screen in data input. In any other mode nothing
    ''' happens.
    ''' </summary>
    Private Sub SubModeInit()
        Dim wrkStr As String
        wrkStr = ""
        Try
            Select Case m_Mode
                Case MyMode.DataInp
                    ' 入力データの破棄を確認
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("入力内容を破棄し、転記種類選択へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    ' キー入力項目へ遷移
                    Call SubChangeMode(MyMode.KeyInp)
                    cboTenkiKbn.Focus()
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

   '----------------------------------------------------------------------------------'
    '機能      : ワーク変数初期処理                                                    '
    '引数      : なし                                                                  '
    '戻り値    : なし                                                                  '
    '----------------------------------------------------------------------------------'
    Private Sub HensuuClear_On_DataInput()
        Dim wrkStr As String
        wrkStr = ""
        Try
            ' -1 marks "no current cell", which makes SetEditor choose no editor until a real cell
            ' is set.
            m_curRow = -1
            m_curCol = -1
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            With SpreadControl
                ' All five sheets are emptied before SubModeDataInp refills them, so rows from a
                ' previous load do not remain.
                .Sheets(0).RowCount = 0
                .Sheets(1).RowCount = 0
                .Sheets(2).RowCount = 0
                .Sheets(3).RowCount = 0
                .Sheets(4).RowCount = 0
            End With
            ' 画面権限クラスの初期化
            m_GamenKyoka.Initialize()

            ' Each voucher category is reset in sheet order, 0 to 4, matching the DenBnrIdx used
            ' when SubModeDataInp fills the sheets.
            VoucherCategories(0).Initialize(DenBnrIdx.Uri)
            VoucherCategories(1).Initialize(DenBnrIdx.Purchase)
            VoucherCategories(2).Initialize(DenBnrIdx.Receipt)
            VoucherCategories(3).Initialize(DenBnrIdx.Payment)
            VoucherCategories(4).Initialize(DenBnrIdx.Automatic)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wrkStr = ex.Message + vbCrLf + vbCrLf + st.GetMethod.ReflectedType.ToString + vbCrLf + st.GetMethod.Name
        Finally
            If wrkStr <> "" Then
                MessageBox.Show(wrkStr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
