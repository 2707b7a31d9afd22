' Lets the user edit amounts in a grid of billing targets on the deposit-transfer screen, using
' one floating editor control placed over the current cell. The current cell position (m_curRow,
' m_curCol) and the active editor (m_curEditor) are shared by all the editor and key methods. Key
' handling finds the target cell, hides the editor (which first writes its value back into the
' grid and refreshes totals), moves the active cell and shows the editor again. Mode methods clear
' the grid and search conditions, load the list for the entered slip number and switch between the
' condition-entry and result modes, restoring focus and reporting any error in a message box.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class DepositTransferForm
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------
    ' Fields
    '----------------------------------------------------------------------
    ' Spread上 の情報

    ' Spread上の入力用コントロール

#Region "エディタ制御"
    '----------------------------------------------------------------------
    'サイズ調整
    '----------------------------------------------------------------------
    Private Sub ResizeEditor()
        ' Only runs when an editor is showing. The editor sits 2 pixels inside the cell rectangle
        ' on every side, so its width and height are each 4 pixels smaller: a 100×20 cell at
        ' (50,30) gives a 96×16 editor at (52,32).
        Dim rc As New Rectangle

        If (m_curEditor IsNot Nothing) Then
            rc = SpdComm.GetCellRectangle(EntrySpread, spd1_Main, m_curRow, m_curCol)

            m_curEditor.Width = rc.Width - 4
            m_curEditor.Height = rc.Height - 4
            m_curEditor.Left = rc.Left + 2
            m_curEditor.Top = rc.Top + 2
        End If
    End Sub

    '----------------------------------------------------------------------
    'Editor 非表示
    '----------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim ErrMsg As String = ""           'エラーメッセージ
        Dim ErrStack As StackFrame          'エラースタック

        Try
            ' With no active editor there is nothing to write back, so calling this twice in a row
            ' does nothing the second time. Exit Sub inside Try still runs Finally, but ErrMsg is
            ' empty, so no message appears.
            If (m_curEditor Is Nothing) Then Exit Sub
            'カレントセルへの書込み
            CellUpdateFromEditor()

            ' The value is written back before hiding, and m_curEditor is cleared last, because
            ' CellUpdateFromEditor reads the editor through m_curEditor. Passing False for
            ' PI_SpdFocus hides the editor without moving focus back to the grid.
            m_curEditor.Hide()
            If (PI_SpdFocus) Then EntrySpread.Focus()
            m_curEditor = Nothing

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with the class name
            ' and the method name under the exception text.
            ErrStack = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
        Finally
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    'カレントセルへの書込み
    '----------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        ' スプレッド項目ID
        Dim SPDFLD_IDX As Integer = -1

        Dim strFldDBData As String       'DBからの取得値
        Dim intCmbIdx As Integer         'コンボ選択位置
        Dim strCmbCode As String         'コンボ選択コード
        Dim blnValueChanged As Boolean = False      'コントロール値変更有り
        Dim decNum As Decimal = 0                   'コントロール 数値
        Dim rowDan1 As Integer                      '段0先頭行位置
        Dim blnUpd As Boolean = False               'スプレッド更新

        Dim ErrMsg As String = ""                   'エラーメッセージ
        Dim ErrStack As StackFrame                  'エラースタック
        '----------------------------------------------------------------------------------------
        Try
            If (m_curEditor Is Nothing) Then Exit Sub

            'カレントセルへの書込み
            With spd1_Main
                ' フォーカス移動先を指定
                Me.ActiveControl = btnF12
                If (PI_NewFocusCtl Is Nothing) Then
                    Me.ActiveControl = m_curEditor
                Else
                    Me.ActiveControl = PI_NewFocusCtl
                End If

                ' 段0先頭行位置
                rowDan1 = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

                ' 担務取得
                If (IsNumeric(m_curEditor.Tag)) Then SPDFLD_IDX = CInt(m_curEditor.Tag)
                ' The editor's Tag holds the field index. A missing or non-numeric Tag leaves -1,
                ' and the Finally block reports it.
                If (SPDFLD_IDX = -1) Then
                    ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf _
                          & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
                End If

                ' コントロール種類毎の処理
                Select Case True
                    Case TypeOf m_curEditor Is Ctl_GcColorText
                        With DirectCast(m_curEditor, Ctl_GcColorText)
                            blnValueChanged = .Modified
                            strFldDBData = .Text
                        End With
                    Case TypeOf m_curEditor Is Ctl_GcColorNum
                        With DirectCast(m_curEditor, Ctl_GcColorNum)
                            blnValueChanged = .Modified
                            ' An empty number box is read as 0, so a cleared amount is written as
                            ' 0.
                            decNum = .Value.GetValueOrDefault()
                        End With
                    Case TypeOf m_curEditor Is Ctl_GcColorDate
                        With DirectCast(m_curEditor, Ctl_GcColorDate)
                            blnValueChanged = .Modified
                            If .Value.HasValue Then
                                strFldDBData = Trim(.Text)
                            End If
                        End With
                    Case TypeOf m_curEditor Is Ctl_GcColorCombo
                        With DirectCast(m_curEditor, Ctl_GcColorCombo)
                            blnValueChanged = .Modified
                            ' A drop-down list reads the code from the selected item's Tag. An
                            ' editable combo takes the trimmed typed text, and a list with nothing
                            ' selected (index -1) leaves both values unset.
                            If .DropDownStyle = ComboBoxStyle.DropDownList Then
                                intCmbIdx = .SelectedIndex
                                If intCmbIdx >= 0 Then
                                    strCmbCode = CStr(.SelectedItem.Tag)
                                    strFldDBData = .SelectedItem.Text
                                End If
                            Else
                                strFldDBData = Trim(.Text)
                            End If
                        End With
                End Select

                ' 未更新なら抜ける
                If (blnValueChanged = False) Then Exit Sub

                ' 項目別更新処理
                Select Case SPDFLD_IDX
                    ' FURIKAE_KIN (transfer amount) is the only field written back from an editor.
                    ' Any other field index is reported as an error, and nothing is written.
                    Case CInt(fldId.FURIKAE_KIN)
                        With m_SpdInfo.Fld(fldId.FURIKAE_KIN)
                            SpdComm.SetCellValue_Decimal(spd1_Main _
                                                , rowDan1 + .Dan, .Retu, decNum, blnUpd)
                        End With

                    Case Else
                        ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & ControlChars.CrLf _
                              & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                        Exit Sub
                End Select

                ' blnUpd is handed to SetCellValue_Decimal, and totals are recalculated only when
                ' it comes back True, so an unchanged amount does not trigger RefreshTotal.
                If (blnUpd) Then
                    RefreshTotal()
                End If
            End With

        Catch ex As Exception
            ErrStack = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
        Finally
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------
    'Enter押されたらタブを押した様に動作
    '----------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        ' Applies only while the active control's name has "Editor" at characters 4 to 9. In that
        ' case Tab moves focus with SetFocusToNextControl and returns True so the key is consumed,
        ' and every other key, Enter included, goes to the base handling.
        If (Mid(Me.ActiveControl.Name, 4, 6) = "Editor") Then
            Select Case keyData
                Case Keys.Tab
                    Call Com09.SetFocusToNextControl(Me, EntrySpread, True, True, True)
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return True
    End Function
