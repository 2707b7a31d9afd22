' Handles the customer entry screen's per-record events: looking up a typed customer code, opening
' the detail panel for a new or existing record, tracking edits, and finishing a background save.
' Validating the code box first runs a case-variant check and then a lookup. The lookup result
' picks add mode (no record) or edit mode (the record is loaded into every control), and the flags
' m_kengenAdd, m_kengenHyj and m_kengenEdt decide what is allowed. When lblMode shows "修正", the
' change and radio handlers move the screen into the edited-changed mode. The save runs in
' bgWorkerKousin, and the completion handler reads the DoWork result code to choose what to show
' next.
Imports GrapeCity.Win.Editors

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Runs after the code box loses focus with a valid entry and decides whether the screen enters
    ''' add or edit mode for that code. Every exit passes through the Finally block, which shows any
    ''' non-empty strMSG and re-enables the form, so early Exit Sub calls never leave the screen
    ''' locked.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        Dim strMSG = ""

        Try

            ' An empty code starts nothing, and the detail panel stays as it is.
            If txtCd.Text = "" Then Exit Sub
            ' A read-only code box means a code was already accepted, so validating again only
            ' moves focus to the first name field instead of reloading the record.
            If txtCd.ReadOnly Then
                Me.ActiveControl = Me.txtNm1
                Exit Sub
            End If

            ' The form is disabled with a wait cursor during the database checks, and the Finally
            ' block restores both.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            If txtCd.ReadOnly Then Exit Sub

            ' A return of -100 means a code differing only in letter case already exists, so the
            ' entry is cleared and focus goes back to the code box. Any other negative return
            ' exits quietly, and any message left in strMSG is shown by the Finally block.
            Dim rtn = m_clsToksk.CheckCd_Lower(txtCd.Text, strMSG)
            If rtn < 0 Then
                If rtn = -100 Then
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                Else
                    Exit Sub
                End If
            End If


            ' Looks the code up across all usage categories (MstDef.defFindSiyoKbn.All), so a
            ' record marked unused still counts as existing and opens in edit mode rather than as
            ' a new code.
            rtn = m_clsToksk.GetOneToksk(txtCd.Text, strMSG, MstDef.defFindSiyoKbn.All)
            If rtn < 0 Then Exit Sub

            ' 15 is the return this branch treats as "no record found", which leads to add mode.
            ' Every other non-negative return is treated as a loaded record.
            If rtn = 15 Then
                'データが存在しない時

                '追加権限がない場合は新しい得意先登録を許可しない
                If m_kengenAdd = False Then
                    ' Without add permission a new code is refused, cleared and refocused, so the
                    ' user cannot reach the empty detail panel.
                    MessageBox.Show("追加権限がないので新しい得意先は登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If

                ' The all-nines code is reserved. Unlike the other refusals, the text is neither
                ' cleared nor refocused, so the user sees the rejected value.
                If txtCd.Text = "99999999999999" Then
                    MessageBox.Show("99999999999999 はシステムで使用するため登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ' Locks the code box and opens the detail panel; from here on, the code can only
                ' change after the panel is reset elsewhere.
                lblMode.Visible = True
                txtCd.ReadOnly = True
                txtCd.TabStop = False
                pnlKobetuBody.Enabled = True
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1

                ' A new customer's billing-destination code defaults to its own code. For example,
                ' entering 00012345 makes SequenceCodeBox read 00012345 until the user changes it.
                SequenceCodeBox.Text = txtCd.Text
                '追加
                SubChangeMode(MyMode.KobetuAdd)
                Exit Sub
            Else


                '参照権限がない場合は表示しない
                If m_kengenHyj = False Then
                    MessageBox.Show("権限が無いので表示できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If
                '修正権限がない場合は修正後の登録は不可
                If m_kengenEdt = False Then
                    MessageBox.Show("修正権限がないので修正後の登録はできません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                'データが存在する時
                pnlKobetuBody.Visible = True

                ' The "修正" text is what the change handlers test, so it is set before the controls
                ' are filled. Loading values can therefore trigger those handlers.
                lblMode.Text = "修正"
                lblMode.BackColor = FK01.gcolorModeEdt
                lblMode.Visible = True
                ' After a successful GetOneToksk, m_clsToksk.myData holds the record just read,
                ' and every field below is copied from that one snapshot.
                Dim curToksk = m_clsToksk.myData

                txtCd.ReadOnly = True
                txtCd.TabStop = False

                txtNm1.Text = Trim(curToksk.NM1)
                txtNm2.Text = Trim(curToksk.NM2)
                txtKeisyoNm.Text = Trim(curToksk.KEISYO_NM)
                cboKeisyoNm.Text = Trim(curToksk.KEISYO_NM)
                txtRm.Text = Trim(curToksk.RM)
                _kanaTextBox.Text = Trim(curToksk.KM)
                txtTukaCd.Text = Trim(curToksk.TUKA_CD)

                ' The radio change handler is called directly because CheckedChanged fires only
                ' when the state actually changes. This way the currency box's locked or editable
                ' state is set even when the same radio was already checked.
                If curToksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                    radGaikoku_Yes.Checked = True
                    radSiyoOn_CheckedChanged(radGaikoku_Yes, Nothing)
                Else
                    ForeignNoRadio.Checked = True
                    radSiyoOn_CheckedChanged(ForeignNoRadio, Nothing)
                End If

                txtPostNo.Text = Trim(curToksk.POST_NO)
                txtAdr1.Text = Trim(curToksk.ADR1)
                txtAdr2.Text = Trim(curToksk.ADR2)
                txtAdr3.Text = Trim(curToksk.ADR3)
                txtAdr4.Text = Trim(curToksk.ADR4)
                txtTelno.Text = Trim(curToksk.TELNO)
                txtFaxno.Text = Trim(curToksk.FAXNO)
                txtMail.Text = Trim(curToksk.MAIL)
                txtUrl.Text = Trim(curToksk.URL)
                txtBikou.Text = Trim(curToksk.BIKOU)
                txtBikou2.Text = Trim(curToksk.BIKOU2)
                txtBikou3.Text = Trim(curToksk.BIKOU3)

                ' Combos are positioned by their stored code value through
                ' FK04_GetComboSelectIndex. The final argument is 0 for most combos and 1 for the
                ' closing-day, month and day combos.
                Call FK04_GetComboSelectIndex(UsageTypeCombo, CStr(curToksk.SIYO_KBN), True, 0, 0)

                txtTokskKbn1.Text = Trim(curToksk.TOKSK_KBN1)
                txtTokskKbn2.Text = Trim(curToksk.TOKSK_KBN2)
                txtTokskKbn3.Text = Trim(curToksk.TOKSK_KBN3)
                txtTokskKbn4.Text = Trim(curToksk.TOKSK_KBN4)
                txtTokskKbn5.Text = Trim(curToksk.TOKSK_KBN5)

                Call FK04_GetComboSelectIndex(BusinessCombo, curToksk.JIGYOU_CD, True, 0, 0)

                txtTokskBnrCd1.Text = Trim(curToksk.TOKSK_BNR_CD1)
                SpecialBannerNameLabel1.Text = Trim(curToksk.TOKSK_BNR_NM1)
                txtTokskBnrCd2.Text = Trim(curToksk.TOKSK_BNR_CD2)
                SpecialBannerNameLabel2.Text = Trim(curToksk.TOKSK_BNR_NM2)
                txtTokskBnrCd3.Text = Trim(curToksk.TOKSK_BNR_CD3)
                SpecialBannerNameLabel3.Text = Trim(curToksk.TOKSK_BNR_NM3)
                txtTokskBnrCd4.Text = Trim(curToksk.TOKSK_BNR_CD4)
                SpecialBannerNameLabel4.Text = Trim(curToksk.TOKSK_BNR_NM4)
                txtTokskBnrCd5.Text = Trim(curToksk.TOKSK_BNR_CD5)
                SpecialBannerNameLabel5.Text = Trim(curToksk.TOKSK_BNR_NM5)
                txtEigTntCd.Text = Trim(curToksk.EIG_TNT_CD)
                lblTanRm.Text = Trim(curToksk.EIG_TNT_RM)
                ' The stored customer type is used directly as the list position, so it must be a
                ' valid index into cboTokskSyubetu's items.
                cboTokskSyubetu.SelectedIndex = curToksk.TOKSK_SYUBETU
                txtTikuCd.Text = Trim(curToksk.TIKU_CD)
                DistrictRemarkLabel.Text = Trim(curToksk.TIKU_NM)

                ' Only genmOyaFl.Oya ticks the parent-account box; any other value leaves it
                ' clear.
                If curToksk.OYA_FL = genmOyaFl.Oya Then
                    ParentAccountCheck.Checked = True
                Else
                    ParentAccountCheck.Checked = False
                End If

                SequenceCodeBox.Text = Trim(curToksk.SEQSK_CD)
                SequenceNameLabel.Text = Trim(curToksk.SEQSK_RM)

                cboNyukinGrpKbn.Text = Trim(curToksk.NYUKIN_GRP_KBN)

                ' Tuki and Syu select their own radios, and any other stored closing type falls
                ' through to radSimeTudo.
                If curToksk.SIME_TYPE = genmSimeType.Tuki Then
                    radSimeTuki.Checked = True
                ElseIf curToksk.SIME_TYPE = genmSimeType.Syu Then
                    radSimeSyu.Checked = True
                Else
                    radSimeTudo.Checked = True
                End If

                ' Collector codes and names are assigned without Trim, unlike most text fields.
                ' Any padding in the stored value therefore stays in the box.
                AllCollectorCodeBox.Text = curToksk.KAISYU_CD_TUDO
                AllCollectorCodeBox.m_Rm = curToksk.KAISYU_NM_TUDO

                Call FK04_GetComboSelectIndex(cboSimeYmd1, curToksk.SIME_YMD1, True, 0, 1)
                txtKaisyuCd1.Text = curToksk.KAISYU_CD1
                txtKaisyuCd1.m_Rm = curToksk.KAISYU_NM1

                Call FK04_GetComboSelectIndex(cboSimeYmd2, curToksk.SIME_YMD2, True, 0, 1)
                txtKaisyuCd2.Text = curToksk.KAISYU_CD2
                txtKaisyuCd2.m_Rm = curToksk.KAISYU_NM2

                Call FK04_GetComboSelectIndex(cboSimeYmd3, curToksk.SIME_YMD3, True, 0, 1)
                txtKaisyuCd3.Text = curToksk.KAISYU_CD3
                txtKaisyuCd3.m_Rm = curToksk.KAISYU_NM3

                ' The month and day come from the first two and last two characters of one stored
                ' value. For example, "0315" selects month "03" and day "15".
                Call FK04_GetComboSelectIndex(cboChuketM, Strings.Left(curToksk.CHUKET_MD, 2), True, 0, 1)
                Call FK04_GetComboSelectIndex(cboChuketD, Strings.Right(curToksk.CHUKET_MD, 2), True, 0, 1)

                txtChuketKaisyuCd.Text = curToksk.CHUKET_KAISYU_CD
                txtChuketKaisyuCd.m_Rm = curToksk.CHUKET_KAISYU_NM

                Call FK04_GetComboSelectIndex(cboHonketM, Strings.Left(curToksk.HONKET_MD, 2), True, 0, 1)
                Call FK04_GetComboSelectIndex(cboHonketD, Strings.Right(curToksk.HONKET_MD, 2), True, 0, 1)

                txtHonketKaisyuCd.Text = curToksk.HONKET_KAISYU_CD
                txtHonketKaisyuCd.m_Rm = curToksk.HONKET_KAISYU_NM

                txtYsn_t_day.Text = Trim(curToksk.YSN_T_DAY)
                txtYsn_t_gak.Value = curToksk.YSN_T_GAK
                txtYsn_r_day.Text = Trim(curToksk.YSN_R_DAY)
                txtYsn_r_gak.Value = curToksk.YSN_R_GAK

                ' The billing-closing and confirmation labels are built from the stored dates by
                ' helper functions, not copied directly.
                lblSeiqSim.Text = CreateSeiqSimString(curToksk.SEIQ_SIM_YMD, curToksk.SEIQ_FL)
                lblSeiqKakutei.Text = CreateSeiqKakuteiString(curToksk.SEIQ_KAKUTEI_YMD)

                Call FK04_GetComboSelectIndex(cboTaxProcFl, curToksk.TAX_PROC_FL, True, 0, 0)
                Call FK04_GetComboSelectIndex(TaxRoundingFlagCombo, curToksk.TAX_HSU_FL, True, 0, 0)
                Call FK04_GetComboSelectIndex(AmountRoundingFlagCombo, curToksk.KNG_HSU_FL, True, 0, 0)
                Call FK04_GetComboSelectIndex(cboTkaSyurui, curToksk.TKA_SYURUI, True, 0, 0)
                txtTkaKakeRate.Value = curToksk.TKA_KAKE_RATE
                txtGotantou.Text = Trim(curToksk.GOTANTOU)

                Call FK04_GetComboSelectIndex(DeliveryPrintFlagCombo, curToksk.NHN_PRN_FL, True, 0, 0)
                Call FK04_GetComboSelectIndex(ClaimPrintFlagCombo, curToksk.SEK_PRN_FL, True, 0, 0)
                Call FK04_GetComboSelectIndex(ForeignReceiptPrintFlagCombo, curToksk.GAI_JYU_PRN_FL, True, 0, 0)
                txtUnsouCd.Text = Trim(curToksk.UNSOU_CD)
                lblUnsouRm.Text = Trim(curToksk.UNSOU_NM)
                txtSoufuCd.Text = Trim(curToksk.SOUFU_CD)
                lblSoufuRm.Text = Trim(curToksk.SOUFU_RM)

                Call FK04_GetComboSelectIndex(cboTesuuryoFl, curToksk.TESUURYO_FL, True, 0, 0)
                txtTegataSite.Value = curToksk.TEGATA_SITE
                AccountCodeBox.Text = Trim(curToksk.KOZA_CD)
                AccountNameLabel.Text = Trim(curToksk.KOZA_NM)
                txtSousaiSirskCd.Text = Trim(curToksk.SOUSAI_SIRSK_CD)
                lblSousaiSirskRm.Text = Trim(curToksk.SOUSAI_SIRSK_RM)

                txtIraininNm.Text = Trim(curToksk.IRAININ_NM)
                ' The auto-debit box is ticked only when the stored value is exactly 1. Zero or
                ' any other number leaves it clear.
                AutoDebitRequiredCheck.Checked = (curToksk.JIDO_HIKI_YOUHI = 1)
                ' Zero selects the account-code radio, and any other value selects the customer
                ' radio. The handler for the account-code radio then locks and clears the bank
                ' fields.
                If curToksk.JIDO_HIKI_KOZA_FL = 0 Then
                    radJidoHikiKozaFl_KozaCd.Checked = True
                Else
                    radJidoHikiKozaFl_Toksk.Checked = True
                End If
                txtJidoBankCd.Text = Trim(curToksk.JIDO_BANK_CD)
                txtJidoBankNm.Text = Trim(curToksk.JIDO_BANK_NM)
                txtJidoSitenCd.Text = Trim(curToksk.JIDO_SITEN_CD)
                txtJidoSitenNm.Text = Trim(curToksk.JIDO_SITEN_NM)
                If curToksk.JIDO_KOZA_SYU = genmKozaSyu.Futu Then
                    radJidoKozaSyu_Futu.Checked = True
                Else
                    radJidoKozaSyu_Toza.Checked = True
                End If
                txtJidoKozaNo.Text = Trim(curToksk.JIDO_KOZA_NO)
                txtJidoMeigi.Text = Trim(curToksk.JIDO_MEIGI)

                AccountingRemarkBox.Text = curToksk.YAYOI_HJO
                ProxyRemarkBox.Text = Trim(curToksk.DAIJIN_HJO)

                txtBugyoTorisk.Text = Trim(curToksk.BUGYO_TORISK)


                MaintenanceDateLabel.Text = curToksk.MNT_YMD
                lblInpman.Text = curToksk.INPMAN
                ' The update counter is shown with the "回" suffix; a count of 3, for example,
                ' displays as "3回".
                lblCnter.Text = CStr(curToksk.CNTER) & "回"

                curToksk = Nothing

                ' Called only after every control has been filled, so the values just loaded form
                ' the baseline for later change tracking.
                Call InitKobetuModified()

                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                pnlKobetuBody.Visible = True
                Me.ActiveControl = Me.txtNm1

                ' Switching to edit mode comes last, so any edited-changed mode set by handlers
                ' that fired while the controls were being filled is replaced.
                SubChangeMode(MyMode.KobetuEdit)
                Exit Sub
            End If


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself, so the message names this class
            ' and method along with the exception text.
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            Exit Sub
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' When the short name is blank, it is filled from the first name; an existing short name is
    ''' kept. In add mode the accounting remark is always overwritten with the first name.
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If

        If m_mode = MyMode.KobetuAdd Then
            AccountingRemarkBox.Text = txtNm1.Text
        End If
    End Sub

    ''' <summary>
    ''' Choosing a code from the lookup moves focus to the next tab-stop control, as if the user had
    ''' tabbed out.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' Each search radio clears the condition box and copies the IME mode and format from its
    ''' matching entry field. The condition box then accepts the same kind of input as the code,
    ''' name or kana field.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged
        If radSearchCd.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = _kanaTextBox.ImeMode
            txtJoken.Format = _kanaTextBox.Format
        End If
    End Sub

    ''' <summary>
    ''' A blank URL is ignored, and any other text is passed unchanged to COM08_OpenFile.
    ''' </summary>
    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click
        If Trim(Me.txtUrl.Text) = "" Then Exit Sub
        COM08_OpenFile(Me.txtUrl.Text)

    End Sub


    ''' <summary>
    ''' The mail address is prefixed with "mailto:" before being handed to COM08_OpenFile.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        If Trim(Me.txtMail.Text) = "" Then Exit Sub
        COM08_OpenFile("mailto:" & Me.txtMail.Text)

    End Sub


    ''' <summary>
    ''' The schedule dialog needs a billing-destination code. It is shown modally for that code and
    ''' disposed once it closes.
    ''' </summary>
    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) Handles btnYoteiKakunin.Click
        If SequenceCodeBox.Text = "" Then
            MessageBox.Show("請求先コードを指定してください", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim yoteiKakuninFrom As New CollectionScheduleForm(True, SequenceCodeBox.Text, True)
        yoteiKakuninFrom.ShowDialog(Me)
        yoteiKakuninFrom.Dispose()
    End Sub

    ''' <summary>
    ''' Shared change handler for the detail fields. It acts only in edit mode, meaning while
    ''' lblMode reads "修正".
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) _
    Handles txtNm1.ModifiedChanged, txtNm2.ModifiedChanged _
            , cboKeisyoNm.ModifiedChanged, txtRm.ModifiedChanged, _kanaTextBox.ModifiedChanged, txtTukaCd.ModifiedChanged _
            , txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged _
            , txtAdr3.ModifiedChanged, txtAdr4.ModifiedChanged, txtTelno.ModifiedChanged, txtFaxno.ModifiedChanged _
            , txtMail.ModifiedChanged, txtUrl.ModifiedChanged, txtBikou.ModifiedChanged, UsageTypeCombo.ModifiedChanged _
            , txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged _
            , txtTokskKbn1.ModifiedChanged, txtTokskKbn2.ModifiedChanged, txtTokskKbn3.ModifiedChanged, txtTokskKbn4.ModifiedChanged, txtTokskKbn5.ModifiedChanged _
            , BusinessCombo.ModifiedChanged _
            , txtTokskBnrCd1.ModifiedChanged, txtTokskBnrCd2.ModifiedChanged, txtTokskBnrCd3.ModifiedChanged, txtTokskBnrCd4.ModifiedChanged, txtTokskBnrCd5.ModifiedChanged _
            , txtEigTntCd.ModifiedChanged, cboTokskSyubetu.ModifiedChanged _
            , txtTikuCd.ModifiedChanged _
            , SequenceCodeBox.ModifiedChanged _
            , cboNyukinGrpKbn.ModifiedChanged _
            , AllCollectorCodeBox.ModifiedChanged _
            , cboSimeYmd1.ModifiedChanged, txtKaisyuCd1.ModifiedChanged _
            , cboSimeYmd2.ModifiedChanged, txtKaisyuCd2.ModifiedChanged _
            , cboSimeYmd3.ModifiedChanged, txtKaisyuCd3.ModifiedChanged _
            , cboChuketM.ModifiedChanged, cboChuketD.ModifiedChanged _
            , txtChuketKaisyuCd.ModifiedChanged _
            , cboHonketM.ModifiedChanged, cboHonketD.ModifiedChanged _
            , txtYsn_t_day.ModifiedChanged _
            , txtYsn_t_gak.ModifiedChanged _
            , txtYsn_r_day.ModifiedChanged _
            , txtYsn_r_gak.ModifiedChanged _
            , cboTaxProcFl.ModifiedChanged _
            , TaxRoundingFlagCombo.ModifiedChanged _
            , AmountRoundingFlagCombo.ModifiedChanged _
            , cboGenkakeFl.ModifiedChanged _
            , cboTkaSyurui.ModifiedChanged _
            , txtTkaKakeRate.ModifiedChanged _
            , txtGotantou.ModifiedChanged _
            , cboMitPrnFl.ModifiedChanged _
            , DeliveryPrintFlagCombo.ModifiedChanged _
            , ClaimPrintFlagCombo.ModifiedChanged _
            , ForeignReceiptPrintFlagCombo.ModifiedChanged _
            , txtSoufuCd.ModifiedChanged _
            , cboTesuuryoFl.ModifiedChanged _
            , txtTegataSite.ModifiedChanged _
            , AccountCodeBox.ModifiedChanged _
            , txtSousaiSirskCd.ModifiedChanged _
            , txtIraininNm.ModifiedChanged _
            , txtJidoBankCd.ModifiedChanged, txtJidoBankNm.ModifiedChanged, txtJidoSitenCd.ModifiedChanged, txtJidoSitenNm.ModifiedChanged _
            , txtJidoKozaNo.ModifiedChanged, txtJidoMeigi.ModifiedChanged _
            , AccountingRemarkBox.ModifiedChanged _
            , ProxyRemarkBox.ModifiedChanged _
            , txtBugyoTorisk.ModifiedChanged

        ' GrapeCity editors switch the mode only when their Modified flag is true, so a flag reset
        ' to false does not mark the record as changed. A CheckBox switches the mode on any
        ' change, and other sender types are ignored.
        If lblMode.Text = "修正" Then
            Select Case True
                Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                    If CType(sender, GrapeCity.Win.Editors.GcTextBox).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                    If CType(sender, GrapeCity.Win.Editors.GcNumber).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                    If CType(sender, GrapeCity.Win.Editors.GcDateTime).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                    If CType(sender, GrapeCity.Win.Editors.GcComboBox).Modified = True Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is CheckBox
                    SubChangeMode(MyMode.KobetuEditChanged)
                Case Else

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the radios and the auto-debit box. Besides marking edits, it locks or
    ''' unlocks dependent fields.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) _
        Handles AutoDebitRequiredCheck.CheckedChanged _
        , radJidoHikiKozaFl_KozaCd.CheckedChanged _
        , radJidoHikiKozaFl_Toksk.CheckedChanged _
        , radJidoKozaSyu_Futu.CheckedChanged _
        , radJidoKozaSyu_Toza.CheckedChanged _
        , ForeignNoRadio.CheckedChanged _
        , radSimeTuki.CheckedChanged _
        , radSimeSyu.CheckedChanged _
        , radSimeTudo.CheckedChanged
        If TypeOf sender Is Ctl_ColorRadio Then
            ' Choosing domestic fixes the currency to "JPY" and makes it read-only. Unchecking it
            ' only unlocks the box and keeps whatever currency text is there.
            If CType(sender, Ctl_ColorRadio) Is ForeignNoRadio Then
                If CType(sender, Ctl_ColorRadio).Checked = True Then
                    txtTukaCd.Text = "JPY"
                    txtTukaCd.ReadOnly = True
                    txtTukaCd.TabStop = False
                Else
                    txtTukaCd.ReadOnly = False
                    txtTukaCd.TabStop = True
                End If
            ElseIf CType(sender, Ctl_ColorRadio) Is radJidoHikiKozaFl_KozaCd Then
                ' While the account-code radio is checked, the six auto-debit bank fields are
                ' read-only, skipped by Tab and emptied. Unchecking it unlocks them but does not
                ' restore the cleared text.
                Dim rtn_ro As Boolean
                If CType(sender, Ctl_ColorRadio).Checked = True Then
                    rtn_ro = True
                Else
                    rtn_ro = False
                End If

                Dim ctls = {txtJidoBankCd, txtJidoBankNm, txtJidoSitenCd, txtJidoSitenNm, txtJidoKozaNo, txtJidoMeigi}
                For i = 0 To ctls.Count - 1
                    Dim ctl = ctls(i)
                    ctl.ReadOnly = rtn_ro
                    ctl.TabStop = Not rtn_ro
                    If rtn_ro = True Then
                        ctl.Text = ""
                    End If
                Next
            End If
        End If
        ' Any of these changes in edit mode marks the record as changed, including the direct
        ' calls made while a record is being loaded.
        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If
    End Sub

    ''' <summary>
    ''' Runs the save off the UI thread. The result is preset to -255, so an exception inside
    ''' KousinToksk leaves -255 as the result that RunWorkerCompleted treats as failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim rtn As Integer
        Dim strMSG = ""
        Try
            e.Result = -255
            rtn = -255

            rtn = KousinToksk()

            e.Result = rtn

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            Exit Sub
        Finally

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' A result of -255 sends the screen back to the top screen through FK01_FncToTopGamenEx. Any
    ''' other value, including other negatives, redisplays the list or detail panel, chosen by
    ''' m_curTaisyo.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strMSG = ""
        Try
            If CInt(e.Result) = -255 Then
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strMSG)
            Else
                If m_curTaisyo = enmTaisyo.Itiran Then
                    Call ShowItiranPanel()
                Else
                    Call ShowKobetuPanel("")
                End If
            End If
            Exit Sub
        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            strMSG = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
            Exit Sub
        Finally

            ' These run on every outcome, so the form, cursor and Ani_ProgressRev1 are always
            ' restored after the worker ends, before any error message is shown.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strMSG <> "" Then
                MessageBox.Show(strMSG, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
