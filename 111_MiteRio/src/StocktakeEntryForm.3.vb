' Keeps one floating editor control over the current cell of the FarPoint spread and handles the
' grid's key, mouse, scroll and focus events for it. It also runs the function-key actions and
' builds the spread's named styles, field layout, shortcuts and header text. MouseDown, EnterCell,
' LeaveCell and Enter share m_SpdMouseDownFlg, m_curEditor, m_curRow and m_curCol. EnterCell shows
' the editor for the new cell, LeaveCell hides it, and Enter refocuses it unless a mouse press is
' still pending. Row positions come from m_SpdInfo, so SetSpdInfo must fill it before any handler,
' import or header routine reads a field's Dan or Retu. The F11 import pulls counts from a work
' table into matching detail lines.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class StocktakeEntryForm
    Inherits FRM_COM01_001

#Region "定数定義"
    '画面名称

    'スプレッドスタイル名称

#End Region

    ''' <summary>
    ''' Handles keys in the string editor over a cell. Ctrl+F on the BIKOU field copies the BIKOU
    ''' value from the record above into the editor and the cell. Any key left unhandled goes on to
    ''' the shared list key routine.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        ' An empty string means success. Setting it in the Catch is the only way an error reaches
        ' the user, through the Finally block.
        Dim ErrMsg As String = ""
        Dim Row As Integer
        Dim pastedValue As String = ""

        Try

            'パラメータチェック
            '### KeyHook_KeyDown でキー入力チェック済みのためここでのチェックは不要 ###

            '選択中の行内１行目の行番号を取得
            Row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' Subtracting the remainder moves to the first sheet row of the current record. With
            ' DanSuu = 1, as SetSpdInfo sets it, Row equals m_curRow; with DanSuu = 2 and m_curRow
            ' = 5 it would be 4.
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorStr_Nm.Tag)
                    End Select

                Case Keys.Back, Keys.Delete
                    'DELキー入力時
                    Select Case CInt(txtEditorStr_Nm.Tag)
                    End Select

                Case Keys.F
                    ' Only Ctrl on its own counts. Ctrl+Alt+F or Ctrl+Shift+F fall through to
                    ' FncItiranKeyDown as ordinary keys.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        'Ctrl + F キー押下
                        If Row < m_SpdInfo.DanSuu Then
                        Else
                            ' A Row below DanSuu lies in the first record, which has no record
                            ' above, so nothing is copied and the key is passed on.
                            Select Case CInt(txtEditorStr_Nm.Tag)       'Case Is は const 定数に対して使用する
                                Case fldId.BIKOU
                                    ' Marking the key handled here stops the FncItiranKeyDown call
                                    ' at the end of this method from acting on the same Ctrl+F.
                                    e.Handled = True
                                    '一つ上の値を取込む
                                    With m_SpdInfo.Fld(fldId.BIKOU)
                                        ' Reads the same field one record up: Row - DanSuu + Dan.
                                        ' With Row = 3, DanSuu = 1 and Dan = 0, this reads sheet
                                        ' row 2 in the BIKOU column.
                                        pastedValue = SpdComm.GetCellValue_String(spd1_Main, Row - m_SpdInfo.DanSuu + .Dan, .Retu)
                                    End With
                                    txtEditorStr_Nm.Text = pastedValue      'エディタに値格納
                                    ' Modified is raised only while CellUpdateFromEditor writes
                                    ' the editor text into the cell. It is lowered afterwards, so
                                    ' the editor is marked unchanged once the cell holds the
                                    ' copied value.
                                    txtEditorStr_Nm.Modified = True         '変更フラグをON
                                    Call CellUpdateFromEditor(Nothing)     'セルに値を転写
                                    txtEditorStr_Nm.Modified = False        '変更フラグをOFF
                            End Select
                        End If
                    End If

            End Select

            ' The select branches above mark only Ctrl+F on BIKOU as handled, so every other key
            ' in this editor is passed to the shared list key routine.
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)                            '一覧操作系の標準キー操作(F1,F10等)
            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this handler itself, so the message names the
            ' exception and this method's class and name.
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            ' Errors are shown here and not rethrown, so a failing key press never leaves the
            ' event handler with an exception.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '５桁以上の場合もMaskEditBoxが反応しないため追加
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        ' Same pattern as the string editor's handler, also wired to KeyDownArrow. Row is computed
        ' but not read further in this method.
        Dim ErrMsg As String = ""
        Dim Row As Integer

        Try

            'パラメータチェック
            '### KeyHook_KeyDown でキー入力チェック済みのためここでのチェックは不要 ###

            '選択中の行内１行目の行番号を取得
            Row = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    'DELキー入力時
                    With txtEditorNum           '2014/04/21 Maskedで反応するのでDelKey追加、ShiftKeyは反応しない
                        ' This is true when the whole text is selected, or when both are empty, so
                        ' a Back or Delete here clears the entire value.
                        If .SelectedText = .Text Then

                            Select Case CInt(txtEditorNum.Tag)
                                Case fldId.TANA_SUR, fldId.TANA_JUR          'Case Is は const 定数に対して使用する

                            End Select
                        End If
                    End With

                Case Keys.Space, Keys.F4
                    Select Case CInt(txtEditorNum.Tag)
                    End Select

            End Select


            ' Every key reaches the shared list routine unless a branch above marked it handled.
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)                            '一覧操作系の標準キー操作(F1,F10等)
            End If

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '編集単位コンボボックス：キー入力
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress

        Dim Combo As Ctl_GcColorCombo

        ' The literal is a full-width space. It toggles the combo's drop-down and is marked
        ' handled so the space is not typed into the combo.
        If e.KeyChar = "　" Then
            e.Handled = True
            Combo = CType(sender, Ctl_GcColorCombo)
            Combo.DroppedDown = Not Combo.DroppedDown
        End If

    End Sub

    '    ↓↓　他画面で使っているイベントプロシージャを以下にそのまま貼付けても大丈夫　↓↓
    ' ----------------------------------------------------------------------
    ' 一覧共通処理呼び出し(イベントプロシージャ)
    ' ####### 一覧を使う画面で必要なイベントプロシージャ #######
    ' 一覧操作で発生する全てのイベントから一覧共通処理のサブルーチンを呼び出す
    ' スプレッドの全てのイベントからルーチンを呼ぶ必要はないが、
    ' イベントの発生漏れを防ぐ観点から、全てのイベントから呼ぶようにしています。
    ' ----------------------------------------------------------------------

    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) Handles Spread.CellClick

        Dim ErrMsg As String = ""

        Try

            ' Only a right-click on a row header opens the row menu, and only when
            ' m_GamenKyoka.EditValue allows editing.
            If e.RowHeader = True AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
                If m_GamenKyoka.EditValue = True Then                       '2013/05/13 K11033
                    ' Exit Sub inside Try still runs the Finally block, so any message
                    ' ChangeMenuEnabled put in ErrMsg is shown, and the menu does not open.
                    If ChangeMenuEnabled(e.Row, ErrMsg) <> 0 Then Exit Sub

                    ' e.X and e.Y are relative to the spread, which is passed as the menu's owner
                    ' so the menu appears at the click point.
                    Call mnuSpd.Show(Spread, e.X, e.Y)
                End If                                                      '2013/05/13
            End If

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles Spread.EnabledChanged

        '### 何もしません ###

    End Sub

    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles Spread.Enter

        '### m_SpdMouseDownFlg ###
        '### スプレッドにEnter後、セルクリックによる移動の場合   → m_SpdMouseDownFlg = True  (スプレッドEnter時点で値保持) 
        '### スプレッドに上記以外でEnterする場合（別コントロールからのTabStop、右click等）  → m_SpdMouseDownFlg = False (セルクリックした時点で初期化) 

        '### Enter時にエディタ設定したフォーカス設定されなくなる
        '### EnterCellイベントの後にEnterイベント発生するためそちらからエディタ前に制御出来ない
        '### 当Enterイベントからエディタ物があれば、フォーカス設定する
        '### ただし、セル選択によるスプレッドへのEnterの場合は除く（既にフォーカスはエディタに含まれたのでフォーカス設定は不要）

        '### 備考１ ###
        '### ↓例１の呼び出し順序によりEnterイベント時点では、Enter前にクリックした後の状態になっている
        '### m_curRow、m_curColはEnterイベント時点でクリックする前にEnterしたセル位置を保持している（EnterCell以降クリックして移動するまでクリック前のセル位置保持）
        '### クリック後のセル位置はEnterCellイベントで確認可能とのこと

        '### 備考２ ###
        '### 例１
        '### 　テキストボックスのEnterイベントなどで、スプレッドのセルにフォーカスを当てると
        '### 　Tabstop＝False、Enableにしてあっても
        '### 　Tabキー、クリックした場合のイベント等の呼び出し順序は以下の通り
        '### 　① テキストのLeaveイベント
        '### 　② テキストのValidatingイベント
        '### 　③ スプレッドのEnterイベント
        '### 　④ スプレッドのEnterCellイベント      ※この時点で　①～③の時点での移動先とは異なる
        '### 　※ ターゲット移動先の決定後（Tabストップ、Enabled=flaseの物は移動先にならない等）
        '### 例２
        '### 　スプレッドのセルをフォーカスした状態で、別のセルへClickで移動すると
        '### 　① スプレッドのLeaveCellイベント    ※この時点で　LeaveCellイベント時点でのスプレッドのセル位置
        '### 　② スプレッドのEnterCellイベント
        '### 　③ スプレッドのEnterイベント
        '### 　※ EnterイベントはEnterCellの後（スプレッドへの移動完了、何もない場所へのClickの場合イベント発生しない）

        If m_SpdMouseDownFlg = False Then                                           'セルクリックした時点で初期化（初期化しないとm_SpdMouseDownFlgが常にTrue）
            ' Focus goes to the editor only when one exists and is both visible and enabled.
            ' Otherwise focus stays on the spread.
            If Not (m_curEditor Is Nothing OrElse m_curEditor.Visible = False OrElse m_curEditor.Enabled = False) Then
                Call m_curEditor.Focus()                                            'アクティブの入力コントロールにフォーカス設定（入力モード）
            End If
        End If

        '### クリック又はセル移動後のEnterCell時点では既にTrue
        '### EnterイベントはEnterCellの後（EnterCellの時点でクリックしていても後でリセットが走る）のため
        '### クリック（はみだし部分も可）からEnterされる場合が該当
        '### EnterCell後フォーカス設定済み（自コントロールが再クリックされた場合等のためリセットする）
        m_SpdMouseDownFlg = False

    End Sub

    ''' <summary>
    ''' Clears the mouse flag before showing the editor, so the Enter handler that may follow still
    ''' refocuses the editor.
    ''' </summary>
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles Spread.EnterCell

        m_SpdMouseDownFlg = False

        '### 一覧の内容（値、入力規制、値チェック）に応じてエディタコントロールを表示
        '### 　ただし、クリックによるEnterの場合（フォーカスが外部から変わるときのEnterの場合）は
        '### 　Enter時にエディタのフォーカス設定
        Call ShowEditor(e.Row, e.Column, True, False)

    End Sub

    ''' <summary>
    ''' Keys pressed while the spread itself has focus go through the same list key routine as the
    ''' editor controls.
    ''' </summary>
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles Spread.KeyDown

        Call FncItiranKeyDown(sender, e)                                        '一覧内でのキー操作制御（一覧内の函数キー系イベント）

    End Sub

    ''' <summary>
    ''' The flag is cleared on every cell exit. HideEditor(True) runs for the cell being left,
    ''' before EnterCell shows the editor at the next cell.
    ''' </summary>
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles Spread.LeaveCell

        m_SpdMouseDownFlg = False
        '### 一覧の内容をエディタにコピー
        Call HideEditor(True)

    End Sub

    ''' <summary>
    ''' Frozen columns do not move when the sheet scrolls sideways, so the editor is resized only
    ''' when it sits over a scrolling column.
    ''' </summary>
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles Spread.LeftChange

        '### スクロール等でセルサイズが変わった時、エディタコントロールの位置と大きさを一覧のセルに合わせる
        If (m_curEditor Is Nothing) = False AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If

    End Sub

    ''' <summary>
    ''' Set on any mouse press over the spread. EnterCell, LeaveCell or the next Enter clears it, so
    ''' it stays true only until the next of those events.
    ''' </summary>
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles Spread.MouseDown

        m_SpdMouseDownFlg = True

    End Sub

    ''' <summary>
    ''' Frozen rows stay fixed on vertical scroll, so the editor is realigned only when the current
    ''' row is below them.
    ''' </summary>
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles Spread.TopChange

        '### スクロール等でセルサイズが変わった時、エディタコントロールの位置と大きさを一覧のセルに合わせる
        If (m_curEditor Is Nothing) = False AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If

    End Sub

    '##############################################################################
    '機能      ：エディタからセルへの転写
    '##############################################################################
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles _gridPanel.Leave
        ' Writes any pending editor value back to its cell when focus leaves the panel around the
        ' grid, passing the control that now holds focus.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub
    '↑　本部分は、スプレッドの全体に対しての Enter の場合なので変更しないで下さい　↑
    ' ----------------------------------------------------------------------
    '    ↑↑　他画面で使っているイベントプロシージャを以上にそのまま貼付けても大丈夫　↑↑

    Private Sub mnuHint_Click(sender As Object, e As EventArgs) Handles mnuHint.Click

        ' This text is the only user-facing description of the Ctrl+F copy handled in
        ' txtEditorStr_Nm_KeyDown. Keep it in step with that handler.
        Const C_MSG As String = "【前行コピー】" & vbCrLf & _
                                "  ・備考のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf & _
                                "  　コピー入力できます。"

        MessageBox.Show(C_MSG, "明細の入力ヒント", MessageBoxButtons.OK, MessageBoxIcon.None)

    End Sub

    ''' <summary>
    ''' F5 inserts a detail line only in AddDetail mode and does nothing in any other mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Select Case m_Mode
            Case MyMode.AddDetail                                   '＜新規2 - 1行追加＞
                Call SubDataInsert()

        End Select
    End Sub

    ''' <summary>
    ''' F6 returns the screen to its initial mode through SubModeInit.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Call SubModeInit()
    End Sub

    ''' <summary>
    ''' F7 through F10 are overridden with empty bodies and never call MyBase, so no base-class
    ''' action runs for these keys on this form.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>
    ''' F11 imports counted quantities into the detail lines. It needs an AddDetail list on screen
    ''' that has been built for the warehouse and date taken from m_Joken.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim ErrMsg As String = ""

        Try
            ' A numbering method of manual input blocks the import. Exit Sub still passes through
            ' Finally, which shows this message.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ErrMsg = "採番方法が手入力のため、インポートできません"
                Exit Sub
            End If

            '明細部にインポートした内容を表示
            Dim obj As New StocktakeImportForm
            ' ShowDialog is modal, so this method does not return until the import screen is
            ' closed. After an import (OK) the book stock of the imported warehouse and date is
            ' listed (as Enter on the key does) and the counts of the work table go into its lines.
            If obj.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' The key fields are filled from m_Joken before BeginAddItems, so the list is built
            ' for the same warehouse and date as the imported data.
            txtSoukoCd.Text = m_Joken.SoukoCd
            txtDenYmd.Text = m_Joken.DenYmd
            BeginAddItems()
            ' BeginAddItems must have switched the form into AddDetail mode. If it did not, for
            ' example after a key error, the import stops and the list is left as it is.
            If m_Mode <> MyMode.AddDetail Then Exit Sub
            Dim ds As DataSet = Nothing
            ' A nonzero return or a missing DataSet ends the import. Any message GetTanaWK wrote
            ' to ErrMsg is shown in Finally.
            If GetTanaWK(ds, ErrMsg) <> 0 OrElse ds Is Nothing Then Exit Sub
            For Each dr As DataRow In ds.Tables(0).Rows
                For i As Integer = 0 To m_Meisai.Count - 1
                    ' With LotRadio unchecked, the trimmed item code alone is enough to match.
                    ' When it is checked, LOT_NO and LOT_RENBAN must match as well. Every matching
                    ' line is set, and a later work row overwrites an earlier one for the same
                    ' line.
                    If m_Meisai(i).HIN_CD = Trim(CStr(dr("HIN_CD"))) AndAlso (Not LotRadio.Checked OrElse
                       (m_Meisai(i).LOT_NO = Trim(CStr(dr("LOT_NO"))) AndAlso m_Meisai(i).LOT_RENBAN = CInt(dr("LOT_RENBAN")))) Then
                        With m_SpdInfo.Fld(fldId.TANA_SUR)
                            ' The sheet row is the record index times DanSuu plus the field's Dan;
                            ' for i = 3, DanSuu = 1 and Dan = 0 that is row 3. The last argument
                            ' is passed as False.
                            SpdComm.SetCellValue_Decimal(spd1_Main, i * m_SpdInfo.DanSuu + .Dan, .Retu, CDec(dr("SUR")), False)
                        End With
                        ' Called with the first sheet row of the updated record, after the new
                        ' TANA_SUR value is already in the cell.
                        SpdInput_On_TanaSur(i * m_SpdInfo.DanSuu)
                    End If
                Next
            Next
            ' The editor may be sitting over a cell this loop just changed, so it is reloaded from
            ' the cell. The update button is enabled only after at least the list has been
            ' reached.
            EditorUpdateFromCell()
            ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' ----------------------------------------------------------------------
    ' 初期化処理群
    ' ----------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()

        ' These lengths and date limits cap what the header controls accept, independent of the
        ' spread's own cell styles.
        txtSoukoCd.MaxLength = 4

        txtDenYmd.orgMinValue = "1901/01/01"
        txtDenYmd.orgMaxValue = "2999/12/31"

        txtTanCd.MaxLength = 4
        txtTekiCd.MaxLength = 7
        txtTekiNm1.MaxLength = 20
        txtTekiNm2.MaxLength = 20

        txtEditorYmd.orgMinValue = "1901/01/01"
        txtEditorYmd.orgMaxValue = "2999/12/31"

        ' Applied separately to grpKey and grpHd so that every child control inside either group
        ' refuses drag-and-drop.
        InitChildCtrlAllowDrop(New Control() {grpKey})                          'grpKey内の全てのコントロールについてドラッグ禁止属性を設定
        InitChildCtrlAllowDrop(New Control() {grpHd})                           'grpHd内の全てのコントロールについてドラッグ禁止属性を設定

    End Sub

    '##############################################################################
    '機能      ：スプレッドに定義するスタイル(書式)をSheetViewに追加する
    '          ：（詳細は共通関数を参照）
    '引数1     ：I/O PO_ErrMsg   : エラーメッセージ
    '戻り値    ：  0 :正常
    '          ：さもなければ:異常
    '##############################################################################
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only after every style is added. The first helper that
        ' returns nonzero stops the method, leaving -255 and that helper's message in PO_ErrMsg.
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            If SpdComm.AddNamedStyle_CheckBox(Spread, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 _
                Then Exit Function
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 _
                Then Exit Function

            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 _
                Then Exit Function
            If SpdComm.AddNamedStyle_Text(Spread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 _
                Then Exit Function

            If SpdComm.AddNamedStyle_DateTime(Spread, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 _
                Then Exit Function

            ' KIN and INTEGER both use 0 decimal places. They differ in range, ±99999999999
            ' against ±999999999, and in the sixth argument.
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 _
                Then Exit Function
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 _
                Then Exit Function
            ' The SUR, JUR and TANKA styles take their decimal places from the FK01 display
            ' settings instead of a fixed count, so those values control how quantities and prices
            ' are shown.
            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 _
                Then Exit Function

            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 _
                Then Exit Function                                                                        'Add 2015/10/22

            If SpdComm.AddNamedStyle_Currency(Spread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 _
                Then Exit Function

            SpdMakeNamedStyle = 0

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Fills m_SpdInfo with the record height and with one Fld entry per fldId value, giving each
    ''' its column, row offset, style, new-row value and skip flags. It returns 0, or -255 with a
    ''' message.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""
            '
            '＝＝＝ＳｐｄInfo定数の設定（データ行＆列の数、項目の数、空白Cellの書式・値）＝＝＝
            With m_SpdInfo
                ' One sheet row per record, so the Mod-based row arithmetic elsewhere always lands
                ' on m_curRow itself.
                .DanSuu = 1             'データ行数
                .ColCnt_Dsp = 0         '表示列数(設定時に計算する)
                .ColCnt_All = 0         '表示列数＋非表示列数(設定時に計算する) 2014/04/24 add
                ' 15 displayed fields plus the one hidden Dummy field give 16, so Fld is sized 0
                ' to 15. Adding a fldId value means changing both counts.
                .FldCnt_Dsp = 15        '表示項目数
                .FldCnt_All = 16        '表示項目数＋非表示項目数
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT     '空白Cellの書式名
                .BlankCellValue = ""                    '空白Cellの値

            End With

            Dim PI_Fld_No As Integer

            '= = = ＳｐｄFld定数の設定（項目行列位置＆スタイル/書式＆可否＆初期値等)= = =
            '    →空白cell、クリア処理、新規行挿入の際に初期値として設定する項目の初期値や禁止系フラグを設定する

            '   1. 実項目の設定
            For PI_Fld_No = 0 To fldId.CHECK_MK

                With m_SpdInfo.Fld(PI_Fld_No)
                    .Initialize()                   '初期値設定
                    .Nm = CType(PI_Fld_No, fldId).ToString

                    .IsDisp = True                  '表示
                    .IsSkip = False                 '入力可

                    .CanEditAsNewRow = False        '新規行挿入の際、クリア

                    Select Case PI_Fld_No
                        '                    Field列挙体順  'スプレッド上の列                   スタイル（書式）                   新規行挿入時の初期値   スキップ区分                           新規行挿入時の入力可否 入力チェック区分                          エディタコントロール                            表示桁数
                        Case fldId.HIN_CD : .Retu = 0 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True
                        Case fldId.HIN_NM1 : .Retu = 1 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True
                        Case fldId.KIKAKU : .Retu = 2 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True
                        Case fldId.LOT_NO : .Retu = 3 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True   'Mod 2013/12/04
                        Case fldId.LOT_RENBAN : .Retu = 4 : .Dan = 0 : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = ""      : .IsSkip = True   '2014/04/21 space
                        Case fldId.TANI_NM : .Retu = 5 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True
                        Case fldId.TYOUBO_SUR : .Retu = 6 : .Dan = 0 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D      : .IsSkip = True  'Modify 2014/04/21
                        Case fldId.TANA_SUR : .Retu = 7 : .Dan = 0 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D      : .CanEditAsNewRow = True 'Modify 2014/04/24
                        Case fldId.GAP_SUR : .Retu = 8 : .Dan = 0 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D      : .IsSkip = True   'Add 2013/04/10    'Modify 2014/04/21
                        Case fldId.TYOUBO_JUR : .Retu = 9 : .Dan = 0 : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D      : .IsSkip = True 'Modify 2014/04/21
                        Case fldId.TANA_JUR : .Retu = 10 : .Dan = 0 : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D      : .CanEditAsNewRow = True 'Modify 2014/04/24
                        Case fldId.GAP_JUR : .Retu = 11 : .Dan = 0 : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D      : .IsSkip = True   'Add 2013/04/10    'Modify 2014/04/21
                        Case fldId.GENKA_HOU_NM : .Retu = 12 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""      : .IsSkip = True  'Add 2020/04/16
                        Case fldId.BIKOU : .Retu = 13 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                        Case fldId.CHECK_MK : .Retu = 14 : .Dan = 0 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False   'Modify 2019/08/08

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ' The displayed column count grows to the furthest Retu + ColSpan seen. If
                    ' ColSpan stays 1, CHECK_MK at Retu 14 makes ColCnt_Dsp 15.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next

            '   2. 非表示項目の設定（左上へ寄せる）
            Dim PI_Sort_Retu As Integer
            Dim PI_Sort_Dan As Integer
            ' Hidden fields are placed starting at the first column to the right of all displayed
            ' ones.
            PI_Sort_Retu = m_SpdInfo.ColCnt_Dsp
            PI_Sort_Dan = -1

            For PI_Fld_No = fldId.Dummy To fldId.Dummy

                ' PI_Sort_Dan starts at -1, so the first pass uses Dan 0. Because any Dan above 0
                ' wraps back to 0 and moves one column right, each hidden field gets its own
                ' column at row offset 0.
                PI_Sort_Dan += 1            '段を進める
                If PI_Sort_Dan > 0 Then     '１スペース保険
                    PI_Sort_Dan = 0         '段を戻す
                    PI_Sort_Retu += 1       '列を進める
                End If

                With m_SpdInfo.Fld(PI_Fld_No)
                    .Initialize()                       '初期値設定
                    .Nm = CType(PI_Fld_No, fldId).ToString

                    .Retu = PI_Sort_Retu                '左上に詰める（列は現状の右端の次から。段換えはしない）
                    .Dan = PI_Sort_Dan                  '左上に詰める

                    .IsDisp = False                     '非表示
                    .IsSkip = True                      '入力不可

                    .CanEditAsNewRow = False            '新規行挿入の際、クリア

                    Select Case PI_Fld_No
                        '                    Field列挙体順  'スプレッド上の列                   スタイル（書式）                   新規行挿入時の初期値   スキップ区分 新規行挿入時の入力可否 入力チェック区分  エディタコントロール  表示桁数
                        Case fldId.Dummy : .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0D

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ' With Dummy placed at column 15, ColCnt_All becomes 16, one column more than
                    ' ColCnt_Dsp.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next

            SetSpdInfo = 0
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
    End Function

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        SetShortcutsAll = -255
        ' The list stays empty here, so an empty array of names is passed to CtlDef.SetShortcuts
        ' along with False.
        Dim ls As New List(Of String)

        Try

            PO_ErrMsg = ""

            ls.Clear()

            ' 汎用ショートカット設定（項目属性 or 一括設定）
            CtlDef.SetShortcuts(Me, GcShortcut1, ls.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Puts the FK01 title text into the KIKAKU column header. It reads that field's Dan and Retu,
    ''' so it must run after SetSpdInfo has filled m_SpdInfo.Fld.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        DispSetting_By_DenpyoKinou = -255

        Try

            PO_ErrMsg = ""

            With m_SpdInfo.Fld(fldId.KIKAKU)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE      '企画タイトル
            End With

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try
    End Function

End Class