#End Region

#Region "キー押下処理"
    '----------------------------------------------------------------------
    '一覧でのキー制御
    '----------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' 検索後のセルアドレスを受け取るパラメータ
        Dim rowNew As Integer       ' GridRowIDX
        Dim colNew As Integer       ' GridColIDX
        '----------------------------------------------------------------------------------
        Dim ErrMsg As String = ""           'エラーメッセージ
        Dim ErrStack As StackFrame          'エラースタック
        '----------------------------------------------------------------------------------
        Try
            ' Keys are ignored while a drop-down list of the sender is open, so arrows and Enter
            ' act inside the list instead of moving between cells.
            If (CtlDef.GetCustomControlIsDroppedDown(sender) = False) Then
                ' 状況に応じて動作
                Select Case e.KeyCode
                    Case Keys.Enter  ' 順送り
                        ' Modified keys (Ctrl, Alt, Shift) fall through unhandled. For plain Enter
                        ' the value is written first, and the next editable cell is searched
                        ' without skipping. The cell changes only if the search returns a
                        ' different position; otherwise e.Handled stays False.
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' 現在位置の値を書込み
                            CellUpdateFromEditor()
                            ' 移動するセルを探す
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main _
                                , m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip _
                                , rowNew, colNew)
                            ' Each move follows the same order: hide the editor (which writes the
                            ' value back), set the grid's active cell, then show the editor at the
                            ' new cell. Enter passes True as the last ShowEditor argument, while
                            ' the arrow keys pass False.
                            If (rowNew <> m_curRow) OrElse (colNew <> m_curCol) Then
                                e.Handled = True
                                ' セル移動
                                HideEditor(True)            ' エディタを隠す
                                spd1_Main.SetActiveCell(rowNew, colNew)     ' セル移動
                                ShowEditor(rowNew, colNew, True, True)      ' エディタ表示
                            End If
                        End If
                    Case Keys.Up
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' Up does nothing on the first row (0), and Down does nothing on the
                            ' last row (RowCount - 1), so the search is not called past either
                            ' edge.
                            If (m_curRow <> 0) Then
                                ' 移動するセルを探す
                                SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main _
                                    , m_curRow, m_curCol, SpdComm2.SearchDirection.Up, rowNew, colNew)
                                If (rowNew <> m_curRow) OrElse (colNew <> m_curCol) Then
                                    e.Handled = True
                                    ' カレントセル書込み
                                    HideEditor(True)            ' エディタを隠す
                                    spd1_Main.SetActiveCell(rowNew, colNew)     ' セル移動
                                    ShowEditor(rowNew, colNew, True, False)     ' エディタ表示
                                End If
                            End If
                        End If
                    Case Keys.Down
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If (m_curRow <> spd1_Main.RowCount - 1) Then
                                ' 移動するセルを探す
                                SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main _
                                    , m_curRow, m_curCol, SpdComm2.SearchDirection.Down, rowNew, colNew)
                                If (rowNew <> m_curRow) OrElse (colNew <> m_curCol) Then
                                    e.Handled = True
                                    ' カレントセル書込み
                                    HideEditor(True)            ' エディタを隠す
                                    spd1_Main.SetActiveCell(rowNew, colNew)     ' セル移動
                                    ShowEditor(rowNew, colNew, True, False)     ' エディタ表示
                                End If
                            End If
                        End If
                    ' Left moves to another cell only when not in column 0. In an editable text or
                    ' number box it must also find the caret at the start with nothing selected;
                    ' otherwise the key is left to move the caret inside the box.
                    Case Keys.Left
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' セル位置が 0 で無ければ移動が発生する
                            If (m_curCol <> 0) Then
                                ' 入力カーソルが移動する場合は処理中断
                                If TypeOf (sender) Is GcTextBox Then
                                    With DirectCast(sender, GcTextBox)
                                        If (.ReadOnly = False) AndAlso _
                                            ((.SelectionStart = 0 And .SelectionLength = 0) = False) Then
                                            ' Exit Try jumps to Finally with e.Handled still
                                            ' False, so the function returns False and the editor
                                            ' handles the key itself.
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With DirectCast(sender, GcNumber)
                                        If (.ReadOnly = False) AndAlso _
                                            ((.SelectionStart = 0 And .SelectionLength = 0) = False) Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                ' 移動するセルを探す
                                SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main _
                                    , m_curRow, m_curCol, SpdComm2.SearchDirection.Left, rowNew, colNew)
                                If (rowNew <> m_curRow) OrElse (colNew <> m_curCol) Then
                                    e.Handled = True
                                    ' カレントセル書込み
                                    HideEditor(True)            ' エディタを隠す
                                    spd1_Main.SetActiveCell(rowNew, colNew)     ' セル移動
                                    ShowEditor(rowNew, colNew, True, False)     ' エディタ表示
                                End If
                            End If
                        End If
                    ' Right stops at the last displayed column (ColCnt_Dsp - 1). In an editable
                    ' box it moves only when the caret is at the end of the text (SelectionStart =
                    ' Text.Length) with no selection.
                    Case Keys.Right
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' 移動したら右端より右に行く場合、処理中断
                            If (m_curCol <> m_SpdInfo.ColCnt_Dsp - 1) Then
                                ' 入力カーソルが移動する場合は処理中断
                                If TypeOf (sender) Is GcTextBox Then
                                    With DirectCast(sender, GcTextBox)
                                        If (.ReadOnly = False) AndAlso _
                                            ((.SelectionStart = .Text.Length And .SelectionLength = 0) = False) Then
                                            Exit Try
                                        End If
                                    End With
                                ElseIf TypeOf (sender) Is GcNumber Then
                                    With DirectCast(sender, GcNumber)
                                        If (.ReadOnly = False) AndAlso _
                                            ((.SelectionStart = .Text.Length And .SelectionLength = 0) = False) Then
                                            Exit Try
                                        End If
                                    End With
                                End If
                                ' 移動するセルを探す
                                SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main _
                                    , m_curRow, m_curCol, SpdComm2.SearchDirection.Right, rowNew, colNew)
                                If (rowNew <> m_curRow) OrElse (colNew <> m_curCol) Then
                                    e.Handled = True
                                    ' カレントセル書込み
                                    HideEditor(True)            ' エディタを隠す
                                    spd1_Main.SetActiveCell(rowNew, colNew)     ' セル移動
                                    ShowEditor(rowNew, colNew, True, False)     ' エディタ表示
                                End If
                            End If
                        End If
                End Select
            End If
            Exit Try
        Catch ex As Exception
            ErrStack = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
            Exit Try
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' The caller gets True only when the focus was moved to another cell. Every other path,
        ' including an exception, returns False.
        Return e.Handled
    End Function

    '----------------------------------------------------------------------
    '設定ファイル内容から説明を表示する
    '----------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        Dim FldIdx As Integer       'スプレッドの項目インデックス
        Dim FldNum As Integer = 0   'スプレッドの段数

        Dim Setumei As String = ""

        ' 説明値クリア
        lblSetumei.Text = ""

        ' コントロール別の説明をセットする
        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】振替元になる入金伝票Noを指定します"

            Case BillingDateEditor.Name
                lblSetumei.Text = "【請求額集計用　請求締切日】指定した請求締切日の請求額を表示します"

            Case btnSetAllFurikaeKin.Name
                lblSetumei.Text = "【請求額を振替額に設定】全ての行の請求額を振替額に設定します"

            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"

            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"

            Case btnF7.Name, btnF8.Name, btnF9.Name, btnF10.Name, btnF11.Name
                '処理なし

            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            ' Any control not listed is treated as the grid. PI_Row and PI_Col are mapped to a
            ' field index, and a field not listed here leaves Setumei empty, so the label is
            ' cleared.
            Case Else
                ' スプレッドの項目インデックス
                ' スプレッドの段数
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, FldIdx, FldNum)
                ' 項目インデックスによる判別
                Select Case FldIdx
                    Case fldId.SEQSK_CD
                        Setumei = "【請求先ｺｰﾄﾞ】請求先コードです"
                    Case fldId.SEQSK_RM
                        Setumei = "【請求先略名】請求先略名です"
                    Case fldId.JIGYOU_RM
                        Setumei = "【事業所】この請求先の営業担当者が所属する事業所略名です"
                    ' The billing-amount text includes the closing date as it is currently
                    ' displayed in BillingDateEditor, so it follows the date format set by
                    ' SetHdDateDisplayFormat.
                    Case fldId.SEIQ_KIN
                        Setumei = "【請求額】この請求先への請求締切日(" & BillingDateEditor.DisplayText _
                                 & ")での請求額です"
                    Case fldId.FURIKAE_KIN
                        Setumei = "【振替額】この請求先に振替する入金額です"
                    Case fldId.DENKU_RM
                        Setumei = "【伝区】作成する入金振替伝票の伝区です"
                End Select
                lblSetumei.Text = Setumei
        End Select

    End Sub
