' Handles the focus, key, edit, validation and check-box events of a voucher entry form whose
' fields come in Kari/Debit and Kasi/Credit pairs, and fills its static combo lists. A drop-down
' opening or a full-width space typed into a code box is turned into a synthetic key press. That
' key press is routed by control name to the same per-field KeyDown handler that real keys reach,
' and those handlers move focus forward on Enter. Edit flags and flag check boxes all end in
' ChangeOkBtnStateToCanUse. The check-box handlers clear and lock, or unlock, their paired text
' boxes. The initialisation functions report 0 on success or -255 with a message through the ByRef
' PO_ErrMsg.
Option Explicit On

Imports System.Collections.Generic
Imports System.Windows.Forms


Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

#Region "共通処理 Ctrl_EnterLeave"
    ''' <summary>
    ''' One handler serves all ten code boxes, so any new box added to the Handles list also needs a
    ''' Case below; otherwise it falls into Case Else and its drop-down is cancelled with nothing
    ''' else happening.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles _
        DebitAccountCode.DropDownOpening, _
        txtKariBmn.DropDownOpening, _
        DebitAuxiliaryText.DropDownOpening, _
        txtKasiBmn.DropDownOpening, _
        CreditAuxiliaryText.DropDownOpening, _
        CreditAccountCode.DropDownOpening, _
        txtKasiBunKmk2.DropDownOpening, _
        txtKariBunKmk2.DropDownOpening, _
        txtKasiBunKmk1.DropDownOpening, _
        txtKariBunKmk1.DropDownOpening

        ' Cancelling first means the control's own drop-down list never appears, whatever the
        ' routed handler does with the key.
        e.Cancel = True

        ' A fresh F4 KeyEventArgs is built, so the handler sees exactly the key it would get from
        ' a real F4 press, with no modifiers.
        Dim key As New KeyEventArgs(Keys.F4)

        ' The match compares the sender's runtime Name with each field's Name, so renaming a
        ' control in the designer keeps the routing correct. The original sender is passed on
        ' unchanged.
        Select Case CType(sender, Control).Name
            Case DebitAccountCode.Name
                txtKariKmk_KeyDown(sender, key)
            Case CreditAccountCode.Name
                txtKasiKmk_KeyDown(sender, key)
            Case DebitAuxiliaryText.Name
                txtKariHjo_KeyDown(sender, key)
            Case CreditAuxiliaryText.Name
                txtKasiHjo_KeyDown(sender, key)
            Case txtKariBunKmk1.Name
                txtKariBunKmk1_KeyDown(sender, key)
            Case txtKariBunKmk2.Name
                txtKariBunKmk2_KeyDown(sender, key)
            Case txtKasiBunKmk1.Name
                txtKasiBunKmk1_KeyDown(sender, key)
            Case txtKasiBunKmk2.Name
                txtKasiBunKmk2_KeyDown(sender, key)
            Case txtKariBmn.Name
                txtKariBmn_KeyDown(sender, key)
            Case txtKasiBmn.Name
                txtKasiBmn_KeyDown(sender, key)
            Case Else
        End Select
    End Sub
#End Region


