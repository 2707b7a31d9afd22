' Resets the individual area of the customer entry screen to a new-record state and decides what
' Enter does in the code boxes. KobetuInitContorl hides the area and clears every editor inside it
' through the recursive InitContainer. It then sets defaults one control at a time, hides sections
' that global settings turn off, applies defaults from a newly initialized customer record, and
' calls InitKobetuModified last. The KeyDown handlers open a box's lookup with a simulated F4 when
' the box is empty and its extra conditions hold; otherwise focus moves to the next control. Both
' initializers catch any exception and show it in a warning box titled with the screen name
' instead of rethrowing it.
Imports GrapeCity.Win.Editors

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region "得意先登録"

    '------------------------------------------------------------------------------------------
    '   個別エリア初期化処理
    '-------------------------------------------------------------------------------------------
    Private Sub KobetuInitContorl()

        ' strMsg is passed to the payment-group combo fill below and also receives any exception
        ' text; whenever it is non-empty at the end, the Finally block shows it.
        Dim strMsg As String = ""

        Try

            ' A fresh customer record whose Initialize(True) supplies the defaults applied near
            ' the end for the honorific and the three tax and rounding combos.
            Dim Toksk As CLS_M32_Toksk.gtypToksk : Toksk = New CLS_M32_Toksk.gtypToksk

            '<< 共通項目 >>
            '// ----- 処理モード -----
            lblMode.Text = "新規"
            lblMode.BackColor = FK01.gcolorModeNew
            lblMode.Visible = False

            ' Nothing in this method makes the body panel visible again, so it stays hidden after
            ' initialization.
            pnlKobetuBody.Visible = False

            'pnlKobetuBody専用の処理(pnlKobetuBody内のコントロールの値を初期化)
            '個別エリアコントロールの初期化
            InitContainer(pnlKobetuBody)


            '<< 得意先マスタ >>
            '// ----- 得意先CD -----
            txtCd.Text = "" : txtCd.ReadOnly = False : txtCd.TabStop = True
            '// ----- 外区分 -----
            ForeignNoRadio.Checked = True
            ' The handler is called directly because setting Checked to a value it already holds
            ' raises no CheckedChanged event; the direct call applies the dependent state either
            ' way.
            radSiyoOn_CheckedChanged(ForeignNoRadio, Nothing)
            '// ----- 使用区分 -----
            UsageTypeCombo.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listSiyoKbn, 1)
            '// ----- 事業CD -----
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' The business combo is preselected only when the initial-business setting equals
                ' the login business; otherwise this method leaves it as it is.
                FK04.FK04_GetComboSelectIndex(BusinessCombo, FK01.gstrInpJigyou, True, 0, 0)
            End If
            '// ----- 得意先分類・名称 -----
            SpecialBannerNameLabel1.Text = ""
            SpecialBannerNameLabel2.Text = ""
            SpecialBannerNameLabel3.Text = ""
            SpecialBannerNameLabel4.Text = ""
            SpecialBannerNameLabel5.Text = ""
            '// ----- 得意先分類 取引名 -----
            lblTanRm.Text = "" '値そのものは取得時にセット
            '// ----- 得意先種別 -----
            cboTokskSyubetu.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTokskSyubetu, 0)
            DistrictRemarkLabel.Text = "" '値そのものは取得時にセット
            '// ----- 親得意先 フラグ&コード&名称 -----
            ParentAccountCheck.Checked = False : ParentAccountCheck.Checked = True
            '// ----- 請求先コード&名称 -----
            SequenceNameLabel.Text = ""
            '// ----- 入金グループ区分 -----
            cboNyukinGrpKbn.Items.Clear()
            ' The list is cleared just before it is refilled, so running this initialization more
            ' than once does not duplicate entries.
            Call FK04.FK04_SetCombo_NyukinGrp(True, strMsg, cboNyukinGrpKbn)
            cboNyukinGrpKbn.Text = ""
            cboNyukinGrpKbn.SelectedIndex = -1  '選択なしとするために-1を設定
            '// ----- 請求締 -----
            lblSeiqSim.Text = "" : lblSeiqKakutei.Text = ""
            radSimeTuki.Checked = True
            ' Called directly for the same reason as the foreign-type radio: it applies the
            ' monthly-closing dependent state even when no event fires.
            radSimeTuki_CheckedChanged(radSimeTuki, Nothing)
            '// ----- 消費税処理区分 &消費税端数処理区分, 金額端数処理区分 -----
            Select Case FK01.gunyZEI_KEISAN
                Case FKDef.genmZeiKeisan.DenpyoUti
                    cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTaxProcFl, 2)
                Case FKDef.genmZeiKeisan.DenpyoSoto
                    cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTaxProcFl, 1)
                Case FKDef.genmZeiKeisan.DenMeisaiSoto
                    cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTaxProcFl, 3)
                Case FKDef.genmZeiKeisan.Nasi
                    cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTaxProcFl, 9)
                Case Else
                    cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTaxProcFl, 0)
            End Select

            ' The delivery, invoice and foreign-receipt print flags each default to the entry for
            ' value 1 in their own list.
            DeliveryPrintFlagCombo.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listNhnPrnFl, 1)
            ClaimPrintFlagCombo.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listSekPrnFl, 1)
            ForeignReceiptPrintFlagCombo.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listGaiJyuPrnFl, 1)
            '//<<得意先会計マスタ>>
            txtTkaKakeRate.Value = 100
            lblUnsouRm.Text = ""
            lblSoufuRm.Text = ""
            AccountNameLabel.Text = ""
            lblSousaiSirskRm.Text = ""
            AutoDebitRequiredCheck.Checked = False
            radJidoHikiKozaFl_Toksk.Checked = True
            ' Called directly so that the controls depending on the customer-account source are
            ' set even if the radio was already checked.
            radSiyoOn_CheckedChanged(radJidoHikiKozaFl_Toksk, Nothing)
            radJidoKozaSyu_Futu.Checked = True
            ' There is no Else branch. When the option is non-zero, the requester name and
            ' transfer panel keep whatever visibility they already had.
            If FK01.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                lblTitle_IraininNm.Visible = False
                txtIraininNm.Visible = False
                pnlFurikae.Visible = False
            End If
            '// ----- 最終更新　&　CNT -----
            MaintenanceDateLabel.Text = "" : lblInpman.Text = "" : lblCnter.Text = "0回"
            ' The same one-way pattern applies here: the accounting panel is only ever hidden
            ' here, never shown.
            If FK01.gunyKAIKEI_SOFT = 0 Then
                DetailAccountingPanel.Visible = False
            End If
            ' With foreign use switched off, every foreign-related title, input and print flag is
            ' hidden as a group.
            If FK01.gunyGAIKOKU_RIYO = 0 Then
                lblGaikoku_Title.Visible = False
                ForeignPanel.Visible = False
                lblTukaCd_Title.Visible = False
                txtTukaCd.Visible = False
                txtAdr3.Visible = False
                txtAdr4.Visible = False
                lblGaiJyuPrnFl_Title.Visible = False
                ForeignReceiptPrintFlagCombo.Visible = False
            End If


            '追加項目を初期化
            Toksk.Initialize(True)

            'フリー項目
            cboKeisyoNm.Text = Toksk.KEISYO_NM 'フリ項目用敬称

            ' These three selections run after the mode-based default, so the record's values are
            ' the last ones applied to the tax and rounding combos.
            FK04.FK04_GetComboSelectIndex(cboTaxProcFl, Toksk.TAX_PROC_FL, True, 0, 0)
            FK04.FK04_GetComboSelectIndex(TaxRoundingFlagCombo, Toksk.TAX_HSU_FL, True, 0, 0)
            FK04.FK04_GetComboSelectIndex(AmountRoundingFlagCombo, Toksk.KNG_HSU_FL, True, 0, 0)

            ' Runs only after every default above has been set.
            InitKobetuModified()

        Catch ex As Exception

            ' GetFrame(0) of a new stack trace is the current method, so the message names this
            ' class and method.
            Dim MyMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & MyMethod.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                     MyMethod.GetMethod().Name
        Finally

            ' This shows exceptions and also any text that the combo fill left in strMsg.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    'コンテナ内の全コントロールの値と入力可否を初期化
    Private Sub InitContainer(ByRef PI_Container As Control)

        Dim strMsg As String = ""
        Dim ctl As Control

        Try

            ' Only direct children are visited here. Panels and GroupBoxes recurse, so editors at
            ' any nesting depth are reset, while labels, radios, checkboxes and other types are
            ' left untouched.
            For Each ctl In PI_Container.Controls
                Select Case True
                    Case TypeOf ctl Is GcTextBox
                        CType(ctl, GcTextBox).Text = ""
                        CType(ctl, GcTextBox).ReadOnly = False
                        CType(ctl, GcTextBox).TabStop = True
                    Case TypeOf ctl Is GcNumber
                        CType(ctl, GcNumber).Value = 0
                        CType(ctl, GcNumber).ReadOnly = False
                        CType(ctl, GcNumber).TabStop = True
                    Case TypeOf ctl Is GcDateTime
                        CType(ctl, GcDateTime).Text = ""
                        CType(ctl, GcDateTime).ReadOnly = False
                        CType(ctl, GcDateTime).TabStop = True
                    Case TypeOf ctl Is GcComboBox
                        ' A combo that has items goes to its first entry. An empty combo gets -1,
                        ' because index 0 would be out of range.
                        If CType(ctl, GcComboBox).Items.Count > 0 Then
                            CType(ctl, GcComboBox).SelectedIndex = 0
                        Else
                            CType(ctl, GcComboBox).SelectedIndex = -1
                        End If
                        CType(ctl, GcComboBox).ReadOnly = False
                        CType(ctl, GcComboBox).TabStop = True
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        InitContainer(ctl)
                End Select
            Next


        Catch ex As Exception

            Dim MyMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & MyMethod.GetMethod().ReflectedType.ToString & vbCrLf & _
                                                     MyMethod.GetMethod().Name
        Finally

            ' Each recursive call has its own Try, so a failure inside a nested container shows
            ' its own warning and the outer loop carries on with the remaining controls.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the sales-staff and billing-code boxes: Enter in an empty box opens its lookup
    ''' through a simulated F4, and Enter in a filled box moves focus forward.
    ''' </summary>
    Private Sub txtEigTntCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEigTntCd.KeyDown, SequenceCodeBox.KeyDown
        If e.KeyCode = Keys.Enter Then
            If CType(sender, Control).Text = "" Then
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                ' The arguments mean forward, tab stops only, include nested controls, and wrap
                ' around at the end.
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Enter opens the lookup only when the box is empty and its own condition holds; otherwise
    ''' focus moves on. For example, if the second collector box is empty and its closing-day combo
    ''' is editable but still at index 0, focus just moves on.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtKaisyuCd3.KeyDown, txtKaisyuCd2.KeyDown, txtHonketKaisyuCd.KeyDown, txtChuketKaisyuCd.KeyDown, AllCollectorCodeBox.KeyDown

        Dim blnAutoSansyo As Boolean = False

        If e.KeyCode = Keys.Enter Then
            ' The all-collector box needs nothing beyond being empty.
            If CType(sender, Control).Text = "" And CType(sender, Control) Is AllCollectorCodeBox Then
                blnAutoSansyo = True
            ElseIf CType(sender, Control) Is txtKaisyuCd1 Then
                If CType(sender, Control).Text = "" And cboSimeYmd1.ReadOnly = False Then
                    blnAutoSansyo = True
                End If
            ElseIf CType(sender, Control) Is txtKaisyuCd2 Then
                If CType(sender, Control).Text = "" And cboSimeYmd2.ReadOnly = False And cboSimeYmd2.SelectedIndex <> 0 Then
                    blnAutoSansyo = True
                End If
            ElseIf CType(sender, Control) Is txtKaisyuCd3 Then
                If CType(sender, Control).Text = "" And cboSimeYmd3.ReadOnly = False And cboSimeYmd3.SelectedIndex <> 0 Then
                    blnAutoSansyo = True
                End If
            ElseIf CType(sender, Control) Is txtChuketKaisyuCd Then
                ' The interim and final collector boxes need their month combo to have text.
                If CType(sender, Control).Text = "" And cboChuketM.Text <> "" Then
                    blnAutoSansyo = True
                End If
            ElseIf CType(sender, Control) Is txtHonketKaisyuCd Then
                If CType(sender, Control).Text = "" And cboHonketM.Text <> "" Then
                    blnAutoSansyo = True
                End If
            End If

            If blnAutoSansyo Then
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If


    End Sub

    ''' <summary>
    ''' The customer code box works like the handlers above: a filled box moves focus forward, and
    ''' an empty box opens its lookup.
    ''' </summary>
    Private Sub txtCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

#End Region

End Class
