' Code behind a supplier registration screen, covering the code lookup, loading a record into the
' detail panel, add/edit mode switching, change tracking and the end of a background save.
' Entering a code in txtCd is validated through m_clsSirsk, which either opens an empty detail
' panel in add mode or fills every detail control from m_clsSirsk.myData in edit mode.
' lblMode.Text equal to "修正" acts as the shared edit-mode marker: the modified and radio handlers
' read it to call SubChangeMode(MyMode.KobetuEditChanged) once the user alters a loaded record.
' txtCd.ReadOnly marks a code that has already been accepted, and the Enter-key handlers either
' advance focus or open the lookup dialog by passing an F4 key event to ShowSansyo. A
' BackgroundWorker runs KousinSirsk off the UI thread, and its completion handler shows either the
' list panel, the detail panel or the top screen.
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "内部変数(クラス固有)"

#End Region

    ''' <summary>
    ''' Recursively resets input controls to an editable blank state: GcTextBox and GcDateTime text
    ''' is emptied, GcNumber is set to 0 and GcComboBox selects its first item, or -1 when it has no
    ''' items. Each of these is also made writable and tab-reachable. Any other control type
    ''' (labels, check boxes, radio buttons) is left as it is. Only Panel, GroupBox and types
    ''' derived from them are descended into, so controls inside other containers are not reset.
    ''' Select Case True takes the first matching TypeOf, so case order decides for derived types.
    ''' </summary>
    Private Sub InitContainer(ByRef PI_Container As Control)
        Dim strWork As String = ""
        Try
            Dim child As Control
            For Each child In PI_Container.Controls
                Select Case True
                    Case TypeOf child Is GcTextBox
                        DirectCast(child, GcTextBox).Text = ""
                        DirectCast(child, GcTextBox).ReadOnly = False
                        DirectCast(child, GcTextBox).TabStop = True
                    Case TypeOf child Is GcNumber
                        DirectCast(child, GcNumber).Value = 0
                        DirectCast(child, GcNumber).ReadOnly = False
                        DirectCast(child, GcNumber).TabStop = True
                    Case TypeOf child Is GcDateTime
                        DirectCast(child, GcDateTime).Text = ""
                        DirectCast(child, GcDateTime).ReadOnly = False
                        DirectCast(child, GcDateTime).TabStop = True
                    Case TypeOf child Is GcComboBox
                        If DirectCast(child, GcComboBox).Items.Count > 0 Then
                            DirectCast(child, GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(child, GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(child, GcComboBox).ReadOnly = False
                        DirectCast(child, GcComboBox).TabStop = True
                    Case TypeOf child Is System.Windows.Forms.Panel, TypeOf child Is System.Windows.Forms.GroupBox
                        Call Me.InitContainer(child)                    'コンテナ内のコントロールを処理
                End Select
            Next
        Catch ex As Exception
            ' A new StackTrace is created inside the catch, so frame 0 is this method itself, not
            ' the throwing line. The message therefore names the class and this method, and it is
            ' shown in Finally only when strWork is non-empty.
            Dim est As New System.Diagnostics.StackTrace()
            Dim esf As System.Diagnostics.StackFrame = est.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf &
                                       esf.GetMethod.ReflectedType.ToString & vbCrLf &
                                       esf.GetMethod.Name
        Finally
            If strWork <> "" Then
                MessageBox.Show(strWork, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles both txtEigTntCd and txtSihskCd, and both must be Ctl_GcCdBox or the DirectCast on
    ''' the empty branch throws. On Enter, a filled box moves focus forward (forward, tab stops
    ''' only, nested, wrap). An empty box opens its lookup by handing it a synthetic F4 key event
    ''' instead.
    ''' </summary>
    Private Sub txtEigTntCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEigTntCd.KeyDown, txtSihskCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If DirectCast(sender, Control).Text <> "" Then
                Me.SelectNextControl(sender, True, True, True, True)
            Else
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides per collection code box whether Enter opens the lookup (blnNyuryokuCmp) or just
    ''' advances focus. The decision rests on whether the box is empty and on the state of its
    ''' matching closing-day combo.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd3.KeyDown, txtKaisyuCd2.KeyDown, txtKaisyuCd1.KeyDown, txtKaisyuCdTudo.KeyDown

        Dim blnNyuryokuCmp As Boolean = False
        'Enterキー参照処理
        If e.KeyCode = Keys.Enter Then
            Select Case True
                ' An empty txtKaisyuCdTudo always opens the lookup, with no combo condition.
                Case DirectCast(sender, Control) Is txtKaisyuCdTudo
                    '■ 締日区分：　締日段戸
                    If DirectCast(sender, Control).Text = "" And CType(sender, System.Windows.Forms.Control) Is txtKaisyuCdTudo Then
                        blnNyuryokuCmp = True
                    End If

                Case DirectCast(sender, Control) Is txtKaisyuCd1   '■ 締日区分：　締日１
                    ' VB And does not short-circuit, so every operand is evaluated. The lookup
                    ' opens only when the box is empty and cboSimeYmd1 is editable.
                    If DirectCast(sender, Control).Text = "" And Not cboSimeYmd1.ReadOnly Then
                        blnNyuryokuCmp = True
                    End If

                Case DirectCast(sender, Control) Is txtKaisyuCd2   '■ 締日区分：　締日２
                    ' For the second and third boxes the combo must also not be at index 0. For
                    ' example, an empty txtKaisyuCd2 with cboSimeYmd2 at index 0 skips the lookup
                    ' and focus moves on.
                    If DirectCast(sender, Control).Text = "" And Not cboSimeYmd2.ReadOnly And cboSimeYmd2.SelectedIndex <> 0 Then
                        blnNyuryokuCmp = True
                    End If

                Case DirectCast(sender, Control) Is txtKaisyuCd3   '■ 締日区分：　締日３
                    If DirectCast(sender, Control).Text = "" And Not cboSimeYmd3.ReadOnly And cboSimeYmd3.SelectedIndex <> 0 Then
                        blnNyuryokuCmp = True
                    End If
            End Select

            ' The same sender cast as in the other Enter handlers applies, so all four boxes must
            ' be Ctl_GcCdBox.
            If blnNyuryokuCmp Then
                'データが空かつReadOnlyでないとき参照画面を表示する
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))

            Else 'すでにデータがある場合次のコントロールに移動する。
                Me.SelectNextControl(sender, True, True, True, True)

            End If
        End If
    End Sub

    ''' <summary>
    ''' The same Enter rule as the other code boxes, applied to the main supplier code: a filled
    ''' code advances focus (which triggers Validated), and an empty one opens the lookup.
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(Me.txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Central entry point after a supplier code is typed. It first runs a case-insensitive
    ''' duplicate check, then loads the record and picks add or edit mode from the result. While it
    ''' runs, the form is disabled with a wait cursor. The Finally block restores both on every
    ''' path, including each Exit Sub inside the Try, and shows any text left in strWork.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated
        Dim strWork As String = ""
        Try
            If txtCd.Text = "" Then Exit Sub                    'コードが未入力の場合はExit
            ' A read-only code means a record is already loaded, so focus just goes to the name
            ' field without reloading or touching the form's enabled state.
            If txtCd.ReadOnly Then
                '一覧のコードエリアで参照から処理した場合の処理
                Me.ActiveControl = txtNm1
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            If txtCd.ReadOnly Then Exit Sub                     '一瞬他の参照で入力されたコードで、ReadOnlyになった場合（ないと思うけど念のため）

            'コードチェック　小文字・大文字の重複チェック
            Dim intRtn As Integer = m_clsSirsk.CheckCd_Lower(txtCd.Text, strWork)
            ' Any value of 0 or more means no other code differs only by letter case. -100 rejects
            ' the code and clears it for re-entry. Any other negative value stops silently, apart
            ' from whatever strWork holds for the Finally block.
            Select Case intRtn
                Case Is >= 0                                    '大文字・小文字違いのコードはない
                Case -100                                       'コード重複：大文字・小文字違いの同じコードは使用できない
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません",
                                    "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                Case Else   'エラー
                    Exit Sub
            End Select

            intRtn = m_clsSirsk.GetOneSirsk(Me.txtCd.Text, strWork, MstDef.defFindSiyoKbn.All)
            ' Case order matters: 15 is tested first, so a return of 15 means no record and add
            ' mode, even though it would also satisfy the later Case Is >= 0 that selects edit
            ' mode.
            Select Case intRtn
                Case 15                                         '該当データなし　⇒　新規データ扱い
                    With Me
                        ' Add mode needs m_kengenAdd. Without it the code stays editable and the
                        ' panel is not opened.
                        If Not m_kengenAdd Then
                            '新規追加権限なし
                            MessageBox.Show("追加権限がないので新しい仕入先は登録できません",
                                            "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' This exact code is refused as a new entry. The check runs only on the
                        ' add path, after the lookup found no record.
                        If .txtCd.Text = "99999999999999" Then
                            MessageBox.Show("99999999999999 はシステムで使用するため登録できません",
                                            "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        .lblMode.Visible = True

                        ' Locking txtCd marks the code as accepted, so a later Validated takes the
                        ' early ReadOnly exit instead of reloading.
                        .txtCd.ReadOnly = True
                        .pnlKobetuBody.Enabled = True

                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        .pnlKobetuBody.Visible = True
                        .ActiveControl = .txtNm1
                        ' A new supplier starts with its payment-destination code equal to its own
                        ' code. The user can change it afterwards.
                        .txtSihskCd.Text = .txtCd.Text
                        SubChangeMode(MyMode.KobetuAdd)
                    End With
                Case Is >= 0                                    '該当コードあり　⇒　修正処理
                    ' Viewing needs m_kengenHyj. Without it the code is cleared and nothing is
                    ' loaded. Lacking m_kengenEdt only warns, and the record is still shown.
                    If Not m_kengenHyj Then
                        MessageBox.Show("権限が無いので表示できません",
                                        "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtCd.Text = ""
                        Me.ActiveControl = Me.txtCd
                        Exit Sub
                    End If
                    If Not m_kengenEdt Then
                        MessageBox.Show("修正権限がないので修正後の登録はできません",
                                        "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    With Me
                        .pnlKobetuBody.Visible = True
                        ' This text is the edit-mode marker checked by txtCd_ModifiedChanged and
                        ' radSiyoOn_CheckedChanged. It is set before the fields are filled, so
                        ' handlers raised during the fill already see edit mode.
                        .lblMode.Text = "修正"
                        .lblMode.BackColor = FK01.gcolorModeEdt
                        .lblMode.Visible = True
                        With m_clsSirsk.myData
                            txtCd.ReadOnly = True
                            txtNm1.Text = Trim(.NM1)
                            txtNm2.Text = Trim(.NM2)
                            txtKeisyoNm.Text = Trim(.KEISYO_NM)
                            cboKeisyoNm.Text = Trim(.KEISYO_NM)
                            txtRm.Text = Trim(.RM)
                            txtKm.Text = Trim(.KM)
                            txtTukaCd.Text = Trim(.TUKA_CD)
                            ' The handler is called directly so that the currency lock for
                            ' domestic suppliers is applied even when setting Checked raises no
                            ' CheckedChanged because the radio was already checked.
                            If .GAIKOKU_FL = genmGaikokuFl.Soto Then
                                radGaikoku_Yes.Checked = True
                                radSiyoOn_CheckedChanged(radGaikoku_Yes, Nothing)
                            Else
                                radGaikoku_No.Checked = True
                                radSiyoOn_CheckedChanged(radGaikoku_No, Nothing)
                            End If

                            txtPostNo.Text = Trim(.POST_NO)
                            txtAdr1.Text = Trim(.ADR1)
                            txtAdr2.Text = Trim(.ADR2)
                            txtAdr3.Text = Trim(.ADR3)
                            txtAdr4.Text = Trim(.ADR4)
                            txtTelno.Text = Trim(.TELNO)
                            txtFaxno.Text = Trim(.FAXNO)
                            txtMail.Text = Trim(.MAIL)
                            txtUrl.Text = Trim(.URL)
                            txtBikou.Text = Trim(.BIKOU)
                            txtBikou2.Text = Trim(.BIKOU2)
                            txtBikou3.Text = Trim(.BIKOU3)
                            ' FK04_GetComboSelectIndex selects the combo item matching the stored
                            ' value. SIYO_KBN is converted to String first because the helper
                            ' takes a string.
                            FK04_GetComboSelectIndex(cboSiyoKbn, CType(.SIYO_KBN, String), True, 0, 0)
                            txtSirskKbn1.Text = Trim(.SIRSK_KBN1)
                            txtSirskKbn2.Text = Trim(.SIRSK_KBN2)
                            txtSirskKbn3.Text = Trim(.SIRSK_KBN3)
                            txtSirskKbn4.Text = Trim(.SIRSK_KBN4)
                            txtSirskKbn5.Text = Trim(.SIRSK_KBN5)
                            FK04_GetComboSelectIndex(cboJigyou, .JIGYOU_CD, True, 0, 0)
                            txtSirskBnrCd1.Text = Trim(.SIRSK_BNR_CD1)
                            lblSirskBnrNm1.Text = Trim(.SIRSK_BNR_NM1)

                            txtSirskBnrCd2.Text = Trim(.SIRSK_BNR_CD2)
                            lblSirskBnrNm2.Text = Trim(.SIRSK_BNR_NM2)

                            txtSirskBnrCd3.Text = Trim(.SIRSK_BNR_CD3)
                            lblSirskBnrNm3.Text = Trim(.SIRSK_BNR_NM3)

                            txtSirskBnrCd4.Text = Trim(.SIRSK_BNR_CD4)
                            lblSirskBnrNm4.Text = Trim(.SIRSK_BNR_NM4)

                            txtSirskBnrCd5.Text = Trim(.SIRSK_BNR_CD5)
                            lblSirskBnrNm5.Text = Trim(.SIRSK_BNR_NM5)

                            txtEigTntCd.Text = Trim(.EIG_TNT_CD)
                            lblTanRm.Text = Trim(.EIG_TNT_RM)
                            ' The stored type value is used directly as the item index, so it must
                            ' lie between 0 and the item count minus 1. An out-of-range value
                            ' throws, is caught below and stops the rest of the fill.
                            cboSirskSyubetu.SelectedIndex = .SIRSK_SYUBETU
                            txtTikuCd.Text = Trim(.TIKU_CD)
                            lblTikuRm.Text = Trim(.TIKU_NM)
                            If .OYA_FL = genmOyaFl.Oya Then
                                chkOyaFl.Checked = True
                            Else
                                chkOyaFl.Checked = False
                            End If
                            txtSihskCd.Text = Trim(.SIHSK_CD)
                            lblSihskRm.Text = Trim(.SIHSK_RM)
                            ' Any SIME_TYPE that is neither Tuki nor Syu falls through to the
                            ' third closing type.
                            If .SIME_TYPE = genmSimeType.Tuki Then
                                radSimeTuki.Checked = True
                            ElseIf .SIME_TYPE = genmSimeType.Syu Then
                                radSimeSyu.Checked = True
                            Else
                                radSimeTudo.Checked = True
                            End If
                            ' Unlike most fields, the collection codes and names are assigned
                            ' without Trim.
                            txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                            txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO
                            FK04_GetComboSelectIndex(cboSimeYmd1, .SIME_YMD1, True, 0, 1)
                            txtKaisyuCd1.Text = .KAISYU_CD1
                            txtKaisyuCd1.m_Rm = .KAISYU_NM1
                            FK04_GetComboSelectIndex(cboSimeYmd2, .SIME_YMD2, True, 0, 1)
                            txtKaisyuCd2.Text = .KAISYU_CD2
                            txtKaisyuCd2.m_Rm = .KAISYU_NM2
                            FK04_GetComboSelectIndex(cboSimeYmd3, .SIME_YMD3, True, 0, 1)
                            txtKaisyuCd3.Text = .KAISYU_CD3
                            txtKaisyuCd3.m_Rm = .KAISYU_NM3

                            lblShaSim.Text = CreateSeiqSimString(.SHA_SIM_YMD, .SHA_FL)

                            FK04_GetComboSelectIndex(cboTaxProcFl, .TAX_PROC_FL, True, 0, 0)   '消費税処理
                            FK04_GetComboSelectIndex(cboTaxHsuFl, .TAX_HSU_FL, True, 0, 0)     '消費税端数処理区分

                            FK04_GetComboSelectIndex(cboKngHsuFl, .KNG_HSU_FL, True, 0, 0)

                            FK04_GetComboSelectIndex(cboTkaSyurui, .TKA_SYURUI, True, 0, 0)
                            txtTkaKakeRate.Value = .TKA_KAKE_RATE                   '掛レート

                            txtGotantou.Text = Trim(.GOTANTOU)                     '御担当者名

                            FK04_GetComboSelectIndex(cboTesuuryoFl, .TESUURYO_FL, True, 0, 0) '手数料
                            txtTegataSite.Value = .TEGATA_SITE                           '手形サイト

                            txtKozaCd.Text = Trim(.KOZA_CD)                       '口座コード
                            lblKozaNm.Text = Trim(.KOZA_NM)                       '口座名称

                            txtSousaiTokskCd.Text = Trim(.SOUSAI_TOKSK_CD)            '相殺取引先コード
                            lblSousaiTokskRm.Text = Trim(.SOUSAI_TOKSK_RM)            '相殺取引先名
                            txtYayoiHjo.Text = .YAYOI_HJO
                            txtDaijinHjo.Text = Trim(.DAIJIN_HJO)
                            txtBugyoTorisk.Text = Trim(.BUGYO_TORISK)
                            If .FB_FL = genmFbFl.Suru Then
                                chkFbFl.Checked = True  'FB処理フラグ
                            Else
                                chkFbFl.Checked = False   'FB処理フラグ
                            End If
                            txtFbBankCd.Text = Trim(.FB_BANK_CD)                   'FB銀行コード
                            txtFbBankNm.Text = Trim(.FB_BANK_NM)                   'FB銀行名
                            txtFbBankkn.Text = Trim(.FB_BANK_KN)                   'FB_銀行カナ名
                            txtFbSitenCd.Text = Trim(.FB_SITEN_CD)                 'FB支店コード
                            txtFbSitenNm.Text = Trim(.FB_SITEN_NM)                 'FB支店名
                            txtFbSitenKn.Text = Trim(.FB_SITEN_KN)                 'FB支店カナ名
                            txtFbKozaNo.Text = Trim(.FB_KOZA_NO)                   'FB口座番号
                            FK04_GetComboSelectIndex(cboFbKozaSyu, .FB_KOZA_SYU, True, 0, 0)   'FB口座種別
                            txtFbKozaKn.Text = Trim(.FB_KOZA_KN)                   'FB_口座カナ
                            FK04_GetComboSelectIndex(cboFbTakoFl, .FB_TAKO_FL, True, 0, 0)     'FB他行区分
                            FK04_GetComboSelectIndex(cboFbTesuryoFl, .FB_TESURYO_FL, True, 0, 0) 'FB手数料区分
                            txtFbTesuryo.Value = .FB_TESURYO
                            FK04_GetComboSelectIndex(cboFbFuriHouFl, .FB_FURI_HOU_FL, True, 0, 0)     'FB振込方法
                            lblMntYmd.Text = .MNT_YMD
                            lblInpman.Text = .INPMAN
                            ' The counter is shown with a "回" suffix, for example a CNTER of 3
                            ' displays as "3回".
                            lblCnter.Text = .CNTER & "回"
                        End With
                        ' InitKobetuModified and the SubChangeMode(MyMode.KobetuEdit) call below
                        ' come after every assignment. Change events raised by the fill (radio
                        ' CheckedChanged in edit mode) call KobetuEditChanged, and KobetuEdit is
                        ' the mode applied last.
                        InitKobetuModified()                '変更時入力チェック用の初期化
                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        .pnlKobetuBody.Visible = True
                        .ActiveControl = .txtNm1
                        SubChangeMode(MyMode.KobetuEdit)
                    End With
                ' Other negative results from GetOneSirsk leave the form as it is, re-enabled by
                ' Finally.
                Case Else
            End Select

        Catch ex As Exception
            ' Same reporting pattern as InitContainer: frame 0 names this method, and the message
            ' is shown in Finally.
            Dim est As New System.Diagnostics.StackTrace()
            Dim esf As System.Diagnostics.StackFrame = est.GetFrame(0)
            strWork = ex.Message & vbCrLf & vbCrLf &
                                       esf.GetMethod.ReflectedType.ToString & vbCrLf &
                                       esf.GetMethod.Name
        Finally
            If strWork <> "" Then
                MessageBox.Show(strWork, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Fills the abbreviated name from the full name only when it is blank after trimming. In add
    ''' mode the Yayoi auxiliary field is overwritten with the name on every validation, while in
    ''' edit mode it is left alone.
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If
        If Me.m_mode = MyMode.KobetuAdd Then
            txtYayoiHjo.Text = txtNm1.Text
        End If
    End Sub
    ''' <summary>
    ''' After a code is picked in the lookup, focus moves on, which raises txtCd.Validated to load
    ''' the chosen record.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        Me.SelectNextControl(sender, True, True, True, True)
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires on the radio being unchecked, so work is done only for the one
    ''' that became checked. The condition box is cleared and takes the IME mode and input format of
    ''' the field being searched, here the code.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged
        If radSearchCd.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub

    ''' <summary>
    ''' Same as the code search, but the condition box copies the input settings of the name field.
    ''' </summary>
    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub

    ''' <summary>
    ''' Same again, copying the input settings of txtKm.
    ''' </summary>
    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format
        End If
    End Sub

    ''' <summary>
    ''' Opens the entered address through COM08_OpenFile when it is not blank. Any failure is
    ''' swallowed with no message.
    ''' </summary>
    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click
        Try
            If Trim(txtUrl.Text) <> "" Then
                COM08_OpenFile(txtUrl.Text)   'ホームページに接続
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes "mailto:" so COM08_OpenFile hands the address to the mail handler. Blank input does
    ''' nothing, and errors are swallowed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        Try
            If Trim(txtMail.Text) <> "" Then
                COM08_OpenFile("mailto:" & txtMail.Text)     'メールに接続
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the collection schedule dialog modally for the current payment-destination code, which
    ''' must not be empty. The dialog is disposed after it closes because ShowDialog does not
    ''' dispose it.
    ''' </summary>
    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) Handles btnYoteiKakunin.Click
        If txtSihskCd.Text = "" Then
            MessageBox.Show("支払先コードを指定してください", "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim frmFK17 As New CollectionScheduleForm(False, txtSihskCd.Text, True)
        frmFK17.ShowDialog(Me)
        frmFK17.Dispose()
    End Sub

    ''' <summary>
    ''' Shared ModifiedChanged handler for the detail inputs. It marks the record as changed only in
    ''' edit mode ("修正"). For the Gc editors it reacts only when Modified is true, so an event
    ''' raised by Modified going back to false changes nothing. A CheckBox sender counts as a change
    ''' unconditionally.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles txtNm1.ModifiedChanged, txtFaxno.ModifiedChanged, txtTelno.ModifiedChanged, txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, txtPostNo.ModifiedChanged, txtKm.ModifiedChanged, txtRm.ModifiedChanged, txtNm2.ModifiedChanged, txtUrl.ModifiedChanged, txtMail.ModifiedChanged, txtEigTntCd.ModifiedChanged, txtTikuCd.ModifiedChanged, txtBikou.ModifiedChanged, txtSirskBnrCd1.ModifiedChanged, txtSirskKbn5.ModifiedChanged, txtSirskKbn4.ModifiedChanged, txtSirskKbn3.ModifiedChanged, txtSirskKbn2.ModifiedChanged, txtSirskKbn1.ModifiedChanged, txtSihskCd.ModifiedChanged, txtTegataSite.ModifiedChanged, txtYayoiHjo.ModifiedChanged, cboTesuuryoFl.ModifiedChanged, cboSimeYmd3.ModifiedChanged, cboSimeYmd2.ModifiedChanged, cboSimeYmd1.ModifiedChanged, cboTaxProcFl.ModifiedChanged, cboGenkakeFl.ModifiedChanged, cboTaxHsuFl.ModifiedChanged, cboTkaSyurui.ModifiedChanged, txtTkaKakeRate.ModifiedChanged, cboChuPrnFl.ModifiedChanged, cboKngHsuFl.ModifiedChanged, cboJigyou.ModifiedChanged, txtKozaCd.ModifiedChanged, cboKeisyoNm.ModifiedChanged, txtBugyoTorisk.ModifiedChanged, txtKaisyuCd3.ModifiedChanged, txtKaisyuCd2.ModifiedChanged, txtKaisyuCd1.ModifiedChanged, txtSousaiTokskCd.ModifiedChanged, txtKaisyuCdTudo.ModifiedChanged, txtDaijinHjo.ModifiedChanged, txtGotantou.ModifiedChanged, txtAdr3.ModifiedChanged, txtAdr4.ModifiedChanged, txtTukaCd.ModifiedChanged, txtSirskBnrCd5.ModifiedChanged, txtSirskBnrCd4.ModifiedChanged, txtSirskBnrCd3.ModifiedChanged, txtSirskBnrCd2.ModifiedChanged, cboSiyoKbn.ModifiedChanged, txtBikou3.ModifiedChanged, txtBikou2.ModifiedChanged, txtFbKozaNo.ModifiedChanged, cboFbTakoFl.ModifiedChanged, cboFbFuriHouFl.ModifiedChanged, txtFbTesuryo.ModifiedChanged, cboFbTesuryoFl.ModifiedChanged, txtFbKozaKn.ModifiedChanged, cboFbKozaSyu.ModifiedChanged, txtFbSitenKn.ModifiedChanged, txtFbSitenNm.ModifiedChanged, txtFbSitenCd.ModifiedChanged, txtFbBankkn.ModifiedChanged, txtFbBankNm.ModifiedChanged, txtFbBankCd.ModifiedChanged
        If lblMode.Text = "修正" Then
            Select Case True
                Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                    If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                    If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                    If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                    If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                Case TypeOf sender Is System.Windows.Forms.CheckBox
                    SubChangeMode(MyMode.KobetuEditChanged)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Handles the closing-type radios and radGaikoku_No, and is also called directly from
    ''' txtCd_Validated with radGaikoku_Yes. Checking radGaikoku_No forces currency "JPY" and locks
    ''' the field. When it is unchecked the field is unlocked again but keeps "JPY" until edited.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged, radSimeSyu.CheckedChanged, radSimeTudo.CheckedChanged, radGaikoku_No.CheckedChanged
        If DirectCast(sender, Ctl_ColorRadio) Is radGaikoku_No Then
            If DirectCast(sender, Ctl_ColorRadio).Checked Then
                txtTukaCd.Text = "JPY"
                txtTukaCd.ReadOnly = True
                txtTukaCd.TabStop = False
            Else
                txtTukaCd.ReadOnly = False
                txtTukaCd.TabStop = True
            End If
        End If
        ' Any radio change here counts as an edit while in edit mode, whichever radio raised it.
        If lblMode.Text = "修正" Then SubChangeMode(MyMode.KobetuEditChanged)    '更新モード時に項目を変更した場合は、更新キーに色を付ける
    End Sub

#Region "非同期処理(登録)"
    ''' <summary>
    ''' Runs on a worker thread, so it only calls KousinSirsk and passes its return value back.
    ''' Result is preset to -255, so if KousinSirsk throws, the swallowed exception leaves -255 for
    ''' RunWorkerCompleted to treat as failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(ByVal sender As Object,
                                    ByVal e As System.ComponentModel.DoWorkEventArgs
                                    ) Handles bgWorkerKousin.DoWork
        Try
            e.Result = -255
            Dim intRrn As Integer = -255

            intRrn = KousinSirsk()

            e.Result = intRrn

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Progress is not reported, so this handler does nothing.
    ''' </summary>
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object,
                                               e As System.ComponentModel.ProgressChangedEventArgs
                                               ) Handles bgWorkerKousin.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs back on the UI thread. -255 (failure or exception in DoWork) sends the user to the top
    ''' screen through FK01_FncToTopGamenEx. Any other result returns to whichever panel m_curTaisyo
    ''' names, the list or the add/edit panel.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object,
                                                  e As System.ComponentModel.RunWorkerCompletedEventArgs
                                                      ) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strWork As String = ""              'エラー内容保存用
        Try
            If CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, strWork)
            Else
                If m_curTaisyo = enmTaisyo.Itiran Then
                    ShowItiranPanel()
                Else
                    'Panel「新規・修正」を表示
                    ShowKobetuPanel("")
                End If
            End If


        Catch ex As Exception
            Dim est As New System.Diagnostics.StackTrace()
            Dim esf As System.Diagnostics.StackFrame = est.GetFrame(0)

            strWork = ex.Message & vbCrLf & vbCrLf &
                      esf.GetMethod.ReflectedType.ToString & vbCrLf &
                      esf.GetMethod.Name

        Finally

            ' Finally always re-enables the form, restores the cursor and stops the progress
            ' animation, even if switching panels threw.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ''  (5) 処理終了後処理 --------------------------------------------------------------

            ' プログレスバー終了処理
            Ani_ProgressRev1.EndDsp()

            ' Shows the error text, which comes either from the catch above or from
            ' FK01_FncToTopGamenEx through strWork.
            If strWork <> "" Then
                MessageBox.Show(strWork, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region
End Class
