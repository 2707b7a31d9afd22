' Handles the header fields of the expense voucher form: the voucher number, supplier, staff and
' summary codes, the allocation-target voucher number, the amounts and expense-type radios,
' re-allocation, the cash/credit choice and the memo. Each code field follows one pattern. The
' Validating handler acts only when Modified is set, and clears Modified afterwards. The Enter
' handler calls that Validating with a Nothing argument and then moves focus, so the real
' Validating that follows finds nothing to do. m_Target holds the loaded voucher's keys and flags,
' and later edits change it. m_clsSir.m_Joken is a search-condition block shared by two lookups,
' so each lookup re-initializes it before use. User changes that alter the voucher call
' ChangeKosinBtnStateToCanUse.
Option Explicit On
Option Strict On

Imports GrapeCity.Win.Editors

' ヘッダ部コード欄のキー／検証イベント（NrmCtrl_DropDownOpening・txtNrmCtrl_KeyPress・txtDenNo_KeyDown から呼ばれる）
Partial Public Class FRM_D33_001

    ''' <summary>伝票No Validating：修正・削除モードで入力された伝票Noの輸出入経費伝票を読み込む</summary>
    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDenNo.Validating
        Dim lstHead As New List(Of CLS_D31_Sir.gtypSirHd)
        Dim strErrMsg As String = ""

        ' Runs only after the user edits the field. Modified is reset at the end, so leaving the
        ' field again without typing does no second lookup.
        If Not txtDenNo.Modified Then Exit Sub
        ' Only the first stage of edit or delete mode loads a voucher. In every other mode, a
        ' typed number is left as it is.
        If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then Exit Sub
        If Trim(txtDenNo.Text) = "" Then Exit Sub

        With m_clsSir.m_Joken
            ' The condition block is shared with txtSirDenNo_Validating, so leftover conditions
            ' from that search must be cleared first.
            .Initialize()
            ' Setting the same number as both From and To turns the range search into an
            ' exact-number match.
            .DenNo_Fr = Trim(txtDenNo.Text)
            .DenNo_To = Trim(txtDenNo.Text)
            '■仕入伝票区分フラグ（前伝票・後伝票と同じ）
            .SirDenTypeFl = 1
            ' Newest first, so row 0 is the most recent voucher when the number matches more than
            ' one.
            .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
        End With

        ' A zero result means at least one voucher was found. With exactly one match, intRow stays
        ' 0.
        If m_clsSir.GetDenpyoLst(lstHead, strErrMsg, True) = 0 Then
            Dim intRow As Integer = 0
            ' With several matches, ShowSansyoForDenNo is given the list and intRow so the user
            ' can choose among them.
            If lstHead.Count > 1 Then
                ShowSansyoForDenNo(lstHead, intRow)
            End If
            With lstHead(intRow)
                txtDenNo.Text = CStr(.DEN_NO)
                txtSirskCd.Text = .SIRSK_CD
                ' Clearing Modified stops txtSirskCd_Validating from looking the code up again and
                ' overwriting the loaded names.
                txtSirskCd.Modified = False
                txtSirskNm1.Text = .SIRSK_NM1
                txtSirskNm2.Text = .SIRSK_NM2
                ' An ImportCost voucher selects the purchase side, and any other type selects the
                ' sales side. This radio later decides whether txtSirDenNo searches purchase or
                ' sales vouchers.
                If .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.ImportCost Then
                    radHaifu_Sir.Checked = True
                Else
                    radHaifu_Uri.Checked = True
                End If
            End With
            With m_Target
                ' Both SIR_DATA_NO and URI_DATA_NO are copied, whichever side is selected.
                .DATA_NO = lstHead(intRow).DATA_NO
                .GENKAKE_FL = lstHead(intRow).GENKAKE_FL
                .MEMO = lstHead(intRow).MEMO
                .SIR_DATA_NO = lstHead(intRow).SIR_DATA_NO
                .URI_DATA_NO = lstHead(intRow).URI_DATA_NO
            End With
        Else
            ' 該当なし（またはエラー）：番号を消し、呼び出し元が参照画面を開く
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Blanking the number and resetting m_Target keeps stale keys from a previous voucher
            ' from surviving a failed lookup.
            txtDenNo.Text = ""
            m_Target.Initialize()
        End If
        txtDenNo.Modified = False
        ' Tab などで離れた時（Enter からは e なしで呼ばれ、Enter 側で開く）も Enter と同じく伝票を開く。フォーカスの移動が済んでから
        If e IsNot Nothing AndAlso Trim(txtDenNo.Text) <> "" Then
            Dim nextMode As MyMode = If(m_Mode = MyMode.Edit_1, MyMode.Edit_2, MyMode.Delete_2)
            ' BeginInvoke queues the mode change to run after this Validating event and the focus
            ' move have finished.
            Me.BeginInvoke(New Action(Sub() SubModeEdit_2(nextMode)))
        End If
    End Sub

    ''' <summary>仕入先コード KeyDown：Enter＝確定（新規時は次段階へ）、Space/F4＝仕入先検索、F3＝仕入先登録</summary>
    Private Sub txtSirskCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSirskCd.KeyDown
        ' The typed text is kept before any lookup rewrites the field, and it is passed as the
        ' starting code for the search screen.
        Dim sSirskCd As String = txtSirskCd.Text

        Select Case e.KeyCode
            Case Keys.Enter
                ' Only in the first stage of add mode does Enter confirm the supplier and advance
                ' the screen.
                If m_Mode = MyMode.Add_1 AndAlso Not txtSirskCd.ReadOnly Then
                    e.Handled = True
                    ' 入力されたコードを引く。無ければ検索画面
                    If Trim(txtSirskCd.Text) = "" OrElse Not SetSirskFromCode(Trim(txtSirskCd.Text)) Then
                        FK02.gusrFK02_SirskCdTop = sSirskCd
                        If FK02.FK02_Search_Sirsk(txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                            SetSirskFromCode(FK02.gusrFK02_Sirsk.SIRSK_CD)
                        End If
                    End If
                    ' The screen advances only if a code ended up in the field. If the search is
                    ' cancelled on a blank field, the screen stays in Add_1.
                    If Trim(txtSirskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If
                End If
                ' Enter in any other case only moves focus. Because the direction is Not e.Shift,
                ' Shift+Enter moves backwards.
                If Not e.Handled Then
                    e.Handled = True
                    SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
                End If

            Case Keys.F3
                'マスタメンテナンス起動
                If FK01_Kengen_CanUse(m_nKyokaKbn_SirMst) Then
                    e.Handled = True
                    KickMstExe_NoWait("仕入先登録", C_SIRMST_PGID, C_SIRMST_EXENAME, txtSirskCd.Text.Trim)
                End If

            Case Keys.Space, Keys.F4
                If Not txtSirskCd.ReadOnly Then
                    e.Handled = True
                    FK02.gusrFK02_SirskCdTop = sSirskCd
                    If FK02.FK02_Search_Sirsk(txtSirskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = 0 Then
                        SetSirskFromCode(FK02.gusrFK02_Sirsk.SIRSK_CD)
                    End If
                End If
        End Select
    End Sub

    ''' <summary>仕入先を読み込み、コード・名称を表示する。見つかれば True</summary>
    Private Function SetSirskFromCode(ByVal PI_SirskCd As String) As Boolean
        ' A non-zero result returns False and leaves the fields untouched. On success, m_Sirsk
        ' holds the supplier that is displayed.
        If GetSirskStruct(PI_SirskCd, "", MstDef.defFindSiyoKbn.SiyoOn) <> 0 Then Return False
        With m_Sirsk
            txtSirskCd.Text = .CD.Trim
            ' Prevents the supplier Validating from repeating this lookup.
            txtSirskCd.Modified = False
            txtSirskNm1.Text = .NM1.Trim
            txtSirskNm2.Text = .NM2.Trim
        End With
        Return True
    End Function

    ''' <summary>仕入先コード Validating：Enter と同じくコードを引く（無ければコード・名称を消す）</summary>
    Private Sub txtSirskCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSirskCd.Validating
        If txtSirskCd.Modified AndAlso Not txtSirskCd.ReadOnly Then
            ' Unlike Enter, a failed lookup opens no search screen. It clears the code and both
            ' names.
            If Trim(txtSirskCd.Text) = "" OrElse Not SetSirskFromCode(Trim(txtSirskCd.Text)) Then
                txtSirskCd.Text = ""
                txtSirskNm1.Text = ""
                txtSirskNm2.Text = ""
            End If
            txtSirskCd.Modified = False
        End If
    End Sub

    ''' <summary>担当者コード KeyDown：Space/F4＝担当者検索、Enter＝次項目</summary>
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtTanCd.ReadOnly Then Exit Sub
                e.Handled = True
                ' A non-zero result, such as a cancelled search, keeps the current staff member.
                If FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then Exit Sub
                ' The update button is enabled only when the chosen code differs from the one
                ' already shown.
                If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With

            Case Keys.Enter
                e.Handled = True
                ' Validating runs before the focus move, so the lookup result is displayed first
                ' and Modified is already cleared for the real Validating.
                txtTanCd_Validating(sender, Nothing)
                SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>担当者コード Validating（Enter からも呼ぶ）：入力されたコードを引く（無ければ消す）</summary>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        If txtTanCd.Modified AndAlso Not txtTanCd.ReadOnly Then
            ' A blank or unknown code initializes m_Tanto, and the display then shows whatever
            ' that initialized record holds. This path does not enable the update button.
            If Trim(txtTanCd.Text) <> "" AndAlso FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                m_Tanto = FK02.gusrFK02_Tanto
            Else
                m_Tanto.Initialize()
            End If
            With m_Tanto
                txtTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
            End With
            txtTanCd.Modified = False
        End If
    End Sub

    ''' <summary>摘要コード KeyDown：Space/F4＝摘要検索、Enter＝次項目</summary>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtTekiCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtTekiCd.ReadOnly Then Exit Sub
                e.Handled = True
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then Exit Sub
                ' As with staff, the update button is enabled only when the selected code differs
                ' from the current text.
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With

            Case Keys.Enter
                e.Handled = True
                txtTekiCd_Validating(sender, Nothing)
                SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>摘要コード Validating（Enter からも呼ぶ）：入力されたコードを引く（無ければコードと摘要を消す）</summary>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        ' A blank code skips the whole block, so the names and the Modified flag stay as they are.
        If txtTekiCd.Modified AndAlso Not txtTekiCd.ReadOnly AndAlso Trim(txtTekiCd.Text) <> "" Then
            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            Else
                txtTekiCd.Text = ""
                txtTekiNm1.Text = ""
                txtTekiNm2.Text = ""
            End If
            txtTekiCd.Modified = False
        End If
    End Sub

    ''' <summary>配賦先伝票No KeyDown：Space/F4＝配賦先（仕入／売上）伝票検索、Enter＝番号で配賦先伝票を引く</summary>
    Private Sub txtSirDenNo_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSirDenNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtSirDenNo.ReadOnly Then Exit Sub
                e.Handled = True
                ' The purchase/sales radio picks which voucher lookup screen is used. Only the key
                ' for that side is written to m_Target.
                If radHaifu_Sir.Checked Then
                    Dim lstSir As New List(Of FK03Sir.gtypFK03Sir)
                    FK03Sir.EndSansyo()
                    ' The two type flags are combined with Or, so both normal and locked purchase
                    ' vouchers are listed. Only the first returned row is used.
                    If FK03Sir.ShowSansyo(Me, lstSir, FK03Sir.genmFK03SirDenTypeBit.Normal Or FK03Sir.genmFK03SirDenTypeBit.Lock) = 0 AndAlso lstSir.Count > 0 Then
                        txtSirDenNo.Text = CStr(lstSir(0).DEN_NO)
                        txtSirDenNo.Modified = False
                        m_Target.SIR_DATA_NO = lstSir(0).DATA_NO
                        SubSirDenNoChanged()
                    End If
                Else
                    Dim lstUri As New List(Of FK03Uri.gtypFK03Uri)
                    FK03Uri.EndSansyo()
                    If FK03Uri.ShowSansyo(Me, lstUri) = 0 AndAlso lstUri.Count > 0 Then
                        txtSirDenNo.Text = CStr(lstUri(0).DEN_NO)
                        txtSirDenNo.Modified = False
                        m_Target.URI_DATA_NO = lstUri(0).DATA_NO
                        SubUriDenNoChanged()
                    End If
                End If
                ' Runs whether or not a voucher was chosen, and brings this form back to the front
                ' after the lookup screen.
                FK01_FncToTopGamen(Me.Handle, "")

            Case Keys.Enter
                e.Handled = True
                txtSirDenNo_Validating(sender, Nothing)
                SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>配賦先伝票No Validating（Enter からも呼ぶ）：番号で配賦先（仕入／売上）伝票を引く</summary>
    Private Sub txtSirDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSirDenNo.Validating
        If txtSirDenNo.Modified AndAlso Not txtSirDenNo.ReadOnly Then
            Dim strErrMsg As String = ""
            Dim sDenNo As String = Trim(txtSirDenNo.Text)
            If radHaifu_Sir.Checked Then
                Dim lstSir As New List(Of CLS_D31_Sir.gtypSirHd)
                ' The key is reset to 0 first. A blank number or a failed search therefore leaves
                ' 0 for SubSirDenNoChanged to act on.
                m_Target.SIR_DATA_NO = 0
                If sDenNo <> "" Then
                    With m_clsSir.m_Joken
                        .Initialize()
                        .DenNo_Fr = sDenNo
                        .DenNo_To = sDenNo
                        ' Unlike the voucher-number lookup, no voucher-type flag is set here.
                        .OrderBy = "SH.DEN_YMD DESC, SH.DATA_NO DESC"
                    End With
                    If m_clsSir.GetDenpyoLst(lstSir, strErrMsg, True) = 0 Then
                        Dim intRow As Integer = 0
                        ' Several matches are resolved by the user's choice, and otherwise row 0
                        ' is used.
                        If lstSir.Count > 1 Then ShowSansyoForDenNo(lstSir, intRow)
                        m_Target.SIR_DATA_NO = lstSir(intRow).DATA_NO
                    End If
                End If
                SubSirDenNoChanged()
            Else
                Dim lstUri As New List(Of CLS_D11_Uri.gtypUriHd)
                ' Same pattern for sales vouchers. No sort order is set for this search.
                m_Target.URI_DATA_NO = 0
                If sDenNo <> "" Then
                    With m_clsUri.m_Joken
                        .Initialize()
                        .DenNo_Fr = sDenNo
                        .DenNo_To = sDenNo
                    End With
                    If m_clsUri.GetDenpyoLst(lstUri, strErrMsg, True) = 0 Then
                        Dim intRow As Integer = 0
                        If lstUri.Count > 1 Then ShowSansyoForDenNo_Uri(lstUri, intRow)
                        m_Target.URI_DATA_NO = lstUri(intRow).DATA_NO
                    End If
                End If
                SubUriDenNoChanged()
            End If
            ' Any lookup error is shown after the change handler has already run with the reset
            ' key.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            txtSirDenNo.Modified = False
        End If
    End Sub

    ''' <summary>金額 Validating：経費の合計（関税／諸経費／その他）と配賦差を計算し直す</summary>
    Private Sub txtKin_1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtKin_1.Validating, txtKin_2.Validating, txtKin_3.Validating, txtKin_4.Validating, _
                txtKin_5.Validating, txtKin_6.Validating, txtKin_7.Validating, txtKin_8.Validating
        ' One handler serves all eight amount fields.
        RefreshTotal()
    End Sub

    ''' <summary>関税／諸経費／その他の選択：経費の合計を計算し直す</summary>
    Private Sub radKbn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles radKanzei_1.CheckedChanged, radKanzei_2.CheckedChanged, radKanzei_3.CheckedChanged, radKanzei_4.CheckedChanged, _
                radKanzei_5.CheckedChanged, radKanzei_6.CheckedChanged, radKanzei_7.CheckedChanged, radKanzei_8.CheckedChanged, _
                radSyokeihi_1.CheckedChanged, radSyokeihi_2.CheckedChanged, radSyokeihi_3.CheckedChanged, radSyokeihi_4.CheckedChanged, _
                radSyokeihi_5.CheckedChanged, radSyokeihi_6.CheckedChanged, radSyokeihi_7.CheckedChanged, radSyokeihi_8.CheckedChanged, _
                radSonota_1.CheckedChanged, radSonota_2.CheckedChanged, radSonota_3.CheckedChanged, radSonota_4.CheckedChanged, _
                radSonota_5.CheckedChanged, radSonota_6.CheckedChanged, radSonota_7.CheckedChanged, radSonota_8.CheckedChanged
        ' CheckedChanged fires both for the radio being cleared and for the one being set. Acting
        ' only on the checked one recalculates once per switch.
        If DirectCast(sender, RadioButton).Checked Then RefreshTotal()
    End Sub

    ''' <summary>再配賦ボタン：経費を配賦先伝票の明細へ金額で按分し直す</summary>
    Private Sub btnSaihaifu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaihaifu.Click
        ' The amounts are redistributed first, then pushed to the editor, and then the update
        ' button is enabled.
        ResetHaifuKin_AllLine()
        EditorUpdateFromCell()
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>計上CheckBox EnabledChanged</summary>
    Private Sub chkKeijoFl_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkKeijoFl.EnabledChanged
        With chkKeijoFl
            If .Enabled = True Then
                .BackColor = System.Drawing.Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

    ''' <summary>現掛区分ラジオボタン Click：伝票の現掛区分（GENKAKE_FL）にする</summary>
    Private Sub radGenkakeFl_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles radGenkakeFl_Kake.Click, radGenkakeFl_Mae.Click, radGenkakeFl_Cash.Click
        Dim nextGenkake As FKDef.genmGenKakeFl
        ' Dispatch is by control name. Any sender other than the cash or advance radio counts as
        ' credit.
        Select Case DirectCast(sender, Control).Name
            Case radGenkakeFl_Cash.Name
                nextGenkake = FKDef.genmGenKakeFl.Cash
            Case radGenkakeFl_Mae.Name
                nextGenkake = FKDef.genmGenKakeFl.Mae
            Case Else
                nextGenkake = FKDef.genmGenKakeFl.Kake
        End Select
        ' Clicking the option that is already in effect changes nothing and does not enable the
        ' update button.
        If m_Target.GENKAKE_FL = nextGenkake Then Exit Sub
        m_Target.GENKAKE_FL = nextGenkake
        SetRadGenkakeFl(nextGenkake)
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>メモボタン Click：メモ入力画面（FRM_D33_002）で伝票のメモを入力する</summary>
    Private Sub btnMemo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMemo.Click
        ' g_sMemo carries the memo into the dialog and brings the edited text back out.
        g_sMemo = m_Target.MEMO
        Using dlg As New FRM_D33_002
            ' Cancel, or OK with unchanged text, leaves the memo, the button and the update state
            ' untouched.
            If dlg.ShowDialog(Me) = DialogResult.OK AndAlso g_sMemo <> m_Target.MEMO Then
                m_Target.MEMO = g_sMemo
                If m_Target.MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' CR and LF are each replaced with a space. For example, "a" CR LF "b" displays as
                ' "a  b" with two spaces.
                lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
                ChangeKosinBtnStateToCanUse()
            End If
        End Using
        ' Focus moves past the memo button whether or not the memo changed.
        SetFocusToNextControl(Me, btnMemo, True, True, True)
    End Sub

End Class
