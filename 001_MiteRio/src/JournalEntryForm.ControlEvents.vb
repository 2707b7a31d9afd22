' Handles the input events of a dialog with paired debit-side and credit-side code fields. A Space
' key press or a dropdown opening on one of those fields is turned into a synthetic KeyDown and
' routed by control name to that field's KeyDown handler. In those handlers, Enter moves focus to
' the next tab stop. The checkboxes beside the department, sub-account and breakdown fields clear
' and lock or unlock their fields, and they, like any edit that leaves a watched control's
' Modified flag set, call ChangeOkBtnStateToCanUse. OK runs SubOkSyori and Cancel closes the form,
' while setup helpers fill the cboFusen list, register shortcuts and hide the sub-account inputs.
Imports MiteRio.MDL_Main

Partial Public Class JournalEntryForm
    Inherits System.Windows.Forms.Form

    '*******************************************************
    '**  初期化処理
    '*******************************************************

#Region "初期化処理"

    ' ********************************************************************************
    '　機能：コントロールのDropDownOpeningイベント処理
    ' 　引数：１．(IP_OBJ   )　：対象オブジェクト
    ' 　　　　２．(IP_DrDwEvArgs)：DropDownOpeningイベント引数部
    ' 　戻値：
    ' 　機能：該当コントロールにF4キー操作時の動作を設定する
    ' ********************************************************************************
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtKariBmnCd.DropDownOpening, DebitAccountCode.DropDownOpening, txtKariBunKmkCd1.DropDownOpening, txtKariBunKmkCd2.DropDownOpening, DebitSubAccountCode.DropDownOpening, txtKasiBmnCd.DropDownOpening, CreditAccountCode.DropDownOpening, CreditBreakdownCode1Text.DropDownOpening, CreditBreakdownCode2Text.DropDownOpening, CreditSubAccountCode.DropDownOpening

        ' Cancelling stops the control from opening its own dropdown list; the request is instead
        ' replayed below as an F4 key press, so the field's KeyDown handler is the one place that
        ' decides the response, the same path a full-width space takes in txtNrmCtrl_KeyPress.
        e.Cancel = True

        Dim wTmp As New KeyEventArgs(Keys.F4)

        ' Each of the ten controls in the Handles clause has a matching case; a control added to
        ' that clause also needs a case here, or its dropdown is cancelled with nothing done in
        ' its place, and a sender that is not a Control makes the CType throw.
        Select Case CType(sender, Control).Name
            Case txtKariBmnCd.Name
                txtKariBmnCd_KeyDown(sender, wTmp)
            Case txtKasiBmnCd.Name
                txtKasiBmnCd_KeyDown(sender, wTmp)
            ' The two account-code fields route to handlers whose names differ from the control
            ' names, so the pairing rests on this Select and on their Handles clauses rather than
            ' on naming.
            Case DebitAccountCode.Name
                txtKariKmkCd_KeyDown(sender, wTmp)
            Case CreditAccountCode.Name
                OnCreditAccountKeyDown(sender, wTmp)
            Case txtKariBunKmkCd1.Name
                txtKariBunKmkCd1_KeyDown(sender, wTmp)
            Case txtKariBunKmkCd2.Name
                txtKariBunKmkCd2_KeyDown(sender, wTmp)
            Case CreditBreakdownCode1Text.Name
                txtKasiBunKmkCd1_KeyDown(sender, wTmp)
            Case CreditBreakdownCode2Text.Name
                txtKasiBunKmkCd2_KeyDown(sender, wTmp)
            Case DebitSubAccountCode.Name
                txtKariHjoCd_KeyDown(sender, wTmp)
            Case CreditSubAccountCode.Name
                txtKasiHjoCd_KeyDown(sender, wTmp)
        End Select

    End Sub


    ' ********************************************************************************
    '　機能：コントロールのGotFocusイベント処理
    ' 　引数：１．IP_OBJ   ：イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS：イベント
    ' 　戻値：
    ' 　機能：該当コントロールの説明をセット
    ' ********************************************************************************
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) Handles SummaryText.GotFocus, CreditAccountCode.GotFocus, CreditBreakdownCode2Text.GotFocus, CreditBreakdownCode1Text.GotFocus, CreditSubAccountCode.GotFocus, txtKasiBmnCd.GotFocus, CreditBusinessCode.GotFocus, txtKasiZei.GotFocus, txtKasiZeiFl.GotFocus, DebitAccountCode.GotFocus, txtKariBunKmkCd2.GotFocus, txtKariBunKmkCd1.GotFocus, DebitSubAccountCode.GotFocus, txtKariBmnCd.GotFocus, txtKariJigyo.GotFocus, txtKariZeiFl.GotFocus, txtKariZei.GotFocus, txtKariGak.GotFocus, txtDenpyoYmd.GotFocus, txtDenpyoNo.GotFocus, cboFusen.GotFocus, btnOk.GotFocus, btnCancel.GotFocus, _
            txtKasiZeiKbn.GotFocus, txtKasiGak.GotFocus, txtKariZeiKbn.GotFocus, txtDenpyoBmn.GotFocus, txtDensiBunsyo.GotFocus, chkKasiBmnFl.GotFocus, chkKasiBunFl.GotFocus, chkKasiHjoFl.GotFocus, chkKariHjoFl.GotFocus, chkKariBmnFl.GotFocus, chkKariBunFl.GotFocus, txtKikanFl.GotFocus
        ' ShowSetumei receives only the Name string, so the text it shows is chosen by control
        ' name, and renaming a control in the designer changes what it is given.
        ShowSetumei(CType(sender, Control).Name)

        '日付テキストボックスの場合、日のみを選択状態にする
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim txt As Ctl_GcColorDate
            txt = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(txt.Value) Then
                ' Selects the two characters starting at index 4, the fifth and sixth; this is
                ' skipped while Value is Nothing, so an empty date keeps the control's default
                ' selection.
                txt.SelectionStart = 4
                txt.SelectionLength = 2
            End If
            txt = Nothing
        End If
    End Sub

    ' ********************************************************************************
    '　機能：コントロールのModifiedChangedイベント処理
    ' 　引数：１．(IP_OBJ   )　：対象オブジェクト
    ' 　　　　２．(IP_EVARGS)：イベント
    ' 　戻値：
    ' 　機能：未更新フラグ設定されたときだけOKボタン使用可能とする
    ' ********************************************************************************
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As System.EventArgs) Handles SummaryText.ModifiedChanged, DebitAccountCode.ModifiedChanged, CreditAccountCode.ModifiedChanged, CreditBreakdownCode2Text.ModifiedChanged, CreditBreakdownCode1Text.ModifiedChanged, CreditSubAccountCode.ModifiedChanged, txtKasiBmnCd.ModifiedChanged, DebitSubAccountCode.ModifiedChanged, txtKariBunKmkCd2.ModifiedChanged, txtKariBunKmkCd1.ModifiedChanged, txtKariBmnCd.ModifiedChanged, cboFusen.ModifiedChanged, txtDensiBunsyo.ModifiedChanged

        ' Starts False, so a sender whose type matches none of the cases below never enables the
        ' OK button.
        Dim bFlg As Boolean = False

        ' Each custom control type carries its own Modified property, so the sender is cast by its
        ' type name before the flag can be read.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bFlg = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bFlg = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bFlg = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bFlg = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bFlg = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        ' Only a True flag acts; when Modified returns to False the OK button is left as it is,
        ' because nothing in this handler disables it again.
        If bFlg = True Then
            Call ChangeOkBtnStateToCanUse()
        End If

    End Sub

