' Edits a grid of account rows by laying a separate input control over the active cell, rather
' than typing into the grid itself. When the user enters a cell, ShowEditor checks permissions,
' asks SetEditor to pick the control for that column, and positions it over the cell. Scroll and
' resize events move the control with the cell. When the user leaves the cell, HideEditor calls
' CellUpdateFromEditor, which writes the value back, marks the row changed, may append a row, and
' enables saving through SubChangeMode. m_curRow, m_curCol and m_curEditor are shared by all of
' these methods, and m_curEditor being Nothing means no control is shown.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Excel
Imports FarPoint.CalcEngine
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_M24_001
    Inherits FRM_COM01_001

#Region "1.デフォルトスタイル名"
#End Region
#Region "2.共通変数宣言"
#End Region

#Region "4.その他イベント"

    ''' <summary>
    ''' Sets which function-key buttons can be used for each screen state and stores the state in
    ''' m_mode. Like the other methods here, it builds any exception into a message and shows it in
    ''' the Finally block, so errors never reach the caller.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim Err_Str As String = ""
        Try
            Select Case PI_Mode
                ' A failed initial load hides the input panel and disables F5 through F11 so
                ' nothing can be edited or saved.
                Case MyMode.InitErr
                    '初期表示で失敗
                    'フレームの表示を非表示に
                    Me.pnl1.Visible = False
                    'ボタンは　登録0/取消0　の前提
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.OutOfUse)

                ' On opening, only F6, F10 and F11 are usable, and F5 (save) stays disabled until
                ' the list changes.
                Case MyMode.Init
                    'フォームオープン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, FRM_COM01_001.SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                ' Saving is enabled only if the user holds at least one of the add, edit or delete
                ' permissions; without any of them, F5 keeps its previous state.
                Case MyMode.ItiranChanged
                    '一覧が変更された
                    If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, FRM_COM01_001.SyoriBtnState.CanUse)

                Case Else
                    Err_Str = "入力パラメータが不正です。" & vbNewLine & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "5.スプレッドイベント"
    ''' <summary>
    ''' A button cell in a row was clicked, so that row's lock state and colouring are refreshed
    ''' before the screen is marked as changed.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        '行の色を変更して変更列も更新
        SetLineBackColor(e.Row)
        '状態変更
        SubChangeMode(MyMode.ItiranChanged)
    End Sub

    ''' <summary>
    ''' Column or row size changes alter the cell rectangle, so the overlay control is repositioned
    ''' to match.
    ''' </summary>
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub
    ''' <summary>
    ''' When focus reaches the grid by keyboard, it is passed on to the visible overlay control so
    ''' typing goes there. A mouse click sets m_SpdMouseDownFlg first, which skips this so the click
    ''' selects the clicked cell.
    ''' </summary>
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        If m_SpdMouseDownFlg = False Then
            If m_curEditor IsNot Nothing AndAlso m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                'エディタがある場合
                Me.ActiveControl = m_curEditor      'エディタにフォーカス
            End If
        End If
        ' The flag is cleared here and in EnterCell and LeaveCell so that only the mouse-down just
        ' before this event counts.
        m_SpdMouseDownFlg = False
        '入力内容を表示
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
    End Sub
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub
    ''' <summary>
    ''' Frozen columns do not scroll, so the control only needs to move when the current column is
    ''' past the frozen ones.
    ''' </summary>
    Private Sub spdMaster_LeftChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            '編集中かつコントロール対象の列なら
            ResizeEditor()
        End If
    End Sub
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True    'マウスが落とされたので、フォーカス移動はマウスによるもの
    End Sub
    ''' <summary>
    ''' Same rule as horizontal scrolling, applied to frozen rows.
    ''' </summary>
    Private Sub spdMaster_TopChange(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            '編集中かつコントロール対象の行なら
            ResizeEditor()
        End If
    End Sub

#Region "5.スプレッド編集"
    ''' <summary>
    ''' Makes PI_Row/PI_Col the current cell, scrolls it into view and, if the user may edit it,
    ''' shows the matching control over it. Focus always ends on the control if one is shown,
    ''' otherwise on the grid.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim Err_Str As String = ""
        Try
            ' Out-of-range indexes are ignored, so callers may pass -1 or a cell past the end
            ' without checking first.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub    '不正な行列
            End If

            ' The help text is refreshed only when the cell actually changes. The rest runs again
            ' either way, so ResizeEditor can call this to redisplay the control for the same
            ' cell.
            If m_curCol = PI_Col And m_curRow = PI_Row Then
                'すでに選択されている場合は再選択しない
            Else
                'セルが変わったときのみ処理
                m_curCol = PI_Col
                m_curRow = PI_Row
                '入力内容を表示
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the permission checks so that any early exit leaves no control
            ' attached to the cell, and the Finally block then focuses the grid.
            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)                                     'スプレッドの選択セルを移動
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)          '移動したらカレントセルが表示されるようにスクロール
            '登録者コードの有無で権限を判定
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                'コードがない場合
                If m_kengenAdd = False Then Exit Sub    '登録権限がない
            Else
                'コードがある場合
                If m_kengenEdt = False Then Exit Sub    '更新権限がない
                If PI_Col = m_cdCol Then Exit Sub       'コードが入っていたらコード列を変更できない
            End If

            '編集項目の場合
            SetEditor()     'エディタ/コントロール画面位置設定
            If m_curEditor Is Nothing Then Exit Sub

            'コンボボックス以外は現在の通常セルの値を代入する
            If TypeOf (m_curEditor) IsNot GrapeCity.Win.Editors.GcComboBox Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim rect As Rectangle
            rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)   'カレントセルの座標を取得

            ' The control is inset 2 pixels on each side so the cell's grid lines stay visible;
            ' for example, a cell at (100,40) sized 80x20 gets a control at (102,42) sized 76x16.
            m_curEditor.Top = rect.Top + 2          'エディタのTopを変更
            m_curEditor.Left = rect.Left + 2        'エディタのLeftを変更
            m_curEditor.Width = rect.Width - 4      'エディタのWidthを変更
            m_curEditor.Height = rect.Height - 4    'エディタのHightを変更

            m_curEditor.BringToFront()              'エディタを一番上に
            m_curEditor.Show()                      'エディタの表示
            Me.ActiveControl = m_curEditor          'エディタにフォーカス
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor                  'エディタにフォーカス
            Else
                Me.ActiveControl = spdMaster                    'スプレッドにフォーカス
            End If
        End Try
    End Sub

    '座標変更時にエディタサイズを再設定
    Private Sub ResizeEditor()
        Dim rect As Rectangle                           'セル座標取得用
        rect = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)   'カレントセルの座標を取得

        If rect.Left <= 0 Or rect.Top <= 0 Then
            HideEditor()    '隠れるとき
        Else
            ' After a hide, m_curEditor is Nothing, so scrolling the cell back into view rebuilds
            ' the control through ShowEditor, including its permission checks.
            If m_curEditor Is Nothing Then      'エディタがない場合出現
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = rect.Top + 2          'エディタのTopを変更
                m_curEditor.Left = rect.Left + 2        'エディタのLeftを変更
                m_curEditor.Width = rect.Width - 4      'エディタのWidthを変更
                m_curEditor.Height = rect.Height - 4    'エディタのHightを変更
            End If
        End If

    End Sub

    ''' <summary>
    ''' Chooses the overlay control for m_curCol and stores it in m_curEditor, or Nothing when the
    ''' cell is locked or the column has no control. Columns 6 and 20, the code halves of the combo
    ''' columns, fall to Case Else and cannot be typed into.
    ''' </summary>
    Private Sub SetEditor()
        If SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol) = False Then
            'セルが編集できる状態でない場合
            m_curEditor = Nothing
        Else
            '列に応じたエディタを設定
            Select Case m_curCol
                Case 2
                    ' Column 22 is labelled in the help text as the registration date and time,
                    ' and an empty value there is the sign used for a row that has not been saved.
                    If spdMaster.ActiveSheet.Cells(m_curRow, 22).Text = "" Then
                        '新規のときのみ変更可能
                        m_curEditor = Me.txtItiranCd
                    Else
                        m_curEditor = Nothing
                    End If
                Case 3
                    ' The IME mode is set each time the control is chosen: hiragana for the name
                    ' and Yayoi fields, half-width katakana for the kana fields.
                    txtItiranNm.ImeMode = ImeMode.Hiragana
                    m_curEditor = Me.txtItiranNm
                Case 4
                    m_curEditor = Me.txtItiranBankCd
                Case 5
                    m_curEditor = Me.txtItiranSitenCd
                Case 7
                    ' The shared combo box is refilled for this row and column before use, because
                    ' column 7 (account type) and column 21 (usage) both use the same control.
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = Me.cboItiranCombo
                Case 8
                    m_curEditor = Me.txtItiranKozaNo
                Case 9
                    txtItiranBankKm.ImeMode = ImeMode.KatakanaHalf
                    m_curEditor = Me.txtItiranBankKm
                Case 10
                    txtItiranSitenKm.ImeMode = ImeMode.KatakanaHalf
                    m_curEditor = Me.txtItiranSitenKm
                Case 11
                    txtItiranKanameigi.ImeMode = ImeMode.KatakanaHalf
                    m_curEditor = Me.txtItiranKanameigi
                Case 12
                    m_curEditor = Me.txtItiranFbIraiCd
                Case 13
                    m_curEditor = Me.txtItiranItakuCd
                Case 14
                    m_curEditor = Me.txtItiranItakuNm
                Case 15
                    m_curEditor = Me.txtItiranHikiFileNm
                Case 16
                    txtItiranYayoiHjo.ImeMode = ImeMode.Hiragana
                    m_curEditor = Me.txtItiranYayoiHjo
                Case 17
                    m_curEditor = Me.txtItiranBugyoHjo
                Case 18
                    m_curEditor = Me.txtItiranBugyoHjo_i
                Case 19
                    m_curEditor = Me.txtItiranDaijinHjo
                Case 21
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = Me.cboItiranCombo 'コンボボックスパーツをセット
                Case Else
                    m_curEditor = Nothing
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Writes the control's value back to the grid, then hides and detaches the control. Setting
    ''' m_curEditor to Nothing makes later scroll and resize events do nothing until a cell is
    ''' entered again.
    ''' </summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim Err_Str As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' The value is written back before hiding so an edit is never lost when the cell is
            ' left.
            CellUpdateFromEditor()
            ' Focus is moved to the grid before Hide, so the control is not hidden while it still
            ' holds focus.
            Me.ActiveControl = spdMaster        'スプレッドにフォーカス
            m_curEditor.Hide()                  'エディタを見えなくする
            If PI_SpdFocus = True Then Me.ActiveControl = spdMaster        'スプレッドにフォーカス
            m_curEditor = Nothing               'カレントコントロールパラメータはクリア
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the overlay control's value into the current cell when it differs, then marks the row
    ''' as changed.
    ''' </summary>
    Private Sub CellUpdateFromEditor()
        Dim Err_Str As String = ""
        Dim updFlg As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' Moving focus away to txtDummy and back makes the control run its focus-leave
            ' handling before its Text is read.
            Me.ActiveControl = txtDummy
            Me.ActiveControl = m_curEditor
            With spdMaster.ActiveSheet
                If TypeOf (m_curEditor) Is GrapeCity.Win.Editors.GcComboBox Then
                    'コンボボックス場合
                    Dim cmb As GrapeCity.Win.Editors.GcComboBox = CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox)
                    ' For a combo box, the code stored in the item's Tag is compared with the
                    ' column to its left. The visible name goes in the current column and the code
                    ' one column left: column 7 gets the name and column 6 the code, and likewise
                    ' columns 21 and 20.
                    If .Cells(m_curRow, m_curCol - 1).Text.Trim <> cmb.SelectedItem.Tag.ToString.Trim Then
                        updFlg = True
                        .Cells(m_curRow, m_curCol).Text = m_curEditor.Text      '名称
                        .Cells(m_curRow, m_curCol - 1).Text = cmb.SelectedItem.Tag.ToString
                    End If
                Else
                    'コンボボックス以外
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        updFlg = True
                        ' Trailing spaces are kept for the Yayoi, Bugyo i and Daijin sub-account
                        ' fields. The Bugyo field is right-aligned to 4 characters, so "12" is
                        ' stored as "  12". Every other field is stored trimmed.
                        If m_curEditor Is Me.txtItiranYayoiHjo Or m_curEditor Is Me.txtItiranBugyoHjo_i _
                        Or m_curEditor Is Me.txtItiranDaijinHjo Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text '弥生補助、奉行補助_i、大蔵補助_i
                        ElseIf m_curEditor Is Me.txtItiranBugyoHjo Then '奉行補助
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text.PadLeft(4)
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                        '名称入力時、弥生補助が空なら名称を入れる
                        If m_curCol = m_nmCol And Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, 16).Text) = "" Then
                            txtItiranYayoiHjo.Text = Trim(m_curEditor.Text)
                            .Cells(m_curRow, 16).Text = txtItiranYayoiHjo.Text
                        End If
                    End If
                End If

                If updFlg Then
                    ' The value "1" in the change column is what marks the row as edited, and the
                    ' row header is given the changed-row colour.
                    .Cells(m_curRow, m_chgCol).Value = "1"                      '変更列
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow  '行の色変更
                    '行追加処理
                    If m_curRow = .RowCount - 1 Then
                        SpdAddRow()
                    End If
                    '状態変更
                    SubChangeMode(MyMode.ItiranChanged)
                End If

            End With
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '行の色を設定
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)
        Dim Err_Str As String = ""
        Try
            With spdMaster.ActiveSheet
                If CBool(.Cells(PI_Row, 1).Value) = True Then
                    '削除チェックが入っている場合グレーを表示
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                    .Cells(PI_Row, 2, PI_Row, .ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                    .RowHeader.Rows(PI_Row).BackColor = FK01.gcolorChangeRow  '行の色変更
                Else
                    '行をアンロックする(背景色を押せる色に変更)
                    If SetSpdCellLock(PI_Row, PI_Row, Err_Str) < 0 Then Exit Sub

                End If
            End With
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '行を追加し初期値を入れる
    Private Function SpdAddRow() As Integer
        Dim Err_Str As String = ""
        SpdAddRow = -255
        Try
            If m_kengenAdd <> True Then SpdAddRow = 0 : Exit Function
            With spdMaster.ActiveSheet
                Dim curRow As Integer
                '初期表示
                .AddRows(spdMaster.ActiveSheet.RowCount, 1)
                curRow = .RowCount - 1  'インデックスの最大値
                .Cells(curRow, 1).StyleName = C_STYLENAME_DELCHK                ' 削除チェック
                ' The text style is applied to the whole row first, and the specific columns are
                ' overridden after it; reversing this order would undo the integer and
                ' right-aligned styles.
                .Cells(curRow, 2, curRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(curRow, 25).StyleName = C_STYLENAME_INTEGER
                .Cells(curRow, 17).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(curRow, 18).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(curRow, 19).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim kbn As String
                ' New rows default to the Toza account type and to SiyoOn usage, each stored as a
                ' code with its list name beside it, matching the code-and-name column pairs that
                ' CellUpdateFromEditor keeps.
                kbn = CType(FKDef.genmKozaSyu.Toza, String)
                .SetValue(curRow, 6, kbn)
                .SetValue(curRow, 7, MstDef.GetValListNm(m_listKozaSyu, kbn))  '"当座"
                kbn = CType(FKDef.genmSiyoKbn.SiyoOn, String)
                .Cells(curRow, 20).Text = kbn
                .Cells(curRow, 21).Text = MstDef.GetValListNm(m_listSiyoKbn, kbn)

                ' The update count in column 25 starts at "0" for an unsaved row.
                .Cells(curRow, 25).Text = "0"
                '行ロック設定
                If SetSpdCellLock(curRow, curRow, Err_Str) < 0 Then Exit Function
            End With
            SpdAddRow = 0   '正常終了
        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            Err_Str = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If Err_Str <> "" Then
                MessageBox.Show(Err_Str, "口座登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    'セルの説明を表示
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        With spdMaster.ActiveSheet
            Select Case PI_Col
                Case 1
                    lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                Case 2
                    lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
                Case 3
                    lblSetumei.Text = "【口座名】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
                Case 4
                    lblSetumei.Text = "【銀行コード】数字" & txtItiranBankCd.MaxLength & "文字まで指定できます"
                Case 5
                    lblSetumei.Text = "【支店コード】数字" & txtItiranSitenCd.MaxLength & "文字まで指定できます"
                Case 7
                    lblSetumei.Text = "【口座種別】リストから選択してください"
                Case 8
                    lblSetumei.Text = "【口座番号】数字" & txtItiranKozaNo.MaxLength & "文字まで指定できます"
                Case 9
                    lblSetumei.Text = "【銀行カナ名】半角" & txtItiranBankKm.MaxLength & "文字まで指定できます"
                Case 10
                    lblSetumei.Text = "【支店カナ名】半角" & txtItiranSitenKm.MaxLength & "文字まで指定できます"
                Case 11
                    lblSetumei.Text = "【口座カナ名義】半角" & txtItiranKanameigi.MaxLength & "文字まで指定できます"
                Case 12
                    lblSetumei.Text = "【振込依頼人ｺｰﾄﾞ】数字" & txtItiranFbIraiCd.MaxLength & "文字まで指定できます"
                Case 13
                    lblSetumei.Text = "【委託者ｺｰﾄﾞ】振替依頼データの作成時に使用します。数字" & txtItiranItakuCd.MaxLength & "文字まで指定できます"
                Case 14
                    lblSetumei.Text = "【委託者名】振替依頼データの作成時に使用します。半角" & txtItiranItakuNm.MaxLength & "文字まで指定できます"
                Case 15
                    lblSetumei.Text = "【振替依頼ファイル名】振替依頼データの作成時に使用します。全角" & txtItiranHikiFileNm.MaxLength / 2 & "文字、半角" & txtItiranHikiFileNm.MaxLength & "文字まで指定できます"
                Case 16
                    lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です"
                Case 17
                    lblSetumei.Text = "【奉行補助】勘定奉行に転記する際の補助科目です"
                Case 18
                    lblSetumei.Text = "【奉行補助】勘定奉行i に転記する際の補助科目です"
                Case 19
                    lblSetumei.Text = "【大蔵大臣補助】大蔵大臣に転記する際の補助科目です"
                Case 21
                    lblSetumei.Text = "【使用区分】使用しないに設定すると伝票入力時、検索時に表示されません"
                Case 22
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 23
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 24
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 25
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        End With
    End Sub

#End Region

#End Region


#Region "6.処理イベント"
    ''' <summary>
    ''' One handler serves every function-key button and chooses the help text by the control's
    ''' Name. F7 to F9 show empty text, the same as an unknown button.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter,
        btnF10.Enter, btnF11.Enter, btnF12.Enter
        'ボタンにフォーカスが来たとき説明
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                lblSetumei.Text = ""
            Case "btnF8"
                lblSetumei.Text = ""
            Case "btnF9"
                lblSetumei.Text = ""
            Case "btnF10"
                lblSetumei.Text = "【出力】登録内容をエクセル、テキストに出力します"
            Case "btnF11"
                lblSetumei.Text = "【振込料入力】振込金額に応じた振込手数料を登録できます"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

End Class
