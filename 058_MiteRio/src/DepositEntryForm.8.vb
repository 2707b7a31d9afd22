' Manages the deposit entry screen's keyboard movement inside the spread grid, its help-text
' label, and the switches between the document-number phase and the detail-entry phase. Key
' handling reads the current cell (m_curRow, m_curCol) and m_SpdInfo. It asks
' SpdComm2.SearchNextCell for a target cell, then hides the editor, moves the active cell and
' reopens the editor there. The header-phase methods reset the slip and customer state and finish
' with SubChangeMode. The detail-phase methods disable the form, validate, then fill the header,
' the deposit-type combo, the grid, the footer and the totals in that order, and switch mode last.
' Every method collects a failure in wErrMsg and shows it in a message box from its Finally block.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "定数宣言(この画面のみで使用)"

#End Region

#Region "変数宣言(この画面のみで使用)"
    '//  スプレッドコントロールで使用

#End Region

#Region "フォーム共通処理(スプレッド操作に起因)"

#Region "(一覧キー操作)"

    ''' <summary>
    ''' スプレッドでのイベントから呼ばれる。
    ''' テキストボックス系のコントロールドロップダウン表示中以外のKeyDownイベントをハンドリングして
    ''' スプレッド移動処理を実行する
    ''' </summary>
    ''' <returns>True:イベント駆動側でメソッドを抜ける,False:処理継続</returns>
    ''' <remarks>イベントハンドラで呼ばれ、通常でtrueを返す場合にHandleにtrueをセットする
    ''' </remarks>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        ' Filled by SearchNextCell; compared with the current cell to tell whether any move is
        ' possible.
        Dim wNextRow As Integer
        Dim wNextCol As Integer
        ' Any non-empty text here, whether from ChangeMenuEnabled or the Catch block, is shown in
        ' a message box from Finally.
        Dim wErrMsg As String = ""

        Try

            ' While the sender's dropdown is open, the keys belong to the dropdown. Exit Try skips
            ' all grid handling and still reaches Finally and the return.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Only a plain Enter moves the cell. Ctrl, Alt or Shift with Enter is left
                    ' unhandled.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '　入力を受け付けているコントロールの編集内容を反映
                        Call CellUpdateFromEditor(Nothing)
                        '  次の入力可能位置を調べて先へ進む
                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip _
                                                                                            , wNextRow, wNextCol)
                        ' If the search returns the current cell, there is no editable cell to
                        ' move to. e.Handled then stays False and the key gets its default
                        ' handling.
                        If wNextRow <> m_curRow OrElse wNextCol <> m_curCol Then
                            e.Handled = True

                            ' The editor is hidden before the active cell changes and shown again
                            ' after, so the edit control always sits on the active cell.
                            Call HideEditor(True)

                            Me.spd1_Main.SetActiveCell(wNextRow, wNextCol)
                            Call ShowEditor(wNextRow, wNextCol, True, True)
                        End If
                    End If

                Case Keys.Up
                    ' On the top row (m_curRow = 0) the Up key is left unhandled instead of
                    ' searching.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '　先頭行で処理中だった場合は中断
                        If m_curRow = 0 Then Exit Try

                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up _
                                                                            , wNextRow, wNextCol)

                        If wNextRow <> m_curRow OrElse wNextCol <> m_curCol Then
                            e.Handled = True

                            Call HideEditor(True)

                            Me.spd1_Main.SetActiveCell(wNextRow, wNextCol)
                            Call ShowEditor(wNextRow, wNextCol, True, False)
                        End If
                    End If

                Case Keys.Down
                    ' On the last row (RowCount - 1) the Down key is left unhandled instead of
                    ' searching.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '　最終行で処理中だった場合は中断
                        If m_curRow = Me.spd1_Main.RowCount - 1 Then Exit Try

                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down _
                                                                            , wNextRow, wNextCol)

                        If wNextRow <> m_curRow OrElse wNextCol <> m_curCol Then
                            e.Handled = True

                            Call HideEditor(True)

                            Me.spd1_Main.SetActiveCell(wNextRow, wNextCol)
                            Call ShowEditor(wNextRow, wNextCol, True, False)
                        End If
                    End If

                Case Keys.Left
                    ' On column 0 the Left key is left unhandled.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '　先頭列で処理中だった場合は中断
                        If m_curCol = 0 Then Exit Try

                        ' In an editable text box, Left first moves the caret. For example, with
                        ' text "123" and the caret at 2, the box keeps the key; only at caret 0
                        ' with nothing selected does the grid move left.
                        If TypeOf sender Is GcTextBox Then
                            Dim wTextBox As GcTextBox = DirectCast(sender, GcTextBox)

                            '　読取専用、またはキャレットが先頭にあり選択がない場合のみスプレッド移動を行う
                            If wTextBox.ReadOnly = True OrElse _
                             (wTextBox.SelectionStart = 0 And wTextBox.SelectionLength = 0) Then
                                'そのまま続行
                            Else
                                'スプレッド移動をしない
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GcNumber Then
                            ' Same caret rule as the text box, applied to numeric editors. Editors
                            ' of any other type move the cell at once.
                            Dim wNumber As GcNumber = DirectCast(sender, GcNumber)

                            '　読取専用、またはキャレットが先頭にあり選択がない場合のみスプレッド移動を行う
                            If wNumber.ReadOnly = True OrElse _
                             (wNumber.SelectionStart = 0 And wNumber.SelectionLength = 0) Then
                                'そのまま続行
                            Else
                                'スプレッド移動をしない
                                Exit Try
                            End If

                        End If

                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left _
                                                                            , wNextRow, wNextCol)

                        If wNextRow <> m_curRow OrElse wNextCol <> m_curCol Then
                            e.Handled = True

                            Call HideEditor(True)

                            Me.spd1_Main.SetActiveCell(wNextRow, wNextCol)
                            Call ShowEditor(wNextRow, wNextCol, True, False)
                        End If

                    End If

                Case Keys.Right
                    ' The right edge is taken from m_SpdInfo.ColCnt_Dsp - 1, the displayed column
                    ' count, not from the spread's own column count.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '　最終列で処理中だった場合は中断
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        ' Right leaves the box only when the caret is at the end. For "123" that
                        ' needs SelectionStart = 3 and SelectionLength = 0; otherwise the caret
                        ' moves within the text.
                        If TypeOf sender Is GcTextBox Then
                            Dim wTextBox As GcTextBox = DirectCast(sender, GcTextBox)

                            '　読取専用、またはキャレットが末尾にあり選択がない場合はそのまま続行
                            If wTextBox.ReadOnly = True OrElse _
                             (wTextBox.SelectionStart = wTextBox.Text.Length And wTextBox.SelectionLength = 0) Then
                                'そのまま続行
                            Else
                                'スプレッド移動を行わない
                                Exit Try
                            End If

                        ElseIf TypeOf sender Is GcNumber Then
                            Dim wNumber As GcNumber = DirectCast(sender, GcNumber)

                            '　読取専用、またはキャレットが末尾にあり選択がない場合はそのまま続行
                            If wNumber.ReadOnly = True OrElse _
                             (wNumber.SelectionStart = wNumber.Text.Length And wNumber.SelectionLength = 0) Then
                                'そのまま続行
                            Else
                                'スプレッド移動を行わない
                                Exit Try
                            End If
                        End If

                        ' Left and Right do the same move as Up and Down, and reach here only
                        ' after the caret checks above.
                        SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right _
                                                                            , wNextRow, wNextCol)

                        If wNextRow <> m_curRow OrElse wNextCol <> m_curCol Then
                            e.Handled = True

                            Call HideEditor(True)

                            Me.spd1_Main.SetActiveCell(wNextRow, wNextCol)
                            Call ShowEditor(wNextRow, wNextCol, True, False)
                        End If
                    End If

                Case Keys.I
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        ' A result of 0 means the menu enabled state was refreshed for the current
                        ' row. Otherwise the method exits, and any message left in wErrMsg is
                        ' shown.
                        If ChangeMenuEnabled(m_curRow, wErrMsg) = 0 Then
                            ' The menu item's Enabled flag decides whether the shortcut acts, so
                            ' the shortcut follows the same rules as the menu.
                            If mnuRowIns.Enabled = True Then
                                Call mnuRowIns_Click(mnuRowIns, Nothing)
                            End If
                        Else
                            Exit Try
                        End If
                    End If

                Case Keys.U
                    ' Ctrl+U follows the same pattern as Ctrl+I, but for moving the row up.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, wErrMsg) = 0 Then
                            If mnuRowUp.Enabled = True Then
                                Call mnuRowUp_Click(mnuRowUp, Nothing)
                            End If
                        Else
                            Exit Try
                        End If
                    End If

                Case Keys.D
                    ' Ctrl+D follows the same pattern as Ctrl+I, for moving the row down.
                    If e.Control = True And e.Alt = False And e.Shift = False Then
                        e.Handled = True
                        If ChangeMenuEnabled(m_curRow, wErrMsg) = 0 Then
                            If mnuRowDown.Enabled = True Then
                                Call mnuRowDown_Click(mnuRowUp, Nothing)
                            End If
                        Else
                            Exit Try
                        End If
                    End If

            End Select

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name

        Finally
            If wErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returns True only when a cell move or a row shortcut consumed the key. The caller uses
        ' this to stop its own processing.
        Return e.Handled
    End Function