#Region "GotFocus ModifiedChanged txtNrmCtrl_KeyPress"
    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' フォーカスを受け取った時に処理を行う (フォーカスを受け取った直後に発生する)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
        btnOk.GotFocus, _
        btnCancel.GotFocus, _
        txtSikibetuFl.GotFocus, _
        DebitAccountCode.GotFocus, _
        txtDenpyoYmd.GotFocus, _
        txtKessan.GotFocus, _
        txtDenpyoNo.GotFocus, _
        chkKariHjoFl.GotFocus, _
        txtKariZeiKbn.GotFocus, _
        txtKariBmn.GotFocus, _
        chkKariBmnFl.GotFocus, _
        DebitAuxiliaryText.GotFocus, _
        txtBangou.GotFocus, _
        DescriptionText.GotFocus, _
        txtKariZei.GotFocus, _
        txtKariGak.GotFocus, _
        txtMemo.GotFocus, _
        txtKasiZei.GotFocus, _
        txtKasiGak.GotFocus, _
        txtKasiZeiKbn.GotFocus, _
        txtKasiBmn.GotFocus, _
        chkKasiBmnFl.GotFocus, _
        CreditAuxiliaryText.GotFocus, _
        chkKasiHjoFl.GotFocus, _
        CreditAccountCode.GotFocus, _
        txtKijitu.GotFocus, _
        cboToriType.GotFocus, _
        cboFusen1.GotFocus, _
        cboSeiseimoto.GotFocus, _
        cboTyousei.GotFocus, _
        cboFusen2.GotFocus, _
        txtKasiBunKmk2.GotFocus, _
        txtKariBunKmk2.GotFocus, _
        txtKasiBunKmk1.GotFocus, _
        chkKasiBunFl.GotFocus, _
        txtKariBunKmk1.GotFocus, _
        chkKariBunFl.GotFocus, _
        chkKasiZeiZero.GotFocus, _
        chkKariZeiZero.GotFocus

        ' Every listed control, buttons and check boxes included, reports its Name to ShowSetumei
        ' on each focus gain.
        ShowSetumei(CType(sender, Control).Name)

        ' TypeName returns only the exact runtime class name, so a class derived from
        ' Ctl_GcColorDate would not match and would get no preselection.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctl As Ctl_GcColorDate: ctl = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(ctl.Value) Then
                ' When a value is present, the selection covers zero-based positions 4 and 5, the
                ' fifth and sixth characters, so typing overwrites just that pair. An empty date
                ' keeps the default caret.
                ctl.SelectionStart = 4
                ctl.SelectionLength = 2
            End If
            ctl = Nothing
        End If

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 保持している値が変更された時に処理を行う (Text プロパティ値の変更時に発生する)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub NrmCtl_ModifiedChanged(sender As Object, e As EventArgs) Handles _
        txtSikibetuFl.ModifiedChanged, _
        DebitAccountCode.ModifiedChanged, _
        txtDenpyoYmd.ModifiedChanged, _
        txtKessan.ModifiedChanged, _
        txtDenpyoNo.ModifiedChanged, _
        txtKariZeiKbn.ModifiedChanged, _
        txtKariBmn.ModifiedChanged, _
        DebitAuxiliaryText.ModifiedChanged, _
        txtBangou.ModifiedChanged, _
        DescriptionText.ModifiedChanged, _
        txtKariZei.ModifiedChanged, _
        txtKariGak.ModifiedChanged, _
        txtMemo.ModifiedChanged, _
        txtKasiZei.ModifiedChanged, _
        txtKasiGak.ModifiedChanged, _
        txtKasiZeiKbn.ModifiedChanged, _
        txtKasiBmn.ModifiedChanged, _
        CreditAuxiliaryText.ModifiedChanged, _
        CreditAccountCode.ModifiedChanged, _
        txtKijitu.ModifiedChanged, _
        cboToriType.ModifiedChanged, _
        cboFusen1.ModifiedChanged, _
        cboSeiseimoto.ModifiedChanged, _
        cboTyousei.ModifiedChanged, _
        cboFusen2.ModifiedChanged, _
        txtKasiBunKmk2.ModifiedChanged, _
        txtKariBunKmk2.ModifiedChanged, _
        txtKasiBunKmk1.ModifiedChanged, _
        txtKariBunKmk1.ModifiedChanged

        ' blnFlg stays False for any sender whose TypeName is not one of the five cases, so an
        ' unlisted control type never changes the OK button here.
        Dim blnFlg As Boolean: blnFlg = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                blnFlg = (CType(sender, Ctl_GcColorText)).Modified
            Case "Ctl_GcColorNum"
                blnFlg = (CType(sender, Ctl_GcColorNum)).Modified
            Case "Ctl_GcColorDate"
                blnFlg = (CType(sender, Ctl_GcColorDate)).Modified
            Case "Ctl_GcColorCombo"
                blnFlg = (CType(sender, Ctl_GcColorCombo)).Modified
            Case "Ctl_GcCdBox"
                blnFlg = (CType(sender, Ctl_GcCdBox)).Modified
        End Select
        ' The event fires on each change of the flag, but only a change that leaves Modified at
        ' True calls ChangeOkBtnStateToCanUse. Clearing the flag is ignored here.
        If blnFlg = True Then
            ChangeOkBtnStateToCanUse()
        End If
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 　全角スペースを入力不可とし、スペースキー押下として処理する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _
        DebitAccountCode.KeyPress, _
        txtKariBmn.KeyPress, _
        DebitAuxiliaryText.KeyPress, _
        txtKasiBmn.KeyPress, _
        CreditAuxiliaryText.KeyPress, _
        CreditAccountCode.KeyPress, _
        txtKasiBunKmk2.KeyPress, _
        txtKariBunKmk2.KeyPress, _
        txtKasiBunKmk1.KeyPress, _
        txtKariBunKmk1.KeyPress

        ' The literal is the full-width space, which an IME can deliver as a KeyPress even though
        ' no Space KeyDown occurred. Half-width spaces are not caught here.
        If CStr(e.KeyChar) = "　" Then
            ' Marking the press handled stops the full-width space from being inserted into the
            ' code box.
            e.Handled = True

            Dim key As New KeyEventArgs(Keys.Space)

            ' The routing mirrors NrmCtrl_DropDownOpening, but with Keys.Space. Both tables must
            ' be kept in step when a code box is added.
            Select Case CType(sender, Control).Name
                Case DebitAccountCode.Name
                    txtKariKmk_KeyDown(sender, key)
                Case CreditAccountCode.Name
                    txtKasiKmk_KeyDown(sender, key)
                Case DebitAuxiliaryText.Name
                    txtKariHjo_KeyDown(sender, key)
                Case CreditAuxiliaryText.Name
                    txtKasiHjo_KeyDown(sender, key)
                Case txtKariBunKmk1.Name
                    txtKariBunKmk1_KeyDown(sender, key)
                Case txtKariBunKmk2.Name
                    txtKariBunKmk2_KeyDown(sender, key)
                Case txtKasiBunKmk1.Name
                    txtKasiBunKmk1_KeyDown(sender, key)
                Case txtKasiBunKmk2.Name
                    txtKasiBunKmk2_KeyDown(sender, key)
                Case txtKariBmn.Name
                    txtKariBmn_KeyDown(sender, key)
                Case txtKasiBmn.Name
                    txtKasiBmn_KeyDown(sender, key)
                Case Else
            End Select
        End If

    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 入力チェック処理を行う (値をチェックする時に発生する)
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _
        DebitAccountCode.Validating, _
        txtKariZeiKbn.Validating, _
        txtKariBmn.Validating, _
        DebitAuxiliaryText.Validating, _
        DescriptionText.Validating, _
        txtMemo.Validating, _
        txtKasiZeiKbn.Validating, _
        txtKasiBmn.Validating, _
        CreditAuxiliaryText.Validating, _
        CreditAccountCode.Validating

        ' CType throws InvalidCastException for a control in the Handles list that is not a
        ' GcTextBox or a class derived from it. Every listed control therefore has to be of that
        ' kind.
        Dim ctX As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        With ctX
            .Text = .Text.Trim
        End With
    End Sub
