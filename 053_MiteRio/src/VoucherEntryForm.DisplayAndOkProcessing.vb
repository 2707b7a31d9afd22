' Drives the journal-entry edit form's display and its OK step. It shows or hides the debit or
' credit split-account inputs, fills the help label for whichever control is named, and enables or
' resets whole control trees. SetBunKmkVisible stores per-side help text in m_BunKmkSetumei, which
' ShowSetumei later reads, so it must run before split-field help is shown. SubOkSyori validates
' through ErrCheck, then copies every input into the record at g_nKmkLstIdx of the banner at
' g_nDenBnrIdx. It closes the form with g_bC81_OkClick set only when that copy finishes. The
' recursive helpers walk Panel and GroupBox children so nested inputs are covered.
Partial Public Class VoucherEntryForm
    Inherits System.Windows.Forms.Form

#Region "共通エリア"
    '=========================================================================
    '　共通エリア
    '=========================================================================

#End Region

#Region "全般処理関連"
    '=========================================================================
    '　全般処理関連
    '=========================================================================

    ''' <summary>
    ''' 分割科目表示制御
    ''' </summary>
    ''' <param name="PI_Disp"></param>
    ''' <param name="PI_Type"></param>
    ''' <remarks></remarks>
    Private Sub SetBunKmkVisible(PI_Disp As enmBunKmkDisp, PI_Type As enmBunKmkType)
        ' Resetting the per-side help text first means a side hidden in this call keeps none of
        ' the descriptions set by an earlier call; only the branch chosen below fills them again.
        m_BunKmkSetumei.Initialize()

        ' One side or neither is shown. The visible side keeps its current check state and text,
        ' while every hidden control is unchecked, emptied and disabled, so SubOkSyori later
        ' stores 0 and empty strings for that side. For example, Kari with Uri shows the debit
        ' fields titled with the URI constants and puts the URI descriptions in
        ' m_BunKmkSetumei.Kari. On OK it leaves KASI_BUN_FL as 0 and KASI_BUN_KMK1 and
        ' KASI_BUN_KMK2 empty.
        Select Case PI_Disp
            Case enmBunKmkDisp.Kari
                lblKariBunKmk_Title.Visible = True
                With chkKariBunFl
                    .Enabled = True
                    .Visible = True
                End With
                With txtKariBunKmk1
                    .Enabled = True
                    .Visible = True
                End With
                lblKariBunKmk_SubTitle1.Visible = True
                With txtKariBunKmk2
                    .Enabled = True
                    .Visible = True
                End With
                lblKariBunKmk_SubTitle2.Visible = True
                ' The type only picks label captions and help text; an unknown type still shows
                ' the inputs, but with blank captions and whatever help text Initialize left in
                ' place.
                Select Case PI_Type
                    Case enmBunKmkType.AccountItem
                        lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        With m_BunKmkSetumei.Kari
                            .SplitFlag = C_BUN_KMK_SETUMEI_KOZA_FL
                            .FirstAccount = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .SecondAccount = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri
                        lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        With m_BunKmkSetumei.Kari
                            .SplitFlag = C_BUN_KMK_SETUMEI_URI_FL
                            .FirstAccount = C_BUN_KMK_SETUMEI_URI_KMK1
                            .SecondAccount = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    Case Else
                        lblKariBunKmk_Title.Text = ""
                        lblKariBunKmk_SubTitle1.Text = ""
                        lblKariBunKmk_SubTitle2.Text = ""
                End Select

                ' 貸方を非表示にする
                With lblKasiBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                ' Unchecking as well as hiding matters because SubOkSyori reads Checked and Text
                ' whether or not the control is visible.
                With chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKasiBunKmk1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With txtKasiBunKmk2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

            ' Mirror image of the Kari branch: the debit controls are cleared and disabled, and
            ' the credit controls are shown with captions chosen by the type.
            Case enmBunKmkDisp.Kasi
                ' 借方を非表示にする
                With lblKariBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKariBunKmk1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With txtKariBunKmk2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With

                lblKasiBunKmk_Title.Visible = True
                With chkKasiBunFl
                    .Enabled = True
                    .Visible = True
                End With
                With txtKasiBunKmk1
                    .Enabled = True
                    .Visible = True
                End With
                lblKasiBunKmk_SubTitle1.Visible = True
                With txtKasiBunKmk2
                    .Enabled = True
                    .Visible = True
                End With
                lblKasiBunKmk_SubTitle2.Visible = True
                Select Case PI_Type
                    Case enmBunKmkType.AccountItem
                        lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
                        lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
                        lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
                        With m_BunKmkSetumei.Kasi
                            .SplitFlag = C_BUN_KMK_SETUMEI_KOZA_FL
                            .FirstAccount = C_BUN_KMK_SETUMEI_KOZA_KMK1
                            .SecondAccount = C_BUN_KMK_SETUMEI_KOZA_KMK2
                        End With
                    Case enmBunKmkType.Uri
                        lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_URI
                        lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_URI1
                        lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_URI2
                        With m_BunKmkSetumei.Kasi
                            .SplitFlag = C_BUN_KMK_SETUMEI_URI_FL
                            .FirstAccount = C_BUN_KMK_SETUMEI_URI_KMK1
                            .SecondAccount = C_BUN_KMK_SETUMEI_URI_KMK2
                        End With
                    Case Else
                        lblKasiBunKmk_Title.Text = ""
                        lblKasiBunKmk_SubTitle1.Text = ""
                        lblKasiBunKmk_SubTitle2.Text = ""
                End Select
            ' Any other display value hides and clears both sides, leaving m_BunKmkSetumei as
            ' Initialize set it.
            Case Else
                With lblKariBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With chkKariBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKariBunKmk1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKariBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With txtKariBunKmk2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKariBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With
                With lblKasiBunKmk_Title
                    .Text = ""
                    .Visible = False
                End With
                With chkKasiBunFl
                    .Checked = False
                    .Enabled = False
                    .Visible = False
                End With
                With txtKasiBunKmk1
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKasiBunKmk_SubTitle1
                    .Text = ""
                    .Visible = False
                End With
                With txtKasiBunKmk2
                    .Text = ""
                    .Enabled = False
                    .Visible = False
                End With
                With lblKasiBunKmk_SubTitle2
                    .Text = ""
                    .Visible = False
                End With
        End Select
    End Sub

    ''' <summary>
    ''' 説明内容表示
    ''' </summary>
    ''' <param name="PI_CtrlName"></param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(PI_CtrlName As String)
        ' Clearing first leaves the label blank when the name matches no case below, such as a
        ' label or an unlisted control.
        lblSetumei.Text = ""

        ' Cases compare against each control's Name property, so the caller must pass the name of
        ' the control that got focus; a control shared by no case shows nothing.
        Select Case PI_CtrlName
            Case txtSikibetuFl.Name
                lblSetumei.Text = "【識別フラグ】システムで設定します"
            Case txtDenpyoNo.Name
                lblSetumei.Text = "【伝票番号】生成元の伝票Noを転送します"
            Case txtKessan.Name
                lblSetumei.Text = "【決算】ふくろうでは通常の仕訳のみなので空白固定となります"
            Case txtDenpyoYmd.Name
                lblSetumei.Text = "【伝票日付】生成元の伝票日付を転送します"
            Case DebitAccountCode.Name
                lblSetumei.Text = "【借方科目】弥生会計の科目名を入力して下さい"
            Case CreditAccountCode.Name
                lblSetumei.Text = "【貸方科目】弥生会計の科目名を入力して下さい"
            Case chkKariHjoFl.Name
                ' The OFF half of the text depends on whether the debit auxiliary box is visible
                ' right now: when shown, OFF means the name can be typed; when hidden, OFF means a
                ' blank is used. The credit case below follows the same rule.
                Dim wkStr As String = "【借方補助使用フラッグ】チェックON=弥生補助をコンバートします。"
                If DebitAuxiliaryText.Visible = True Then
                    wkStr = wkStr & "OFF=借方補助名の入力可になります"
                Else
                    wkStr = wkStr & "OFF=借方補助はSPACEとして処理されます"
                End If
                lblSetumei.Text = wkStr
            Case DebitAuxiliaryText.Name
                lblSetumei.Text = "【借方補助】省略または弥生会計の補助科目名を入力して下さい"
            Case chkKasiHjoFl.Name
                Dim wkStr As String = "【貸方補助使用フラッグ】チェックON=弥生補助をコンバートします。"
                If CreditAuxiliaryText.Visible = True Then
                    wkStr = wkStr & "OFF=貸方補助名の入力可になります"
                Else
                    wkStr = wkStr & "OFF=貸方補助はSPACEとして処理されます"
                End If
                lblSetumei.Text = wkStr
            Case CreditAuxiliaryText.Name
                lblSetumei.Text = "【貸方補助】省略または弥生会計の補助科目名を入力して下さい"
            ' Split-field help appends text stored by SetBunKmkVisible, so it reflects the split
            ' type most recently chosen for that side, or the initialized text if none was chosen.
            Case chkKariBunFl.Name
                lblSetumei.Text = "【借方科目分割フラッグ】" & m_BunKmkSetumei.Kari.SplitFlag
            Case txtKariBunKmk1.Name
                lblSetumei.Text = "【借方分割科目1】" & m_BunKmkSetumei.Kari.FirstAccount
            Case txtKariBunKmk2.Name
                lblSetumei.Text = "【借方分割科目2】" & m_BunKmkSetumei.Kari.SecondAccount
            Case chkKasiBunFl.Name
                lblSetumei.Text = "【貸方科目分割フラッグ】" & m_BunKmkSetumei.Kasi.SplitFlag
            Case txtKasiBunKmk1.Name
                lblSetumei.Text = "【貸方分割科目1】" & m_BunKmkSetumei.Kasi.FirstAccount
            Case txtKasiBunKmk2.Name
                lblSetumei.Text = "【貸方分割科目2】" & m_BunKmkSetumei.Kasi.SecondAccount
            Case chkKariBmnFl.Name
                lblSetumei.Text = "【借方部門使用フラッグ】チェックON=部課マスタ.弥生部門をコンバートします。OFF=借方部門名の入力可になります"
            Case txtKariBmn.Name
                lblSetumei.Text = "【借方部門】省略または弥生会計の部門名を入力して下さい"
            Case chkKasiBmnFl.Name
                lblSetumei.Text = "【貸方部門使用フラッグ】チェックON=部課マスタ.弥生部門をコンバートします。OFF=貸方部門名の入力可になります"
            Case txtKasiBmn.Name
                lblSetumei.Text = "【貸方部門】省略または弥生会計の部門名を入力して下さい"
            Case txtKariZeiKbn.Name
                lblSetumei.Text = "【借方税区分】弥生会計で登録されている名称を入力して下さい"
            Case txtKasiZeiKbn.Name
                lblSetumei.Text = "【貸方税区分】弥生会計で登録されている名称を入力して下さい"
            Case txtKariGak.Name
                lblSetumei.Text = "【借方金額】システムで設定します"
            Case txtKasiGak.Name
                lblSetumei.Text = "【貸方金額】システムで設定します"
            Case txtKariZei.Name
                lblSetumei.Text = "【借方消費税】システムで設定します"
            Case txtKasiZei.Name
                lblSetumei.Text = "【貸方消費税】システムで設定します"
            ' Both zero-tax check boxes share one message, listed together in a single case.
            Case chkKariZeiZero.Name, chkKasiZeiZero.Name
                lblSetumei.Text = "【消費税を設定しない】仕訳データの消費税をシステムで設定しません。(０固定になります)"
            Case DescriptionText.Name
                lblSetumei.Text = "【摘要】省略時はシステムで設定しますが、入力した場合はそちらを優先します"
            Case txtBangou.Name
                lblSetumei.Text = "【番号】生成元の手形Noを転送します"
            Case txtKijitu.Name
                lblSetumei.Text = "【期日】生成元の手形期日を転送します"
            Case cboToriType.Name
                lblSetumei.Text = "【取引タイプ】リストから選択して下さい"
            Case cboSeiseimoto.Name
                lblSetumei.Text = "【生成元】ふくろうでは空白固定となります"
            Case cboFusen1.Name, cboFusen2.Name
                lblSetumei.Text = "【付箋1,2】リストから選択して下さい"
            Case cboTyousei.Name
                lblSetumei.Text = "【調整】リストから選択して下さい"
            Case txtMemo.Name
                lblSetumei.Text = "【仕訳メモ】全角90文字、半角180文字まで入力できます"
            Case btnOk.Name
                lblSetumei.Text = "【OK】入力/変更内容を反映して主画面に戻ります"
            Case btnCancel.Name
                lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して主画面に戻ります"
        End Select
    End Sub

    ''' <summary>
    ''' 指定されたコンテナ上のすべてのコントローラの使用不可/可能を設定する
    ''' </summary>
    ''' <param name="PI_Container">対象コンテナ</param>
    ''' <remarks></remarks>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, PI_ChildEnabled As Boolean)
        ' Only direct children are visited here; nested controls are reached through the Panel and
        ' GroupBox recursion below.
        For Each f_Ctrl As Control In PI_Container.Controls
            ' TypeName returns the runtime class name. A control therefore matches only when its
            ' class is named exactly as listed; subclasses under other names and types such as
            ' Label are left unchanged.
            Select Case TypeName(f_Ctrl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    f_Ctrl.Enabled = PI_ChildEnabled
                ' Containers keep their own Enabled state and only their listed children change,
                ' so a Panel stays enabled while its buttons inside are disabled.
                Case "Panel", "GroupBox"
                    If f_Ctrl.HasChildren Then SetChildCtrlEnabled(f_Ctrl, PI_ChildEnabled)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' 指定されたコントロール上のすべてのコントローラの変更状態を初期化する
    ''' </summary>
    ''' <param name=PI_Container>対象コンテナ配列</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)
        ' Each container passed is handled in turn; an empty argument list does nothing.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                ' Only the five listed input types have Modified reset; check boxes, radios and
                ' buttons are skipped.
                Select Case TypeName(ctl)
                    Case "Ctl_GcColorText"
                        CType(ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        ' Recursing with a single container reuses the ParamArray path for nested
                        ' panels and group boxes.
                        If ctl.HasChildren Then InitChildCtrlModified(ctl)
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' OkボタンのUIを更新して使用できるようにする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeOkBtnStateToCanUse()
        ' Enables OK only on an editable form and never disables it, so calling it after each
        ' change is harmless once the button is on.
        If m_CanEdit = True Then
            If btnOk.Enabled = False Then
                btnOk.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK処理(入力内容を反映して画面を閉じる)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubOkSyori()
        Dim wkMsg As String = ""
        Dim wkFocCtrl As Control = Nothing
        Dim objYayoiKmk As YayoiJournalRepository.YayoiJournalRecord = New YayoiJournalRepository.YayoiJournalRecord
        Dim bResultOk As Boolean = False
        Try
            ' Disabling the whole form blocks clicks and key input while validation and the copy
            ' run, so OK cannot be triggered a second time mid-way.
            Me.Enabled = False

            ' A nonzero result from ErrCheck skips the copy. The Finally block then focuses
            ' wkFocCtrl and shows wkMsg, so whatever ErrCheck leaves in them decides where the
            ' user lands and what they read.
            If ErrCheck(wkFocCtrl, wkMsg) <> 0 Then
                Exit Try
            End If

            ' The banner at g_nDenBnrIdx is marked edited before its record is changed; an
            ' exception after this line leaves the flag set.
            With _voucherBanners(g_nDenBnrIdx)
                .EditedFlag = True

                ' The record is read out, changed and then assigned back at the same index, so the
                ' edits reach the list whether the element is held by value or by reference.
                objYayoiKmk = .AccountList(g_nKmkLstIdx)
                objYayoiKmk.KARI_KMK = DebitAccountCode.Text
                objYayoiKmk.KARI_HJO = DebitAuxiliaryText.Text
                objYayoiKmk.KARI_BMN = txtKariBmn.Text
                objYayoiKmk.KARI_ZEIKBN = txtKariZeiKbn.Text
                objYayoiKmk.KASI_KMK = CreditAccountCode.Text
                objYayoiKmk.KASI_HJO = CreditAuxiliaryText.Text
                objYayoiKmk.KASI_BMN = txtKasiBmn.Text
                objYayoiKmk.KASI_ZEIKBN = txtKasiZeiKbn.Text
                objYayoiKmk.TEKIYOU = DescriptionText.Text
                ' Transaction type and both sticky-note fields keep the selected index, not the
                ' text; the origin and adjustment fields keep the displayed text.
                objYayoiKmk.TORI_TYPE = cboToriType.SelectedIndex
                objYayoiKmk.SEISEIMOTO = cboSeiseimoto.Text
                objYayoiKmk.FUSEN1 = cboFusen1.SelectedIndex
                objYayoiKmk.FUSEN2 = cboFusen2.SelectedIndex
                objYayoiKmk.TYOUSEI = cboTyousei.Text
                objYayoiKmk.MEMO = txtMemo.Text
                ' CInt(True) is -1 and CInt(False) is 0, so multiplying by -1 stores 1 for a
                ' checked box and 0 for an unchecked one; every flag below uses this rule.
                objYayoiKmk.KARI_HJO_FL = CInt(chkKariHjoFl.Checked) * (-1)
                objYayoiKmk.KASI_HJO_FL = CInt(chkKasiHjoFl.Checked) * (-1)
                objYayoiKmk.KARI_BMN_FL = CInt(chkKariBmnFl.Checked) * (-1)
                objYayoiKmk.KASI_BMN_FL = CInt(chkKasiBmnFl.Checked) * (-1)
                objYayoiKmk.KARI_BUN_FL = CInt(chkKariBunFl.Checked) * (-1)
                objYayoiKmk.KASI_BUN_FL = CInt(chkKasiBunFl.Checked) * (-1)
                objYayoiKmk.KARI_BUN_KMK1 = txtKariBunKmk1.Text
                objYayoiKmk.KARI_BUN_KMK2 = txtKariBunKmk2.Text
                objYayoiKmk.KASI_BUN_KMK1 = txtKasiBunKmk1.Text
                objYayoiKmk.KASI_BUN_KMK2 = txtKasiBunKmk2.Text

                objYayoiKmk.KARI_ZEI_ZERO_FL = CInt(chkKariZeiZero.Checked) * (-1)
                objYayoiKmk.KASI_ZEI_ZERO_FL = CInt(chkKasiZeiZero.Checked) * (-1)
                ' IsEdited set and DelChk cleared mark the record as changed and not marked for
                ' deletion.
                objYayoiKmk.IsEdited = True
                objYayoiKmk.DelChk = False
                .AccountList(g_nKmkLstIdx) = objYayoiKmk
                bResultOk = True
            End With
        Catch ex As Exception
            ' On an exception, the message plus the type and method name from the current stack
            ' frame go into wkMsg for the Finally block to show. bResultOk stays false, so the
            ' form stays open.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() &
                    vbNewLine & sf.GetMethod().Name
        Finally

            ' The form is re-enabled before focusing, because a control on a disabled form cannot
            ' take focus.
            Me.Enabled = True
            ' Focus errors are swallowed so they cannot stop the message and close steps that
            ' follow.
            Try
                If Not wkFocCtrl Is Nothing Then
                    If wkFocCtrl.Enabled Then
                        wkFocCtrl.Focus()
                    End If
                End If
                wkFocCtrl = Nothing
            Catch ex As Exception
            End Try

            ' The message is shown while the form is still open, so it appears over this form
            ' before any close.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bResultOk Then
                ' The global OK flag is set before Close so code reacting to the form closing can
                ' tell OK from cancel.
                g_bC81_OkClick = True
                Me.Close()
            End If
        End Try

    End Sub
#End Region


End Class
