' Handles the screen's events, where a purchase-order number is typed in or picked from a search,
' is looked up through FK03Htu, and its record fills the header labels and tax text. Enter, Space,
' a full-width space, F4 and the drop-down button all end up in txtHtuNo_KeyDown; Enter first runs
' the Validating lookup, and the other keys open the search screen. Validation and the search
' share m_nDataNo, m_bAutoDenpyoBox and the box's Modified flag, which decides whether a lookup
' runs again. SpdMakeNamedStyle must register the spd1 styles that SetSpdInfo's field layout
' names. Closing saves the window geometry and brings the calling window back to the front.
Partial Public Class FRM_DR21_001
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "変数定義"

#End Region

    ''' <summary>
    ''' Runs while the form closes: it logs the end, ends the reference session, then writes the
    ''' window state and bounds to the program's ini file, using the form's Name as the section. Any
    ''' exception is swallowed, so a failed ini write or log call never stops the form from closing.
    ''' </summary>
    Private Sub FRM_DR21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            FK01.FK01_WriteOpeLog("終了", "")

            '参照終了
            Call FK03Htu.EndSansyo()

            '位置、サイズを保存
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            ' Position and size are written one key each. The next open can read them back by the
            ' same section and key names.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            ' A handle of zero means no calling window was recorded, so nothing is brought
            ' forward.
            If m_Yobidasimoto_Handle <> 0 Then
                'おおもとの画面を最前面に
                Call FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Turns a click on the box's drop-down button into the same path as pressing F4. The drop-down
    ''' is cancelled, and a made-up F4 KeyEventArgs is sent to txtHtuNo_KeyDown, which opens the
    ''' search screen.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtHtuNo.DropDownOpening
        'テキスト型コントロールF4で参照を出す

        e.Cancel = True                                 'クリックされたときに発生するイベントをキャンセル

        ' The event args exist only for this call, so setting Handled on them has no effect on any
        ' real key event.
        Dim ekiPI As New KeyEventArgs(Keys.F4)          'F4のキー情報を作成

        ' The name check keeps the forwarding limited to txtHtuNo, even though the handler works
        ' from the sender.
        If CType(sender, Control).Name = txtHtuNo.Name Then
            ' txtHtuNo_KeyDown returns at once when the box is ReadOnly, so a read-only box never
            ' opens the search from its button.
            Call txtHtuNo_KeyDown(sender, ekiPI)
        End If
    End Sub

    ''' <summary>
    ''' One handler covers the input box, the memo and record-move buttons and the F5–F12 buttons.
    ''' The -1, -1 arguments mark that the caller is not a spreadsheet cell.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles txtHtuNo.GotFocus, btnMemo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus,
                                                                    btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus,
                                                                    btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        'テキストボックスにフォーカスがあたった時に、説明を表示する
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' Only btnMemo is wired here. Enter moves focus like Tab does, unless an input-helper list is
    ''' dropped down.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles btnMemo.KeyDown

        '入力支援サブ部品のリストが表示されている時は、エンターキーは効かない
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then Exit Sub

        '次のエンターキー等対応
        Select Case e.KeyCode
            ' Enter moves forward, and Shift+Enter moves back. tabStopOnly follows the sender's
            ' own TabStop, and nested controls are searched with wrap-around.
            Case Keys.Enter
                ' Marking the key as handled stops Enter from also reaching the button's default
                ' action.
                e.Handled = True
                ' For example, Shift+Enter on btnMemo passes forward = False, so focus moves to
                ' the control before it in tab order.
                SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
        End Select
    End Sub

    ''' <summary>
    ''' With the IME on, the space bar sends an ideographic (full-width) space as a character, not
    ''' as Keys.Space. This handler catches that character so it acts like the half-width space key.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHtuNo.KeyPress
        ' The character is swallowed so it never lands in the box, and a made-up Space key event
        ' opens the search screen.
        If e.KeyChar = "　" Then
            '入力したのが全角スペースなら
            e.Handled = True           'この時点でキャンセル
            'テキスト型コントロールのキー変換

            Dim ekiPI As New KeyEventArgs(Keys.Space)          'スペースキーのキー情報を作成

            ' As in the drop-down handler, only txtHtuNo is forwarded.
            If CType(sender, Control).Name = txtHtuNo.Name Then
                ' Reaches the Keys.Space branch, so a read-only box ignores the full-width space
                ' as well.
                Call txtHtuNo_KeyDown(sender, ekiPI)
            End If

        End If
    End Sub

    ''' <summary>
    ''' The central key handler. Enter validates the typed number, opens the search if the box is
    ''' empty, and shows the history once a number is present. Space and F4 always open the search,
    ''' unless the box is read-only.
    ''' </summary>
    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNo.KeyDown

        ' ShowSansyo fills this list. Only its first record is read, and only after RTN_OK.
        Dim alsHtuData As New List(Of FK03Htu.HtuRecord)     '複数行返します

        ' Other keys fall through untouched, so ordinary typing reaches the box.
        Select Case e.KeyCode
            ' Enter path: with a number typed in, Validating looks it up. If the lookup fails,
            ' Validating clears the box, so the empty-box search below opens next.
            Case Keys.Enter
                ' Handled keeps Enter from also moving focus through the form's own key handling.
                e.Handled = True
                ' Validating never reads its event args, so passing Nothing is enough to run the
                ' lookup at once, not when focus later leaves.
                Call txtHtuNo_Validating(sender, Nothing)

                ' Reached when the box was blank, or when Validating cleared it because no record
                ' was found.
                If Trim(txtHtuNo.Text) = "" Then
                    '文字無しの場合
                    '検索画面を出す
                    Dim nReturn As Integer
                    ' Opens the search with the Any arrival condition and log data included, the
                    ' same arguments as the Space/F4 branch.
                    nReturn = FK03Htu.ShowSansyo(Me, alsHtuData, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.Include)
                    ' Brings this form back to the front after the search screen closes.
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")         '★★ 念のため 発注現品を最前面に

                    ' Only RTN_OK fills the form; any other return leaves the fields as Validating
                    ' left them.
                    If nReturn = FK01.RTN_OK Then
                        'HtuLookup.HtuRecord型はグローバルクラス内なので、nReturn<>0の時に変数を宣言するとエラー。
                        'nReturn==0の時に宣言にしたためエラーが無くなった
                        With alsHtuData(0)
                            ' The chosen record's number, order number, supplier code and names
                            ' fill the box and labels, the same field set that Validating fills.
                            txtHtuNo.Text = .HTU_NO
                            ' Clearing Modified right after the number is set keeps the next
                            ' Validating from looking the number up again and maybe replacing the
                            ' chosen record.
                            txtHtuNo.Modified = False           'これを設定しないと親の項目へ).Text設定＆.Modified=True設定より)
                            ' m_nDataNo keeps the chosen record's data number, which the number
                            ' text alone does not pin down when several records share it.
                            m_nDataNo = .HDATA_NO
                            lblJyuNo.Text = .JYU_NO
                            lblSirskCd.Text = .SIRSK_CD
                            lblSirskNm1.Text = .SIRSK_NM1
                            lblSirskNm2.Text = .SIRSK_NM2
                            'チェックボックスにセット
                            Call Me.SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        End With
                        ' True only after a record is picked from the search, and reset to False
                        ' when the search is cancelled. Nothing is changed when Validating alone
                        ' fills the record.
                        m_bAutoDenpyoBox = True
                    Else
                        'キャンセルで戻ったとき等
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Checked again because the search may have just filled the box. Once a number is
                ' present by either route, the history display runs.
                If Trim(txtHtuNo.Text) <> "" Then
                    '履歴を表示
                    Call SubModeRirekiDsp()
                End If

            ' Also reached from the drop-down button (F4) and from a full-width space (Space),
            ' both forwarded from other handlers.
            Case Keys.Space, Keys.F4
                ' A read-only box leaves the key unhandled, so no search opens.
                If txtHtuNo.ReadOnly = True Then Exit Sub
                ' Handled stops the Space or F4 from going on to the box itself.
                e.Handled = True

                '検索画面を出す
                Dim nReturn As Integer
                ' Unlike Enter, this opens the search whatever the box holds, so a number already
                ' shown can be replaced.
                nReturn = FK03Htu.ShowSansyo(Me, alsHtuData, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.Include)
                ' The form is brought to the front again, as after the Enter-path search.
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")         '★★ 念のため 発注現品を最前面に

                ' On success the form fills the same way as the Enter path, and the history is
                ' then shown straight away inside this branch.
                If nReturn = FK01.RTN_OK Then

                    'HtuLookup.HtuRecord型はグローバルクラス内なので、nReturn<>0の時に変数を宣言するとエラー。
                    'nReturn==0の時に宣言にしたためエラーが無くなった
                    With alsHtuData(0)
                        ' The number is written straight into the box, so Modified has to be
                        ' cleared again on the next line.
                        txtHtuNo.Text = .HTU_NO
                        ' Without this, leaving the box would run Validating on the number just
                        ' picked.
                        txtHtuNo.Modified = False           'これを設定しないと親の項目へ).Text設定＆.Modified=True設定より)
                        ' As in the Enter path, the chosen record's data number is kept.
                        m_nDataNo = .HDATA_NO
                        ' The rest of the chosen record fills the labels the same way as in the
                        ' Enter path.
                        lblJyuNo.Text = .JYU_NO
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm1.Text = .SIRSK_NM1
                        lblSirskNm2.Text = .SIRSK_NM2
                        'チェックボックスにセット
                        Call Me.SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                    End With
                    ' Set after a record is picked. The else branch below resets it on cancel.
                    m_bAutoDenpyoBox = True

                    '履歴を表示
                    Call SubModeRirekiDsp()

                Else
                    'キャンセルで戻ったとき等
                    m_bAutoDenpyoBox = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Looks up the typed number only when the user changed the text. An empty box or a failed
    ''' lookup clears every header field and resets m_nDataNo to 0.
    ''' </summary>
    Private Sub txtHtuNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHtuNo.Validating
        'フォーカスを失ったときにデータチェック

        Dim sMsg As String = ""
        ' The lookup result; 15 is one return value that gets no message box.
        Dim nReturn As Integer
        ' GetDenpyoLstWithLog can return several records for one number, so a list is used.
        Dim alsDenpyoNos As New List(Of FK03Htu.HtuRecord)     '複数行返します

        ' Text set in code after Modified is cleared is skipped here, so numbers filled from the
        ' search are not looked up twice.
        If txtHtuNo.Modified = True Then

            ' Blank text skips the lookup and goes to the clearing branch.
            If txtHtuNo.Text <> "" Then
                '1レコードだけのSQLコマンドを作成
                nReturn = FK03Htu.GetDenpyoLstWithLog(txtHtuNo.Text, alsDenpyoNos, sMsg)
                ' On RTN_OK the list is taken to hold at least one record; index 0 is read when
                ' there is only one.
                If nReturn = FK01.RTN_OK Then
                    '該当データあり
                    Dim nSelectedIdx As Integer = 0

                    ' Only when there are two or more matches is the user asked to choose.
                    ' nSelectedIdx is passed in at 0 and is then used as the index to read.
                    If alsDenpyoNos.Count > 1 Then
                        'データが複数ある場合、選択画面を出し、ユーザーに1件選択してもらう
                        Call ShowSansyoForHtuNo(alsDenpyoNos, nSelectedIdx)
                    End If

                    '戻り値を表示します
                    With alsDenpyoNos(nSelectedIdx)
                        ' The box shows the stored number, which can differ in form from what was
                        ' typed.
                        txtHtuNo.Text = .HTU_NO
                        ' m_nDataNo records which of the records sharing the number was chosen.
                        m_nDataNo = .HDATA_NO
                        ' The labels follow the chosen record, the same field set the search
                        ' fills.
                        lblJyuNo.Text = .JYU_NO
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm1.Text = .SIRSK_NM1
                        lblSirskNm2.Text = .SIRSK_NM2
                        'チェックボックスにセット
                        Call Me.SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                    End With

                Else
                    ' A failed lookup clears everything, lblZeiKbn included, so no data from an
                    ' earlier record stays on screen.
                    txtHtuNo.Text = ""
                    ' m_nDataNo goes back to 0 together with the cleared box.
                    m_nDataNo = 0
                    ' The labels are cleared one by one, the same set as in the empty-box branch.
                    lblJyuNo.Text = ""
                    lblSirskCd.Text = ""
                    lblSirskNm1.Text = ""
                    lblSirskNm2.Text = ""
                    lblZeiKbn.Text = ""
                    '伝票番号が見る権限外の場合はメッセージを出さない
                    If nReturn <> 15 Then
                        ' Shows the lookup's own message text for every failure code except 15.
                        MessageBox.Show(sMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                ' A box emptied by hand clears the same fields as a failed lookup, with no
                ' message.
                txtHtuNo.Text = ""
                ' m_nDataNo is reset here too.
                m_nDataNo = 0
                ' These labels are the same set cleared after a failed lookup.
                lblJyuNo.Text = ""
                lblSirskCd.Text = ""
                lblSirskNm1.Text = ""
                lblSirskNm2.Text = ""
                lblZeiKbn.Text = ""
            End If

            ' Cleared so focus moving in and out again does not repeat the lookup until the text
            ' changes.
            txtHtuNo.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Shows the memo screen as a modal dialog, disposes it, then moves focus to the next control
    ''' after btnMemo. Errors are gathered into sErrMsg and shown only after cleanup.
    ''' </summary>
    Private Sub btnMemo_Click(sender As Object, e As System.EventArgs) Handles btnMemo.Click
        ' A non-empty value here after the Try block is the only signal that something failed.
        Dim sErrMsg As String = ""              'エラー時のメッセージ
        ' Starts as Nothing so Finally can tell whether the dialog was ever created.
        Dim oFRM_DR21_002 As FRM_DR21_002 = Nothing

        ' The dialog is disposed on the normal path and set to Nothing, so the Finally block
        ' disposes it only if an exception came first.
        Try

            '備考画面のオブジェクト化
            oFRM_DR21_002 = New FRM_DR21_002

            '備考画面を開く
            oFRM_DR21_002.ShowDialog(Me)
            ' ShowDialog does not dispose the form when it closes, so it is disposed here by hand.
            oFRM_DR21_002.Dispose()
            ' Setting Nothing tells Finally the dialog is already disposed.
            oFRM_DR21_002 = Nothing

            'cmdbtnを選択中にする
            SelectNextControl(btnMemo, True, True, True, True)
        Catch ex As Exception
            'エラーの表示
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 of a stack trace taken inside the catch is this handler, so the message ends
            ' with the class and method name.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '終了時に変数を念のため解放
            If oFRM_DR21_002 IsNot Nothing Then
                Try
                    ' Reached only on the exception path. A failure while disposing is ignored so
                    ' the error message still shows.
                    oFRM_DR21_002.Dispose()
                    oFRM_DR21_002 = Nothing
                Catch ex As Exception

                End Try
            End If

            ' Shown after the dialog is disposed, so the message never sits on top of a
            ' half-closed modal.
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as btnMemo_Click, for the special-notes dialog. Focus moves on from btnShipVia
    ''' afterwards.
    ''' </summary>
    Private Sub btnShipVia_Click(sender As System.Object, e As System.EventArgs) Handles btnShipVia.Click
        ' A non-empty value after the Try block means the dialog failed.
        Dim sErrMsg As String = ""              'エラー時のメッセージ
        ' Nothing until created, which Finally checks before disposing.
        Dim oFRM_DR21_003 As FRM_DR21_003 = Nothing

        ' As with the memo dialog, disposal on the normal path clears the variable so Finally
        ' skips it.
        Try

            '特記事項画面のオブジェクト化
            oFRM_DR21_003 = New FRM_DR21_003

            '特記事項画面を開く
            oFRM_DR21_003.ShowDialog(Me)
            ' Disposed by hand because a modal dialog is not disposed on close.
            oFRM_DR21_003.Dispose()
            ' Marks the dialog as disposed for the Finally check.
            oFRM_DR21_003 = Nothing

            'cmdbtnを選択中にする
            SelectNextControl(btnShipVia, True, True, True, True)
        Catch ex As Exception
            'エラーの表示
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 here is this handler, so the class and method names appended to the message
            ' point to the special-notes handler.
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '終了時に変数を念のため解放
            If oFRM_DR21_003 IsNot Nothing Then
                Try
                    ' Runs only after an exception. Disposal errors are swallowed.
                    oFRM_DR21_003.Dispose()
                    oFRM_DR21_003 = Nothing
                Catch ex As Exception

                End Try
            End If

            ' Same caption as the other messages on this screen.
            If sErrMsg <> "" Then MessageBox.Show(sErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    '-------------------------------------
    'スプレッドコントロール
    '-------------------------------------

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged

    End Sub

    ''' <summary>
    ''' The spreadsheet shows its help text the same way as the other controls, with -1, -1 since no
    ''' cell is given.
    ''' </summary>
    Private Sub spd1_GotFocus(sender As Object, e As EventArgs) Handles spd1.GotFocus
        'スプレッドにフォーカスがあたった時に、説明を表示する
        Call ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    '''------------------------------------------
    '''前後レコード移動処理
    '''------------------------------------------
    Private Sub btnMove_Click(sender As Object, e As System.EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        ' All four move buttons share SubMoveBtnSyori. The button itself is passed, which tells
        ' first, previous, next and last apart.
        Call SubMoveBtnSyori(CType(sender, Button))
    End Sub

    ''' <summary>
    ''' An empty override replaces the base form's F5 handling, so F5 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6 is the one function key given work on this screen: it runs SubModeInit.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' SubModeInit runs directly, with no confirmation or check first.
        Call SubModeInit()
    End Sub

    ''' <summary>
    ''' Empty override, so F7 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>
    ''' Empty override, so F8 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' Empty override, so F9 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Empty override, so F10 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>
    ''' Empty override, so F11 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>通常入力項目コントロールのプロパティ値設定処理</summary>
    Private Sub SetNrmCtlProperty()

        ' The box takes its format and IME mode from the shared number-field settings, and is
        ' capped at nine characters.
        With txtHtuNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            ' Nine characters is the length limit for typing or pasting a number into the box.
            .MaxLength = 9
        End With


        'グループボックス(grpKey)内の全てのコントロールをドロップ可能にする
        'ｸﾞﾙｰﾌﾟﾎﾞｯｸｽがドロップ可能だと、含まれるコントロールは全てドロップ可能
        'なんだけど、VSからの直接ドロップは無効にならない…
        Call InitChildCtrlAllowDrop(grpKey)

    End Sub

    ''' <summary>入力（操作）を許可するコントロールをドロップ可能に設定します。</summary>
    ''' <param name="PI_Container">コンテナコントロール（ドロップ可能としたいコントロールを含んでいること）</param>
    ''' <remarks>ドロップ可能とするコントロールに <see cref="PI_Container">PI_Container</see>をパラメータ指定して、
    ''' 再帰呼出してください。</remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As System.Windows.Forms.Control)

        ' Walks each container given and its child controls. Only Panel and GroupBox children are
        ' searched deeper, so a control inside any other kind of container is not reached.
        For Each ctl As Control In PI_Container
            ' Only direct children are read at this level; deeper levels come from the recursive
            ' call.
            For Each cld As Control In ctl.Controls
                ' Select Case True takes the first Case that matches the child's type; all other
                ' control types are left as they are.
                Select Case True
                    Case TypeOf cld Is Ctl_GcColorText
                        'グリッド型色付きテキストボックスの場合
                        With DirectCast(cld, Ctl_GcColorText)
                            ' A color text box gets a droppable drop-down only when it has at
                            ' least one side button and the first one is shown. A box with no side
                            ' buttons is left unchanged.
                            If .SideButtons.Count > 0 AndAlso .SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    ' Nested panels and group boxes are searched in turn, so controls at any depth
                    ' inside them are reached.
                    Case TypeOf cld Is Panel, TypeOf cld Is GroupBox
                        'コンテナコントロールの場合
                        If cld.HasChildren = True Then
                            ' The child is passed as a one-item ParamArray, which starts the same
                            ' loop one level down.
                            Call InitChildCtrlAllowDrop(cld)        '再起呼出
                        End If
                End Select
            Next
        Next

    End Sub

    ''' <summary>スプレッドの名前付きスタイルを作成する。</summary>
    ''' <param name="PO_ErrMsg">エラーが発生した場合の、ユーザーへの表示メッセージがセットされて戻る変数。</param>
    ''' <returns>処理成否</returns>
    ''' <remarks>成功時はRTN_OK、エラー発生時はRTN_NGが戻ります。</remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' The result starts as RTN_NG and only becomes RTN_OK after every style is added. The
        ' first style that fails exits with the message from SpdComm in PO_ErrMsg.
        SpdMakeNamedStyle = RTN_NG
        Try
            'エラーメッセージを初期化
            PO_ErrMsg = ""

            'スプレッドの名前付きスタイルの作成
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            ' Three text styles differ only in horizontal alignment: left, center and right. All
            ' take up to 255 characters.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            ' The date style that NOUKI_YMD uses in SetSpdInfo.
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, CType(1, FarPoint.Win.Spread.CellType.DateTimeFormat), True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> RTN_OK Then Exit Try
            ' Whole amounts between -99,999,999,999 and 99,999,999,999 with no decimals. GAI_KIN
            ' below takes the same range.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            ''★№383　PGのみ修正
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            ' Differs from C_STYLENAME_INTEGER in one flag (True there, False here) and in its
            ' leading-zero setting. JLINE_NO uses this style; the hidden Dummy field uses the
            ' other.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999, 999999999, False, PO_ErrMsg, False, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(1, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try

            '★移動表入力PG改修 スプレッドの列）重量項目の小数点以下桁数設定処理を移動
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            ' Decimal places for the JUR and SUR styles come from global settings, not fixed
            ' values, and TANKA and GAI_TANKA share gKetaTANKA_SYOSU_DISP.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            ' The unit-price range is ±999,999,999, smaller than the amount range.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            '単価(外貨単価)に対応
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try
            '★金額入力項目の整数部桁数に対応
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> RTN_OK Then Exit Try


            '正常終了
            SpdMakeNamedStyle = RTN_OK
        Catch ex As Exception
            'エラーの表示
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 names this function, so the text shows where the style setup failed.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>スプレッドの情報をセットする</summary>
    ''' <param name="PO_ErrMsg">エラーが発生した場合の、ユーザーへの表示メッセージがセットされて戻る変数。</param>
    ''' <returns>処理成否</returns>
    ''' <remarks>成功時はRTN_OK、エラー発生時はRTN_NGが戻ります。</remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Returns RTN_NG unless every fldId member has a layout entry.
        SetSpdInfo = RTN_NG
        Try
            'エラーメッセージを初期化
            PO_ErrMsg = ""

            ' Fills m_SpdInfo in place. Every CellStyleNm given here must already be registered by
            ' SpdMakeNamedStyle.
            With m_SpdInfo
                '段数、列数をセットする
                .DanSuu = 2
                '標準は「2行2列でスクロールなし」らしい
                .ColCnt_Dsp = 0
                ' Both column counts start at 0 and grow as fields are placed, so they end up as
                ' the widest column reached.
                .ColCnt_All = 0
                ' fldId is taken to list all shown fields first, ending at Count_Dsp - 1, then the
                ' hidden fields up to Count_All - 1. The counts are last index plus one.
                .FldCnt_Dsp = (fldId.Count_Dsp - 1) + 1
                .FldCnt_All = (fldId.Count_All - 1) + 1
                '項目数分定義（r1サンプル参照 : 列数、行数だけ指定すればよい）
                ReDim .Fld(.FldCnt_All - 1)
                '-------------------------------------------------
                ' 仮にここでは初期値をセットしているが
                ' 通常は別関数内で全ての定義をしないといけない
                '-------------------------------------------------
                .BlankCellStyleNm = C_STYLENAME_TEXT
                ' Blank cells show an empty string in the plain text style.
                .BlankCellValue = ""

                ' Every fldId value up to Count_Dsp - 1 needs its own Case. A new member without one
                ' reaches Case Else, and the whole setup returns RTN_NG with that message.
                For i As Integer = 0 To (fldId.Count_Dsp - 1)
                    ' Each shown field is reset, named after its enum member, and then given a
                    ' column, a row in the two-row layout (Dan 0 or 1), a style and a new-row
                    ' value.
                    With .Fld(i)
                        '初期化しておく
                        .Initialize()
                        '項目名
                        .Nm = CType(i, fldId).ToString
                        ' Every shown field is marked IsSkip, the same as the hidden fields below.
                        .IsDisp = True      '表示する
                        .IsSkip = True
                        .CanEditAsNewRow = False        '新規行でも、セル値編集可能としない
                        ' -----------------------------
                        '   項目数分ループする
                        '   引数：列「0 ～ .ColCnt_Dsp-1」、段「0 ～ .DanSuu-1」
                        ' -----------------------------
                        Select Case i
                            ' Fields are placed in pairs: Retu picks the column and Dan picks the
                            ' row (0 for the top, 1 for the bottom). Some columns fill only one
                            ' row.
                            Case fldId.DENKU_RM
                                .Retu = 0 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.NYUUKA_RM
                                .Retu = 0 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.HIN_CD
                                .Retu = 1 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.HIN_NM1
                                ' HIN_NM1 spans two columns, 1 and 2, in the bottom row. KIKAKU
                                ' uses the top row of column 2, so the two do not overlap.
                                .Retu = 1 : .Dan = 1 : .ColSpan = 2 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.KIKAKU
                                .Retu = 2 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.NOUKI_YMD
                                ' NOUKI_YMD takes only the bottom row of column 3; no field is
                                ' placed in column 3's top row.
                                .Retu = 3 : .Dan = 1 : .CellStyleNm = C_STYLENAME_YMD : .ValueAsNewRow = ""
                            Case fldId.SOUKO_CD
                                .Retu = 4 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.SOUKO_RM
                                .Retu = 4 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.G_TANKA_FL
                                .Retu = 5 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""
                            Case fldId.IRI_SUR
                                ' Number fields start new rows at 0D, a Decimal, to match their
                                ' currency styles.
                                .Retu = 6 : .Dan = 0 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                            Case fldId.CASE_SUR
                                .Retu = 6 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                            Case fldId.JUR
                                .Retu = 7 : .Dan = 0 : .CellStyleNm = C_STYLENAME_JUR : .ValueAsNewRow = 0D
                            Case fldId.SUR
                                .Retu = 7 : .Dan = 1 : .CellStyleNm = C_STYLENAME_SUR : .ValueAsNewRow = 0D
                            Case fldId.JUR_TANI_NM
                                .Retu = 8 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""
                            Case fldId.TANI_NM
                                .Retu = 8 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT_MID : .ValueAsNewRow = ""
                            Case fldId.GAI_TANKA
                                .Retu = 9 : .Dan = 0 : .CellStyleNm = C_STYLENAME_GAI_TANKA : .ValueAsNewRow = 0D
                            Case fldId.GAI_KIN
                                .Retu = 9 : .Dan = 1 : .CellStyleNm = C_STYLENAME_GAI_KIN : .ValueAsNewRow = 0D
                            Case fldId.TANKA
                                .Retu = 10 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TANKA : .ValueAsNewRow = 0D
                            Case fldId.KIN
                                .Retu = 11 : .Dan = 1 : .CellStyleNm = C_STYLENAME_KIN : .ValueAsNewRow = 0D
                            Case fldId.BIKOU
                                .Retu = 12 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.BIKOU2
                                .Retu = 12 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            Case fldId.JYU_NO
                                .Retu = 13 : .Dan = 0 : .CellStyleNm = C_STYLENAME_TEXT_RIGHT : .ValueAsNewRow = ""
                            Case fldId.JLINE_NO
                                ' JLINE_NO starts at the Integer 0 and uses the style that hides
                                ' zero, so a new row shows it blank.
                                .Retu = 13 : .Dan = 1 : .CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO : .ValueAsNewRow = 0
                            Case fldId.CHECK_MK
                                ' CHECK_MK starts unchecked on new rows.
                                .Retu = 14 : .Dan = 0 : .CellStyleNm = C_STYLENAME_CHK : .ValueAsNewRow = False
                            Case fldId.KAZEI_RM
                                .Retu = 14 : .Dan = 1 : .CellStyleNm = C_STYLENAME_TEXT : .ValueAsNewRow = ""
                            ' Reached only when fldId gains a shown member with no Case of its
                            ' own.
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                ' Exiting here leaves the result at RTN_NG and m_SpdInfo only
                                ' partly filled.
                                Exit Try
                        End Select

                        '標準は「2行2列でスクロールなし」らしい
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            ' Both counts track the furthest column end (Retu + ColSpan). For
                            ' example, HIN_NM1 at Retu 1 with ColSpan 2 brings them to at least 3.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            ' ColCnt_All follows ColCnt_Dsp here; the hidden-field loop can only
                            ' raise it further.
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next

                '■■■■■■■■■■■■■■■■■
                '非表示列
                '■■■■■■■■■■■■■■■■■
                Dim nCol As Integer = m_SpdInfo.ColCnt_Dsp
                ' Hidden fields are packed two to a column, to the right of the shown ones.
                ' Starting at -1 makes the first hidden field land in the top row.
                Dim nDan_HI As Integer = -1
                ' Runs from the first hidden index to the last; with no hidden members it does not
                ' run at all.
                For i As Integer = (fldId.Count_Dsp - 1) + 1 To (fldId.Count_All - 1)
                    ' With ColCnt_Dsp = 15, the first hidden field goes to column 15 top, the
                    ' second to column 15 bottom and the third to column 16 top.
                    nDan_HI += 1
                    ' The counter wraps after the bottom row, which moves to the next column.
                    If nDan_HI > 1 Then
                        nDan_HI = 0
                        nCol += 1
                    End If
                    ' Hidden fields are reset and named the same way as the shown fields.
                    With .Fld(i)
                        '初期化しておく
                        .Initialize()
                        '項目名
                        .Nm = CType(i, fldId).ToString
                        ' Placed in the computed column and row, and marked as not shown.
                        .Retu = nCol : .Dan = nDan_HI : .IsDisp = False : .IsSkip = True
                        .CanEditAsNewRow = False        '新規行でも、セル値編集可能としない
                        ' Each hidden field also needs its own Case; currently only Dummy has
                        ' one.
                        Select Case i
                            ' Dummy uses the plain integer style and starts at 0 on new rows.
                            Case fldId.Dummy
                                .CellStyleNm = C_STYLENAME_INTEGER : .ValueAsNewRow = 0
                            ' A hidden member with no Case fails the same way as a shown one.
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & _
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                ' Leaves the result at RTN_NG.
                                Exit Try
                        End Select

                        ' ColCnt_All becomes one past the last hidden column used; for example,
                        ' Dummy alone at column 15 gives 16.
                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then _
                                m_SpdInfo.ColCnt_All = .Retu + 1
                    End With
                Next
            End With
            '正常終了
            SetSpdInfo = RTN_OK
        Catch ex As Exception
            'エラーの表示
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 names this function, so the text shows where the layout setup failed.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>フォームにショートカットキーを一括登録する（引数付き画面遷移ボタンのショートカットキー登録）</summary>
    ''' <param name="PO_ErrMsg">エラーが発生した場合の、ユーザーへの表示メッセージがセットされて戻る変数。</param>
    ''' <returns>処理成否</returns>
    ''' <remarks>成功時はRTN_OK、エラー発生時はRTN_NGが戻ります。</remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result stays RTN_NG unless the registration call returns without an exception.
        SetShortcutsAll = RTN_NG

        ' The list is cleared and left empty, so SetShortcuts gets an empty array and no
        ' screen-jump button shortcuts are registered here.
        Dim lstBtnNames As New List(Of String)
        ' Only an exception from SetShortcuts makes this return RTN_NG; its own return value is
        ' not checked.
        Try

            '初期化
            PO_ErrMsg = ""

            ''①発注参照（引数付き画面遷移ボタンのショートカットキー登録）
            lstBtnNames.Clear()
            'コマンドボタン

            Call CtlDef.SetShortcuts(Me, GcShortcut1, lstBtnNames.ToArray, False)

            '正常終了
            SetShortcutsAll = RTN_OK
        Catch ex As Exception
            'エラーの表示
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' Frame 0 names this function, so the message shows where the shortcut setup failed.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

End Class
