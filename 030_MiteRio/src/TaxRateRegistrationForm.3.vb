' Drives a tax-category master screen that switches between a key-input mode, where a category is
' picked in KazeiCombo, and a data-input mode, where that category's header fields and its rate
' rows in a spread are shown for editing. SubModeDataInp first clears state through
' HensuuClear_On_DataInput and narrows the edit flags in m_GamenKyoka by permission. ErrCheck_1
' then loads the record into m_KazeiOld and copies it into m_KazeiNew, after which the header
' controls are filled and SetSpdFromList fills the spread from m_KazeiNew.Bd. FncItiranKeyDown
' moves between spread cells and shares m_curRow, m_curCol and the editor with the display code.
' Helper functions report 0 for success or -255 with a message, and the mode methods show that
' message in a message box after restoring focus.
Imports System.Runtime.InteropServices

Imports GrapeCity.Win.Editors

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports MiteRio.DB_Common
Imports MiteRio.TextBoxClass

Partial Public Class TaxRateRegistrationForm
    Inherits FRM_COM01_001

    '============================================================================
    ' ■エラーチェック
    '＊成功     0
    '＊エラー  -255
    '============================================================================
    ' １－ヘッダ部もしくは明細行１で発生しうるエラー
    '--------------------------------------------------------------
    Private Function ErrCheck_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        Dim intResult As Integer
        Dim intRtn As Integer
        ' Failure is the default, so both the Exit Try branches and the Catch return -255; only
        ' reaching the end of the Try sets 0.
        intResult = -255

        Try
            ' Both outputs are reset first, so a caller that gets 0 never sees a stale focus
            ' control or message.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            'データ存在チェック
            intRtn = _kazeiRepository.GetOneMst( _
                CStr(KazeiCombo.SelectedItem.Tag), _
                m_KazeiOld, True, PO_ErrMsg, False)
            If intRtn <> 0 Then
                ' On a failed lookup, focus is sent back to the category combo so the user can
                ' pick another one.
                PO_FocusCtl = KazeiCombo
                ' Only code 15 has its message replaced with a "not in the master" text; other
                ' nonzero codes keep whatever message GetOneMst wrote into PO_ErrMsg.
                If intRtn = 15 Then
                    PO_ErrMsg = "指定された課税区分のデータは課税区分マスタに存在しません。"
                End If
                Exit Try
            End If

            ' The display code later reads only m_KazeiNew, so this copy must succeed before data
            ' input can start. A failure is reported with the repository's own message appended.
            intRtn = _kazeiRepository.CopyHdStruct(m_KazeiOld, m_KazeiNew, PO_ErrMsg)
            If intRtn <> 0 Then
                PO_ErrMsg = "課税区分マスタ構造体のコピーに失敗しました。" & vbCrLf & PO_ErrMsg
                Exit Try
            End If

            intResult = 0
        Catch ex As Exception
            ' The exception text is followed by the declaring type and the name of the method in
            ' the current stack frame, which here is ErrCheck_1 itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return intResult
    End Function

    '============================================================================
    ' ■データ表示関連
    '============================================================================
    '------------------------------------------------------
    ' スプレッドに表示
    '  Ret    0:OK, 0<>NG
    '------------------------------------------------------
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_M01_Kazei.gtypKazeiBd), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer
        Dim lngRow As Integer       '明細行index
        Dim intRtn As Integer
        ' Failure is assumed until the whole fill completes; an exception leaves -255 and the
        ' message.
        intRtn = -255

        Try
            PO_ErrMsg = ""
            ' Existing rows are dropped first, so calling this again replaces the list instead of
            ' appending to it.
            spd1_Main.RowCount = 0

            For i = 0 To PI_Bd.Count - 1
                SpdAddNewRow(spd1_Main.RowCount)
                ' Each record takes m_SpdInfo.DanSuu physical rows, and each field adds its own
                ' Dan offset. For example, with DanSuu 2, record i=3 starts at row 6 and a field
                ' with Dan 1 lands on row 7. This arithmetic relies on every SpdAddNewRow call
                ' appending exactly one record's rows.
                lngRow = i * m_SpdInfo.DanSuu
                With spd1_Main
                    .RowHeader.Cells(lngRow, 0).Value = Nothing

                    '行削除
                    SpdComm.SetCellValue_Boolean(spd1_Main, _
                                                 lngRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, _
                                                 False)
                    '施行日
                    SpdComm.SetCellValue_Date(spd1_Main, _
                                              lngRow + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, _
                                              PI_Bd(i).SEKOU)
                    '税率（消費税等）
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                                 lngRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, _
                                                 PI_Bd(i).ZEIRIT)
                    '地方消費税率
                    SpdComm.SetCellValue_Integer(spd1_Main, _
                                                 lngRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, _
                                                 PI_Bd(i).TIHOURT)

                    '行削除可？
                    If m_GamenKyoka.RowDel Then
                        ' The Locked flag and the editable state are set together, so the delete
                        ' checkbox is usable only when the screen allows row deletion.
                        .Cells(lngRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, True)
                    Else
                        .Cells(lngRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, lngRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, False)
                    End If

                    'フィールドの状態（可否スキップ等）を個別設定
                    SpdSetCellState_OneLine(lngRow)
                End With
            Next i

            ' A trailing blank record is added for new input only when row addition is allowed.
            If m_GamenKyoka.RowAdd Then
                SpdAddNewRow(spd1_Main.RowCount)
            End If
            ' Without edit rights, every displayed column of every row, including any blank row,
            ' is locked and set to the skip state. This overrides the per-row states set in the
            ' loop.
            If Not m_GamenKyoka.EditValue Then
                With spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            ' With no rows there is no active cell to set and no editor to show.
            If spd1_Main.RowCount > 0 Then
                With MainSpread
                    Dim intTopRow As Integer = 0
                    Dim intLeftCol As Integer = 0
                    With .ActiveSheet
                        ' The first guess for the active cell is the first cell after the frozen
                        ' area. For example, FrozenRowCount 1 and FrozenColumnCount 0 give row 1,
                        ' column 0.
                        If .FrozenRowCount > 0 Then intTopRow = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then intLeftCol = .FrozenColumnCount
                        .SetActiveCell(intTopRow, intLeftCol)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With

                With MainSpread
                    ' The real start cell is then searched from (0,0) for the next editable,
                    ' non-skip cell. The result is stored in m_curRow and m_curCol, which the key
                    ' handler later reads as the current position.
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, _
                                            SpdComm2.SearchDirection.NextEditableNoSkip, _
                                            m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With

                ShowEditor(m_curRow, m_curCol, False, False)
            End If

            intRtn = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

        Return intRtn

    End Function

    '######################################################################################
    '
    ' フォームイベント
    '
    '######################################################################################

    ''**************************************************
    '' 入力
    ''**************************************************
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim newrow As Integer, newcol As Integer
        Dim strProc As String

        strProc = ""

        Try
            'ドロップダウンされていれば抜ける
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            ' Each arrow and Enter branch acts only when Ctrl, Alt and Shift are all up; modified
            ' keys fall through untouched.
            Select Case e.KeyCode
                Case Keys.Enter           'ENTER
                    If (Not e.Control) AndAlso (Not e.Alt) AndAlso (Not e.Shift) Then
                        '移動可能なセルを探す
                        CellUpdateFromEditor(Nothing)
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                SpdComm2.SearchDirection.NextEditableNoSkip, _
                                                newrow, newcol)

                        '移動先セルがない場合は抜ける
                        If (newrow = m_curRow AndAlso newcol = m_curCol) Then Exit Try

                        ' e.Handled is set only when a move really happens, so the return value
                        ' tells the caller whether to suppress default key handling.
                        e.Handled = True
                        ' The editor is hidden before the active cell changes and shown again on
                        ' the new cell, keeping one editor tied to the current position.
                        HideEditor(True)
                        spd1_Main.SetActiveCell(newrow, newcol)
                        ShowEditor(newrow, newcol, True, True)

                    End If

                Case Keys.Up                '↑
                    If (Not e.Control) AndAlso (Not e.Alt) AndAlso (Not e.Shift) Then
                        ' On row 0 there is nothing above, so the search is skipped.
                        If m_curRow = 0 Then Exit Try
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, newrow, newcol)
                        If newrow = m_curRow AndAlso newcol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(newrow, newcol)
                        ShowEditor(newrow, newcol, True, False)
                    End If

                Case Keys.Down          '↓
                    If (Not e.Control) AndAlso (Not e.Alt) AndAlso (Not e.Shift) Then
                        ' On the last row there is nothing below, so the search is skipped.
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, newrow, newcol)
                        If newrow = m_curRow AndAlso newcol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(newrow, newcol)
                        ShowEditor(newrow, newcol, True, False)
                    End If

                Case Keys.Left              '←
                    If (Not e.Control) AndAlso (Not e.Alt) AndAlso (Not e.Shift) Then
                        ' In column 0 there is nothing to the left, so the search is skipped.
                        If m_curCol = 0 Then Exit Try
                        '左のセルに移動する
                        'テキスト上でのカーソル移動とバッティングするので、テキストボックスを使用している時は条件付き
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                If .ReadOnly = False AndAlso _
                                    Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                            End With
                        End If

                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, newrow, newcol)
                        If newrow = m_curRow AndAlso newcol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(newrow, newcol)
                        ShowEditor(newrow, newcol, True, False)
                    End If

                Case Keys.Right             '→
                    If (Not e.Control) AndAlso (Not e.Alt) AndAlso (Not e.Shift) Then
                        ' In the last displayed column there is nothing to the right, so the
                        ' search is skipped.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                        '右のセルに移動する
                        'テキスト上でのカーソル移動とバッティングするので、テキストボックスを使用している時は条件付き
                        If TypeOf sender Is GcTextBox Then
                            With CType(sender, GcTextBox)
                                ' Right moves to another cell only when the caret is at the end of
                                ' the text with nothing selected. For example, with Text "10",
                                ' SelectionStart 2 and SelectionLength 0, the cell changes; with
                                ' SelectionStart 1 it does not.
                                If .ReadOnly = False AndAlso _
                                    Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then Exit Try
                            End With
                        End If

                        SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, newrow, newcol)
                        If newrow = m_curRow AndAlso newcol = m_curCol Then Exit Try

                        e.Handled = True
                        HideEditor(True)
                        spd1_Main.SetActiveCell(newrow, newcol)
                        ShowEditor(newrow, newcol, True, False)
                    End If
            End Select

            Exit Try

        Catch ex As Exception
            ' An exception here is shown at once in the Finally block, because this handler has no
            ' caller-level error path.
            strProc = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strProc <> "" Then
                MessageBox.Show(strProc, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return e.Handled

    End Function

    '--------------------------------------------------------------
    ' 説明欄に表示する項目の説明を返す
    '  PI_Row,PI_Col が指定された場合は、それを優先させる（スクロールバー操作中に指定する）
    '  それ以外の場合はそれぞれ -1 を渡す 
    '--------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                            Optional ByVal PI_Row As Integer = -1, _
                            Optional ByVal PI_Col As Integer = -1)
        Dim intFld As Integer   'gtypSpdInfo.Fld() の index
        ' The label is cleared first, so any name or field index that is not matched leaves it
        ' blank; btnF7 to btnF11 are matched on purpose with no text.
        lblSetumei.Text = ""

        ' Header and footer entries are matched on the control-name string passed in; any other
        ' name is treated as a spread cell.
        Select Case PI_CtrlName
            '=== ヘッダ部
            Case "cboKazei"
                lblSetumei.Text = "【課税区分】対象の課税区分をリストから選択します"
            Case "cboZeibun"
                lblSetumei.Text = "【課税区分分類】リストから選択します"
            Case "cboZeiRitKbn"
                lblSetumei.Text = "【税率区分】リストから選択します"
            Case "cboSiyoKbn"
                lblSetumei.Text = "【使用区分】リストから選択します。"
            Case "txtKazeiNm"
                lblSetumei.Text = "【課税区分名】課税区分の名称を入力します。必須項目です"
            Case "txtKazeiRm"
                lblSetumei.Text = "【課税区分略名】課税区分の略名を入力します。必須項目です"
            Case "cboHukbn"
                lblSetumei.Text = "【仮払仮受区分】リストから選択します"
            Case "txtBugyoIZeikbn"
                ' The digit count is joined into the message at run time, giving a 4-digit rule
                ' for this field and a 2-digit rule in the next case.
                lblSetumei.Text = "【奉行i用税区分】奉行iへの仕訳データに設定する税区分を" & 4 & "桁で登録します"
            Case "txtDaijinZeikbn"
                lblSetumei.Text = "【大臣用税区分】大蔵大臣への仕訳データに設定する税区分を" & 2 & "桁で登録します"
            Case "txtBikou"
                lblSetumei.Text = "【備考】備考を入力します"

                '=== フッター部(ボタン)
            Case "btnF5"
                lblSetumei.Text = "【更新】消費税率の登録を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票分類指定に戻ります"
            Case "btnF7", "btnF8", "btnF9", "btnF10", "btnF11"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

                '=== 一覧部
            Case Else

                ' The row and column, which are -1 when not given, are mapped to a field index.
                ' Indexes 0 to 3 follow the same m_SpdInfo.Fld order that SetSpdFromList uses:
                ' delete, effective date, rate, local rate.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFld, 0)
                Select Case intFld
                    Case 0
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case 1
                        lblSetumei.Text = "【施行日】この行の税率の適用開始日を入力します。必須項目です"
                    Case 2
                        lblSetumei.Text = "【消費税等率】％単位で入力しますので、整数のみとなります"
                    Case 3
                        lblSetumei.Text = "【内地方消費税率】％単位で入力しますので、整数のみとなります"
                End Select
        End Select
    End Sub

    '--------------------------------------------------------------
    ' キー入力モードにする
    '--------------------------------------------------------------
    Private Sub SubModeKeyInp()
        Dim strProc As String = ""
        Dim FocusCtrl As Control = Nothing

        Try
            ' The category selection is reset to the first entry each time key-input mode starts.
            KazeiCombo.SelectedIndex = 0

            FocusCtrl = KazeiCombo

            SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            strProc = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' The form is shown in Finally, so it appears even when the mode change threw.
                ' Focus then goes to the combo or, as a fallback, to the first control after
                ' pnlKey.
                MyBase.Show()
                If FocusCtrl IsNot Nothing AndAlso FocusCtrl.Enabled Then
                    FocusCtrl.Focus()
                Else
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                FocusCtrl = Nothing
            Catch ex As Exception
            End Try

            If strProc <> "" Then
                MessageBox.Show(strProc, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '--------------------------------------------------------------
    ' データ入力モードにする
    '--------------------------------------------------------------
    Private Sub SubModeDataInp()
        Dim strProc As String = ""
        Dim intRtn As Integer
        Dim FocusCtrl As Control = Nothing

        Try
            ' The form stays disabled for the whole load and is re-enabled in Finally on every
            ' path.
            Me.Enabled = False

            '諸々クリア
            HensuuClear_On_DataInput()

            ' The old record is reset before ErrCheck_1 refills it, so a failed lookup cannot
            ' leave the previous category's data behind.
            m_KazeiOld.Initialize()

            '権限により内容を制限
            If m_Kengen.Edit = False Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                End With
            End If

            'エラーチェック
            intRtn = ErrCheck_1(FocusCtrl, strProc)
            If intRtn <> 0 Then Exit Try

            'オペレーションログ書き込み
            Call FK01_WriteOpeLog("表示", "課税区分: " + KazeiCombo.Text)

            With m_KazeiNew
                'ヘッダ部の内容を表示
                Select Case .ZEIBUN
                    Case 1
                        Me.cboZeibun.SelectedIndex = 0
                    Case 2
                        Me.cboZeibun.SelectedIndex = 1
                    Case 3
                        Me.cboZeibun.SelectedIndex = 2
                    Case 4
                        Me.cboZeibun.SelectedIndex = 3
                    Case Else
                        Me.cboZeibun.SelectedIndex = 4
                End Select
                ' Each control's Modified flag is cleared right after its value is set in code, so
                ' loaded values start unmodified.
                cboZeibun.Modified = False

                txtKazeiNm.Text = .KAZEI_NM
                txtKazeiNm.Modified = False
                KazeiShortNameText.Text = .KAZEI_RM
                KazeiShortNameText.Modified = False
                ' Only Kariuke selects index 1; every other value selects index 0.
                Select Case .HUKBN
                    Case genmHukbn.Kariuke
                        PaymentKindCombo.SelectedIndex = 1
                    Case Else
                        PaymentKindCombo.SelectedIndex = 0
                End Select
                PaymentKindCombo.Modified = False
                ' Only Common selects index 0; every other value selects index 1.
                Select Case .ZEIRIT_KBN
                    Case genmZeiRitKbn.Common
                        TaxRateKindCombo.SelectedIndex = 0
                    Case Else
                        TaxRateKindCombo.SelectedIndex = 1
                End Select
                TaxRateKindCombo.Modified = False

                ' SIYO_KBN is used directly as the list index. A value outside the item range
                ' throws, and the Catch turns that into the error message.
                UsageKindCombo.SelectedIndex = .SIYO_KBN
                UsageKindCombo.Modified = False

                '会計ソフト
                Select Case gunyKAIKEI_SOFT
                    Case genmKaikeiSoft.Bugyo_i
                        CommissionerTaxKindText.Text = .BUGYO_I_ZEIKBN
                        CommissionerTaxKindText.Modified = False
                        CommissionerTaxKindText.Visible = True
                        lblTitle_BugyoIZeikbn.Visible = True
                        MinisterTaxKindText.Text = ""
                        MinisterTaxKindText.Modified = False
                        MinisterTaxKindText.Visible = False
                        lblTitle_DaijinZeikbn.Visible = False
                    Case genmKaikeiSoft.Daijin
                        CommissionerTaxKindText.Text = ""
                        CommissionerTaxKindText.Modified = False
                        CommissionerTaxKindText.Visible = False
                        lblTitle_BugyoIZeikbn.Visible = False
                        MinisterTaxKindText.Text = .DAIJIN_ZEIKBN
                        MinisterTaxKindText.Modified = False
                        MinisterTaxKindText.Visible = True
                        lblTitle_DaijinZeikbn.Visible = True
                    Case Else
                        CommissionerTaxKindText.Text = ""
                        CommissionerTaxKindText.Modified = False
                        CommissionerTaxKindText.Visible = False
                        lblTitle_BugyoIZeikbn.Visible = False
                        MinisterTaxKindText.Text = ""
                        MinisterTaxKindText.Modified = False
                        MinisterTaxKindText.Visible = False
                        lblTitle_DaijinZeikbn.Visible = False
                End Select

                txtBikou.Text = .BIKOU
                txtBikou.Modified = False

                '明細部
                intRtn = SetSpdFromList(m_KazeiNew.Bd, strProc)
                If intRtn <> 0 Then Exit Try

            End With

            ' The mode switches to data input only after the header and the spread have both been
            ' filled without error.
            SubChangeMode(MyMode.DataInp)

        Catch ex As Exception
            strProc = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' Enabled is restored before focusing, because controls on a disabled form cannot take
            ' focus.
            Me.Enabled = True

            'フォーカスセット
            Try
                If FocusCtrl IsNot Nothing AndAlso FocusCtrl.Enabled Then
                    FocusCtrl.Focus()
                Else
                    ' When there is no error control, focus goes to the first selectable control
                    ' after pnlHd.
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                FocusCtrl = Nothing
            Catch ex As Exception
            End Try

            If strProc <> "" Then
                MessageBox.Show(strProc, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '--------------------------------------------------------------
    ' 画面初期化
    '--------------------------------------------------------------
    Private Sub SubModeInit()
        Dim strProc As String = ""
        Dim FocusCtrl As Control = Nothing

        Try
            ' Only data-input mode is handled; in any other mode this method just refocuses.
            Select Case m_Mode
                Case MyMode.DataInp
                    '　データ入力のまま初期化する場合、内容破棄のための確認をしてから行う。

                    '更新権限がある場合のみ確認する
                    If btnF5.Enabled AndAlso _
                        MessageBox.Show("入力内容を破棄し、課税区分指定へ戻ります。よろしいですか？", _
                                        C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                        ) <> DialogResult.Yes Then
                        Exit Try
                    End If

                    SubChangeMode(MyMode.KeyInp)
                    ' After returning to key input, the category combo is given focus so another
                    ' category can be chosen.
                    FocusCtrl = KazeiCombo

            End Select

        Catch ex As Exception
            strProc = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            'フォーカスセット
            Try
                If FocusCtrl IsNot Nothing AndAlso FocusCtrl.Enabled Then
                    FocusCtrl.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                FocusCtrl = Nothing
            Catch ex As Exception
            End Try

            If strProc <> "" Then
                MessageBox.Show(strProc, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' このフォームを使うモードのとき、すべてのデータを初期化する(データ入力時まで)
    '--------------------------------------------------------------
    Private Sub HensuuClear_On_DataInput()
        Dim strProc As String = ""

        Try
            ' Header controls are unlocked and their Modified flags reset, so the next record
            ' starts unchanged.
            SetChildCtrlEnabled(pnlHd, True)                'コントロールのロックを解除
            InitChildCtrlModified(New Control() {pnlHd}) 'コントロールのModified状態を初期化
            ' A value of -1 marks that no spread cell is current until SetSpdFromList picks one.
            m_curRow = -1
            m_curCol = -1

            ' Any open editor is hidden and released, so it cannot write into the rows that are
            ' about to be cleared.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            ' The rows are cleared here, and SetSpdFromList clears them again before refilling.
            spd1_Main.RowCount = 0

            '内部変数初期化
            m_GamenKyoka.Initialize()
            m_KazeiNew.Initialize()

        Catch ex As Exception
            strProc = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strProc <> "" Then
                MessageBox.Show(strProc, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
