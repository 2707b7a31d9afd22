' Handles the user-facing events of the account detail form and the helpers that prepare its
' controls. All of them work on the same designer controls and on the m_BunKmkSetumei explanation
' structure. Edits in the code boxes, combos and check boxes all lead to ChangeOkBtnStateToCanUse,
' so a user change makes the OK button usable. Each check box decides whether its matching code
' boxes accept input, and clears them when input is turned off. The setup routines fill the fixed
' combo lists, register shortcut keys, and show or hide the auxiliary and split-account sections;
' because they set Checked, they can fire this class's check box handlers while they run.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class AccountDetailForm
    Inherits System.Windows.Forms.Form

    '口座使用

    '売上分割

    '口座分割設定説明

    '売上区分分割設定説明

    '*******************************************************************************
    '*  イベント処理
    '*******************************************************************************
    'テキストボックス系のModifiedChangedイベント
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) _
    Handles DebitAccountCodeText.ModifiedChanged, CreditAccountCodeText.ModifiedChanged,
    txtKariBmnCd.ModifiedChanged, txtKasiBmnCd.ModifiedChanged,
    txtKariBunKmkCd1.ModifiedChanged, txtKariBunKmkCd2.ModifiedChanged,
    CreditSubAccountCode1Text.ModifiedChanged, CreditSubAccountCode2Text.ModifiedChanged,
    txtTekiyou.ModifiedChanged, txtFusenMoji.ModifiedChanged,
    cboKariToriskKbn.ModifiedChanged, cboKasiToriskKbn.ModifiedChanged, cboFusenColor.ModifiedChanged
        ' Only a change to True counts, since ModifiedChanged also fires when the flag is reset,
        ' and then the OK button is left alone. TypeName gives the runtime class name, so a sender
        ' of any other type keeps PL_DoneFl False.
        Dim PL_DoneFl = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText" : PL_DoneFl = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum" : PL_DoneFl = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate" : PL_DoneFl = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo" : PL_DoneFl = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox" : PL_DoneFl = CType(sender, Ctl_GcCdBox).Modified
        End Select
        ' Example: typing into txtTekiyou turns its Modified from False to True, the event fires,
        ' PL_DoneFl becomes True and the OK button is made usable.
        If PL_DoneFl Then Call ChangeOkBtnStateToCanUse()
    End Sub
    'チェックボックス系のModifiedChangedイベント
    Private Sub NrmChkBox_ModifiedChanged(sender As Object, e As EventArgs) _
    Handles chkKariHjoFl.CheckedChanged, chkKariBmnFl.CheckedChanged, chkKariBunFl.CheckedChanged,
    chkKasiBunFl.CheckedChanged, chkKasiBmnFl.CheckedChanged, chkKasiHjoFl.CheckedChanged
        ' Runs on every toggle in both directions, unlike the text handler. chkKariBmnFl,
        ' chkKasiBmnFl, chkKariBunFl and chkKasiBunFl also have their own CheckedChanged handlers
        ' below, so for those boxes both handlers run.
        Call ChangeOkBtnStateToCanUse()
    End Sub
    '全角スペースが入力された場合はスペースと同じ動作にする
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles DebitAccountCodeText.KeyPress, txtKariBmnCd.KeyPress, txtKariBunKmkCd1.KeyPress, txtKariBunKmkCd2.KeyPress,
    CreditAccountCodeText.KeyPress, txtKasiBmnCd.KeyPress, CreditSubAccountCode1Text.KeyPress, CreditSubAccountCode2Text.KeyPress

        ' The literal is the full-width space, which KeyPress delivers as a character rather than
        ' as a key code.
        If e.KeyChar = "　" Then
            ' Marking it handled keeps the character out of the box; the box's KeyDown handler is
            ' then called directly with a made-up Space key instead.
            e.Handled = True
            Dim PL_Key As New KeyEventArgs(Keys.Space)
            ' Dispatches by control name so each box reaches its own KeyDown handler. Those
            ' handlers react only to Enter, so the Space key changes nothing further, and in the
            ' end a full-width space never enters a code box.
            Select Case CType(sender, Control).Name
                Case txtKariBmnCd.Name : Call txtKariBmnCd_KeyDown(sender, PL_Key)
                Case txtKasiBmnCd.Name : Call txtKasiBmnCd_KeyDown(sender, PL_Key)
                Case DebitAccountCodeText.Name : Call txtKariKmkCd_KeyDown(sender, PL_Key)
                Case CreditAccountCodeText.Name : Call txtKasiKmkCd_KeyDown(sender, PL_Key)
                Case txtKariBunKmkCd1.Name : Call txtKariBunKmkCd1_KeyDown(sender, PL_Key)
                Case txtKariBunKmkCd2.Name : Call txtKariBunKmkCd2_KeyDown(sender, PL_Key)
                Case CreditSubAccountCode1Text.Name : Call txtKasiBunKmkCd1_KeyDown(sender, PL_Key)
                Case CreditSubAccountCode2Text.Name : Call txtKasiBunKmkCd2_KeyDown(sender, PL_Key)
            End Select
        End If
    End Sub
    '入力があったテキストは前後の空白（全角スペースも）を削除
    Private Sub txtNrmCtl_Validating(sender As Object, e As CancelEventArgs) _
    Handles txtTekiyou.Validating, txtFusenMoji.Validating
        With CType(sender, GcTextBox)
            .Text = .Text.Trim
        End With
    End Sub
    '先頭が空白のコンボは、BackSpaceキーやDeleteキーを押すと編集可能な場合に先頭項目を選択
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles cboKariToriskKbn.KeyDown, cboKasiToriskKbn.KeyDown, cboFusenColor.KeyDown
        ' While the list is dropped down, Back and Delete pass through untouched.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    ' The key is swallowed in every case, so Back and Delete never edit the text,
                    ' even on a disabled, read-only or already reset combo.
                    e.Handled = True
                    With CType(sender, Ctl_GcColorCombo)
                        ' Index 0 is the first item added in SetStaticCombo, e.g. "0:なし" for the
                        ' two party combos or "0:赤" for the colour combo. Setting Modified by hand
                        ' records the reset as an edit.
                        If (.Enabled AndAlso Not .ReadOnly AndAlso Not .SelectedIndex = 0) Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End With
            End Select
        End If
    End Sub
    '借方部門のみ入力を行ったり行わなかったりする
    Private Sub chkKariBmnFl_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chkKariBmnFl.CheckedChanged
        ' Checked here means no department, so the code is blanked and locked. This is the reverse
        ' of the split check boxes further down, where Checked unlocks input.
        If chkKariBmnFl.Checked Then
            txtKariBmnCd.Text = ""
            txtKariBmnCd.ReadOnly = True
        Else
            txtKariBmnCd.ReadOnly = False
        End If
        Call ChangeOkBtnStateToCanUse()
    End Sub
    Private Sub txtKariBmnCd_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtKariBmnCd.KeyDown
        Select Case e.KeyCode
            ' Enter moves focus forward to the next tab stop, descending into containers and
            ' wrapping to the first control after the last. Handled stops the box from processing
            ' Enter itself. The other code-box KeyDown handlers follow the same pattern for their
            ' own box.
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(txtKariBmnCd, True, True, True, True)
        End Select
    End Sub
    '貸方部門のみ入力を行ったり行わなかったりする
    Private Sub chkKasiBmnFl_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chkKasiBmnFl.CheckedChanged
        ' Same rule as the debit department: Checked blanks and locks txtKasiBmnCd, and unchecking
        ' only unlocks it.
        If chkKasiBmnFl.Checked Then
            txtKasiBmnCd.Text = ""
            txtKasiBmnCd.ReadOnly = True
        Else
            txtKasiBmnCd.ReadOnly = False
        End If
        Call ChangeOkBtnStateToCanUse()
    End Sub
    Private Sub txtKasiBmnCd_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtKasiBmnCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(txtKasiBmnCd, True, True, True, True)
        End Select
    End Sub
    Private Sub txtKariKmkCd_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles DebitAccountCodeText.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(DebitAccountCodeText, True, True, True, True)
        End Select
    End Sub
    Private Sub txtKasiKmkCd_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles CreditAccountCodeText.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(CreditAccountCodeText, True, True, True, True)
        End Select
    End Sub
    '借方分割科目入力
    Private Sub chkKariBunFl_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chkKariBunFl.CheckedChanged
        ' Checked opens both split codes for input. Unchecking blanks and locks both, so no old
        ' split code stays once splitting is turned off.
        If chkKariBunFl.Checked Then
            txtKariBunKmkCd1.ReadOnly = False
            txtKariBunKmkCd2.ReadOnly = False
        Else
            txtKariBunKmkCd1.Text = ""
            txtKariBunKmkCd1.ReadOnly = True
            txtKariBunKmkCd2.Text = ""
            txtKariBunKmkCd2.ReadOnly = True
        End If
        Call ChangeOkBtnStateToCanUse()
    End Sub
    Private Sub txtKariBunKmkCd1_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtKariBunKmkCd1.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(txtKariBunKmkCd1, True, True, True, True)
        End Select
    End Sub
    Private Sub txtKariBunKmkCd2_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtKariBunKmkCd2.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(txtKariBunKmkCd2, True, True, True, True)
        End Select
    End Sub
    '貸方分割科目入力
    Private Sub chkKasiBunFl_CheckedChanged(sender As Object, e As EventArgs) _
    Handles chkKasiBunFl.CheckedChanged
        ' Credit-side twin of chkKariBunFl_CheckedChanged; it drives the two credit split code
        ' boxes.
        If chkKasiBunFl.Checked Then
            CreditSubAccountCode1Text.ReadOnly = False
            CreditSubAccountCode2Text.ReadOnly = False
        Else
            CreditSubAccountCode1Text.Text = ""
            CreditSubAccountCode1Text.ReadOnly = True
            CreditSubAccountCode2Text.Text = ""
            CreditSubAccountCode2Text.ReadOnly = True
        End If
        Call ChangeOkBtnStateToCanUse()
    End Sub
    Private Sub txtKasiBunKmkCd1_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles CreditSubAccountCode1Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(CreditSubAccountCode1Text, True, True, True, True)
        End Select
    End Sub
    Private Sub txtKasiBunKmkCd2_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles CreditSubAccountCode2Text.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter : e.Handled = True : Me.SelectNextControl(CreditSubAccountCode2Text, True, True, True, True)
        End Select
    End Sub

    '*******************************************************************************
    '*  サブルーチン
    '*******************************************************************************
    'OKボタンクリックイベント
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        '●OK時処理
        Call SubOkSyori()
    End Sub
    'Cancelボタンクリックイベント
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '●Cancel時処理
        Me.Close()
    End Sub

    'ショートカット設定
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        '●<定義部>
        SetShortcutsAll = -255
        ' Stays empty, so the array passed to CtlDef.SetShortcuts holds no entries to exclude for
        ' the up key.
        Dim PL_IndexExcludeForUpKey As New List(Of String)
        '●<初期化部>
        Try
            PO_ErrMsg = ""
            PL_IndexExcludeForUpKey.Clear()
            'ショートカットキーを設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, PL_IndexExcludeForUpKey.ToArray, True)
            ' Reached only when SetShortcuts returns without throwing; otherwise the function
            ' keeps -255 and PO_ErrMsg carries the details.
            SetShortcutsAll = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself. The message therefore holds the
            ' exception text, a blank line, then this form's type name and the method name.
            Dim PL_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                & PL_StackFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                & PL_StackFrame.GetMethod.Name
        End Try
    End Function

    '静的なコンボボックス作成
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        '●<定義部>
        SetStaticCombo = -255
        '●<初期化部>
        Try
            ' Returns 0 on success and -255 when an exception is caught. PO_ErrMsg is cleared
            ' first, so it holds text only after a failure.
            PO_ErrMsg = ""
            '借方取引先区分
            With cboKariToriskKbn
                ' Clearing first lets the method run more than once without duplicating entries.
                .Items.Clear()
                ' Each entry pairs a display label with the FKDef.genmBubyoIToriskKbn value it
                ' maps to. The credit combo below gets the same four entries in the same order.
                .AddList("0:なし", FKDef.genmBubyoIToriskKbn.None)
                .AddList("1:得意先", FKDef.genmBubyoIToriskKbn.Toksk)
                .AddList("2:仕入先", FKDef.genmBubyoIToriskKbn.Sirsk)
                .AddList("3:受注の得意先", FKDef.genmBubyoIToriskKbn.JyuToksk)
            End With

            '貸方取引先区分
            With cboKasiToriskKbn
                .Items.Clear()
                .AddList("0:なし", FKDef.genmBubyoIToriskKbn.None)
                .AddList("1:得意先", FKDef.genmBubyoIToriskKbn.Toksk)
                .AddList("2:仕入先", FKDef.genmBubyoIToriskKbn.Sirsk)
                .AddList("3:受注の得意先", FKDef.genmBubyoIToriskKbn.JyuToksk)
            End With

            '付箋カラー
            With cboFusenColor
                .Items.Clear()
                ' Colour entries carry the plain integers 0 to 5, matching the digit in each
                ' label, so the selected value is the colour's position in this list.
                .AddList("0:赤", 0)
                .AddList("1:青", 1)
                .AddList("2:黄", 2)
                .AddList("3:橙", 3)
                .AddList("4:緑", 4)
                .AddList("5:紫", 5)
            End With
            SetStaticCombo = 0
        Catch ex As Exception
            Dim PL_StackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                & PL_StackFrame.GetMethod().ReflectedType.ToString & vbCrLf _
                & PL_StackFrame.GetMethod.Name
        End Try
    End Function

    '部品内訳科目情報有効判定の結果をもとに、勘定奉行補助と取引先区分の表示設定を行う
    Private Sub SetVisible_HjoFl_And_ToriskKbn(PI_YukoJudge As BugyoTaxJudge.gtypYukoJudge)
        '勘定奉行補助
        If PI_YukoJudge.KariHjoFl = False Then
            ' A hidden section is forced unchecked and disabled, so a hidden box cannot carry
            ' True. Nothing here makes it visible again, so a True flag leaves the box as it
            ' already is. If the box was checked, unchecking it also raises
            ' NrmChkBox_ModifiedChanged.
            With chkKariHjoFl : .Checked = False : .Enabled = False : .Visible = False : End With
            lblKariHjo_Title.Visible = False
        End If
        If PI_YukoJudge.KasiHjoFl = False Then
            With chkKasiHjoFl : .Checked = False : .Enabled = False : .Visible = False : End With
            lblKasiHjo_Title.Visible = False
        End If

        '取引先区分
        cboKariToriskKbn.ReadOnly = PI_YukoJudge.KariToriskKbnLst.Count <= 1
        cboKasiToriskKbn.ReadOnly = PI_YukoJudge.KasiToriskKbnLst.Count <= 1
    End Sub

    '画面の分割科目設定説明欄の作成
    Private Sub SetBunKmkVisible(PI_Disp As enmBunKmkDisp, PI_Type As enmBunKmkType)
        '分割科目設定説明の初期化
        Call m_BunKmkSetumei.Initialize()

        ' m_BunKmkSetumei has just been reset, so only the side chosen here gets explanation text.
        ' The other side, and any type other than Koza or Uri, keeps the values Initialize left.
        Select Case PI_Disp
            '借方側の表示あり
            Case enmBunKmkDisp.Kari
                '借方部分
                lblKariBunKmk_Title.Visible = True
                ' Shown controls are enabled, but their Checked state is untouched. Whether the
                ' two code boxes accept input still follows the split check box through its
                ' CheckedChanged handler.
                With chkKariBunFl : .Enabled = True : .Visible = True : End With
                With txtKariBunKmkCd1 : .Enabled = True : .Visible = True : End With
                lblKariBunKmk_SubTitle1.Visible = True
                With txtKariBunKmkCd2 : .Enabled = True : .Visible = True : End With
                lblKariBunKmk_SubTitle2.Visible = True
                '借方タイトルと分割説明設定部を設定
                Select Case PI_Type
                    Case enmBunKmkType.Koza
                        ' Koza and Uri differ only in which group of title and explanation
                        ' constants they load. The credit branch below loads the same constants
                        ' for the credit side.
                        lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        With m_BunKmkSetumei.Kari
                            .BunFl = C_BUN_KMK_SETUMEI_KOZA_FL
                            .BunKmk1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .BunKmk2 = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri
                        lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        With m_BunKmkSetumei.Kari
                            .BunFl = C_BUN_KMK_SETUMEI_URI_FL
                            .BunKmk1 = C_BUN_KMK_SETUMEI_URI_KMK1
                            .BunKmk2 = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    ' An unknown type still shows the debit controls, only with blank titles.
                    Case Else
                        lblKariBunKmk_Title.Text = ""
                        lblKariBunKmk_SubTitle1.Text = ""
                        lblKariBunKmk_SubTitle2.Text = ""
                End Select
                '貸方部分は表示しない設定に
                With lblKasiBunKmk_Title : .Text = "" : .Visible = False : End With
                ' Hidden credit controls are cleared, unchecked and disabled so none of their
                ' values remain. If the box was checked, unchecking it runs
                ' chkKasiBunFl_CheckedChanged, which also locks both boxes and calls
                ' ChangeOkBtnStateToCanUse.
                With chkKasiBunFl : .Checked = False : .Enabled = False : .Visible = False : End With
                With CreditSubAccountCode1Text : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKasiBunKmk_SubTitle1 : .Text = "" : .Visible = False : End With
                With CreditSubAccountCode2Text : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKasiBunKmk_SubTitle2 : .Text = "" : .Visible = False : End With
            '貸方側の表示あり
            Case enmBunKmkDisp.Kasi
                '借方部分は表示しない設定に
                With lblKariBunKmk_Title : .Text = "" : .Visible = False : End With
                ' Mirror of the debit branch: the debit side is cleared and hidden before the
                ' credit side is shown.
                With chkKariBunFl : .Checked = False : .Enabled = False : .Visible = False : End With
                With txtKariBunKmkCd1 : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKariBunKmk_SubTitle1 : .Text = "" : .Visible = False : End With
                With txtKariBunKmkCd2 : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKariBunKmk_SubTitle2 : .Text = "" : .Visible = False : End With
                '貸方部分
                lblKasiBunKmk_Title.Visible = True
                ' As on the debit side, enabling the credit controls does not change Checked, so
                ' the code boxes stay locked until chkKasiBunFl is checked.
                With chkKasiBunFl : .Enabled = True : .Visible = True : End With
                With CreditSubAccountCode1Text : .Enabled = True : .Visible = True : End With
                lblKasiBunKmk_SubTitle1.Visible = True
                With CreditSubAccountCode2Text : .Enabled = True : .Visible = True : End With
                lblKasiBunKmk_SubTitle2.Visible = True
                '貸方タイトルと分割説明設定部を設定
                Select Case PI_Type
                    Case enmBunKmkType.Koza
                        lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        With m_BunKmkSetumei.Kasi
                            .BunFl = C_BUN_KMK_SETUMEI_KOZA_FL
                            .BunKmk1 = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .BunKmk2 = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri
                        lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        With m_BunKmkSetumei.Kasi
                            .BunFl = C_BUN_KMK_SETUMEI_URI_FL
                            .BunKmk1 = C_BUN_KMK_SETUMEI_URI_KMK1
                            .BunKmk2 = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    Case Else
                        lblKasiBunKmk_Title.Text = ""
                        lblKasiBunKmk_SubTitle1.Text = ""
                        lblKasiBunKmk_SubTitle2.Text = ""
                End Select
            ' Any other display value hides and clears both sides, so no split-account input is
            ' left on the form.
            Case Else
                '借方部分は表示しない設定に
                With lblKariBunKmk_Title : .Text = "" : .Visible = False : End With
                With chkKariBunFl : .Checked = False : .Enabled = False : .Visible = False : End With
                With txtKariBunKmkCd1 : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKariBunKmk_SubTitle1 : .Text = "" : .Visible = False : End With
                With txtKariBunKmkCd2 : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKariBunKmk_SubTitle2 : .Text = "" : .Visible = False : End With
                '貸方部分は表示しない設定に
                With lblKasiBunKmk_Title : .Text = "" : .Visible = False : End With
                With chkKasiBunFl : .Checked = False : .Enabled = False : .Visible = False : End With
                With CreditSubAccountCode1Text : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKasiBunKmk_SubTitle1 : .Text = "" : .Visible = False : End With
                With CreditSubAccountCode2Text : .Text = "" : .Enabled = False : .Visible = False : End With
                With lblKasiBunKmk_SubTitle2 : .Text = "" : .Visible = False : End With
        End Select
    End Sub

End Class