#End Region

#Region "(この画面の個別処理)"
    ''' <summary>
    ''' 項目の説明文を表示する
    ''' </summary>
    ''' <param name="PI_CtrlName">コントロール名</param>
    ''' <param name="PI_Row">行位置</param>
    ''' <param name="PI_Col">列位置</param>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        ' Set by GetSpdFldIdx when the focused control is a grid cell.
        Dim wFldIdx As Integer
        Dim wSubFldIdx As Integer

        ' Cleared first, so any control or field without a matching case ends up with an empty
        ' label.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します"

            Case DepositTypePanel.Name
                lblSetumei.Text = "【入金伝区種類】新規時のみ必須項目です。伝票登録後の変更はできません"

            Case txtTokskCd.Name
                lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません"

            Case txtDenYmd.Name
                lblSetumei.Text = "【入金日】必須項目です"

            Case txtSimeYmd.Name
                lblSetumei.Text = "【請求締日】入金日に応じて自動設定されます。必須項目です"

            Case btnYoteiItiran.Name
                lblSetumei.Text = "【回収予定確認】回収予定一覧画面が表示されます"

            Case txtTanCd.Name
                lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です"

            Case txtTekiCd.Name
                lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます"

            Case txtTekiNm1.Name
                lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます"

            Case txtTekiNm2.Name
                lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます"

            Case txtGaiTesuryo.Name
                lblSetumei.Text = "【外貨手数料】外貨取引時の手数料を入力します（海外得意先の場合のみ）"
            Case btnUriDenSelect.Name
                lblSetumei.Text = "【売上伝票指定】入金された売上伝票を選択する画面が表示されます（海外得意先の場合のみ）"
            Case txtRate.Name
                lblSetumei.Text = "【レート】入金日時点のレートが自動設定されます（海外得意先の場合のみ）"
            Case btnF5.Name
                lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります"
            Case btnF7.Name
                lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します"
            Case btnF8.Name
                lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します"
            Case btnF9.Name
                lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します"
            Case btnF10.Name
                lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います"
            ' btnF11 has no text, so the label stays blank for it.
            Case btnF11.Name

            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            Case Else
                ' Any name not matched above is treated as a grid cell. PI_Row and PI_Col (default
                ' -1) are mapped to a field index, and the sub-field index is not used.
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, wFldIdx, wSubFldIdx)

                ' Field indexes 0 to 10 each have a help text. For example, a cell whose field
                ' index is 7 shows the deposit-amount rule; any other index leaves the label
                ' blank.
                Select Case wFldIdx
                    Case 0
                        lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい"
                    Case 1
                        lblSetumei.Text = "【伝区】リストから選択して下さい"
                    Case 2
                        lblSetumei.Text = "【取引口座】得意先マスタの口座が自動設定されます"
                    Case 3
                        lblSetumei.Text = "【手形No】手形の番号を入力します"
                    Case 4
                        lblSetumei.Text = "【振出日】入金日が自動設定されます"
                    Case 5
                        lblSetumei.Text = "【手形期日】振出日と得意先マスタの手形サイトに応じて自動設定されます"
                    Case 6
                        lblSetumei.Text = "【口座種別】取引口座の種別（当座/普通）が表示されます"
                    Case 7
                        lblSetumei.Text = "【入金額】新規時は入金額が0の行は登録されません。修正時は行Noが振られている全ての行が登録されます"
                    Case 8
                        lblSetumei.Text = "【備考】この明細に関するコメント等を入力します"
                    Case 9
                        lblSetumei.Text = "【相殺仕入先】伝区が相殺の場合のみ有効です。入力することで同時相殺処理の対象になります"
                    Case 10
                        lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します"
                End Select
        End Select
    End Sub

