''' <summary>
''' Shows the purchase lines held in g_SirHd.SirBd in the spd1 grid and lets the user enter this
''' time's reconciliation amount for each line, keeping each line's cumulative amount, status text
''' and the header totals in step. The constructor builds the column layout in m_SpdInfo, and Load
''' applies it to the grid and fills it from the line records. Editing happens in overlay controls
''' (txtEditorNum, btnEditor) that ShowEditor places over the current cell and HideEditor and
''' CellUpdateFromEditor write back. Grid row r always maps to line record r + 1. OK runs a range
''' check, sets g_bD36_OkClick and closes.
''' </summary>
Public Class FRM_D36_002
    ''' <summary>
    ''' Caption used for every message box this form shows, both the error messages and the
    ''' continue-or-not question in ErrCheck.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "個別支払消込－明細消込"

    ''' <summary>
    ''' Names under which SpdMakeNamedStyle registers cell styles on spd1. SetSpdInfo assigns one of
    ''' them to each field, and SpdInitialize applies it to that field's column. The constructor
    ''' registers them before Load applies them.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    '-----------------------------
    '支払伝票明細リスト列挙体
    '（SetSpdInfoプロシージャ参照）
    '-----------------------------
    Private Enum fldId
        ''' <summary>
        ''' Field ids in display order. SetSpdInfo gives each displayed id its own column, KESI_KBN
        ''' in column 0 up to TANKA in column 11, and the ids also index m_SpdInfo.Fld.
        ''' </summary>
        KESI_KBN = 0
        YOBIDASI_BTN
        MEI_KIN
        KON_KESI_KIN
        KESI_RUI
        DENKU_RM
        KAZEI_RM
        ZEIRIT
        HIN_NM1
        SUR
        TANI_NM
        TANKA
        ''' <summary>
        ''' Count_Dsp is 12, the number of displayed fields. Dummy shares that value and is the only
        ''' hidden field, and Count_All is 13, so Fld holds entries 0 to 12. A new displayed field
        ''' must go before Count_Dsp and needs its own Case in SetSpdInfo, or SetSpdInfo returns its
        ''' mismatch message.
        ''' </summary>
        Count_Dsp
        Dummy = Count_Dsp
        Count_All
    End Enum
    'スプレッドのユーザー定義属性
    Private m_SpdInfo As gtypSpdInfo

    'スプレッドのアクティブセル
    Private m_curRow As Integer = -1
    ''' <summary>
    ''' A value of -1 in either field means there is no current cell; ShowEditor and SetEditor touch
    ''' the grid only when both are 0 or more. m_curRow is a grid row, so the line record it belongs
    ''' to is g_SirHd.SirBd(m_curRow + 1).
    ''' </summary>
    Private m_curCol As Integer = -1
    '現在のカレントセルから取得されたモード別の有効エディタ（カレントセルがない場合はNothing）
    Private m_curEditor As Control = Nothing
    'スプレッドのMouseDownイベント発生時にTrue／カーソルキーでの移動時にFalse
    Private m_SpdMouseDownFlg As Boolean = False

    '修正／依頼登録モード-----
    Private m_bCanEdit As Boolean = False

    '------------------------------------------------------------------------------------
    '　フォーム初期処理
    '------------------------------------------------------------------------------------
    Public Sub New(ByVal PI_CanEdit As Boolean)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' D_ErrMsg collects the message of whichever step fails. The Finally block shows any
        ' non-empty message and sets DialogResult to Abort.
        Dim D_ErrMsg As String = ""

        Try
            '-----
            '初期処理
            '-----
            m_bCanEdit = PI_CanEdit

            ' PI_CanEdit has been stored in m_bCanEdit before SetSpdInfo runs because SetSpdInfo
            ' reads it to decide whether the this-time amount column becomes editable; in the
            ' other order the layout would always be built read-only.
            lblSetumei.Text = ""

            '黄色スタイルの追加（既存のFmt_spd_styのままだと入力文字列全体が反転してしまう）
            If SpdMakeNamedStyle(D_ErrMsg) <> RTN_OK Then Exit Try

            'スプレッドのユーザー定義属性情報の初期点セット
            If SetSpdInfo(D_ErrMsg) <> RTN_OK Then Exit Try

            '-----
            '初期処理完了
            '-----

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message gives the exception text
            ' followed by this form's type name and the method name. The same pattern is used in
            ' every handler below.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            D_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If D_ErrMsg <> "" Then
                MessageBox.Show(D_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　画面初期表示
    '------------------------------------------------------------------------------------
    Private Sub FRM_D36_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim D_ErrMsg As String = ""       'エラーメッセージ（Exceptionハンドラをキャッチした場合にセット）
        Dim S_LoadingTitleRetu As String = ""   'レジストリ読込用
        Dim FirstFocusCtl As Control = Nothing  'Load完了後に最初にフォーカスするコントロール
        ' formEnableFlg turns True only after every step in the Try succeeds. The Finally block
        ' reads it to decide whether to disable and hide pnl1 and disable btnOk.
        Dim formEnableFlg As Boolean = False            ' True: Load完了

        Try
            '-----
            '初期処理
            '-----
            'ショートカットキーの設定
            If SetShortcutsAll(D_ErrMsg) <> RTN_OK Then Exit Try

            'スプレッドの初期設定
            If SpdInitialize(D_ErrMsg) <> RTN_OK Then Exit Try

            'コントロールの初期設定
            '(レジストリに前回の位置情報がある場合は、復元する)
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", S_LoadingTitleRetu) = RTN_OK AndAlso IsNumeric(S_LoadingTitleRetu) Then
                ' Restores the saved placement. A saved minimized state is ignored and leaves the
                ' window state as it is, maximized is restored as is, and any other state restores
                ' left, top, width and height one by one, each only if its saved text is numeric.
                ' When there is no numeric WindowState entry, COM09_LocateForm places the form at
                ' the left top.
                Select Case CInt(S_LoadingTitleRetu)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", S_LoadingTitleRetu) = RTN_OK Then If IsNumeric(S_LoadingTitleRetu) Then Me.Left = CInt(S_LoadingTitleRetu)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", S_LoadingTitleRetu) = RTN_OK Then If IsNumeric(S_LoadingTitleRetu) Then Me.Top = CInt(S_LoadingTitleRetu)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", S_LoadingTitleRetu) = RTN_OK Then If IsNumeric(S_LoadingTitleRetu) Then Me.Width = CInt(S_LoadingTitleRetu)
                        If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", S_LoadingTitleRetu) = RTN_OK Then If IsNumeric(S_LoadingTitleRetu) Then Me.Height = CInt(S_LoadingTitleRetu)
                End Select
            Else
                Call COM09_LocateForm(Me, COM09_PosH.Left, COM09_PosV.Top)
            End If

            ' g_SirHd must already hold the slip header and its lines when Load runs. The slip
            ' amount goes through SetNumericLabelText, so a negative amount shows in red with
            ' thousands separators.
            With g_SirHd
                Me.lblSirskCd.Text = .SIRSK_CD.Trim
                Me.lblSirskNm.Text = .SIRSK_NM1.Trim & " " & .SIRSK_NM2.Trim
                Me.lblDenNo.Text = g_SirHd.DEN_NO
                Call SetNumericLabelText(lblSirKin, .DenKin)
            End With

            'グリッドに明細表示
            If SetSpdFromArray(D_ErrMsg) <> RTN_OK Then Exit Try
            ' RefreshTotal runs after the grid is filled. It sets the total labels from the line
            ' records as loaded and recomputes the header's KonKesiKin, KesiRui, KesiKbn and
            ' HenkoFlg from them.
            Call RefreshTotal()

            '-----
            '初期処理完了
            '-----
            FirstFocusCtl = spd1
            formEnableFlg = True

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            D_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' This runs after any failure above, an exception included. pnl1 is disabled and
            ' hidden and OK is disabled, but the form is still shown and can be closed.
            If Not (formEnableFlg) Then
                With pnl1
                    .Enabled = False
                    .Visible = False
                End With
                btnOk.Enabled = False
            End If

            ' 起動中ダイアログを消す
            Try
                ' The form is shown here, inside Load, before focus is set. Any exception from
                ' showing or focusing is swallowed by this inner Try, so the load error message
                ' below still appears.
                Me.Show()

                If FirstFocusCtl IsNot Nothing AndAlso FirstFocusCtl.Enabled Then
                    FirstFocusCtl.Focus()
                Else
                    ' FirstFocusCtl stays Nothing when loading failed, so focus goes instead to
                    ' the next tab stop after pnlTitle.
                    SelectNextControl(pnlTitle, True, True, True, True)
                    ActiveControl.Focus()   'これないと、最初のnumberボックスがフォーカス取れない。
                End If

                FirstFocusCtl = Nothing
            Catch ex As Exception
            End Try

            If D_ErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(D_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　フォームの活性状態により、砂時計⇔カーソル切り替え、進捗バー表示⇔非表示
    '------------------------------------------------------------------------------------
    Private Sub FRM_D36_002_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' SubOkSyori disables the whole form while it checks. This handler turns that into a wait
        ' cursor and the progress animation, and it restores both when the form is enabled again.
        If Me.Enabled = True Then
            'カーソルは標準に
            Me.Cursor = Cursors.Default
            '進捗バー非表示
            Ani_ProgressRev1.EndDsp()
        Else
            '砂時計にする
            Me.Cursor = Cursors.WaitCursor
            '進捗バー表示
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
    '------------------------------------------------------------------------------------
    '　キー押下
    '------------------------------------------------------------------------------------
    Private Sub FRM_D36_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Esc works like Cancel and F5 runs the same OK processing as btnOk, each only while its
        ' button is enabled. Focus moves to the button first; if focus was inside pnlDenpyo_Spd,
        ' that raises the panel's Leave handler, which writes back any pending editor value before
        ' SubOkSyori reads the line records.
        Select Case e.KeyCode
            Case Keys.Escape                'Esc：キャンセルボタンクリック処理
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If

            Case Keys.F5
                If btnOk.Enabled Then
                    e.Handled = True
                    btnOk.Focus()
                    SubOkSyori()
                End If
        End Select
    End Sub

    '------------------------------------------------------------------------------------
    '　フォームクロージング：デスクトップ上の配置を記録
    '------------------------------------------------------------------------------------
    Private Sub FRM_D36_002_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the placement that Load restores next time. A minimized state is saved too, but
        ' Load ignores it. Any failure while writing is swallowed, so it does not stop the form
        ' from closing.
        Try
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))     'Excel使っていると取れないことがある（UnauthorizedAccessException）
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Catch ex As Exception

        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　非スプレッドコントロール：フォーカス取得
    '　・btnOk, btnCancel以外のボタンコントロールもこれを使う
    '------------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles btnOk.GotFocus, btnCancel.GotFocus, btnAllKesikomi.GotFocus, btnKonAllClear.GotFocus
        ' Shows the explanation text for the focused button by its control name; ShowSetumei holds
        ' the texts.
        ShowSetumei(CType(sender, Control).Name)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub
    '------------------------------------------------------------------------------------
    '　全て消込 - クリック
    '------------------------------------------------------------------------------------
    Private Sub btnAllKesikomi_Click(sender As Object, e As EventArgs) Handles btnAllKesikomi.Click
        ' Sets every line that is not yet fully reconciled to full reconciliation and redraws the
        ' grid and totals.
        Call ChangeKesiKbnToZengaku_All()
    End Sub
    '------------------------------------------------------------------------------------
    '　今回全クリア - クリック
    '------------------------------------------------------------------------------------
    Private Sub btnKonAllClear_Click(sender As Object, e As EventArgs) Handles btnKonAllClear.Click
        ' Sets this time's amount to zero on every line and redraws the grid and totals.
        Call ClearKonKesiKin_All()
    End Sub

    '------------------------------------------------------------------------------------
    '　エディタ：フォーカス取得
    '　・カレントセルから取得されるコントロール（数値エディタと履歴照会ボタン）を扱う
    '------------------------------------------------------------------------------------
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorNum.GotFocus, btnEditor.GotFocus
        ' The explanation is picked from the current cell rather than the editor's name, so
        ' btnEditor and txtEditorNum show the text of the field they cover.
        ShowSetumei("", m_curRow, m_curCol)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロールtext/Num：キーダウン（特殊キー）
    '------------------------------------------------------------------------------------
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow, btnEditor.KeyDown
        ' While a custom control's dropdown is open, the key is left alone, so neither F3 nor grid
        ' navigation runs.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.F3 '全額クリック
                ' F3 applies only when the number editor sits on the this-time amount column;
                ' SetEditor stores that field id in Tag.
                If CInt(txtEditorNum.Tag) = fldId.KON_KESI_KIN Then
                    e.Handled = True
                    Dim wkAllKgk As Decimal
                    ' The full amount is what is left after other reconciliations. With MeiKin
                    ' 10000 and OtherKesiKin 3000 it is 7000, which SpdInput_On_KonKesiKin then
                    ' turns into KesiRui 10000 and status All.
                    wkAllKgk = g_SirHd.SirBd(m_curRow + 1).MeiKin - g_SirHd.SirBd(m_curRow + 1).OtherKesiKin
                    If txtEditorNum.Value.Value <> wkAllKgk Then
                        With txtEditorNum
                            .Value = wkAllKgk
                            ' Modified is forced to True because CellUpdateFromEditor writes back
                            ' only modified editors. It is cleared afterwards so the next commit
                            ' does not write the same value again.
                            .Modified = True
                            Call CellUpdateFromEditor()
                            .Modified = False
                        End With
                    End If
                End If
        End Select
        ' Any key that F3 did not consume goes on to the grid navigation shared with spd1.
        If e.Handled = False Then FncItiranKeyDown(sender, e)
    End Sub
    '------------------------------------------------------------------------------------
    '　履歴照会エディタ：クリック
    '------------------------------------------------------------------------------------
    Private Sub btnEditor_Click(sender As Object, e As EventArgs) Handles btnEditor.Click
        Dim W_ErrMsg As String = ""
        Dim wfrm As FRM_D36_003 = Nothing
        Try
            ' FRM_D36_003 is given no arguments here; the current line is copied into the global
            ' g_SirBd just before the form opens. If the copy fails, the history form is not shown
            ' and the copy's message is displayed instead.
            If CopyBdStruct(g_SirHd.SirBd(m_curRow + 1), g_SirBd, W_ErrMsg) <> RTN_OK Then Exit Try
            wfrm = New FRM_D36_003
            wfrm.ShowDialog(Me)
            ' The form is disposed and cleared as soon as it closes. The Finally block disposes it
            ' only when an exception came before that point.
            wfrm.Dispose()
            wfrm = Nothing

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If wfrm IsNot Nothing Then
                Try
                    wfrm.Dispose()
                    wfrm = Nothing
                Catch ex As Exception

                End Try
            End If

            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：活性化
    '------------------------------------------------------------------------------------
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged
        ' While spd1 is disabled, the line-number label takes the column header's background
        ' color; otherwise it uses gcolorLabelBack.
        With lblLineNo
            If spd1.Enabled Then
                .BackColor = gcolorLabelBack
            Else
                .BackColor = spd1_Main.ColumnHeader.Cells(0, 0).BackColor
            End If
        End With
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：フォーカス取得
    '------------------------------------------------------------------------------------
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        ' Focus is passed on to the current overlay editor only if m_SpdMouseDownFlg is False and
        ' the editor is both visible and enabled. The flag is cleared here and also in EnterCell
        ' and LeaveCell, so each mouse press affects at most one of these handlers.
        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing Then
            If m_curEditor.Visible Then
                If m_curEditor.Enabled Then
                    m_curEditor.Focus()
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：カレントセル移動後
    '------------------------------------------------------------------------------------
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) _
            Handles spd1.EnterCell
        ' Every cell the grid moves to goes through ShowEditor, which picks, fills and positions
        ' the overlay for that cell, if the cell has one.
        m_SpdMouseDownFlg = False

        ShowEditor(e.Row, e.Column)
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：キーボードのキーを押したとき
    '------------------------------------------------------------------------------------
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：セル離脱
    '------------------------------------------------------------------------------------
    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        ' Leaving a cell commits and hides its editor through HideEditor, which also moves focus
        ' back to spd1.
        m_SpdMouseDownFlg = False

        HideEditor()
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：左スクロール
    '------------------------------------------------------------------------------------
    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        ' Scrolling moves the cell away from the fixed overlay, so the editor is fitted to the
        ' cell again. A current cell inside the frozen columns does not move horizontally and is
        ' skipped.
        If m_curEditor IsNot Nothing AndAlso
           m_curCol >= spd1_Main.FrozenColumnCount Then ResizeEditor()
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：マウスダウン
    '　・ResizeEditorをカレントセル移動イベントではなく、マウスダウンで行っていた頃の残滓
    '　　現在も抑止の根拠として必要
    '------------------------------------------------------------------------------------
    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    '------------------------------------------------------------------------------------
    '　スプレッドコントロール：上スクロール
    '------------------------------------------------------------------------------------
    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        ' The vertical counterpart of LeftChange: editors on frozen rows keep their place, all
        ' others are fitted to the cell again.
        If m_curEditor IsNot Nothing AndAlso
           m_curRow >= spd1_Main.FrozenRowCount Then ResizeEditor()
    End Sub

    '------------------------------------------------------------------------------------
    '　スプレッドパネル：フォーカス喪失
    '------------------------------------------------------------------------------------
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlDenpyo_Spd.Leave
        Call CellUpdateFromEditor(Me.ActiveControl) 'OkやCancelではActiveControlがまだ旧ボタンを指しているので、OK/Cancelボタン上での破棄可否判定に使う
    End Sub
    '------------------------------------------------------------------------------------
    '　OKイベント
    '------------------------------------------------------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Call SubOkSyori()
    End Sub
    '------------------------------------------------------------------------------------
    '　Cancelイベント
    '------------------------------------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '------------------------------------------------------------------------------------
    '　【スプレッド】画面共通の黄色スタイルを追加
    '　　（Fmt_spd_styに定義した各スタイルは上書きしたいケースがある）
    '------------------------------------------------------------------------------------
    '   【引数】PO_ErrMsg     :エラー時返却メッセージ
    '　【戻り値】0     ：正常
    '          -255  ：例外エラー
    '          上記以外 ：その他エラー
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes RTN_OK only after every style has been added. The first
        ' helper that fails stops the chain, leaving -255 and that helper's own message in
        ' PO_ErrMsg.
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            ' The styles registered below have these ranges: amounts ±99,999,999,999 with no
            ' decimals, integers ±999,999,999, both quantity styles ±9,999,999 and unit price
            ' ±999,999,999. The last three take their decimal places from gKetaSUR_SYOSU_DISP,
            ' gKetaJUR_SYOSU_DISP and gKetaTANKA_SYOSU_DISP.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg) <> RTN_OK Then Exit Try
            '左詰黄
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg) <> RTN_OK Then Exit Try

            ' The centred and right-aligned text styles pass 255 and True explicitly along with
            ' their alignment; the plain text style above uses the helper's own defaults.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Center) <> RTN_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right) <> RTN_OK Then Exit Try
            '日付用スタイル
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg) <> RTN_OK Then Exit Try
            '金額スタイル(桁数11)
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -0.99999999999E+11, 0.99999999999E+11, True, PO_ErrMsg) <> RTN_OK Then Exit Try
            '整数スタイル(桁数9)
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -0.999999999E+09, 0.999999999E+09, False, PO_ErrMsg) <> RTN_OK Then Exit Try
            '数量スタイル(桁数7)
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -0.9999999E+07, 0.9999999E+07, True, PO_ErrMsg) <> RTN_OK Then Exit Try
            '数量スタイル(桁数7)
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -0.9999999E+07, 0.9999999E+07, True, PO_ErrMsg) <> RTN_OK Then Exit Try
            '単価スタイル(桁数9)
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -0.999999999E+09, 0.999999999E+09, True, PO_ErrMsg) <> RTN_OK Then Exit Try

            '-----
            '処理完了
            '-----
            SpdMakeNamedStyle = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------------------------------------------
    ' 【スプレッド】項目情報の初期配置
    '------------------------------------------------------------------------------------
    '   【引数】PO_ErrMsg   :エラー時返却メッセージ
    '   【戻り値】RTN_OK       :正常
    '           ERR_NO1     :論理エラー
    '           RTN_ERR   :例外エラー
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Fills m_SpdInfo with one entry per fldId. Displayed fields get the fixed columns 0 to
        ' 11, and hidden fields are then placed after the last displayed column. SpdInitialize
        ' later sizes the sheet from ColCnt_Dsp and ColCnt_All, and SetSpdFromArray sets cell
        ' states from the same entries.
        SetSpdInfo = RTN_ERR
        Dim i As Integer
        Dim wRetu As Integer = 0

        Try
            PO_ErrMsg = ""

            '----------
            ' 配列クリア
            '----------
            With m_SpdInfo
                .DanSuu = 1 '単行
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = fldId.Count_Dsp
                .FldCnt_All = fldId.Count_All


                ' Fld is indexed by fldId from 0 to FldCnt_All - 1, which is 13 entries.
                ReDim .Fld(.FldCnt_All - 1)

                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                '----------
                ' 項目情報セット
                '----------
                For i = 0 To fldId.Count_Dsp - 1

                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        ' The field name is the enum member's name as text, for example
                        ' KON_KESI_KIN.
                        .Nm = CType(i, fldId).ToString          '項目名=列挙体表示名を設定
                        .Dan = 0 '単行
                        .IsDisp = True
                        .IsSkip = False
                        .CanEditAsNewRow = False

                        '-----
                        '項目別パラメータセット
                        '-----
                        Select Case i
                            Case fldId.KESI_KBN '消込区分
                                .Retu = 0
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = ""

                            ' CanEditAsNewRow becomes the Editable state that SetSpdFromArray sets
                            ' on this column, and SetEditor needs that state before it will lay
                            ' btnEditor over the cell. This makes the history button available in
                            ' both modes.
                            Case fldId.YOBIDASI_BTN
                                .Retu = 1
                                .CellStyleNm = C_STYLENAME_TEXT_MID
                                .ValueAsNewRow = "履歴照会"
                                .IsSkip = False
                                .CanEditAsNewRow = True

                            Case fldId.MEI_KIN '伝票明細金額
                                .Retu = 2
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D

                            Case fldId.KON_KESI_KIN '今回消込額
                                .Retu = 3
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                                ' Only in edit mode does this column become editable. Otherwise it
                                ' keeps CanEditAsNewRow False from above, SetEditor finds no
                                ' editable cell and shows no editor, so the amounts stay
                                ' read-only.
                                If m_bCanEdit Then                      '修正／依頼登録モードの場合、編集可能
                                    .IsSkip = False
                                    .CanEditAsNewRow = True
                                End If

                            Case fldId.KESI_RUI '消込累計
                                .Retu = 4
                                .CellStyleNm = C_STYLENAME_KIN
                                .ValueAsNewRow = 0D
                            Case fldId.DENKU_RM '伝区
                                .Retu = 5
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.KAZEI_RM '課税区分
                                .Retu = 6
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.ZEIRIT '税率
                                .Retu = 7
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0D

                            Case fldId.HIN_NM1 '品名
                                .Retu = 8
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.SUR '数量
                                .Retu = 9
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0D

                            Case fldId.TANI_NM '単位
                                .Retu = 10
                                .CellStyleNm = C_STYLENAME_TEXT
                                .ValueAsNewRow = ""

                            Case fldId.TANKA '単価
                                .Retu = 11
                                .CellStyleNm = C_STYLENAME_TANKA
                                .ValueAsNewRow = 0D

                            ' This branch runs only for a displayed fldId member that has no Case.
                            ' Members 0 to 11 all have a Case, so it is not reached with the
                            ' current enum.
                            Case Else
                                'fldId列挙体に行を追加したにもかかわらず、上記にCase文を追加していない場合、ここに入る
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select
                        '-----

                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' Both counts grow to the rightmost column reached so far, Retu plus
                            ' the ColSpan left by Initialize. With every field covering one column
                            ' they end at 12.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With

                Next i

                ' Hidden columns start right after the displayed ones. wRetu begins one below
                ' ColCnt_Dsp and is increased before use, so Dummy lands in column ColCnt_Dsp.
                wRetu = m_SpdInfo.ColCnt_Dsp - 1

                For i = fldId.Count_Dsp To fldId.Count_All - 1
                    wRetu = wRetu + 1
                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, fldId).ToString
                        .Retu = wRetu
                        .Dan = 0 '単行
                        .IsDisp = False '非表示列
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        ' Dummy is the only hidden member, so any other index here is the same
                        ' enum mismatch as above and stops with the same message.
                        If i = fldId.Dummy Then
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                        End If

                        ' ColCnt_All ends one past the last hidden column, so SpdInitialize
                        ' creates every column up to and including Dummy's.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With
                Next i

            End With

            '-----
            '処理完了
            '-----
            SetSpdInfo = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　Enter代替のファンクションキー設定（画面全体）
    '------------------------------------------------------------------------------------
    '   【引数】PO_ErrMsg   :エラー時返却メッセージ
    '   【戻り値】RTN_OK       :正常
    '           ERR_NO1     :論理エラー
    '           RTN_ERR   :例外エラー
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim D_ShortcutLists As New List(Of String)

        SetShortcutsAll = RTN_ERR
        Try
            PO_ErrMsg = ""

            '-----
            '初期処理
            '-----
            D_ShortcutLists.Clear()

            ' The list is cleared and passed to SetShortcuts empty, so no control names are given
            ' along with GcShortcut1.
            SetShortcuts(Me, Me.GcShortcut1, D_ShortcutLists.ToArray, False)

            SetShortcutsAll = RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　【スプレッド】項目情報を基に、スプレッド列数、列スタイル、列ロックを設定
    '------------------------------------------------------------------------------------
    '   【引数】PO_ErrMsg   :エラー時返却メッセージ
    '   【戻り値】RTN_OK       :正常
    '           ERR_NO1     :論理エラー
    '           RTN_ERR   :例外エラー
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim i As Integer

        SpdInitialize = RTN_ERR
        Try
            PO_ErrMsg = ""

            '-----
            'スプレッド項目追加
            '-----
            With spd1
                ' Grid behaviour: a tab strip is always shown, the grid fills its container, there
                ' is no block selection, cells are selected one at a time and references use R1C1.
                ' Columns, rows and headers cannot be resized by the user, so a cell's size stays
                ' fixed and only scrolling moves the rectangle that ResizeEditor fits.
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .Dock = DockStyle.Fill
                Call SpdComm.SetFocusIndicator(spd1)
                Call SpdComm.ChangeInputmap(spd1)

                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                With spd1_Main
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                    .Columns(-1).Resizable = False
                    ' 行ヘッダ
                    .RowHeader.Columns(-1).Resizable = False
                    '(スプレッドコントロール全体で設定すると、ScrollBarのサイズ同期して小さくなってしまうため)
                    .Rows.Default.Height = 20.0F
                    .Rows(-1).Resizable = False
                    .ColumnHeader.Rows(-1).Resizable = False

                    '-----
                    '列設定
                    '-----
                    .ColumnCount = m_SpdInfo.ColCnt_All
                    '使用しない列は非表示
                    .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                    ' Each field's column takes its named style. Locked is True unless the style
                    ' is styChk, and no field in SetSpdInfo uses styChk, so every column is locked
                    ' and values change only through the overlay editors and code.
                    For i = 0 To m_SpdInfo.FldCnt_All - 1
                        With m_SpdInfo.Fld(i)
                            spd1_Main.Columns(.Retu).StyleName = .CellStyleNm
                            spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)
                        End With
                    Next i
                End With
            End With

            SpdInitialize = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Sets Enabled on the input controls and Buttons found by type name under PI_Container, and
    ''' recurses into Panels and GroupBoxes that have children. Other control types are left
    ''' unchanged.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, _
                                    ByVal PI_ChildEnabled As Boolean)

        Dim W_Control As Control            '対象コントロール
        Dim W_TypeName As String            'コントロール種別

        For Each W_Control In PI_Container.Controls
            '対象コントロールの種別を取得
            W_TypeName = TypeName(W_Control)

            '対象コントロールの種別による処理の振り分け
            Select Case W_TypeName
                Case "Ctl_GcColorText", _
                     "Ctl_GcColorNum", _
                     "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", _
                     "Ctl_ColorRadio", _
                     "Button"

                    '上記の種別のコントロールは指定に従って有効／無効を切り替える
                    W_Control.Enabled = PI_ChildEnabled

                Case "Panel", _
                     "GroupBox"

                    '子コントロールを持つコントロールは、更に再帰処理へ
                    If W_Control.HasChildren = True Then SetChildCtrlEnabled(W_Control, PI_ChildEnabled)

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Clears Modified on the custom text, number, date, combo and code-box controls inside each
    ''' given container, and recurses into Panels and GroupBoxes. Matching uses the exact runtime
    ''' type name, so a subclass with a different name is skipped.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        Dim W_ContainerCnt As Integer       '引数コントロール数
        Dim W_ContainerLoop As Integer      '引数コントロールに対するループカウンタ
        Dim W_Control As Control            '子コントロール
        Dim W_TypeName As String            '子コントロール種別

        ' W_ContainerCnt holds the last index, so an empty argument list gives -1 and the outer
        ' loop does not run.
        W_ContainerCnt = PI_Container.Length - 1
        '指定されたコントロールをすべてループ
        For W_ContainerLoop = 0 To W_ContainerCnt
            'ループ中のコントロールのすべての子コントロールをループ
            For Each W_Control In PI_Container(W_ContainerLoop).Controls
                '子コントロールの種別を取得
                W_TypeName = TypeName(W_Control)

                '子コントロールの種別による処理の振り分け
                Select Case W_TypeName
                    Case "Ctl_GcColorText"
                        DirectCast(W_Control, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(W_Control, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(W_Control, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(W_Control, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(W_Control, Ctl_GcCdBox).Modified = False
                    Case "Panel", _
                         "GroupBox"
                        If W_Control.HasChildren = True Then InitChildCtrlModified(W_Control)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Enabling OK has conditions: it turns on only when the grid panel is enabled, the form is in
    ''' edit mode and the button is currently off. Disabling has none. The edit paths call this with
    ''' True, so they never enable OK in read-only mode.
    ''' </summary>
    Private Sub ChangeOkBtnState(ByVal PI_Enabled As Boolean)
        If PI_Enabled Then
            If pnlDenpyo_Spd.Enabled AndAlso Me.m_bCanEdit AndAlso btnOk.Enabled = False Then
                btnOk.Enabled = True
            End If
        Else
            btnOk.Enabled = False
        End If
    End Sub

    '------------------------------------------------------------------------------------
    '　編集エディタ表示
    '------------------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, _
                           ByVal PI_Col As Integer, _
                  Optional ByVal PI_EditorFocus As Boolean = True, _
                  Optional ByVal PI_AutoSansyo As Boolean = False)

        ' Makes (PI_Row, PI_Col) the current cell and, when SetEditor finds an editor for it,
        ' loads the cell value, fits the editor to the cell and shows it. SetSpdFromArray passes
        ' PI_EditorFocus False to place the first editor during Load without taking focus or
        ' changing the explanation text.
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            '-----
            '初期処理
            '-----
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Clearing m_curEditor here means no editor counts as active if SetEditor fails or
            ' picks nothing. Hiding the previous editor is left to HideEditor, which LeaveCell and
            ' the key navigation call before this.
            m_curEditor = Nothing

            If PI_EditorFocus Then ShowSetumei("", PI_Row, PI_Col)

            'スプレッドのカレントセルを変更
            If m_curRow >= 0 AndAlso
               m_curCol >= 0 Then
                With spd1
                    ' The grid's active cell is moved to match, and ShowActiveCell scrolls just
                    ' far enough, to the nearest edge, to bring it into view.
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, _
                                    FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If
            '-----
            '指定カレントセルに対応するエディタを設定
            '-----
            Call SetEditor()

            ' Cells without an editor stop here: the grid cell is active but nothing is shown over
            ' it.
            If m_curEditor Is Nothing Then Exit Try
            '-----
            '共通処理
            '-----
            '新しいカレントセルに対応するセル属性をエディタに設定
            Call EditorUpdateFromCell()
            '指定カレントセルに合わせてエディタをリサイズ
            Call ResizeEditor()

            m_curEditor.Show()
            m_curEditor.BringToFront()
            If PI_EditorFocus Then m_curEditor.Focus()

            '-----
            '処理完了
            '-----
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　現在のスプレッドのカレントセルに対応するエディタを選択し、属性を設定
    '　　---------+--------------+-----------------------------------
    '　　項目　　 | エディタ     | 設定内容
    '　　---------+--------------+-----------------------------------
    '　　履歴照会 | btnEditor    | ボタン表示
    '　　今回消込額| txtEditorNum | 入力および表示（精度、上限、下限を指定）
    Private Sub SetEditor()
        Dim curSpdFld As Integer    'カレントセルに当たるスプレッド項目IDX
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            ' An editor is chosen only for an editable cell, from the field behind its column: the
            ' history button column in both modes, and the this-time amount column only in edit
            ' mode, as set up by SetSpdInfo. Every other case leaves m_curEditor as Nothing.
            If m_curRow >= 0 AndAlso
               m_curCol >= 0 AndAlso
               SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol) Then
                'カレントセルから対応する項目名＆列Idxを取得する
                Call GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, curSpdFld, 0)

                Select Case curSpdFld
                    Case fldId.YOBIDASI_BTN
                        btnEditor.Text = "履歴照会"

                        m_curEditor = btnEditor

                    Case fldId.KON_KESI_KIN
                        With txtEditorNum
                            ' The number editor accepts up to 11 integer digits and no decimals,
                            ' ±99,999,999,999, the same range as the styKin cell style. Its side
                            ' button is hidden and disabled.
                            .orgMinValue = -99999999999D
                            .orgMaxValue = 99999999999D
                            .SetInputFields(11, 0)
                            .SetDisplayFields(0)
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.Never
                            .SideButtons(0).Enabled = False
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorNum

                    Case Else
                        m_curEditor = Nothing
                End Select
            Else
                m_curEditor = Nothing
            End If

            If m_curEditor IsNot Nothing Then
                ' The field id is kept in Tag. CellUpdateFromEditor and the F3 handler read it
                ' back from there instead of working it out from the cell again.
                m_curEditor.Tag = curSpdFld
            End If

            '-----
            '処理完了
            '-----
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　スプレッドセルの値・属性の内容にしたがって、エディタの値・属性をアップデート
    '　　---------+--------------+-----------------------------------------
    '　　モード　 | エディタ     | カレントセルの属性
    '　　---------+--------------+-----------------------------------------
    '　　文字列   | Ctl_GcColorText | 文字列値
    '　　日付     | Ctl_GcColorDate | 日付文字列
    '　　数値     | Ctl_GcColorNum  | 数値
    Private Sub EditorUpdateFromCell()

        Dim curSpdFld As Integer    'カレントセルに当たるスプレッド項目IDX
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        'セルの値・属性の情報をもとに、エディタの値・属性を変更
        Dim W_Value As Decimal
        ' W_Sign is always NoControl, so the number editor is reset to no sign restriction each
        ' time it is filled.
        Dim W_Sign As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.NoControl

        Try
            '-----
            '初期処理
            '-----
            If m_curEditor Is Nothing Then Exit Try

            'カレントセルから対応する項目名＆列Idxを取得する
            Call GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, curSpdFld, 0)
            '-----
            '初期処理完了

            Select Case TypeName(m_curEditor)
                ' The branch is chosen by the editor's runtime type name; an editor whose type
                ' matches no Case is left unchanged.
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum" 'txtEditorNum
                    ' The cell's decimal becomes the editor value, and Modified is reset, so only
                    ' a later change by the user or by F3 makes CellUpdateFromEditor write it
                    ' back.
                    W_Value = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    W_Sign = GrapeCity.Win.Editors.ValueSignControl.NoControl

                    With CType(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = W_Sign
                        .Value = W_Value
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With

                Case "Ctl_GcColorCombo"
                    'nop
            End Select

            '-----
            '処理完了
            '-----
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　現在のカレントセルにエディタを合わせて変形
    '------------------------------------------------------------------------------------
    Private Sub ResizeEditor()
        Dim W_CellRect As Rectangle = Nothing

        If m_curEditor IsNot Nothing Then
            ' GetCellRectangle returns where the cell currently is inside spd1, which changes when
            ' the grid scrolls. For that reason LeftChange and TopChange call this method again.
            W_CellRect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            ' A button covers the whole cell, while other editors are inset by 2 pixels on every
            ' side. Example: a 100×20 cell at (50, 40) gives an editor of 96×16 at (52, 42).
            If TypeOf m_curEditor Is Button Then
                With m_curEditor
                    .Width = W_CellRect.Width
                    .Height = W_CellRect.Height
                    .Left = W_CellRect.Left
                    .Top = W_CellRect.Top
                End With
            Else
                With m_curEditor
                    .Width = W_CellRect.Width - 4                     '左右2ドット分空ける
                    .Height = W_CellRect.Height - 4                   '上下2ドット分空ける
                    .Left = W_CellRect.Left + 2                       '左2ドット分空ける
                    .Top = W_CellRect.Top + 2                         '上2ドット分空ける
                End With
            End If

        End If
    End Sub

    '------------------------------------------------------------------------------------
    '　エディタの値をセルに反映し、エディタを不可視化
    '　・PI_SpdFocus=Trueの場合はスプレッドにフォーカスを移す
    '------------------------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        ' Commits the editor value before hiding it, so leaving a cell by LeaveCell, an arrow key,
        ' Enter or the OK error path saves the edit. SubOkSyori and ErrCheck pass False and then
        ' focus spd1 themselves.
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            '-----
            '初期処理
            '-----
            If m_curEditor Is Nothing Then Exit Try

            '値チェック＆スプレッドへの反映
            Call CellUpdateFromEditor()

            'エディタの不可視化
            m_curEditor.Hide()

            ' m_curEditor is cleared only after a successful hide; if an exception occurs first,
            ' the message is shown and the old editor reference stays.
            If PI_SpdFocus Then
                'スプレッドにフォーカス移動
                spd1.Focus()
            End If
            '-----
            '変数/コントロールの初期処理
            '-----
            m_curEditor = Nothing

            '-----
            '処理完了
            '-----
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　エディタの値に従ってセル表示値や関連値をアップデート
    '------------------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        Dim W_ErrMsg As String = ""           'エラーメッセージ
        Dim curSpdFld As Integer = -1         'カレントセルに当たるスプレッド項目IDX
        Dim modifiedFlg As Boolean = False    'エディタセット内容が直前のセット内容比較して変更があった場合にTrue
        Dim W_Value As Decimal = 0
        Dim W_saveSpdFldNm As String = ""
        Dim W_setValueFlg As Boolean = False

        Try
            '-----
            '初期処理
            '-----
            If m_curEditor Is Nothing Then Exit Try

            ' Focus is first placed on btnCancel and then on the editor, or on PI_NewFocusCtl if
            ' one is passed. pnlBd_Spd_Leave passes the control that is taking focus; every other
            ' caller passes nothing and so leaves focus on the editor.
            Me.ActiveControl = btnCancel
            If PI_NewFocusCtl Is Nothing Then           '新しいフォーカス先が入力中コントロールと異なる場合=不正値のため戻りたい場合はNothing
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' The field id comes from the Tag set by SetEditor. A non-numeric Tag leaves -1, which
            ' is reported as an error without writing anything.
            If IsNumeric(m_curEditor.Tag) Then
                curSpdFld = CInt(m_curEditor.Tag)
            End If

            If curSpdFld = -1 Then
                W_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                           "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If
            '------------------

            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        modifiedFlg = .Modified
                        W_saveSpdFldNm = Trim(.Text)

                    End With

                ' The number editor is the only one SetEditor chooses that has a Modified flag
                ' here; btnEditor matches no Case, so modifiedFlg stays False and nothing is
                ' written.
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        modifiedFlg = .Modified

                        W_Value = .Value.Value
                    End With

                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        modifiedFlg = .Modified

                        If .Value IsNot Nothing Then
                            W_saveSpdFldNm = Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        modifiedFlg = .Modified

                        If .DropDownStyle = ComboBoxStyle.DropDownList Then         'DropDownList属性の場合
                            W_saveSpdFldNm = .SelectedIndex
                            W_saveSpdFldNm = CStr(.SelectedItem.Tag)
                            W_saveSpdFldNm = .SelectedItem.Text
                        Else
                            W_saveSpdFldNm = Trim(.Text)
                        End If
                    End With
            End Select

            '変更がある場合のみ処理実行
            If modifiedFlg Then
                '-----
                '各項目のセルへの反映
                Select Case curSpdFld
                    ' Only the this-time amount is written back. The cell is updated, and when the
                    ' value was stored, SpdInput_On_KonKesiKin recalculates the line record, its
                    ' status text and its cumulative cell. A modified editor on any other field is
                    ' reported as an error.
                    Case fldId.KON_KESI_KIN
                        With m_SpdInfo.Fld(fldId.KON_KESI_KIN)
                            SpdComm.SetCellValue_Decimal(spd1_Main, m_curRow, .Retu, W_Value, W_setValueFlg)

                            If W_setValueFlg = True Then
                                Call SpdInput_On_KonKesiKin(m_curRow)
                            End If
                        End With
                    Case Else
                        W_ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & _
                                   "m_curEditor.Tag = " & CStr(m_curEditor.Tag)

                        Exit Try
                End Select

                ' After a stored change the totals are refreshed and OK is offered again through
                ' ChangeOkBtnState, which still requires edit mode.
                If W_setValueFlg = True Then
                    If curSpdFld = fldId.KON_KESI_KIN Then
                        Call RefreshTotal()
                    End If
                    Call ChangeOkBtnState(True)
                End If
            End If

            '-----
            '処理完了
            '-----
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Gives the overlay editors grid-style keys before the form's default dialog-key handling.
    ''' While btnEditor is focused, a key first goes to FncItiranKeyDown, so Enter and the arrows
    ''' move between cells. Tab from any overlay editor jumps past spd1.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If TypeOf Me.ActiveControl Is Button Then
            If CType(Me.ActiveControl, Button).Name = "btnEditor" Then
                Dim w_ex As New KeyEventArgs(keyData)
                If FncItiranKeyDown(btnEditor, w_ex) = True Then
                    Return True
                End If

                ' Tab selects the control that follows spd1 in tab order and reports the key as
                ' handled, so focus leaves the grid instead of returning to it.
                If keyData = Keys.Tab Then
                    Me.SelectNextControl(spd1, True, True, True, True)
                Else
                    Return MyBase.ProcessDialogKey(keyData)
                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            ' Other overlay editors are recognised by name: characters 4 to 9 of txtEditorNum
            ' spell Editor. Only Tab is redirected for them; their arrow and Enter keys arrive
            ' through txtEditor_KeyDown.
            If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
                If keyData = Keys.Tab Then
                    Me.SelectNextControl(spd1, True, True, True, True)
                Else
                    Return MyBase.ProcessDialogKey(keyData)
                End If

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End If

        '------------------------------------------------------------------------------------
        Return True
        '------------------------------------------------------------------------------------
    End Function

    ''' <summary>
    ''' Grid navigation shared by spd1 and the overlay editors. Enter commits the edit and moves to
    ''' the next editable cell, and the arrows move one step; both act only without Ctrl, Alt or
    ''' Shift. Each move hides the current editor, which commits it, sets the new active cell and
    ''' shows that cell's editor. The result is e.Handled, which ProcessDialogKey uses to decide
    ''' whether the key was consumed.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim D_SrchNextRow As Integer
        Dim D_SrchNextCol As Integer
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            '-----
            'スプレッドコントロールのキー操作処理
            '-----

            'キー押下の種類による処理の振り分け
            '　Enter : 次のセルにカーソル移動
            '　上下左右   : カーソル移動
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                    '-----
                    'Enter, Cursor以外のキー押下時はスプレッド操作を行わない
                    '-----

                    '-----
                    '処理開始
                    '-----
                    Select Case e.KeyCode
                        Case Keys.Enter
                            If e.Control = False AndAlso _
                               e.Alt = False AndAlso _
                               e.Shift = False Then

                                ' The edit is committed before the search, so the value is saved
                                ' even when there is no further editable cell.
                                Call CellUpdateFromEditor()

                                '-----
                                '次の編集可能セルに移動する
                                Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                    SearchDirection.NextEditableNoSkip, _
                                                    D_SrchNextRow, D_SrchNextCol)

                                ' SearchNextCell returning the same cell means there is nowhere to
                                ' go. For btnEditor the key is still marked handled, so
                                ' ProcessDialogKey consumes it; for other senders it is left
                                ' unhandled.
                                If D_SrchNextRow = m_curRow AndAlso _
                                   D_SrchNextCol = m_curCol Then

                                    If TypeOf sender Is Button Then
                                        e.Handled = True
                                    End If

                                Else
                                    e.Handled = True

                                    '----------------------
                                    '現在のエディタを不可視にし、新しいカレントセルに対応するエディタを表示
                                    HideEditor()
                                    spd1_Main.SetActiveCell(D_SrchNextRow, D_SrchNextCol)

                                    ShowEditor(D_SrchNextRow, D_SrchNextCol, , True)

                                End If

                            End If

                        Case Keys.Up
                            If e.Control = False AndAlso _
                               e.Alt = False AndAlso _
                               e.Shift = False Then

                                ' On row 0 the search is skipped, because there is no row above.
                                If m_curRow = 0 Then Exit Try             '１番上の行の場合は上に移動しない

                                '-----
                                '上の行に移動する
                                Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                    SearchDirection.Up, _
                                                    D_SrchNextRow, D_SrchNextCol)

                                If D_SrchNextRow = m_curRow AndAlso _
                                   D_SrchNextCol = m_curCol Then

                                Else
                                    e.Handled = True

                                    '----------------------
                                    '現在のエディタを不可視にし、新しいカレントセルに対応するエディタを表示
                                    HideEditor()
                                    spd1_Main.SetActiveCell(D_SrchNextRow, D_SrchNextCol)

                                    ShowEditor(D_SrchNextRow, D_SrchNextCol)

                                End If
                            End If

                        Case Keys.Down
                            If e.Control = False AndAlso _
                               e.Alt = False AndAlso _
                               e.Shift = False Then

                                ' Likewise the last row, RowCount - 1, ends a downward move.
                                If m_curRow = spd1_Main.RowCount - 1 Then Exit Try             '１番下の行の場合は下に移動しない

                                '-----
                                '下の行に移動する
                                Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                    SearchDirection.Down, _
                                                    D_SrchNextRow, D_SrchNextCol)

                                If D_SrchNextRow = m_curRow AndAlso _
                                   D_SrchNextCol = m_curCol Then

                                Else
                                    e.Handled = True

                                    '----------------------
                                    '現在のエディタを不可視にし、新しいカレントセルに対応するエディタを表示
                                    HideEditor()
                                    spd1_Main.SetActiveCell(D_SrchNextRow, D_SrchNextCol)

                                    ShowEditor(D_SrchNextRow, D_SrchNextCol)

                                End If
                            End If

                        Case Keys.Left
                            If e.Control = False AndAlso _
                               e.Alt = False AndAlso _
                               e.Shift = False Then

                                ' On column 0 there is nowhere to go to the left.
                                If m_curCol = 0 Then Exit Try                            '１番左の項目の場合は左に移動しない

                                ' Inside a text or number editor, Left moves the caret until it
                                ' reaches position 0 with nothing selected. Only then, or when the
                                ' editor is read-only, does the key move to the previous cell.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)

                                        If .ReadOnly = True OrElse _
                                           (.SelectionStart = 0 And _
                                            .SelectionLength = 0) Then
                                        Else
                                            Exit Try '（テキストボックス内で左にキー移動）
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .ReadOnly = True OrElse _
                                            (.SelectionStart = 0 And _
                                             .SelectionLength = 0) Then
                                        Else
                                            Exit Try '（テキストボックス内で左にキー移動）
                                        End If
                                    End With
                                End If

                                '-----
                                '左の項目に移動する
                                Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                    SearchDirection.Left, _
                                                    D_SrchNextRow, D_SrchNextCol)

                                If D_SrchNextRow = m_curRow AndAlso _
                                   D_SrchNextCol = m_curCol Then

                                Else
                                    e.Handled = True

                                    '----------------------
                                    '現在のエディタを不可視にし、新しいカレントセルに対応するエディタを表示
                                    HideEditor()
                                    spd1_Main.SetActiveCell(D_SrchNextRow, D_SrchNextCol)
                                    ShowEditor(D_SrchNextRow, D_SrchNextCol)

                                End If
                            End If

                        Case Keys.Right
                            If e.Control = False AndAlso _
                               e.Alt = False AndAlso _
                               e.Shift = False Then
                                '１番右の項目の場合は右に移動しない
                                If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                                ' Right leaves the editor only from the end of its text with
                                ' nothing selected, for example with the caret at 4 in 1234, or
                                ' when the editor is read-only. The rightmost displayed column,
                                ' ColCnt_Dsp - 1, was already excluded above.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .ReadOnly = True OrElse _
                                           .SelectionStart = .Text.Length And _
                                           .SelectionLength = 0 Then
                                        Else
                                            Exit Try '（テキストボックス内で右にキー移動）
                                        End If
                                    End With
                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .ReadOnly = True OrElse _
                                            (.SelectionStart = .Text.Length And _
                                             .SelectionLength = 0) Then
                                        Else
                                            Exit Try '（コントロール内でキー移動）
                                        End If
                                    End With
                                End If

                                '-----
                                '右の項目に移動する
                                Call SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, _
                                                    SearchDirection.Right, _
                                                    D_SrchNextRow, D_SrchNextCol)

                                If D_SrchNextRow = m_curRow AndAlso _
                                   D_SrchNextCol = m_curCol Then

                                Else
                                    e.Handled = True

                                    '----------------------
                                    '現在のエディタを不可視にし、新しいカレントセルに対応するエディタを表示

                                    HideEditor()
                                    spd1_Main.SetActiveCell(D_SrchNextRow, D_SrchNextCol)
                                    ShowEditor(D_SrchNextRow, D_SrchNextCol)

                                End If
                            End If

                    End Select
            End Select
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Every branch that moves the current cell sets Handled, as does Enter on btnEditor when
        ' there is no next cell.
        Return e.Handled
    End Function

    ''' <summary>
    ''' Sets lblSetumei from a button name first. Any other name, including the empty string the
    ''' editors pass, looks up the field under (PI_Row, PI_Col), and a field without a text leaves
    ''' the label blank.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        Dim W_fldId As Integer

        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case btnAllKesikomi.Name
                lblSetumei.Text = "【全て消込】表示中の仕入明細を全て全額消込にします"

            Case btnKonAllClear.Name
                lblSetumei.Text = "【今回全クリア】今回消込額を全て0にします"

            Case btnOk.Name
                lblSetumei.Text = "【OK】入力/変更内容を反映して主画面に戻ります"

            Case btnCancel.Name
                lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して主画面に戻ります"

            Case Else
                ' GetSpdFldIdx maps the cell back to a fldId through the column layout in
                ' m_SpdInfo.
                Call GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, W_fldId, 0)

                Select Case W_fldId
                    Case fldId.KESI_KBN
                        lblSetumei.Text = "【分割消込】仕入明細の消込状況が自動表示されます"
                    Case fldId.YOBIDASI_BTN
                        lblSetumei.Text = "【履歴照会】仕入明細への消込額の詳細を確認できる消込履歴画面を表示します"
                    Case fldId.MEI_KIN
                        lblSetumei.Text = "【伝票明細金額】仕入明細の税込金額を表示しています"
                    Case fldId.KON_KESI_KIN
                        lblSetumei.Text = "【今回消込額】リレー元支払伝票からの消込額を入力します。F3で全額消込となる金額を自動入力できます"
                    Case fldId.KESI_RUI
                        lblSetumei.Text = "【消込累計】仕入明細への消込額の累計（今回消込額を含む）を表示しています"
                    Case fldId.DENKU_RM
                        lblSetumei.Text = "【伝区略名】仕入明細の伝区略名を表示しています"
                    Case fldId.KAZEI_RM
                        lblSetumei.Text = "【税区分】売上明細の税区分を表示しています"
                    Case fldId.ZEIRIT
                        lblSetumei.Text = "【税率】税区分毎に登録されている税率を表示しています。単位は％です"
                    Case fldId.HIN_NM1
                        lblSetumei.Text = "【品名】仕入明細の品名を表示しています"
                    Case fldId.SUR
                        lblSetumei.Text = "【仕入数量】仕入明細の数量を表示しています"
                    Case fldId.TANI_NM
                        lblSetumei.Text = "【単位】仕入明細の数量の単位を表示しています"
                    Case fldId.TANKA
                        lblSetumei.Text = "【仕入単価】仕入明細の単価を表示しています"
                    Case Else
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' A non-numeric value, Nothing included, gives an empty label in black. A number is shown with
    ''' no decimals and with thousands separators, in red when negative; for example -1234567 shows
    ''' as -1,234,567 in red.
    ''' </summary>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)
        '金額用Labelの表示値、表示色をセット
        If PI_Label IsNot Nothing Then
            With PI_Label
                If IsNumeric(PI_Value) Then
                    If CDec(PI_Value) < 0 Then
                        .ForeColor = Color.Red
                    Else
                        .ForeColor = Color.Black
                    End If
                Else
                    .ForeColor = Color.Black
                End If
                .Text = ""

                If IsNumeric(PI_Value) Then
                    Dim W_KeisanPatBlockCd As String = PI_Label.Name

                    .Text = Format(CDec(PI_Value), "#,##0")
                End If
            End With
        End If
    End Sub

    '------------------------------------------------------------------------------------
    ' 【スプレッド】支払伝票明細リストよりスプレッドの各セルをセット
    '------------------------------------------------------------------------------------
    '   【引数】PO_ErrMsg       :エラー時返却メッセージ
    '   【戻り値】RTN_OK           :正常
    '           ERR_NO1         :入力チェックエラー
    '           RTN_ERR       :例外エラー

    Private Function SetSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        Dim W_KESI_KBN As String
        Dim i As Integer, r As Integer

        SetSpdFromArray = RTN_ERR
        Try
            PO_ErrMsg = ""

            ' Rows are cleared first, so a later fill cannot leave old lines behind.
            spd1_Main.RowCount = 0
            ' SirBd holds lines from index 1, so a Length of 1 or less means there are no lines.
            ' The grid is left with no rows, and this still returns RTN_OK.
            If g_SirHd.SirBd.Length < 2 Then
                SetSpdFromArray = RTN_OK
                Exit Try
            End If

            '-----
            '処理開始
            '------
            spd1_Main.RowCount = g_SirHd.SirBd.Length - 1

            ' Each field's column gets its state for all rows: Editable from CanEditAsNewRow and
            ' ActiveCell from IsSkip being False. SetEditor tests this editable state, which is
            ' what makes the history button and, in edit mode, the this-time amount editable.
            With m_SpdInfo
                For r = 0 To .FldCnt_All - 1
                    Call SpdComm.SetCellState(spd1_Main, 0, .Fld(r).Retu, spd1_Main.RowCount - 1, .Fld(r).Retu, _
                                      CInt(.Fld(r).CanEditAsNewRow) * SpdComm.genmCellState.Editable Or _
                                      CInt(.Fld(r).IsSkip = False) * SpdComm.genmCellState.ActiveCell)
                Next
            End With

            With m_SpdInfo

                ' Grid row i - 1 shows line record i. The row header holds the line's LINE_NO, the
                ' same number ErrCheck lists for failing lines.
                For i = 1 To g_SirHd.SirBd.Length - 1

                    spd1_Main.RowHeader.Cells(i - 1, 0).Value = g_SirHd.SirBd(i).LINE_NO
                    ' The status text comes from KesiKbn: Mi shows なし, Itibu 一部, All 全額, and any
                    ' other value an empty cell. SpdInput_On_KonKesiKin and RefreshSpdFromArray
                    ' use the same mapping.
                    Select Case g_SirHd.SirBd(i).KesiKbn
                        Case genmKesiKbn.Mi
                            '未
                            W_KESI_KBN = "なし"
                        Case genmKesiKbn.Itibu
                            '一部
                            W_KESI_KBN = "一部"
                        Case genmKesiKbn.All
                            '全額
                            W_KESI_KBN = "全額"
                        Case Else
                            W_KESI_KBN = ""
                    End Select

                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.KESI_KBN).Retu, W_KESI_KBN)

                    '履歴照会
                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.YOBIDASI_BTN).Retu, "履歴照会")
                    '伝票明細金額
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.MEI_KIN).Retu, g_SirHd.SirBd(i).MeiKin)
                    '今回消込額
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.KON_KESI_KIN).Retu, g_SirHd.SirBd(i).KonKesiKin)
                    '消込累計
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.KESI_RUI).Retu, g_SirHd.SirBd(i).KesiRui)

                    ' 伝区
                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.DENKU_RM).Retu, g_SirHd.SirBd(i).DENKU_RM)
                    ' 課税区分
                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.KAZEI_RM).Retu, g_SirHd.SirBd(i).KAZEI_RM)
                    ' 税率
                    Call SpdComm.SetCellValue_Integer(spd1_Main, i - 1, .Fld(fldId.ZEIRIT).Retu, g_SirHd.SirBd(i).ZEIRIT)
                    '品名
                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.HIN_NM1).Retu, g_SirHd.SirBd(i).HIN_NM1)
                    ' 数量
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.SUR).Retu, g_SirHd.SirBd(i).SUR)
                    ' 単位
                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.TANI_NM).Retu, g_SirHd.SirBd(i).TANI_NM)
                    ' 仕入単価
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.TANKA).Retu, g_SirHd.SirBd(i).TANKA)
                Next
            End With

            '-----
            '初期カレントセル探索
            '-----
            If spd1_Main.RowCount > 0 Then
                'スクロールバーを先頭に設定
                With spd1
                    Dim topRow As Integer = 0
                    Dim leftCol As Integer = 0

                    With .ActiveSheet
                        ' The active cell first goes to the first cell past any frozen rows and
                        ' columns and is scrolled to the top left. SearchNextCell then starts from
                        ' (0, 0) to find the first editable cell, which becomes m_curRow and
                        ' m_curCol.
                        If .FrozenRowCount > 0 Then
                            topRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            leftCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(topRow, leftCol)
                    End With

                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    With spd1
                        Call SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, _
                                            SearchDirection.NextEditableNoSkip, _
                                            m_curRow, m_curCol)
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With

                    ' The first editor is shown without focus and without changing lblSetumei.
                    ' Load then focuses spd1, and spd1_Enter passes focus on to this editor.
                    ShowEditor(m_curRow, m_curCol, False)

                End With
            End If
            '-----
            '処理完了
            '-----
            SetSpdFromArray = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　今回消込額の値により、消込区分、消込累計を再セット
    '------------------------------------------------------------------------------------
    Private Sub SpdInput_On_KonKesiKin(ByVal PI_Row As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim W_ErrMsg As String = ""
        Dim W_KON_KESI_KIN As Decimal = 0

        Dim W_KESI_KBN As String = ""

        Try
            ' The cell value is the input: it is copied into line record PI_Row + 1, and
            ' everything else on the line is derived from it.
            With m_SpdInfo.Fld(fldId.KON_KESI_KIN)
                W_KON_KESI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_Row, .Retu)
            End With

            With g_SirHd.SirBd(PI_Row + 1)
                .KonKesiKin = W_KON_KESI_KIN
                ' The cumulative amount is other reconciliations plus this time's. The status is
                ' All when it equals MeiKin, Mi when it is 0 and Itibu otherwise. Example: MeiKin
                ' 10000 and OtherKesiKin 3000 with input 5000 give 8000 and Itibu, while input
                ' 7000 gives 10000 and All. With MeiKin 0 and nothing reconciled, the first test
                ' wins and the line is All.
                .KesiRui = .OtherKesiKin + .KonKesiKin
                If .KesiRui = .MeiKin Then
                    .KesiKbn = genmKesiKbn.All
                ElseIf .KesiRui = 0 Then
                    .KesiKbn = genmKesiKbn.Mi
                Else
                    .KesiKbn = genmKesiKbn.Itibu
                End If

                ' This time's amount is also stored in the SirKesi entry at ShaHitIdx_in_SirKesi.
                ' HenkoFlg marks the line as changed whenever that amount differs from
                ' KESI_KIN_Old, so typing the old value again clears the flag.
                .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin
                '簿外伝票は支払伝票画面の消込処理を行わないので常に変更ナシ

                .HenkoFlg = (.SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old)

            End With


            With m_SpdInfo
                '消込区分
                Select Case g_SirHd.SirBd(PI_Row + 1).KesiKbn
                    Case genmKesiKbn.Mi
                        '未
                        W_KESI_KBN = "なし"
                    Case genmKesiKbn.Itibu
                        '一部
                        W_KESI_KBN = "一部"
                    Case genmKesiKbn.All
                        '全額
                        W_KESI_KBN = "全額"
                    Case Else
                        W_KESI_KBN = ""
                End Select
                ' Only the status and cumulative cells are rewritten here; the amount cell already
                ' holds the entered value.
                Call SpdComm.SetCellValue_String(spd1_Main, PI_Row, .Fld(fldId.KESI_KBN).Retu, W_KESI_KBN)

                '消込累計
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_Row, .Fld(fldId.KESI_RUI).Retu, g_SirHd.SirBd(PI_Row + 1).KesiRui)
                ' PI_RefreshTotal lets a caller skip recalculating the header; the only call, in
                ' CellUpdateFromEditor, uses the default True.
                If PI_RefreshTotal Then
                    Call RefreshTotal()
                End If
            End With

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '　今回消込額、消込累計の合計再計算
    '------------------------------------------------------------------------------------
    Private Function RefreshTotal() As Integer
        RefreshTotal = RTN_ERR
        Dim W_ErrMsg As String = ""           'エラーメッセージ
        Dim W_KesiKindSum As Integer = 0

        Try
            With g_SirHd
                .KonKesiKin = 0
                .KesiRui = 0
                .HenkoFlg = False
                For i As Integer = 1 To .SirBd.Length - 1
                    .KonKesiKin += .SirBd(i).KonKesiKin
                    W_KesiKindSum += CInt(.SirBd(i).KesiKbn)
                    If .SirBd(i).HenkoFlg Then
                        .HenkoFlg = True
                    End If
                Next
                ' The header's cumulative amount adds its own OtherKesiKin. Example: OtherKesiKin
                ' 20000 and lines summing 10000 give KesiRui 30000, and with DenKin 50000 the
                ' unreconciled label below shows 20000.
                .KesiRui = .OtherKesiKin + .KonKesiKin

                ' The header status compares the sum of the lines' KesiKbn values with twice the
                ' line count: with three lines a sum of 6 gives All, 0 gives Mi, and anything else
                ' Itibu. With no lines both sides are 0, so the first test makes the header All.
                If W_KesiKindSum = 2 * (.SirBd.Length - 1) Then
                    .KesiKbn = genmKesiKbn.All
                ElseIf W_KesiKindSum = 0 Then
                    .KesiKbn = genmKesiKbn.Mi
                Else
                    .KesiKbn = genmKesiKbn.Itibu
                End If

                '今回消込額
                Call SetNumericLabelText(lblKonKesiKin, .KonKesiKin)
                '消込累計
                Call SetNumericLabelText(lblKesiRui, .KesiRui)

                '  未消込額
                Call SetNumericLabelText(lblMikesiKin, .DenKin - .KesiRui)      '（伝票金額-前回消込額-今回消込額）


            End With

            RefreshTotal = RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　明細毎　消込方法=全額消込　にセット（未消込の場合）
    '------------------------------------------------------------------------------------
    Private Function ChangeKesiKbnToZengaku_All() As Integer
        ChangeKesiKbnToZengaku_All = RTN_ERR
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            With g_SirHd
                .KonKesiKin = 0
                .KesiRui = 0
                .HenkoFlg = False
                For i As Integer = 1 To .SirBd.Length - 1
                    With .SirBd(i)
                        ' Lines already fully reconciled are skipped and keep their amounts. Every
                        ' other line gets the remainder as this time's amount, whatever was
                        ' entered before; for example MeiKin 8000 and OtherKesiKin 3000 give
                        ' KonKesiKin 5000 and KesiRui 8000.
                        If Not .KesiRui = .MeiKin Then
                            .KesiKbn = genmKesiKbn.All
                            .KonKesiKin = .MeiKin - .OtherKesiKin
                            .KesiRui = .MeiKin

                            ' The SirKesi entry and HenkoFlg are updated the same way as in
                            ' SpdInput_On_KonKesiKin.
                            .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin
                            '簿外伝票は支払伝票画面の消込処理を行わないので常に変更ナシ
                            .HenkoFlg = (.SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old)
                        End If
                    End With
                    ' These running header sums and the All status set after the loop are replaced
                    ' by RefreshTotal below, which recomputes them from the lines.
                    .KonKesiKin += .SirBd(i).KonKesiKin
                    .KesiRui += .SirBd(i).KesiRui

                    If .SirBd(i).HenkoFlg Then
                        .HenkoFlg = True
                    End If
                Next
                .KesiKbn = genmKesiKbn.All
            End With

            ' Only the status, this-time and cumulative columns are redrawn. EditorUpdateFromCell
            ' then reloads an open editor and clears its Modified flag, so the editor's old value
            ' is not written back over the new amount later.
            If RefreshSpdFromArray(W_ErrMsg) <> RTN_OK Then Exit Try

            'セルの値をエディタに反映
            Call EditorUpdateFromCell()
            Call ChangeOkBtnState(True)

            Call RefreshTotal()

            ChangeKesiKbnToZengaku_All = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　明細毎　今回の消込額をクリア
    '------------------------------------------------------------------------------------
    Private Function ClearKonKesiKin_All() As Integer
        ClearKonKesiKin_All = RTN_ERR
        Dim W_KESI_KIN_TOT As Integer
        Dim W_ErrMsg As String = ""           'エラーメッセージ

        Try
            With g_SirHd
                W_KESI_KIN_TOT = 0
                .HenkoFlg = False
                For i As Integer = 1 To .SirBd.Length - 1
                    With .SirBd(i)

                        ' Every line loses this time's amount and keeps only other
                        ' reconciliations: MeiKin 8000 with OtherKesiKin 3000 becomes Itibu, with
                        ' 0 becomes Mi and with 8000 becomes All.
                        .KonKesiKin = 0
                        .KesiRui = .OtherKesiKin
                        If .KesiRui = .MeiKin Then
                            .KesiKbn = genmKesiKbn.All
                        ElseIf .KesiRui = 0 Then
                            .KesiKbn = genmKesiKbn.Mi
                        Else
                            .KesiKbn = genmKesiKbn.Itibu
                        End If
                        ' W_KESI_KIN_TOT sums the status values the same way RefreshTotal does;
                        ' the header status set below is recomputed again by RefreshTotal after
                        ' the redraw.
                        W_KESI_KIN_TOT += (.KesiKbn)

                        .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN = .KonKesiKin

                        '簿外伝票は支払伝票画面の消込処理を行わないので常に変更ナシ

                        .HenkoFlg = (.SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN <> .SirKesi(.ShaHitIdx_in_SirKesi).KESI_KIN_Old)
                    End With
                    If .SirBd(i).HenkoFlg Then
                        .HenkoFlg = True
                    End If
                Next
                .KonKesiKin = 0
                .KesiRui = .OtherKesiKin

                If W_KESI_KIN_TOT = 2 * (.SirBd.Length - 1) Then
                    .KesiKbn = genmKesiKbn.All
                ElseIf W_KESI_KIN_TOT = 0 Then
                    .KesiKbn = genmKesiKbn.Mi
                Else
                    .KesiKbn = genmKesiKbn.Itibu
                End If

            End With

            If RefreshSpdFromArray(W_ErrMsg) <> RTN_OK Then Exit Try

            'セルの値をエディタに反映
            Call EditorUpdateFromCell()
            Call ChangeOkBtnState(True)

            Call RefreshTotal()

            ClearKonKesiKin_All = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rewrites only the status, this-time amount and cumulative cells for each line, using the
    ''' same row mapping and status texts as SetSpdFromArray. The rows must already exist from that
    ''' fill.
    ''' </summary>
    Private Function RefreshSpdFromArray(ByRef PO_ErrMsg As String) As Integer
        Dim w_KesiKbn As String

        RefreshSpdFromArray = RTN_ERR
        Try
            PO_ErrMsg = ""

            '-----
            '処理開始
            '------
            With m_SpdInfo

                For i As Integer = 1 To g_SirHd.SirBd.Length - 1

                    '消込区分
                    Select Case g_SirHd.SirBd(i).KesiKbn
                        Case genmKesiKbn.Mi
                            '未
                            w_KesiKbn = "なし"
                        Case genmKesiKbn.Itibu
                            '一部
                            w_KesiKbn = "一部"
                        Case genmKesiKbn.All
                            '全額
                            w_KesiKbn = "全額"
                        Case Else
                            w_KesiKbn = ""
                    End Select

                    Call SpdComm.SetCellValue_String(spd1_Main, i - 1, .Fld(fldId.KESI_KBN).Retu, w_KesiKbn)

                    '今回消込額
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.KON_KESI_KIN).Retu, g_SirHd.SirBd(i).KonKesiKin)
                    '消込累計
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, i - 1, .Fld(fldId.KESI_RUI).Retu, g_SirHd.SirBd(i).KesiRui)
                Next
            End With

            '-----
            '処理完了
            '-----
            RefreshSpdFromArray = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        End Try
    End Function

    '------------------------------------------------------------------------------------
    '　終了処理
    '------------------------------------------------------------------------------------
    Private Sub SubOkSyori()
        Dim W_ErrMsg As String = ""           'エラーメッセージ
        Dim FirstFocusCtl As Control = Nothing  '処理後にフォーカスするコントロール
        Dim ErrRow As Integer = -1
        Dim ErrCol As Integer = -1
        Dim okflg As Boolean = False            ' True: チェック完了

        Try
            '-----
            '処理開始
            '------
            Me.Enabled = False
            ' The form is disabled during the check, which EnabledChanged shows as a wait cursor
            ' and progress animation. ErrCheck itself enables the form again while it asks its
            ' question.
            If ErrCheck(FirstFocusCtl, ErrRow, ErrCol, W_ErrMsg) <> RTN_OK Then Exit Try

            '-----
            '処理完了
            '-----
            okflg = True

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            Me.Enabled = True
            Try
                ' An error row here means the user answered No in ErrCheck, so the editor is moved
                ' to that row's this-time amount cell. ErrCheck returns no message in that case,
                ' so no second dialog follows.
                If ErrRow <> -1 Then
                    'エラー位置にフォーカスを移す
                    Call HideEditor(False)
                    spd1.Focus()
                    Call ShowEditor(ErrRow, ErrCol)
                ElseIf FirstFocusCtl IsNot Nothing AndAlso FirstFocusCtl.Enabled Then
                    FirstFocusCtl.Focus()
                End If

                FirstFocusCtl = Nothing
            Catch ex As Exception
            End Try

            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '処理完了時に画面クローズ
            If okflg Then
                ' g_bD36_OkClick is set only when the check passed or the user chose to continue;
                ' closing by Esc or Cancel leaves it as it was.
                g_bD36_OkClick = True
                Me.Close()
            End If
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    '項目チェック
    '------------------------------------------------------------------------------------
    Private Function ErrCheck(ByRef PO_FocusCtl As Control, _
                              ByRef PO_ErrRow As Integer, _
                              ByRef PO_ErrCol As Integer, _
                              ByRef PO_ErrMsg As String) As Integer
        Dim W_ErrMsg As String = ""           'エラーメッセージ
        Dim W_ErrFlg As Boolean = False

        ErrCheck = RTN_ERR
        Try
            PO_FocusCtl = Nothing
            PO_ErrRow = -1
            PO_ErrCol = -1
            PO_ErrMsg = ""
            ' Slot 0 is never filled. Failing grid rows are appended from index 1, so Length - 1
            ' is the number of failures.
            Dim W_ErrLineNo(0) As Integer

            '------------------------------------------------------------------------------------
            'データ項目チェック
            '------------------------------------------------------------------------------------

            For i As Integer = 1 To g_SirHd.SirBd.Length - 1
                W_ErrFlg = True
                With g_SirHd.SirBd(i)
                    ' A line passes when KesiRui lies between 0 and MeiKin on MeiKin's side of
                    ' zero: MeiKin 1000 allows 0 to 1000, and MeiKin -500 allows -500 to 0, so
                    ' KesiRui 100 on that line fails.
                    If .MeiKin >= 0 Then
                        If 0 <= .KesiRui And .KesiRui <= .MeiKin Then
                            W_ErrFlg = False
                        End If
                    Else
                        If .MeiKin <= .KesiRui And .KesiRui <= 0 Then
                            W_ErrFlg = False
                        End If
                    End If
                    If W_ErrFlg = True Then
                        ' Example: failures on line records 2 and 5 grow the array to [0, 1, 4],
                        ' meaning grid rows 1 and 4. The message then reports 2 rows and lists the
                        ' LINE_NO of records 2 and 5.
                        ReDim Preserve W_ErrLineNo(W_ErrLineNo.Length)
                        W_ErrLineNo(W_ErrLineNo.Length - 1) = i - 1
                    End If
                End With
            Next

            If W_ErrLineNo.Length > 1 Then
                W_ErrMsg = "消込累計が 0～伝票明細金額 の範囲を超えている行が" & vbCrLf & CStr(W_ErrLineNo.Length - 1) & "行ありますが、このまま続行しますか？" & vbCrLf & _
                           "（行No＝ " & g_SirHd.SirBd(W_ErrLineNo(1) + 1).LINE_NO
                For i As Integer = 2 To W_ErrLineNo.Length - 1
                    W_ErrMsg = W_ErrMsg & ", " & g_SirHd.SirBd(W_ErrLineNo(i) + 1).LINE_NO
                Next
                W_ErrMsg = W_ErrMsg & " ）"

                With m_SpdInfo.Fld(fldId.KON_KESI_KIN)
                    PO_ErrRow = W_ErrLineNo(1)
                    PO_ErrCol = .Retu

                    ' SubOkSyori disabled the form, so it is enabled while the first failing row's
                    ' this-time amount cell is shown and the question is asked, then disabled
                    ' again. No is the default button.
                    Me.Enabled = True
                    Call HideEditor(False)
                    spd1.Focus()
                    Call ShowEditor(PO_ErrRow, PO_ErrCol)

                    Dim reultMsgBox As DialogResult = MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    Me.Enabled = False
                    ' Yes clears the error position, and the check then returns RTN_OK. No leaves
                    ' the position set and returns without RTN_OK or a message.
                    If reultMsgBox = Windows.Forms.DialogResult.Yes Then
                        PO_ErrRow = -1
                        PO_ErrCol = -1
                    Else
                        Exit Try
                    End If
                End With
            End If


            '-----
            '処理完了
            '-----
            ErrCheck = RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try
    End Function

End Class