#End Region

    '*******************************************************
    '**  テキストボックス関連
    '*******************************************************

#Region "テキストボックス関連"

    ' ********************************************************************************
    '　機能：TextBoxのKeyPressイベント処理(スペースの場合に検索を行う)
    ' 　引数：１．IP_Obj  　：イベント発生オブジェクト
    ' 　　　　２．IP_KeyPresEvArgs :イベント
    ' 　戻値：
    ' 　機能：TextBoxのKeyPressイベント処理(スペースの場合に検索を行う)
    ' ********************************************************************************
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtKariBmnCd.KeyPress, DebitAccountCode.KeyPress, txtKariBunKmkCd1.KeyPress, txtKariBunKmkCd2.KeyPress, DebitSubAccountCode.KeyPress, txtKasiBmnCd.KeyPress, CreditBreakdownCode1Text.KeyPress, CreditBreakdownCode2Text.KeyPress, CreditSubAccountCode.KeyPress, CreditAccountCode.KeyPress

        'スペースの時
        If e.KeyChar = "　" Then
            ' The literal compared above is the full-width space, so a half-width space is typed
            ' as normal; Handled keeps the full-width character out of the field, and a synthetic
            ' Space key is then routed to the field's KeyDown handler with the same ten-way name
            ' mapping as NrmCtrl_DropDownOpening.
            e.Handled = True
            Dim wTmp As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtKariBmnCd.Name
                    txtKariBmnCd_KeyDown(sender, wTmp)
                Case txtKasiBmnCd.Name
                    txtKasiBmnCd_KeyDown(sender, wTmp)
                Case DebitAccountCode.Name
                    txtKariKmkCd_KeyDown(sender, wTmp)
                Case CreditAccountCode.Name
                    OnCreditAccountKeyDown(sender, wTmp)
                Case txtKariBunKmkCd1.Name
                    txtKariBunKmkCd1_KeyDown(sender, wTmp)
                Case txtKariBunKmkCd2.Name
                    txtKariBunKmkCd2_KeyDown(sender, wTmp)
                Case CreditBreakdownCode1Text.Name
                    txtKasiBunKmkCd1_KeyDown(sender, wTmp)
                Case CreditBreakdownCode2Text.Name
                    txtKasiBunKmkCd2_KeyDown(sender, wTmp)
                Case DebitSubAccountCode.Name
                    txtKariHjoCd_KeyDown(sender, wTmp)
                Case CreditSubAccountCode.Name
                    txtKasiHjoCd_KeyDown(sender, wTmp)
            End Select
        End If

    End Sub

    ' ********************************************************************************
    '　機能：テキスト項目 Validatingイベント処理
    ' 　引数：１．IP_Obj  　：イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS：イベント
    ' 　戻値：
    ' 　機能：テキスト項目 Validatingイベント処理
    ' ********************************************************************************
    Private Sub txtNrmCtl_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SummaryText.Validating, txtDensiBunsyo.Validating

        ' This handler is only wired to SummaryText and txtDensiBunsyo. A sender that is not a
        ' GcTextBox would throw here.
        Dim wTxt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)

        '先頭や末尾のスペースを取り除く
        wTxt.Text = wTxt.Text.Trim

    End Sub
    ' ********************************************************************************
    '　機能：選択不可・先頭ブランクでKeyDownイベント処理
    ' 　引数：１．(IP_OBJ   )　：対象オブジェクト
    ' 　　　　２．(IP_DrDwEvArgs)：EventArgs
    ' 　戻値：
    ' 　機能：選択不可・先頭ブランクでKeyDownイベント処理
    ' ********************************************************************************
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboFusen.KeyDown

        ' While the list is dropped down the keys are left to the list itself, so Back and Delete
        ' reset the selection only when the combo is closed.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
            Return
        End If

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete

                ' Handled is set before the checks below, so Back and Delete are consumed even
                ' when the combo is disabled, read-only or already at index 0, and never reach the
                ' control.
                e.Handled = True

                Dim wCbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

                If wCbo.Enabled = False OrElse _
                    wCbo.ReadOnly = True Then
                    Exit Select
                End If

                ' Index 0 is the first item SetStaticCombo adds, with value 0; leaving early when
                ' it is already selected avoids marking the combo modified when nothing changed.
                If wCbo.SelectedIndex = 0 Then
                    Exit Select
                End If

                wCbo.SelectedIndex = 0
                ' Marking the reset as an edit sets the same Modified flag that
                ' NrmCtl_ModifiedChanged reads to make the OK button usable, and cboFusen is in
                ' that handler's list.
                wCbo.Modified = True

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  科目部門補助項目関連（借方）
    '*******************************************************