#End Region

#Region "KeyDown"

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' cboUnEditableFirstBlank(IME無効)のキー制御を行う
    ''' </summary>
    ''' <param name="sender">イベントセンダー</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        cboFusen1.KeyDown, _
        cboSeiseimoto.KeyDown, _
        cboFusen2.KeyDown

        ' When CtlDef.GetCustomControlIsDroppedDown returns True for the sender, the key is left
        ' entirely to the control.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Return

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Delete and Back are swallowed even on a disabled or read-only combo, so these
                ' keys never edit the text of these three combos.
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    ' Index 0 is the first list entry, which SetStaticCombo makes "" for
                    ' cboSeiseimoto and "0:なし" for cboFusen1 and cboFusen2. A SelectedIndex of -1
                    ' also differs from 0 and is reset.
                    If .Enabled = True AndAlso .ReadOnly = False AndAlso _
                        Not .SelectedIndex = 0 Then
                        .SelectedIndex = 0
                        ' The SelectedIndex test above keeps a repeated Delete from re-marking an
                        ' unchanged combo. This flag is the one NrmCtl_ModifiedChanged reads.
                        .Modified = True
                    End If
                End With
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' DebitAccountCodeキー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKariKmk_KeyDown(sender As Object, e As KeyEventArgs) Handles DebitAccountCode.KeyDown
        ' Enter is consumed and focus moves to the next control after DebitAccountCode in tab
        ' order. Only tab stops are used, nested children are included, and the search wraps to
        ' the first control at the end. Every other key, including the routed F4 and Space,
        ' reaches Case Else.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.DebitAccountCode, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' CreditAccountCodeキー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKasiKmk_KeyDown(sender As Object, e As KeyEventArgs) Handles CreditAccountCode.KeyDown
        ' Same Enter handling as txtKariKmk_KeyDown, anchored on CreditAccountCode.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.CreditAccountCode, True, True, True, True)
            Case Else
        End Select
    End Sub


    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' chkKariHjoFlのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKariHjoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariHjoFl.CheckedChanged
        ' When g_nTenkiKbn is Total or DayGrp, DebitAuxiliaryText's text and read-only state are
        ' left untouched. The OK button call below still runs in every mode.
        Select Case g_nTenkiKbn
            Case genmTenkiKbn.Total, genmTenkiKbn.DayGrp
            Case Else
                ' Checking the flag discards any typed value before locking, so a checked flag
                ' never coexists with an auxiliary code. Unchecking only unlocks; the cleared text
                ' is not restored.
                If chkKariHjoFl.Checked = True Then
                    DebitAuxiliaryText.Text = ""
                    DebitAuxiliaryText.ReadOnly = True
                Else
                    DebitAuxiliaryText.ReadOnly = False
                End If
        End Select

        ' Outside the Select, so it runs for both check and uncheck and in every g_nTenkiKbn mode.
        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' DebitAuxiliaryTextキー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKariHjo_KeyDown(sender As Object, e As KeyEventArgs) Handles DebitAuxiliaryText.KeyDown
        ' Enter moves focus onward from DebitAuxiliaryText, as in txtKariKmk_KeyDown.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.DebitAuxiliaryText, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' chkKasiHjoFlのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKasiHjoFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKasiHjoFl.CheckedChanged
        ' Mirrors chkKariHjoFl_CheckedChanged for CreditAuxiliaryText, with the same g_nTenkiKbn
        ' exemption.
        Select Case g_nTenkiKbn
            Case genmTenkiKbn.Total, genmTenkiKbn.DayGrp
            Case Else
                If chkKasiHjoFl.Checked = True Then
                    CreditAuxiliaryText.Text = ""
                    CreditAuxiliaryText.ReadOnly = True
                Else
                    CreditAuxiliaryText.ReadOnly = False
                End If
        End Select

        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' CreditAuxiliaryTextキー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKasiHjo_KeyDown(sender As Object, e As KeyEventArgs) Handles CreditAuxiliaryText.KeyDown
        ' Enter moves focus onward from CreditAuxiliaryText.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.CreditAuxiliaryText, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' chkKariBunFlのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKariBunFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariBunFl.CheckedChanged
        ' The polarity is the reverse of the Hjo and Bmn flags: here checking unlocks both Bun
        ' boxes, and unchecking clears and locks them.
        If chkKariBunFl.Checked = True Then
            txtKariBunKmk1.ReadOnly = False
            txtKariBunKmk2.ReadOnly = False
        Else
            ' Text is cleared before ReadOnly is set, so each box ends empty and locked whenever
            ' the flag is off.
            txtKariBunKmk1.Text = ""
            txtKariBunKmk1.ReadOnly = True
            txtKariBunKmk2.Text = ""
            txtKariBunKmk2.ReadOnly = True
        End If
        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' txtKariBunKmk1キー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKariBunKmk1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBunKmk1.KeyDown
        ' Enter moves focus onward from txtKariBunKmk1.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBunKmk1, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' txtKariBunKmk2キー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKariBunKmk2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBunKmk2.KeyDown
        ' Enter moves focus onward from txtKariBunKmk2.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBunKmk2, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' chkKasiBunFlのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKasiBunFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKasiBunFl.CheckedChanged
        ' Same reversed polarity as chkKariBunFl_CheckedChanged, applied to the two txtKasiBun
        ' boxes.
        If chkKasiBunFl.Checked = True Then
            txtKasiBunKmk1.ReadOnly = False
            txtKasiBunKmk2.ReadOnly = False
        Else
            txtKasiBunKmk1.Text = ""
            txtKasiBunKmk1.ReadOnly = True
            txtKasiBunKmk2.Text = ""
            txtKasiBunKmk2.ReadOnly = True
        End If
        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' txtKasiBunKmk1キー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKasiBunKmk1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBunKmk1.KeyDown
        ' Enter moves focus onward from txtKasiBunKmk1.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBunKmk1, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' txtKasiBunKmk2キー制御を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKasiBunKmk2_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBunKmk2.KeyDown
        ' Enter moves focus onward from txtKasiBunKmk2.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBunKmk2, True, True, True, True)
            Case Else
        End Select
    End Sub


    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 借方部門フラグチェックボックスのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender">イベントセンダー</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKariBmnFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariBmnFl.CheckedChanged
        ' Unlike the Hjo flags, there is no g_nTenkiKbn exemption. Checking always clears and
        ' locks txtKariBmn, and unchecking only unlocks it.
        If chkKariBmnFl.Checked = True Then
            txtKariBmn.Text = ""
            txtKariBmn.ReadOnly = True
        Else
            txtKariBmn.ReadOnly = False
        End If
        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 借方部門コードのキー制御を行う
    ''' </summary>
    ''' <param name="sender">イベントセンダー</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKariBmn_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKariBmn.KeyDown
        ' Enter moves focus onward from txtKariBmn.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKariBmn, True, True, True, True)
            Case Else
        End Select
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 貸方部門フラグチェックボックスのチェック変更時の処理を行う
    ''' </summary>
    ''' <param name="sender">イベントセンダー</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub chkKasiBmnFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKasiBmnFl.CheckedChanged
        ' Same as chkKariBmnFl_CheckedChanged, applied to txtKasiBmn.
        If chkKasiBmnFl.Checked = True Then
            txtKasiBmn.Text = ""
            txtKasiBmn.ReadOnly = True
        Else
            txtKasiBmn.ReadOnly = False
        End If
        ChangeOkBtnStateToCanUse()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 貸方部門コードのキー制御を行う
    ''' </summary>
    ''' <param name="sender">イベントセンダー</param>
    ''' <param name="e">イベントデータを格納しているクラス</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub txtKasiBmn_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKasiBmn.KeyDown
        ' Enter moves focus onward from txtKasiBmn.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Me.SelectNextControl(Me.txtKasiBmn, True, True, True, True)
            Case Else
        End Select
    End Sub

#End Region

#Region "ボタン押下処理(btn_Click)など"

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' OKボタン押下
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">EventArgsオブジェクト</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' All OK-button work is done by SubOkSyori; this handler adds no checks of its own.
        Call SubOkSyori()
    End Sub

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' キャンセルボタン押下
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">EventArgsオブジェクト</param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closes the form directly, with no prompt here about unsaved edits.
        Me.Close()
    End Sub

#End Region

#Region "初期処理関連()"

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' フォームに定義された全てのショートカットキーの登録
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]エラー文字列</param>
    ''' <returns>0:正常、以外 異常</returns>
    ''' ----------------------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' The result starts at -255 and becomes 0 only after the shortcut call returns, so any
        ' exception leaves -255 together with a message.
        SetShortcutsAll = -255
        Dim s_SetShortcutKey As New List(Of String)
        Try
            PO_ErrMsg = ""
            ' The list is cleared and passed on as an array, and no command names are added
            ' between the Clear and the call.
            s_SetShortcutKey.Clear()

            '登録するショートカットキーをコマンド名で指定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, s_SetShortcutKey.ToArray, True)
            SetShortcutsAll = 0
        Catch ex As Exception
            ' A StackTrace built inside the method puts this method at frame 0, so the message
            ' ends with the declaring type and the method name after a blank line.
            Dim s_stack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        s_stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                        s_stack.GetMethod().Name
        End Try
    End Function

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' コンボボックス(静的なもの)の設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' ----------------------------------------------------------------------------------------------
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        ' Uses the same -255 / 0 result and PO_ErrMsg convention as SetShortcutsAll.
        SetStaticCombo = -255
        Try
            PO_ErrMsg = ""
            With cboToriType
                ' Each list is cleared before it is filled, so calling this again rebuilds the
                ' entries instead of appending duplicates.
                .Items.Clear()
                ' AddList takes display text and a value. Here the values are the integers 0 to 3,
                ' matching the leading digit of each text.
                .AddList("0:伝票以外", 0)
                .AddList("1:出金伝票", 1)
                .AddList("2:入金伝票", 2)
                .AddList("3:振替伝票", 3)
            End With

            With cboSeiseimoto
                .Items.Clear()
                ' The blank entry sits at index 0, which is the index
                ' cboUnEditableFirstBlank_KeyDown resets this combo to on Delete or Back.
                .AddList("", "")
                .AddList("販売", "販売")
                .AddList("受手", "受手")
                .AddList("支手", "支手")
                .AddList("償却", "償却")
                .AddList("預金", "預金")
                .AddList("借入", "借入")
            End With

            With cboFusen1
                .Items.Clear()
                ' cboFusen1 and cboFusen2 receive identical six-entry lists with integer values 0
                ' to 5.
                .AddList("0:なし", 0)
                .AddList("1:茶", 1)
                .AddList("2:緑", 2)
                .AddList("3:青", 3)
                .AddList("4:黄", 4)
                .AddList("5:赤", 5)
            End With

            With cboFusen2
                .Items.Clear()
                .AddList("0:なし", 0)
                .AddList("1:茶", 1)
                .AddList("2:緑", 2)
                .AddList("3:青", 3)
                .AddList("4:黄", 4)
                .AddList("5:赤", 5)
            End With

            ' Text and value are the same string for both entries.
            With cboTyousei
                .Items.Clear()
                .AddList("no", "no")
                .AddList("yes", "yes")
            End With

            ' Reached only when every combo above has been filled without an exception.
            SetStaticCombo = 0
        Catch ex As Exception
            Dim s_stack As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        s_stack.GetMethod().ReflectedType.ToString & vbCrLf & _
                        s_stack.GetMethod().Name
        End Try
    End Function

    ''' ----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' OPT_HJOの値による画面項目表示可否
    ''' </summary>
    ''' <param name="PI_KariHjoFl_Visible"></param>
    ''' <param name="PI_KariHjo_Visible"></param>
    ''' <param name="PI_KasiHjoFl_Visible"></param>
    ''' <param name="PI_KasiHjo_Visible"></param>
    ''' ----------------------------------------------------------------------------------------------
    Private Sub SetHjoVisible( _
            ByVal PI_KariHjoFl_Visible As Boolean, _
            ByVal PI_KariHjo_Visible As Boolean, _
            ByVal PI_KasiHjoFl_Visible As Boolean, _
            ByVal PI_KasiHjo_Visible As Boolean _
            )
        ' Each False hides and disables its control and clears it. A True argument does nothing,
        ' so this routine can hide fields but never shows them again.
        If PI_KariHjoFl_Visible = False Then
            With chkKariHjoFl
                ' The check box is unchecked as well as hidden, so a hidden flag is never left
                ' checked.
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If
        If PI_KariHjo_Visible = False Then
            With DebitAuxiliaryText
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If
        ' Or gives True when either Kari control is meant to be visible. For example, (False,
        ' True, …) keeps lblKariHjo_Title shown, and (False, False, …) hides it.
        lblKariHjo_Title.Visible = PI_KariHjoFl_Visible Or PI_KariHjo_Visible
        If PI_KasiHjoFl_Visible = False Then
            With chkKasiHjoFl
                .Checked = False
                .Enabled = False
                .Visible = False
            End With
        End If
        ' Clears and hides CreditAuxiliaryText in the same way as DebitAuxiliaryText.
        If PI_KasiHjo_Visible = False Then
            With CreditAuxiliaryText
                .Text = ""
                .Enabled = False
                .Visible = False
            End With
        End If
        lblKasiHjo_Title.Visible = PI_KasiHjoFl_Visible Or PI_KasiHjo_Visible
    End Sub

#End Region

End Class