#End Region

#End Region

#Region "入力フェーズにより呼ばれるサブルーチン"
    ''' <summary>
    ''' 新規モード
    ''' No入力フェーズからの遷移時に専用
    ''' </summary>
    Private Sub EnterAddModeHeader()
        ' The error text shown from Finally. FK01_GetSaiban can also fill it.
        Dim wErrMsg As String = ""
        Dim wDenNo As String = ""
        ' The control that receives focus when the method ends.
        Dim wObj As Control = Nothing

        Try
            ' Gets the numbering method and the next number for kind "6" as of the default slip
            ' date, storing them in m_Saiban. A nonzero result ends the method, but Finally still
            ' shows the form, sets focus and reports wErrMsg.
            If FK01.FK01_GetSaiban(False, "6", m_KjnDate.DefaultDenYmd, m_Saiban.SAIBANHOU _
                                                   , m_Saiban.DATA_NO, m_Saiban.DEN_NO, wErrMsg, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                Exit Sub
            End If

            ' With manual numbering the number box is left blank and gets focus so the user can
            ' type a number. Otherwise the assigned DEN_NO is displayed and focus goes to the
            ' customer code.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                wDenNo = ""
                wObj = txtDenNo
            Else
                wDenNo = CStr(m_Saiban.DEN_NO)
                wObj = txtTokskCd
            End If

            'モードに応じた画面処理
            '伝票情報クリア
            Call m_Target.Initialize()

            ' Modified is reset after each programmatic assignment, so the control's edit flag
            ' does not reflect this setup.
            txtDenNo.Text = wDenNo
            txtDenNo.Modified = False
            ' The radio buttons are set from m_Target after its reset, so they show the
            ' initialized deposit-type value.
            Call Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

            txtTokskCd.Text = ""
            txtTokskCd.Modified = False

            '得意先構造体を初期化
            Call m_Toksk.Initialize(False)

            ' Cleared together with the customer data, because the closing-date check arguments
            ' are used with the customer's settings in the detail phase.
            Call m_SimeYmdChkArgs.Initialize()

            'ヘッダーの得意先名称
            lblTokskNm.Text = ""

            '終了
            Call SubChangeMode(MyMode.AddSingle)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name

        Finally
            Try
                ' Showing the form and setting focus run in Finally, so they happen even after an
                ' early exit or an exception.
                Call Me.Show()

                ' Focus goes to the chosen control only if it is enabled after the mode change.
                ' Otherwise focus moves to the next control starting from pnlKey.
                If wObj IsNot Nothing AndAlso wObj.Enabled = True Then
                    wObj.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If

                ' Errors while showing or focusing are swallowed, so the message box below still
                ' appears.
                wObj = Nothing

            Catch ex As Exception
            End Try

            If wErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 修正モード
    ''' No入力フェーズからの遷移時、および伝票入力フェーズからNo入力フェーズへの回帰時
    ''' </summary>
    Private Sub EnterEditModeHeader(PI_Mode As MyMode)
        ' Set only by the Catch block in this method.
        Dim wErrMsg As String = ""
        Dim wObj As Control = Nothing

        Try
            'モードに応じた画面処理
            If m_Mode = MyMode.EditSingle OrElse _
               m_Mode = MyMode.DeleteSingle Then
                'キーだけ残す
            Else
                '伝票情報クリア
                Call m_Target.Initialize()

                ' This branch runs when the current mode is neither EditSingle nor DeleteSingle.
                ' It clears the slip number, deposit type, customer and closing-date arguments. In
                ' those two modes the entered keys are kept for the return to number entry.
                txtDenNo.Text = ""
                txtDenNo.Modified = False
                Call Set_radNyuDenSyuFl(m_Target.NYUDEN_SYU_FL)

                txtTokskCd.Text = ""
                txtTokskCd.Modified = False

                '得意先構造体を初期化
                Call m_Toksk.Initialize(False)

                Call m_SimeYmdChkArgs.Initialize()

                'ヘッダーの得意先名称
                lblTokskNm.Text = ""
            End If

            '終了
            wObj = txtDenNo

            ' The mode switches after the m_Mode test above, because that test must see the mode
            ' being left, not PI_Mode.
            Call SubChangeMode(PI_Mode)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name

        Finally
            Try
                Call Me.Show()

                ' Focus always targets the slip-number box when it is enabled, because both edit
                ' and delete start by entering a slip number.
                If wObj IsNot Nothing AndAlso wObj.Enabled = True Then
                    wObj.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If

                wObj = Nothing

            Catch ex As Exception
            End Try

            If wErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 新規モード
    ''' </summary>
    Private Sub EnterAddModeDetail()
        Dim wErr As Integer
        Dim wErrMsg As String = ""
        Dim wObj As Control = Nothing
        Dim wSimeYmd As String = ""

        Try
            ' The form is disabled while the detail screen is built and re-enabled in Finally, on
            ' every exit path including validation failures.
            Enabled = False
            '2011/05/11 SPREAD新機能関連：START
            '変数のクリア
            Call HensuuClear_On_DataInput()
            '2011/05/11 SPREAD新機能関連：ENd

            m_NykOld.Initialize()

            ' On failure, ErrCheck_Add_1 returns the control to focus in wObj and a message in
            ' wErrMsg. Both are used in Finally.
            wErr = ErrCheck_Add_1(wObj, wErrMsg)       '入力チェック
            If wErr <> 0 Then
                Exit Sub
            End If

            ' For the MaeFuri deposit type, row insert, delete and move are turned off in
            ' m_GamenKyoka.
            If m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                With m_GamenKyoka
                    .RowAdd = False                                        '行挿入
                    .RowDel = False                                        '行削除
                    .RowMov = False                                        '行移動
                End With
            End If

            ' Builds the new slip's default header in m_NykNew before anything is shown on screen.
            With m_NykNew

                '新規モードの場合
                '　伝票日付をDefaultDenYmdにて初期化
                .DEN_YMD = m_KjnDate.DefaultDenYmd

                '請求締日は締日算出処理にて設定する
                wErr = FK01.FK01_CalcSimeYmd(.DEN_YMD _
                                              , m_Toksk.SIME_TYPE _
                                              , m_SimeYmdChkArgs.SIME_YMD _
                                              , m_SimeYmdChkArgs.KET_MD _
                                              , wSimeYmd)
                ' The billing closing date is computed from the slip date, the customer's closing
                ' type and the closing-date check arguments.
                .SIME_YMD = wSimeYmd

                ' The person in charge is the logged-in user or the customer's sales contact
                ' (trimmed), depending on the INP_TAN_KBN setting.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim(m_Toksk.EIG_TNT_CD)
                End If

                '得意先マスタの内容をコピー
                .TUKA_CD = m_Toksk.TUKA_CD

                '取引通貨が円の場合、レートに1をセット
                If .TUKA_CD = "JPY" Then
                    ' A yen customer gets a rate of 1. Any other currency gets the rate looked up
                    ' for that currency on the slip date.
                    .RATE = 1
                Else
                    'レート情報
                    .RATE = MDL_FK25.FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If
            End With

            'Hd退避エリアの情報を画面へ設定
            wErr = SetHd_FromStruct(m_NykNew, wErrMsg)
            If wErr <> 0 Then
                Exit Sub
            End If


            '伝区コンボを設定する
            wErr = SetDenkuCboLst_and_InitDenkuIdx(wErrMsg)
            If wErr <> 0 Then
                Exit Sub
            End If

            'Bd退避エリアにデフォルトの行を作成
            Select Case m_Target.NYUDEN_SYU_FL
                ' MaeFuri slips use their own builder for the default rows. All other types use
                ' the general builder.
                Case FKDef.genmNyuShaDenSyuFl.MaeFuri
                    wErr = SetBdLstForAddMode_MaeFuri(m_NykNew.Details, wErrMsg)
                Case Else
                    wErr = SetBdLstForAddMode(m_NykNew.Details, wErrMsg)
            End Select
            If wErr <> 0 Then
                Exit Sub
            End If

            'Bd退避エリアの情報を画面へ設定
            wErr = SetSpdFromList(m_NykNew.Details, wErrMsg, False)
            If wErr <> 0 Then
                Exit Sub
            End If

            'フッター部分
            wErr = SetFooterPropaties(wErrMsg)
            If wErr <> 0 Then
                Exit Sub
            End If
            ' 合計
            Call RefreshTotal(-1)

            ' The mode switch is the last step, so a failure at any earlier step leaves the screen
            ' in its previous mode.
            Call SubChangeMode(MyMode.AddMulti)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name

        Finally

            Enabled = True

            Try
                If wObj IsNot Nothing AndAlso wObj.Enabled = True Then
                    wObj.Focus()
                Else
                    ' Fallback focus starts from HeaderPanel, not pnlKey as in the header-phase
                    ' methods.
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If

                wObj = Nothing

            Catch ex As Exception
            End Try

            If wErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 修正・削除モード
    ''' </summary>
    Private Sub EnterEditModeDetail(PI_Mode As MyMode)
        Dim wErrMsg As String = ""
        Dim wObj As Control = Nothing

        Try
            Enabled = False
            '2011/05/11 SPREAD新機能関連：START
            '変数のクリア
            Call HensuuClear_On_DataInput()
            '2011/05/11 SPREAD新機能関連：ENd

            m_NykOld.Initialize()

            ' And binds tighter than Or, so this reads as (EditMulti without Edit permission) Or
            ' DeleteMulti. Deleting, or editing without permission, turns off value changes and
            ' all row operations.
            If PI_Mode = MyMode.EditMulti And m_Kengen.Edit = False Or _
               PI_Mode = MyMode.DeleteMulti Then
                With m_GamenKyoka
                    .EditValue = False              '値の更新（移動上各含む）
                    .RowAdd = False                 '行追加
                    .RowDel = False                 '行削除
                    .RowMov = False                 '行移動
                End With
            End If

            '入力チェック
            If ErrCheck_Edit_1(wObj, wErrMsg, False) <> 0 Then
                Exit Sub
            End If

            ' For MaeFuri, row operations are turned off even when the user has edit permission.
            If m_Target.NYUDEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.MaeFuri Then
                With m_GamenKyoka
                    .RowAdd = False                                        '行挿入
                    .RowDel = False                                        '行削除
                    .RowMov = False                                        '行移動
                End With
            End If

            'Hd退避エリアの情報を画面へ設定
            If SetHd_FromStruct(m_NykNew, wErrMsg) <> 0 Then
                Exit Sub
            End If

            '伝区コンボを設定する
            If SetDenkuCboLst_and_InitDenkuIdx(wErrMsg) <> 0 Then
                Exit Sub
            End If

            'Bd退避エリアの情報を画面へ設定
            If SetSpdFromList(m_NykNew.Details, wErrMsg, False) <> 0 Then
                Exit Sub
            End If

            'フッター部分
            If SetFooterPropaties(wErrMsg) <> 0 Then
                Exit Sub
            End If
            ' 合計
            Call RefreshTotal(-1)

            ' The mode switches only after every loading step above has succeeded.
            Call SubChangeMode(PI_Mode)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            wErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                      sf.GetMethod.Name

        Finally

            Enabled = True

            Try
                If wObj IsNot Nothing AndAlso wObj.Enabled = True Then
                    wObj.Focus()
                Else
                    Call Com09.SetFocusToNextControl(Me, HeaderPanel, True, True, True)
                End If

                wObj = Nothing

            Catch ex As Exception
            End Try

            If wErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
End Class