#Region "科目部門補助項目関連（借方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKariBmnFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKariBmnFl.CheckedChanged


        ' Checking clears the department code and locks it; unchecking only unlocks it, so the
        ' cleared code is not restored, and the OK button is made usable in both cases.
        If chkKariBmnFl.Checked = True Then
            txtKariBmnCd.Text = ""
            txtKariBmnCd.ReadOnly = True
        Else
            txtKariBmnCd.ReadOnly = False
        End If

        ChangeOkBtnStateToCanUse()

    End Sub

    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub txtKariBmnCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKariBmnCd.KeyDown

        ' Only Enter has a branch; other keys are left to the control.
        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Enter is consumed and focus moves forward to the next tab stop after this field,
                ' searching nested containers and wrapping to the first tab stop after the last
                ' one.
                SelectNextControl(txtKariBmnCd, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  科目部門補助項目関連（貸方）
    '*******************************************************

#Region "科目部門補助項目関連（貸方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKasiBmnFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKasiBmnFl.CheckedChanged

        ' Same rule as chkKariBmnFl_CheckedChanged, applied to the credit-side department code.
        If chkKasiBmnFl.Checked = True Then
            txtKasiBmnCd.Text = ""
            txtKasiBmnCd.ReadOnly = True
        Else
            txtKasiBmnCd.ReadOnly = False
        End If

        ChangeOkBtnStateToCanUse()

    End Sub


    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub txtKasiBmnCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKasiBmnCd.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step as txtKariBmnCd_KeyDown, starting from the
                ' credit-side department code.
                SelectNextControl(txtKasiBmnCd, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  科目項目関連
    '*******************************************************

#Region "科目項目関連"

    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub txtKariKmkCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DebitAccountCode.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from the debit account code.
                SelectNextControl(DebitAccountCode, True, True, True, True)

        End Select

    End Sub

    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub OnCreditAccountKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CreditAccountCode.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from the credit account code.
                SelectNextControl(CreditAccountCode, True, True, True, True)

        End Select
    End Sub

#End Region

    '*******************************************************
    '**  補助項目関連（借方）
    '*******************************************************

#Region "補助項目関連（借方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKariHjoFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKariHjoFl.CheckedChanged


        ' In the DayGrp and Total modes of the global g_nTenkiKbn the checkbox leaves the debit
        ' sub-account field untouched; in any other mode, checking clears and locks the field and
        ' unchecking unlocks it without restoring its text.
        Select Case g_nTenkiKbn

            Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total

            Case Else

                If chkKariHjoFl.Checked = True Then
                    DebitSubAccountCode.Text = ""
                    DebitSubAccountCode.ReadOnly = True
                Else
                    DebitSubAccountCode.ReadOnly = False
                End If

        End Select

        ' Sits outside the Select, so toggling the checkbox makes the OK button usable in every
        ' mode, including DayGrp and Total.
        ChangeOkBtnStateToCanUse()

    End Sub

    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub txtKariHjoCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DebitSubAccountCode.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from the debit sub-account code.
                SelectNextControl(DebitSubAccountCode, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  補助項目関連（貸方）
    '*******************************************************

#Region "補助項目関連（貸方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKasiHjoFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKasiHjoFl.CheckedChanged


        ' Same mode rule as chkKariHjoFl_CheckedChanged, applied to the credit sub-account field.
        Select Case g_nTenkiKbn

            Case genmTenkiKbn.DayGrp, genmTenkiKbn.Total

            Case Else

                If chkKasiHjoFl.Checked = True Then
                    CreditSubAccountCode.Text = ""
                    CreditSubAccountCode.ReadOnly = True
                Else
                    CreditSubAccountCode.ReadOnly = False
                End If

        End Select

        ' Runs in every mode, as on the debit side.
        ChangeOkBtnStateToCanUse()

    End Sub

    ' ********************************************************************************
    '　機能：Enterキーが押されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：Enterキーが押されたときの処理
    ' ********************************************************************************
    Private Sub txtKasiHjoCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CreditSubAccountCode.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from the credit sub-account code.
                SelectNextControl(CreditSubAccountCode, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  内訳項目関連（借方）
    '*******************************************************

#Region "内訳項目関連（借方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKariBunFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKariBunFl.CheckedChanged

        ' The polarity is the reverse of the department and sub-account checkboxes: here Checked
        ' unlocks both breakdown codes, and unchecked clears and locks both, so this handler
        ' always sets codes 1 and 2 together.
        If chkKariBunFl.Checked = True Then
            txtKariBunKmkCd1.ReadOnly = False
            txtKariBunKmkCd2.ReadOnly = False
        Else
            txtKariBunKmkCd1.Text = ""
            txtKariBunKmkCd1.ReadOnly = True
            txtKariBunKmkCd2.Text = ""
            txtKariBunKmkCd2.ReadOnly = True
        End If

        ChangeOkBtnStateToCanUse()

    End Sub

    ' ********************************************************************************
    '　機能：内訳項目１が入力されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：内訳項目１が入力されたときの処理
    ' ********************************************************************************
    Private Sub txtKariBunKmkCd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKariBunKmkCd1.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from debit breakdown code 1.
                SelectNextControl(txtKariBunKmkCd1, True, True, True, True)

        End Select

    End Sub

    ' ********************************************************************************
    '　機能：内訳項目２が入力されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：内訳項目２が入力されたときの処理
    ' ********************************************************************************
    Private Sub txtKariBunKmkCd2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKariBunKmkCd2.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from debit breakdown code 2.
                SelectNextControl(txtKariBunKmkCd2, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  内訳項目関連（貸方）
    '*******************************************************

#Region "内訳項目関連（貸方）"

    ' ********************************************************************************
    '　機能：チェック値の変更処理
    ' 　引数：１．IP_OBJ   : イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS: イベント
    ' 　戻値：
    ' 　機能：チェック値の変更処理
    ' ********************************************************************************
    Private Sub chkKasiBunFl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKasiBunFl.CheckedChanged

        ' Same reversed rule as chkKariBunFl_CheckedChanged, applied to the two credit-side
        ' breakdown codes.
        If chkKasiBunFl.Checked = True Then
            CreditBreakdownCode1Text.ReadOnly = False
            CreditBreakdownCode2Text.ReadOnly = False
        Else
            CreditBreakdownCode1Text.Text = ""
            CreditBreakdownCode1Text.ReadOnly = True
            CreditBreakdownCode2Text.Text = ""
            CreditBreakdownCode2Text.ReadOnly = True
        End If

        ChangeOkBtnStateToCanUse()

    End Sub

    ' ********************************************************************************
    '　機能：内訳項目１が入力されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：内訳項目１が入力されたときの処理
    ' ********************************************************************************
    Private Sub txtKasiBunKmkCd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CreditBreakdownCode1Text.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from credit breakdown code 1.
                SelectNextControl(CreditBreakdownCode1Text, True, True, True, True)

        End Select

    End Sub

    ' ********************************************************************************
    '　機能：内訳項目２が入力されたときの処理
    ' 　引数：１．IP_OBJ     : イベント発生オブジェクト
    ' 　　　：２．IP_KEYEVARGS: キーイベント
    ' 　戻値：
    ' 　機能：内訳項目２が入力されたときの処理
    ' ********************************************************************************
    Private Sub txtKasiBunKmkCd2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CreditBreakdownCode2Text.KeyDown

        Select Case e.KeyCode
            Case Keys.Enter

                e.Handled = True
                ' Same Enter-to-next-tab-stop step, starting from credit breakdown code 2.
                SelectNextControl(CreditBreakdownCode2Text, True, True, True, True)

        End Select

    End Sub

#End Region

    '*******************************************************
    '**  主処理
    '*******************************************************

#Region "主処理"

    ' ********************************************************************************
    '　機能：ＯＫボタンクリック処理
    ' 　引数：１．IP_OBJ   ：イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS：イベント
    ' 　戻値：
    ' 　機能：ＯＫボタンクリック処理
    ' ********************************************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' All OK processing is in SubOkSyori; the click adds no checks of its own.
        Call SubOkSyori()

    End Sub


    ' ********************************************************************************
    '　機能：キャンセルボタンクリック処理
    ' 　引数：１．IP_OBJ   ：イベント発生オブジェクト
    ' 　　　：２．IP_EVARGS：イベント
    ' 　戻値：
    ' 　機能：キャンセルボタンクリック処理
    ' ********************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Closes the form directly; this handler neither asks for confirmation nor passes the
        ' edits anywhere.
        Me.Close()

    End Sub

    ' ********************************************************************************
    '　機能：コントロールのショートカットキー集の設定
    ' 　引数：１．PO_ErrMsg ：エラーメッセージ
    ' 　戻値：0:正常終了、0以外:エラー
    ' 　機能：コントロールのショートカットキーの集を設定する
    ' 　備考：
    ' ********************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' Preset to -255 so that any exception leaves the function returning -255; only a run that
        ' reaches the end of the Try returns 0.
        SetShortcutsAll = -255

        Dim al As New List(Of String)

        Try

            PO_ErrMsg = ""

            ' The list is new and still empty, so SetShortcuts receives an empty array along with
            ' the form, GcShortcut1 and True.
            al.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, al.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception

            ' Frame 0 of a StackTrace created here is this function itself, so the message reads:
            ' the exception text, a blank line, the declaring type's name, then SetShortcutsAll.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function


    ' ********************************************************************************
    '　機能：スタティックコンボの配列設定
    ' 　引数：1.PO_ErrMsg：エラーメッセージ
    ' 　戻値：0:正常終了、0以外:エラー
    ' 　機能：スタティックコンボの配列を設定する
    ' ********************************************************************************
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer

        ' Same -255/0 return rule and error-message layout as SetShortcutsAll.
        SetStaticCombo = -255

        Try

            PO_ErrMsg = ""

            With cboFusen
                ' Clearing first keeps a second call from adding the items twice.
                .Items.Clear()

                ' Thirteen items with values 0 through 12; the numbers are padded to two
                ' characters so the labels line up, and the first item, value 0, is the one
                ' cboUnEditableFirstBlank_KeyDown resets to on Back or Delete.
                .AddList(" 0:なし", 0)
                .AddList(" 1:青", 1)
                .AddList(" 2:赤", 2)
                .AddList(" 3:緑", 3)
                .AddList(" 4:黒", 4)
                .AddList(" 5:茶", 5)
                .AddList(" 6:灰色", 6)
                .AddList(" 7:黄", 7)
                .AddList(" 8:水色", 8)
                .AddList(" 9:ピンク", 9)
                .AddList("10:紫", 10)
                .AddList("11:濃い青", 11)
                .AddList("12:濃い緑", 12)

            End With

            SetStaticCombo = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    ' ********************************************************************************
    '　機能：補助項目入力チェック 表示
    ' 　引数：
    ' 　戻値：
    ' 　機能：補助項目入力チェックを設定する
    ' 　備考：
    ' ********************************************************************************
    Private Sub SetHjoVisible(ByVal PI_KariHjoFl_Visible As Boolean, ByVal PI_KariHjo_Visible As Boolean, ByVal PI_KasiHjoFl_Visible As Boolean, ByVal PI_KasiHjo_Visible As Boolean)

        ' Arguments can only hide: False disables and hides the matching control, and True leaves
        ' it unchanged, so a control hidden by an earlier call is not shown again by a later call.
        If PI_KariHjoFl_Visible = False Then
            With chkKariHjoFl
                ' Unchecking comes before hiding; if the box was checked and its CheckedChanged
                ' fires, chkKariHjoFl_CheckedChanged runs, unlocking DebitSubAccountCode outside
                ' the DayGrp and Total modes and making the OK button usable.
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If

        If PI_KariHjo_Visible = False Then
            With DebitSubAccountCode
                ' The code is emptied as well as hidden, so no value is kept in a field the user
                ' can no longer see.
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If

        ' The title stays visible while either the checkbox or the code field is meant to be
        ' shown; for example, passing False then True for the debit pair hides the checkbox but
        ' keeps the title.
        lblKariHjo_Title.Visible = PI_KariHjoFl_Visible Or PI_KariHjo_Visible

        If PI_KasiHjoFl_Visible = False Then
            With chkKasiHjoFl
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If

        If PI_KasiHjo_Visible = False Then
            With CreditSubAccountCode
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If

        ' Same either-shown rule for the credit-side title.
        lblKasiHjo_Title.Visible = PI_KasiHjoFl_Visible Or PI_KasiHjo_Visible


    End Sub

#End Region

End Class
