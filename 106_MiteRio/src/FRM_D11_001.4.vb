' Handles the focus, key and validation events of this form's header controls. Shared handlers
' cover most fields: focus shows help text and re-expands grpHd, a modification enables the update
' button, and Enter moves focus. txtDenNo starts the Edit_1 and Delete_1 modes; txtJyuNo and
' txtTokskCd start the Add_1 mode. Each of these three copies a queried record into the header
' fields and m_Target, either through its Validating handler or through a lookup dialog opened by
' Space, F4 or an empty Enter, and a confirmed value advances the mode through SubModeEdit_2 or
' SubModeAdd_2. The Validating handlers exit while Modified is False and clear it when they
' finish, so each edit is looked up once even though the KeyDown handlers call them directly.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "変数"


    '課初期値のキーとして使用する事業コード

#End Region

#Region "フォーカス取得・更新（NrmCtl系）"
    ''' <summary>
    ''' Shared GotFocus/Enter handler for the header controls and the function-key buttons; it runs
    ''' for every listed control, including ones that also have their own focus handlers.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As System.Object, e As System.EventArgs) _
        Handles txtDenNo.GotFocus, txtDenYmd.GotFocus, txtSimeYmd.GotFocus, txtTokskCd.GotFocus,
        txtTanCd.GotFocus, txtNounyuCd.GotFocus, txtNounyuNm1.GotFocus, txtAdr2.GotFocus,
        txtAdr1.GotFocus, txtNounyuNm2.GotFocus, txtPostNo.GotFocus, txtTelNo.GotFocus,
        txtTikuCd.GotFocus, txtTokskTno.GotFocus, txtTekiCd.GotFocus, btnMemo.GotFocus,
        txtZeiSum.GotFocus, txtKenmei.GotFocus, chkKeijoFl.GotFocus, pnlGenkakeFl.Enter,
        cboTaxProcFl.GotFocus, txtHaitYmd.GotFocus, txtFaxNo.GotFocus, txtTokskNm2.GotFocus,
        txtTokskNm1.GotFocus, txtGotantou.GotFocus, txtTekiNm1.GotFocus, txtNebiki.GotFocus,
        txtJyuNo.GotFocus, txtTekiNm2.GotFocus, btnVessel.GotFocus, btnShipVia.GotFocus,
        cboVesselNameTitle.GotFocus, cboTuka.GotFocus, txtRate.GotFocus, txtAdr3.GotFocus,
        txtNounyuGotantou.GotFocus, txtAdr4.GotFocus, btnF5.GotFocus, btnF6.GotFocus,
        btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus,
        btnF12.GotFocus

        ' Passes the focused control's name to ShowSetumei with -1, -1 as the remaining arguments.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        ' Date controls get a preset selection on entry; TypeName compares the runtime class name,
        ' so this branch does not match other control classes.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim oDate As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)

            ' An empty date (Value Nothing) gets no selection, which avoids placing a selection in
            ' a control that has no text.
            If Not IsNothing(oDate.Value) Then
                ' Selects two characters starting at offset 4 of the date text, so typing replaces
                ' that part first.
                oDate.SelectionStart = 4
                oDate.SelectionLength = 2
            End If
            oDate = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Header-only focus handler, with a smaller control list than NrmCtl_GotFocus. Both handlers
    ''' run for controls that appear in both lists.
    ''' </summary>
    Private Sub hdCtl_GotFocus(sender As System.Object, e As System.EventArgs) _
        Handles txtDenYmd.GotFocus, txtSimeYmd.GotFocus, txtTanCd.GotFocus, txtNounyuCd.GotFocus,
        txtNounyuNm1.GotFocus, txtAdr2.GotFocus, txtAdr1.GotFocus, txtNounyuNm2.GotFocus,
        txtPostNo.GotFocus, txtTelNo.GotFocus, txtTikuCd.GotFocus, txtTokskTno.GotFocus,
        txtTekiCd.GotFocus, btnMemo.GotFocus, txtKenmei.GotFocus, chkKeijoFl.GotFocus,
        pnlGenkakeFl.Enter, txtHaitYmd.GotFocus, txtFaxNo.GotFocus, txtGotantou.GotFocus,
        txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, btnVessel.GotFocus, btnShipVia.GotFocus,
        cboVesselNameTitle.GotFocus, cboTuka.GotFocus, txtRate.GotFocus, txtAdr3.GotFocus,
        txtNounyuGotantou.GotFocus, txtAdr4.GotFocus
        ' A visible header group whose height is 0 is re-expanded to the stored m_grpHdHeight
        ' whenever one of its controls gains focus. A hidden group, or one that already has a
        ' height, is left alone.
        If grpHd.Visible = True AndAlso grpHd.Height = 0 Then grpHd.Height = m_grpHdHeight
    End Sub

    ''' <summary>
    ''' Watches ModifiedChanged on the editable header fields so that the first real edit unlocks
    ''' the update button.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As System.Object, e As System.EventArgs) _
        Handles txtDenNo.ModifiedChanged, txtDenYmd.ModifiedChanged, txtSimeYmd.ModifiedChanged,
        txtTokskCd.ModifiedChanged, txtTanCd.ModifiedChanged, txtNounyuCd.ModifiedChanged,
        txtNounyuNm1.ModifiedChanged, txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged,
        txtNounyuNm2.ModifiedChanged, txtPostNo.ModifiedChanged, txtTelNo.ModifiedChanged,
        txtTikuCd.ModifiedChanged, txtTokskTno.ModifiedChanged, txtTekiCd.ModifiedChanged,
        txtZeiSum.ModifiedChanged, txtKenmei.ModifiedChanged,
        cboTaxProcFl.ModifiedChanged, txtHaitYmd.ModifiedChanged, txtFaxNo.ModifiedChanged,
        txtTokskNm2.ModifiedChanged, txtTokskNm1.ModifiedChanged, txtGotantou.ModifiedChanged,
        txtTekiNm1.ModifiedChanged, txtNebiki.ModifiedChanged, txtJyuNo.ModifiedChanged,
        txtTekiNm2.ModifiedChanged, cboVesselNameTitle.ModifiedChanged, cboTuka.ModifiedChanged,
        txtRate.ModifiedChanged, txtAdr3.ModifiedChanged, txtNounyuGotantou.ModifiedChanged,
        txtAdr4.ModifiedChanged


        ' Modified is not read through a common base type, so each known control class is cast
        ' explicitly; an unlisted class leaves bModified False and changes nothing.
        Dim bModified As Boolean = False
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModified = CType(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModified = CType(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModified = CType(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModified = CType(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModified = CType(sender, Ctl_GcCdBox).Modified
        End Select

        ' This only enables the button. When Modified drops back to False, for example after
        ' Validating resets it, the button state is not reverted here.
        If bModified Then
            ChangeKosinBtnStateToCanUse()
        End If

    End Sub

    ''' <summary>
    ''' Shared Enter-key navigation for header fields that have no KeyDown logic of their own.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles txtDenYmd.KeyDown, txtSimeYmd.KeyDown, txtNounyuNm1.KeyDown, txtAdr2.KeyDown,
        txtAdr1.KeyDown, txtNounyuNm2.KeyDown, txtPostNo.KeyDown, txtTelNo.KeyDown,
        txtTikuCd.KeyDown, txtTokskTno.KeyDown, btnMemo.KeyDown,
        txtKenmei.KeyDown, chkKeijoFl.KeyDown, radGenkakeFl_Mae.KeyDown, radGenkakeFl_Cash.KeyDown, radGenkakeFl_Kake.KeyDown,
        txtHaitYmd.KeyDown, txtFaxNo.KeyDown, txtTokskNm2.KeyDown, txtTokskNm1.KeyDown,
        txtGotantou.KeyDown, txtTekiNm1.KeyDown, txtNebiki.KeyDown, txtTekiNm2.KeyDown, btnVessel.KeyDown,
        btnShipVia.KeyDown, cboVesselNameTitle.KeyDown, cboTuka.KeyDown,
        txtRate.KeyDown, txtAdr3.KeyDown, txtNounyuGotantou.KeyDown, txtAdr4.KeyDown

        ' While a drop-down is open, Enter belongs to the list selection, so navigation is
        ' skipped.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Shift+Enter moves to the previous control and Enter moves to the next one;
                ' setting Handled stops the key from reaching the control itself.
                Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End Select
    End Sub

    'Keypressで全角スペース入力をキャッチしてKeyDownを実行する
    Private Sub txtNrmCtrl_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtTokskCd.KeyPress, txtTanCd.KeyPress, txtNounyuCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress,
                txtNebiki.KeyPress, txtJyuNo.KeyPress
        ' ChrW(12288) is the full-width (ideographic) space that an IME can produce in place of an
        ' ASCII space. It is swallowed and replayed as a Space key, so the lookup shortcut still
        ' works while full-width input is active.
        If CStr(e.KeyChar) = ChrW(12288) Then
            e.Handled = True
            ' The synthetic event carries no modifiers, so handlers that read e.Shift see False.
            Dim objE As KeyEventArgs = New KeyEventArgs(Keys.Space)
            ' Dispatch is by control name; a control that is wired to this event but not listed
            ' here gets its keystroke swallowed with no action.
            Select Case CType(sender, Control).Name
                Case txtJyuNo.Name
                    txtJyuNo_KeyDown(sender, objE)
                Case txtTokskCd.Name
                    txtTokskCd_KeyDown(sender, objE)
                Case txtTanCd.Name
                    txtTanCd_KeyDown(sender, objE)
                Case txtNounyuCd.Name
                    txtNounyuCd_KeyDown(sender, objE)
                Case txtTekiCd.Name
                    txtTekiCd_KeyDown(sender, objE)
                Case txtZeiSum.Name
                    txtZeiSum_KeyDown(sender, objE)
                Case txtNebiki.Name
                    txtNebiki_KeyDown(sender, objE)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' On leaving a free-text header field, the text is trimmed of leading and trailing spaces, so
    ''' values with only spaces become empty.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtNounyuNm1.Validating, txtAdr2.Validating, txtAdr1.Validating,
                txtNounyuNm2.Validating, txtPostNo.Validating, txtTelNo.Validating,
                txtTokskTno.Validating, txtKenmei.Validating,
                txtFaxNo.Validating, txtTokskNm2.Validating, txtTokskNm1.Validating,
                txtGotantou.Validating, txtTekiNm1.Validating, txtTekiNm2.Validating,
                txtAdr3.Validating, txtNounyuGotantou.Validating, txtAdr4.Validating

        ' The cast assumes every wired control derives from GcTextBox; a different control type
        ' here would raise InvalidCastException.
        Dim oText As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        oText.Text = oText.Text.Trim()
    End Sub

    'BackSpace・Deleteキーでコンボボックスの先頭項目を選択するハンドラ
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown

        ' Back and Delete are ignored while the list is dropped down, so they do not interfere
        ' with the open list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    ' Back or Delete resets the selection to the first item only if the combo is
                    ' enabled, editable and not already at index 0. In every case Handled is set,
                    ' so the key never edits the combo's text.
                    If .Enabled AndAlso (Not (CType(sender, Ctl_GcColorCombo)).ReadOnly) AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        ' Setting Modified by hand marks the programmatic reset as a user change.
                        .Modified = True
                    End If
                End With
        End Select

    End Sub

#End Region

#Region "フォーカス取得・更新（画面項目）"

    ''' <summary>
    ''' Slip-number key handling. Enter follows mode-dependent logic, Space and F4 open the slip
    ''' lookup, and any other key is left unhandled.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtDenNo.KeyDown
        ' Receives the lookup dialog's selection; only Item(0) is read, after a 0 return.
        Dim aryUri As New List(Of FK03Uri.gtypFK03Uri)

        Select Case e.KeyCode
            Case Keys.Enter
                ' GoTo keeps the Enter logic in one block at the end of the method; every Space/F4
                ' path leaves through the Exit Sub before that block.
                GoTo Enter_Pushed
            Case Keys.Space, Keys.F4
                ' A read-only slip field ignores Space/F4, and the key is not marked handled.
                If txtDenNo.ReadOnly = False Then
                    e.Handled = True

                    Dim nReturn As Integer
                    nReturn = FK03Uri.ShowSansyo(Me, aryUri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False,
                                                 FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    ' A 0 return means the user confirmed a row; any other value is treated as
                    ' cancelled and only resets m_bAutoDenpyoBox.
                    If nReturn = 0 Then
                        txtDenNo.Text = aryUri.Item(0).DEN_NO
                        txtDenNo.Modified = False
                        ' In Add_2 only the slip number is taken from the selection; the order,
                        ' customer and tax fields and m_Target stay as they are.
                        If m_Mode <> MyMode.Add_2 Then

                            With aryUri.Item(0)
                                txtJyuNo.Text = .JYU_NO
                                txtJyuNo.Modified = False
                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .TOKSK_NM1
                                txtTokskNm2.Text = .TOKSK_NM2
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With

                            ' m_Target keeps the selected record's DATA_NO and flags; the screen
                            ' only shows the number and names.
                            With m_Target
                                .DATA_NO = aryUri.Item(0).DATA_NO
                                .GENKAKE_FL = aryUri.Item(0).GENKAKE_FL
                                .TAX_PROC_FL = aryUri.Item(0).TAX_PROC_FL
                                .MEMO = aryUri.Item(0).MEMO
                            End With
                        End If

                        ' Records that the slip fields were filled automatically from a lookup,
                        ' and is cleared when the lookup is cancelled.
                        m_bAutoDenpyoBox = True

                        ' From the first step of Edit or Delete, a confirmed lookup moves directly
                        ' to the matching second step. In other modes the fields are filled but
                        ' the mode does not change.
                        If m_Mode = MyMode.Edit_1 Then
                            SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            SubModeEdit_2(MyMode.Delete_2)
                        End If
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
            Case Else
                ' Other keys keep their default behaviour; Handled is never set on this path.
                GoTo Exit_Sub
        End Select

        Exit Sub

Enter_Pushed:
        ' In Edit_1/Delete_1, Enter first resolves the typed number by calling Validating directly
        ' (its event argument is unused). If the field is still empty after that, the lookup
        ' opens. Example: a number that matches no slip is cleared by Validating, the lookup
        ' opens, and a cancel leaves the mode unchanged with focus still here.
        If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then

            e.Handled = True

            '伝票№を指定して伝票情報自動表示
            txtDenNo_Validating(sender, Nothing)

            'まだ画面項目に情報が無ければ参照表示へ
            If Trim(txtDenNo.Text) = "" Then
                '参照表示
                Dim nReturn As Integer
                ' Same dialog call and arguments as the Space/F4 path.
                nReturn = FK03Uri.ShowSansyo(Me, aryUri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False,
                                             FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' Unlike the Space/F4 path, this branch always copies the order, customer and tax
                ' fields, because it only runs in Edit_1 or Delete_1.
                If nReturn = 0 Then
                    '確定
                    With aryUri.Item(0)
                        txtDenNo.Text = .DEN_NO
                        txtDenNo.Modified = False
                        txtJyuNo.Text = .JYU_NO
                        txtJyuNo.Modified = False
                        txtTokskCd.Text = .TOKSK_CD
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    End With

                    With m_Target
                        .DATA_NO = aryUri.Item(0).DATA_NO
                        .GENKAKE_FL = aryUri.Item(0).GENKAKE_FL
                        .TAX_PROC_FL = aryUri.Item(0).TAX_PROC_FL
                        .MEMO = aryUri.Item(0).MEMO
                    End With

                    m_bAutoDenpyoBox = True
                Else
                    m_bAutoDenpyoBox = False
                End If
            End If

            '伝票№が入っていれば明細部へ遷移
            If Trim(txtDenNo.Text) <> "" Then
                ' Only Edit_1 and Delete_1 reach this point, so anything other than Edit_1 here
                ' means Delete_1.
                If m_Mode = MyMode.Edit_1 Then
                    SubModeEdit_2(MyMode.Edit_2)
                Else
                    SubModeEdit_2(MyMode.Delete_2)
                End If
            End If
        Else
            ' In every other mode, Enter on the slip field behaves like ordinary Tab navigation.
            e.Handled = True
            Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End If

Exit_Sub:
    End Sub

    ''' <summary>
    ''' Resolves a typed slip number to one record. It also runs when called directly from
    ''' txtDenNo_KeyDown, and it uses m_clsUri's shared condition object, which it reinitializes
    ''' each time.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDenNo.Validating
        Dim sErrMsg As String = ""
        Dim nRslt As Integer
        Dim typUri As New List(Of CLS_D11_Uri.gtypUriHd)

        ' Unedited text is not re-queried, which also stops a repeat query when Enter calls this
        ' and then normal focus validation runs again.
        If txtDenNo.Modified = False Then
            Exit Sub
        End If

        ' Only the first step of Edit and Delete queries the database; in other modes the number
        ' is just trimmed.
        Select Case m_Mode
            Case MyMode.Edit_1, MyMode.Delete_1
                ' An empty number clears the dependent fields and m_Target without querying.
                If txtDenNo.Text <> "" Then
                    With m_clsUri.m_Joken
                        .Initialize()
                        .DenNo_Fr = txtDenNo.Text
                        .DenNo_To = txtDenNo.Text
                        ' Setting the from and to values to the same number gives an exact match.
                        ' The descending sort puts the newest DEN_YMD first, then the highest
                        ' DATA_NO, so row 0 is the latest slip when the number is used more than
                        ' once.
                        .OrderBy = "UH.DEN_YMD DESC, UH.DATA_NO DESC"
                        nRslt = m_clsUri.GetDenpyoLst(typUri, sErrMsg, True)
                    End With

                    ' On success, nIdx stays 0 (the latest row) unless ShowSansyoForDenNo changes
                    ' it while showing the duplicates.
                    If nRslt = 0 Then
                        Dim nIdx As Integer = 0
                        ' The picker is shown only for duplicates; a single match is taken without
                        ' asking.
                        If typUri.Count > 1 Then
                            ShowSansyoForDenNo(typUri, nIdx)
                        End If
                        With typUri.Item(nIdx)
                            txtDenNo.Text = .DEN_NO
                            txtJyuNo.Text = .JYU_NO
                            txtJyuNo.Modified = False
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With
                        With m_Target
                            .DATA_NO = typUri.Item(nIdx).DATA_NO
                            .GENKAKE_FL = typUri.Item(nIdx).GENKAKE_FL
                            .TAX_PROC_FL = typUri.Item(nIdx).TAX_PROC_FL
                            .MEMO = typUri.Item(nIdx).MEMO
                        End With
                    Else
                        ' Any nonzero result clears the slip, order, customer and tax fields and
                        ' resets m_Target, so no stale record is kept.
                        txtDenNo.Text = ""
                        txtJyuNo.Text = ""
                        txtJyuNo.Modified = False
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                        m_Target.Initialize()
                        ' Result 15 still clears the fields but shows no message; every other
                        ' failure code shows sErrMsg.
                        If nRslt <> 15 Then
                            MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                Else
                    txtDenNo.Text = ""
                    txtJyuNo.Text = ""
                    txtJyuNo.Modified = False
                    txtTokskCd.Text = ""
                    txtTokskCd.Modified = False
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                    m_Target.Initialize()
                End If
            ' Add modes and second-step modes only trim the slip number.
            Case Else
                With txtDenNo
                    .Text = .Text.Trim()
                End With
        End Select

        ' Clears the edit flag that the text assignments above follow, so the early exit at the
        ' top applies until the user types again.
        txtDenNo.Modified = False
    End Sub


    ''' <summary>
    ''' Order-number key handling. Space and F4 open the order lookup, and Enter applies the Add_1
    ''' rules.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtJyuNo.KeyDown
        Dim aryJyu As New List(Of FK03Jyu.gtypFK03Jyu)

        Select Case e.KeyCode
            Case Keys.Enter
                GoTo Enter_Pushed
            Case Keys.Space, Keys.F4
                If txtJyuNo.ReadOnly = False Then
                    e.Handled = True

                    Dim nReturn As Integer
                    ' The SyukkaFl.Mi initial condition is passed. The fifth argument is True only
                    ' if the user has both the use right and the view right for
                    ' m_nKyokaKbn_JyuDsp; And evaluates both calls.
                    nReturn = FK03Jyu.ShowSansyo(Me, aryJyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, False,
                                                 FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp),
                                                 FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If nReturn = 0 Then
                        '確定
                        With aryJyu.Item(0)
                            txtJyuNo.Text = .JYU_NO
                            txtJyuNo.Modified = False
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With

                        With m_Target
                            .JDATA_NO = aryJyu.Item(0).JDATA_NO
                            .GENKAKE_FL = aryJyu.Item(0).GENKAKE_FL
                            .TAX_PROC_FL = aryJyu.Item(0).TAX_PROC_FL
                        End With

                        '手入力は抑止
                        txtTokskCd.ReadOnly = True

                        ' Once an order is confirmed, the customer is locked to the order's
                        ' customer and the form enters the second Add step. The current mode is
                        ' not checked here, only ReadOnly.
                        SubModeAdd_2()
                    End If
                End If
            Case Else
                GoTo Exit_Sub
        End Select
        Exit Sub

Enter_Pushed:
        ' Enter only does lookups in Add_1; in every other mode it falls through to the navigation
        ' at the end.
        If m_Mode = MyMode.Add_1 Then
            '受注№指定コードから
            txtJyuNo_Validating(sender, Nothing)

            ' When the order number is required (gunyURI_HISSU_JYUNO = Ari) and still empty after
            ' validation, the lookup is forced. Handled is set first, so a cancelled lookup leaves
            ' focus here instead of moving on.
            If FK01.gunyURI_HISSU_JYUNO = FKDef.genmKyokaKbn.Ari And Trim(txtJyuNo.Text) = "" Then
                e.Handled = True
                Dim nReturn As Integer
                nReturn = FK03Jyu.ShowSansyo(Me, aryJyu, FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi, False,
                                             FK01.FK01_Kengen_CanUse(m_nKyokaKbn_JyuDsp) And FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_JyuDsp),
                                             FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                If nReturn = 0 Then
                    '確定
                    With aryJyu.Item(0)
                        txtJyuNo.Text = .JYU_NO
                        txtJyuNo.Modified = False
                        txtTokskCd.Text = .TOKSK_CD
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    End With

                    With m_Target
                        .JDATA_NO = aryJyu.Item(0).JDATA_NO
                        .GENKAKE_FL = aryJyu.Item(0).GENKAKE_FL
                        .TAX_PROC_FL = aryJyu.Item(0).TAX_PROC_FL
                    End With
                End If
            End If

            ' Any non-empty order number, whether typed or selected, starts Add_2.
            If Trim(txtJyuNo.Text) <> "" Then
                e.Handled = True
                SubModeAdd_2()
            End If
        End If

        ' Handled is still False only when nothing above consumed the key. Example: in Add_1 with
        ' the order not required and the field empty, Enter just moves on to the next control.
        If e.Handled = False Then
            e.Handled = True
            Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End If

Exit_Sub:
    End Sub
    ''' <summary>
    ''' Only in Add_1 and when the order number is not required, typing or clearing an order number
    ''' locks or unlocks the customer code, so the customer comes either from the order or from
    ''' manual entry. With the order required, this handler does nothing.
    ''' </summary>
    Private Sub txtJyuNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtJyuNo.TextChanged
        If m_Mode = MyMode.Add_1 AndAlso FK01.gunyURI_HISSU_JYUNO <> FKDef.genmKyokaKbn.Ari Then
            If Trim(txtJyuNo.Text) = "" Then
                txtTokskCd.ReadOnly = False
            Else
                txtTokskCd.ReadOnly = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resolves a typed order number in Add_1, in the same way that txtDenNo_Validating resolves
    ''' slip numbers.
    ''' </summary>
    Private Sub txtJyuNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtJyuNo.Validating
        Dim sErrMsg As String = ""
        Dim nRslt As Integer
        Dim typJyu As New List(Of CLS_D06_Jyu.gtypJyuHd)

        If txtJyuNo.Modified = False Then
            Exit Sub
        End If

        Select Case m_Mode
            Case MyMode.Add_1
                ' An empty order number clears only JDATA_NO; the customer and tax fields are
                ' kept.
                If txtJyuNo.Text <> "" Then
                    With m_clsJyu.m_Joken
                        .Initialize()
                        .JyuNo_Fr = txtJyuNo.Text
                        .JyuNo_To = txtJyuNo.Text
                        ' The newest DEN_YMD comes first, then the highest JDATA_NO, so row 0 is
                        ' used when there is one match or when the picker leaves nIdx at 0.
                        .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"
                        nRslt = m_clsJyu.GetDenpyoLst(typJyu, sErrMsg, True)
                    End With

                    If nRslt = 0 Then
                        Dim nIdx As Integer = 0
                        If typJyu.Count > 1 Then
                            ShowSansyoForJyuNo(typJyu, nIdx)
                        End If

                        With typJyu.Item(nIdx)
                            txtJyuNo.Text = .JYU_NO
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With

                        With m_Target
                            .JDATA_NO = typJyu.Item(nIdx).JDATA_NO
                            .GENKAKE_FL = typJyu.Item(nIdx).GENKAKE_FL
                            .TAX_PROC_FL = typJyu.Item(nIdx).TAX_PROC_FL
                        End With
                    Else
                        ' A failed lookup clears the order and customer fields, resets the tax
                        ' combo to SeiqSoto and reinitializes m_Target; result 15 is the one
                        ' failure that shows no message.
                        txtJyuNo.Text = ""
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""
                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                        m_Target.Initialize()
                        If nRslt <> 15 Then
                            MessageBox.Show(sErrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                Else
                    txtJyuNo.Text = ""
                    m_Target.JDATA_NO = 0
                End If
        End Select

        ' Outside Add_1 nothing is queried, but the flag is still reset.
        txtJyuNo.Modified = False
    End Sub

    ''' <summary>
    ''' Double-clicking the customer code opens the customer master program with the trimmed code,
    ''' only if the user has the use right for m_nKyokaKbn_TokMst; the call does not wait for that
    ''' program.
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(sender As System.Object, e As System.EventArgs) Handles txtTokskCd.DoubleClick
        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
            KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim())
        End If
    End Sub

    ''' <summary>
    ''' F3 opens the customer master, Enter applies the Add_1 rules, and Space/F4 opens the customer
    ''' search.
    ''' </summary>
    Private Sub txtTokskCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown
        ' Captures the text before any search or validation changes it, so it can seed the search
        ' list's starting code.
        Dim sTmp As String = txtTokskCd.Text
        Select Case e.KeyCode
            Case Keys.F3
                If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
                    e.Handled = True
                    KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim())
                End If
            Case Keys.Enter
                GoTo Enter_Pushed
            Case Keys.Space, Keys.F4
                If txtTokskCd.ReadOnly = False Then
                    e.Handled = True
                    FK02.gusrFK02_TokskCdTop = sTmp
                    ' The search is limited to entries with SiyoOn and uses m_sKnskInitJigyouCd. A
                    ' 0 return means a customer was chosen, and that code is loaded again through
                    ' GetTokskStruct into m_Toksk before any field is filled.
                    If FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        If GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                            With m_Toksk
                                txtTokskCd.Text = .CD.Trim()
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .NM1.Trim()
                                txtTokskNm2.Text = .NM2.Trim()
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With

                            With m_Target
                                .GENKAKE_FL = m_Toksk.GENKAKE_FL
                                .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                            End With

                            ' Space/F4 starts Add_2 in any mode, as long as the field is editable.
                            SubModeAdd_2()
                        End If
                    End If
                End If
            Case Else
                GoTo Exit_Sub
        End Select
        Exit Sub

Enter_Pushed:
        ' Enter only does the lookup in Add_1 while the code is editable. When an order has locked
        ' the customer, Enter just moves focus.
        If m_Mode = MyMode.Add_1 AndAlso txtTokskCd.ReadOnly = False Then
            e.Handled = True
            '得意先№指定コードから
            txtTokskCd_Validating(sender, Nothing)

            ' Validation clears an unknown code, so an empty field here means either nothing was
            ' typed or the code was invalid; both cases open the search, seeded with the original
            ' text.
            If Trim(txtTokskCd.Text) = "" Then
                FK02.gusrFK02_TokskCdTop = sTmp
                If FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                    If GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                        With m_Toksk
                            txtTokskCd.Text = .CD.Trim()
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .NM1.Trim()
                            txtTokskNm2.Text = .NM2.Trim()
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With

                        With m_Target
                            .GENKAKE_FL = m_Toksk.GENKAKE_FL
                            .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                        End With
                    End If
                End If
            End If

            ' Handled was set at the start of this block, so when the field is still empty (search
            ' cancelled) focus stays on the customer code.
            If Trim(txtTokskCd.Text) <> "" Then
                SubModeAdd_2()
            End If
        End If

        If e.Handled = False Then
            e.Handled = True
            Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
        End If

Exit_Sub:

    End Sub

    ''' <summary>
    ''' Resolves a typed customer code through GetTokskStruct. Unlike the other two Validating
    ''' handlers, it runs in every mode.
    ''' </summary>
    Private Sub txtTokskCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating

        If txtTokskCd.Modified = False Then
            Exit Sub
        End If

        ' A known code fills the names and tax combo and copies its GENKAKE_FL and TAX_PROC_FL
        ' into m_Target.
        If txtTokskCd.Text <> "" Then
            If GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then
                With m_Toksk
                    txtTokskCd.Text = .CD.Trim()
                    txtTokskNm1.Text = .NM1.Trim()
                    txtTokskNm2.Text = .NM2.Trim()
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                End With

                With m_Target
                    .GENKAKE_FL = m_Toksk.GENKAKE_FL
                    .TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                End With
            Else
                ' An unknown or empty code clears the code and names and resets the tax combo to
                ' SeiqSoto, but leaves m_Target's flags unchanged.
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            End If
        Else
            txtTokskCd.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
        End If
        ' Resetting the flag stops the same code from being looked up again until it is edited.
        txtTokskCd.Modified = False
    End Sub

#End Region

End Class