#End Region

#Region "モード及び件数表示変更"
    '----------------------------------------------------------------------
    '結果モード
    '----------------------------------------------------------------------
    Private Sub SubMode_Kekka()
        Dim ErrMsg As String = ""                   'エラーメッセージ
        Dim ErrStack As StackFrame                  'エラースタック
        Dim MoveCtrl As Control = Nothing

        Try
            ' The form is disabled while the list loads so input cannot change state mid-load.
            ' Finally re-enables it on every path, including the early Exit Sub returns.
            Me.Enabled = False

            'DATA入力時Clear処理-SubMode_Kekka
            HensuuClear_On_DataInput()

            ' 入力/変更後の内容保持エリアを初期化する
            Call MDL_LS01_Main.m_NykMoto.Initialize()

            ' 表示後にカーソルを当てる項目
            MoveCtrl = txtDenNo

            ' 操作ログ出力
            Call FK01.FK01_WriteOpeLog("表示", "振替元入金No: " & txtDenNo.Text _
                            & ", 請求先コード: " & lblTokskCd.Text.Trim _
                            & ", 入金グループ: " & lblNyukinGrpKbn.Text.Trim)

            ' 一覧データ取得
            If (CheckFurikaeDenpyo(ErrMsg) <> 0) Then Exit Sub
            ' 一覧部表示更新
            If (SetSpdFromList(ErrMsg) <> 0) Then Exit Sub

            ' 残額・過不足更新
            RefreshTotal()

            MoveCtrl = Nothing
            SubChangeMode(MyMode.Kekka)     ' 実データモードに変更

        Catch ex As Exception
            ErrStack = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
        Finally
            Me.Enabled = True
            ' Focus errors are swallowed here so that they cannot stop the message box below from
            ' showing ErrMsg.
            Try
                If (MoveCtrl IsNot Nothing) AndAlso (MoveCtrl.Enabled = True) Then
                    MoveCtrl.Focus()
                ElseIf (m_curEditor IsNot Nothing) Then
                    m_curEditor.Focus()
                Else
                    EntrySpread.Focus()
                End If
                MoveCtrl = Nothing
            Catch ex As Exception
                'スルー
            End Try
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '----------------------------------------------------------------------
    'モード初期化処理
    '----------------------------------------------------------------------
    Private Sub SubModeInit()
        Dim ErrMsg As String = ""           'エラーメッセージ
        Dim ErrStack As StackFrame          'エラースタック
        Dim MoveCtrl As Control = Nothing   '
        '----------------------------------------------------------------------------------------
        Try

            ' 更新可能な状態なら、入力内容破棄の確認
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", "入金振替処理", _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            ' 共通モード切り替え
            Call SubChangeMode(MyMode.Joken)
            ' Focus goes back to the slip-number box only if the mode switch succeeded and the box
            ' is enabled.
            MoveCtrl = txtDenNo

        Catch ex As Exception
            ErrStack = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
        Finally
            Try
                If (MoveCtrl IsNot Nothing) AndAlso (MoveCtrl.Enabled = True) Then
                    MoveCtrl.Focus()
                End If
                MoveCtrl = Nothing
            Catch ex As Exception
                'スルー
            End Try
            If (ErrMsg <> "") Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "共通処理"
    '----------------------------------------------------------------------
    'ユーザー処理　データ登録後の値クリア等
    '----------------------------------------------------------------------
    Private Sub HensuuClear_On_DataInput()
        Dim ErrMsg As String = ""   'エラーメッセージ

        Try

            '各種変数クリア
            m_curRow = -1
            m_curCol = -1
            If (m_curEditor IsNot Nothing) Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            '一覧クリア
            With spd1_Main
                ' Setting RowCount to 0 removes every grid row before SetSpdFromList fills the
                ' list again.
                .RowCount = 0
            End With


            '----------------------------------------------------------------------------------------
            '基本条件項目初期化
            '----------------------------------------------------------------------------------------
            ' 見出し表示項目初期化
            Call SetHdDateDisplayFormat(MDL_LS01_Main.m_Toksk.SIME_TYPE)
            ' 入力保持項目初期化
            Call MDL_LS01_Main.m_Joken.Initialize()
            ' -入力保持項目-初期値
            MDL_LS01_Main.m_Joken.SeqskCd_Moto = lblTokskCd.Text
            MDL_LS01_Main.m_Joken.NyukinGrpKbn = lblNyukinGrpKbn.Text
            MDL_LS01_Main.m_Joken.DenYmd_Moto = lblDenYmd.Text.Replace("/", "")
            MDL_LS01_Main.m_Joken.Syukei_SeiqYmd = BillingDateEditor.Text        ' 請求額集計用請求締切日

        Catch ex As Exception
            Dim ErrStack As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & ErrStack.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & ErrStack.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "入金振替処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' -------------------------------------------------------------------------
    ''' <summary>
    ''' 見出し表示項目初期化(日付表示書式等)
    ''' </summary>
    ''' <param name="PI_SimeType">(I)締処理区分</param>
    ''' <remarks></remarks>
    ''' -------------------------------------------------------------------------
    Private Sub SetHdDateDisplayFormat(ByVal PI_SimeType As FKDef.genmSimeType)

        ' -請求額集計用請求締切日-表示書式
        With BillingDateEditor.DisplayFields : .Clear()
            ' The field list is cleared before the format is added, so repeated calls do not pile
            ' up formats. The weekly closing type also shows the day of the week after the date,
            ' while every other type shows the date alone.
            If PI_SimeType = FKDef.genmSimeType.Syu Then       ' 週次
                .AddRange("yyyy/MM/dd(ddd)")
            Else                                ' 他
                .AddRange("yyyy/MM/dd")
            End If
        End With

    End Sub
#End Region
End Class
