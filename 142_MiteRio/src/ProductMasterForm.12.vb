' Handles the individual product entry area of the product master form. KobetuInitContorl resets
' the detail panel to a blank new entry, choosing visible controls and defaults from global option
' settings and a freshly initialised record. Entering a code in txtCd leads to txtCd_Validated. It
' rejects case-only duplicates and system-reserved codes, then reads the product through
' _product.GetHin into m_hinData. It then either opens an add session or copies the first record
' into the controls for editing. txtCd.ReadOnly serves as the marker that a code has been
' accepted, so KobetuInitContorl must run before another code can be entered.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports VBReport.Viewer

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    '================================================================================
    ' 個別画面表示項目初期化
    '================================================================================
    Private Sub KobetuInitContorl()

        ' Used only to supply defaults: after Initialize(True) its unit name, three price flags,
        ' KNG_HSU_FL, TANA_HOU, GENKA_HOU and LOT_FL seed the controls near the end of this
        ' method.
        Dim typHin As New CLS_M52_Hin.gtypHin

        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        ' The mode label stays hidden until txtCd_Validated accepts a code; both its add and edit
        ' paths make it visible again.
        lblMode.Visible = False

        ' The detail body is only revealed by txtCd_Validated once a code has passed every check.
        pnlKobetuBody.Visible = False

        '個別の内容をクリア 
        ClearControlOnContainer(pnlKobetuBody)

        ' Unlocking the code box matters because txtCd_Validated treats a read-only code as
        ' already accepted and only moves focus to txtNm1 without reading the product again.
        txtCd.Text = ""
        txtCd.ReadOnly = False

        radSiyoOn.Checked = True
        lblKouseiNm.Text = "関係なし"

        ' cboJigyou is passed an empty key only under the LoginJigyou setting; under any other
        ' setting this step leaves cboJigyou as it is.
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            FK04.FK04_GetComboSelectIndex(cboJigyou, "", True, 0, 0)
        End If
        ' GetValListIdx turns the Need value into its position in m_listZaikoYouhi, so the combo
        ' shows that entry whatever order the list uses.
        cboZaikoYouhi.SelectedIndex = MstDef.GetValListIdx(MDL_M52_Main.m_listZaikoYouhi, FKDef.genmZaikoYouhi.Need)
        lblSoukoRm.Text = ""

        radLotFl_Normal.Checked = True

        txtHinBnrCd1.Text = "" : lblHinBnrNm1.Text = ""
        txtHinBnrCd2.Text = "" : lblHinBnrNm2.Text = ""
        txtHinBnrCd3.Text = "" : lblHinBnrNm3.Text = ""
        txtHinBnrCd4.Text = "" : lblHinBnrNm4.Text = ""
        txtHinBnrCd5.Text = "" : lblHinBnrNm5.Text = ""
        txtHinBnrCd6.Text = "" : lblHinBnrNm6.Text = ""

        ' The checkbox is shown only when MIHARAI_OPTION is Ari. Calling its CheckedChanged
        ' handler directly with Nothing runs that handler's logic for the unchecked state right
        ' away, instead of waiting for a user click.
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            lblSyokeihiTitle.Visible = True
            chkSyokeihiFl.Visible = True
            chkSyokeihiFl.Enabled = True
            chkSyokeihiFl.BackColor = Color.Transparent
            chkSyokeihiFl.Checked = False
            chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

        Else
            lblSyokeihiTitle.Visible = False
            chkSyokeihiFl.Visible = False
        End If

        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            ' The account-transfer panel appears only when MIHARAI_OPTION is Ari and the
            ' accounting software is Yayoi, Bugyo_i or Daijin. Each case shows exactly one debit
            ' account/sub-account pair and hides the other two.
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi OrElse FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i OrElse FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                '勘定振替処理を行う
                pnlKobetu4_Kamoku.Visible = True

                Select Case FK01.gunyKAIKEI_SOFT
                    Case FKDef.genmKaikeiSoft.Yayoi
                        txtBugyoKariKmk.Visible = False
                        txtBugyoKariHjo.Visible = False
                        txtDaijinKariKmk.Visible = False
                        txtDaijinKariHjo.Visible = False

                        txtYayoiKariKmk.Visible = True
                        txtYayoiKariHjo.Visible = True
                        ' The Yayoi pair takes the Top position of the Bugyo pair, so the single
                        ' visible pair sits in the same slot. The Bugyo case leaves positions
                        ' untouched because its boxes already occupy that slot.
                        txtYayoiKariKmk.Top = txtBugyoKariKmk.Top
                        txtYayoiKariHjo.Top = txtBugyoKariHjo.Top
                    Case FKDef.genmKaikeiSoft.Daijin
                        txtBugyoKariKmk.Visible = False
                        txtBugyoKariHjo.Visible = False
                        txtYayoiKariKmk.Visible = False
                        txtYayoiKariHjo.Visible = False

                        txtDaijinKariKmk.Visible = True
                        txtDaijinKariHjo.Visible = True
                        txtDaijinKariKmk.Top = txtBugyoKariKmk.Top
                        txtDaijinKariHjo.Top = txtBugyoKariHjo.Top
                    Case FKDef.genmKaikeiSoft.Bugyo_i
                        txtBugyoKariKmk.Visible = True
                        txtBugyoKariHjo.Visible = True
                        txtYayoiKariKmk.Visible = False
                        txtYayoiKariHjo.Visible = False
                        txtDaijinKariKmk.Visible = False
                        txtDaijinKariHjo.Visible = False
                    Case Else
                        pnlKobetu4_Kamoku.Visible = False
                End Select
            Else
                pnlKobetu4_Kamoku.Visible = False
            End If
        Else
            pnlKobetu4_Kamoku.Visible = False
        End If
        ' txtHiriSur starts at 1 rather than whatever value the clearing step left.
        txtHiriSur.Value = 1

        '★計上方法
        FK04.FK04_GetComboSelectIndex(cboKazeiUricd, FK01.gunyKAZEI_URI_CD, True, 0, 0)    '売上税区分
        FK04.FK04_GetComboSelectIndex(cboKazeiSircd, FK01.gunyKAZEI_SIR_CD, True, 0, 0)    '仕入税区分

        ' These two combos are set again from typHin further down, so the typHin values are what
        ' remains on screen.
        FK04.FK04_GetComboSelectIndex(cboTanaHou, FK01.gunyTANA_HOU, True, 0, 0)    '棚卸作成方法
        FK04.FK04_GetComboSelectIndex(cboGenkaHou, FK01.gunyGENKA_HOU, True, 0, 0)    '原価計算方法


        cboKakerituYouhi.SelectedIndex = MstDef.GetValListIdx(MDL_M52_Main.m_listKakerituYouhi, FKDef.genmKakerituYouhi.Need)

        lblTokskRm.Text = ""
        lblSirskRm.Text = ""
        lblMntYmd.Text = ""
        lblInpman.Text = ""
        lblCnter.Text = "0回"

        'CASE単価の使用しない時に非表示にする
        If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Nasi Then
            lblCaseTanka.Visible = False
            lblCaseNuki.Visible = False
            lblCaseKomi.Visible = False

            txtHgenCaseTnkNuki.Visible = False
            txtHuriCaseTnkNuki.Visible = False
            txtHuriCaseTnkKomi.Visible = False
            txtZaikoCaseTnkNuki.Visible = False
        End If

        ' 単位用コンボ及び単価FL用コンボの初期値設定
        typHin.Initialize(True)
        ' Text is assigned first, then SelectedIndex overrides it. "P" maps to index 0 and any
        ' other value to index 1; for example ZAI_TANKA_FL = "N" selects index 1. The comparison
        ' uses the untrimmed field.
        cboTaniNm.Text = Trim(typHin.TANI_NM)
        'トグルのようにして表示する
        cboZaiTankaFl.Text = Trim(typHin.ZAI_TANKA_FL) 'P/N
        If typHin.ZAI_TANKA_FL = "P" Then
            cboZaiTankaFl.SelectedIndex = 0 '指定なし
        Else
            cboZaiTankaFl.SelectedIndex = 1 '固定
        End If
        cboTankaFl.Text = Trim(typHin.TANKA_FL) 'P/C/F
        ' This is a three-way mapping: "P" gives index 0, "C" gives index 1, and anything else,
        ' such as "F", gives index 2.
        If typHin.TANKA_FL = "P" Then
            cboTankaFl.SelectedIndex = 0 '指定なし
        ElseIf typHin.TANKA_FL = "C" Then
            cboTankaFl.SelectedIndex = 1 '累計
        Else
            cboTankaFl.SelectedIndex = 2 '固定
        End If
        cboGenTankaFl.Text = Trim(typHin.G_TANKA_FL) 'P/N
        If typHin.G_TANKA_FL = "P" Then
            cboGenTankaFl.SelectedIndex = 0 '指定なし
        Else
            cboGenTankaFl.SelectedIndex = 1 '固定
        End If

        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, typHin.KNG_HSU_FL, True, 0, 0)

        ' These calls overwrite the global defaults applied to the same two combos earlier in this
        ' method.
        FK04.FK04_GetComboSelectIndex(cboTanaHou, typHin.TANA_HOU, True, 0, 0)  '棚卸作成方法
        FK04.FK04_GetComboSelectIndex(cboGenkaHou, typHin.GENKA_HOU, True, 0, 0)  '原価計算方法

        ' The lot radio is chosen from the default LOT_FL. The checked radio is then passed as
        ' sender to radSiyoOn_CheckedChanged, so that handler's dependent settings follow the
        ' default at once.
        If typHin.LOT_FL = FKDef.genmLotFl.Lot Then
            radLotFl_Lot.Checked = True
            radSiyoOn_CheckedChanged(radLotFl_Lot, Nothing)
        Else
            radLotFl_Normal.Checked = True
            radSiyoOn_CheckedChanged(radLotFl_Normal, Nothing)
        End If

        '完了
        InitKobetuModified()

    End Sub
    ''' <summary>
    ''' Recursively blanks a Panel or GroupBox: GcTextBox text becomes empty, GcNumber becomes 0,
    ''' and a GcComboBox goes to its first item. Nested panels and group boxes are descended into.
    ''' Radio buttons, checkboxes and labels are not touched, which is why KobetuInitContorl resets
    ''' those one by one. Any other container type is ignored entirely.
    ''' </summary>
    Private Sub ClearControlOnContainer(ByRef PI_Container As Control)

        Dim ctlCurrent As Control
        If TypeOf PI_Container Is Panel OrElse TypeOf PI_Container Is GroupBox Then

            For Each ctlCurrent In PI_Container.Controls
                If TypeOf ctlCurrent Is GcTextBox Then
                    CType(ctlCurrent, GcTextBox).Text = ""
                ElseIf TypeOf ctlCurrent Is GcNumber Then
                    CType(ctlCurrent, GcNumber).Value = 0
                ElseIf TypeOf ctlCurrent Is GcComboBox Then
                    ' Combos with no items are skipped, because index 0 does not exist in an empty
                    ' list.
                    If CType(ctlCurrent, GcComboBox).Items.Count > 0 Then
                        CType(ctlCurrent, GcComboBox).SelectedIndex = 0
                    End If
                ElseIf TypeOf ctlCurrent Is Panel OrElse TypeOf ctlCurrent Is GroupBox Then
                    ' Nested containers are cleared depth first, so controls at any depth inside
                    ' the panel are reset.
                    ClearControlOnContainer(ctlCurrent)

                End If
            Next


        End If

    End Sub

    '================================================================================
    ' 商品コードキー処理
    '================================================================================
    Private Sub txtCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        '参照
        If e.KeyCode = Keys.Enter Then
            ' With a code present, Enter moves focus on, which fires txtCd_Validated. With the box
            ' empty, ShowSansyo is called with a synthesized F4 key event instead.
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4))
            End If
        End If
    End Sub

    '================================================================================
    ' 商品コードバリデート処理
    ' 【処理】
    ' 　対象コードをキーに商品マスタを検索
    ' 【備考】
    ' 　検索結果により、新規入力、修正を区別します。
    '================================================================================
    Private Sub txtCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCd.Validated
        ' Collects error text from the service calls and from the Catch block. The Finally block
        ' shows it once if it is non-empty, whichever Exit Try path was taken.
        Dim wStrErr As String = ""
        Try
            ' An empty code does nothing here; the Finally block still restores the form.
            If txtCd.Text = "" Then Exit Try
            ' A read-only code means it was already accepted for this entry, so validating again
            ' just returns focus to the name field.
            If txtCd.ReadOnly = True Then
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            ' The form is disabled during the lookup. The Finally block re-enables it on every
            ' exit, including after an exception.
            Me.Enabled = False : Me.Cursor = Cursors.WaitCursor

            '商品コードの重複チェック
            Dim rtn As Integer = 0
            rtn = _product.CheckCd_Lower(txtCd.Text, wStrErr)
            ' Any negative result stops processing. Only -100 gets its own message and clears the
            ' code; other negative results are reported only through whatever CheckCd_Lower put in
            ' wStrErr.
            If rtn < 0 Then

                If rtn = -100 Then
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません",
                                    "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Exit Try
            End If

            '特殊コードがシステムで使用中の場合
            If txtCd.Text = FK01.gunyZEI_CD OrElse _
               txtCd.Text = FK01.gunyNEBIKI_CD Then
                ' A code equal to the tax code or discount code held in the global settings is
                ' refused and cleared, and focus returns to txtCd so a new code can be typed.
                MessageBox.Show("指定されたコードはシステムで使用するため、登録できません",
                                "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                txtCd.Text = ""
                Me.ActiveControl = txtCd
                Exit Try
            End If


            'キーとなるコードセット
            _product.m_Joken.Initialize()
            ' The search condition is reset first, then both key fields receive the same entered
            ' code.
            _product.m_Joken.Cd1 = txtCd.Text
            _product.m_Joken.Cd2 = txtCd.Text

            '商品マスタの読込み
            rtn = _product.GetHin(m_hinData, wStrErr)
            ' A negative read result ends processing; the message, if any, comes from wStrErr in
            ' the Finally block.
            If rtn < 0 Then Exit Try

            ' A result of 15 takes the add path. Every other non-negative result is treated as an
            ' existing product, and its data is read from m_hinData(0).
            If rtn = 15 Then
                '新規追加
                If m_kengenAdd = False Then
                    MessageBox.Show("追加権限がないので新しい商品は登録できません",
                                    "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Try
                End If

                lblMode.Visible = True
                ' Locking the code box here is what later makes txtCd_Validated skip the lookup
                ' for this same entry.
                txtCd.ReadOnly = True
                pnlKobetuBody.Enabled = True
                Me.Enabled = True : Me.Cursor = Cursors.Default

                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1

                '在庫セット
                With Panel7
                    .Enabled = True
                    .BackColor = Color.Transparent
                End With
                ' A lot-managed product cannot have its stock requirement changed, so the combo is
                ' disabled in lot mode. The edit path applies the same rule when no slips exist.
                If radLotFl_Lot.Checked Then
                    cboZaikoYouhi.Enabled = False
                Else
                    cboZaikoYouhi.Enabled = True
                End If

                '新規追加のコントロール設定
                SubChangeMode(MyMode.KobetuAdd)

            Else
                '修正モードの場合
                If m_kengenHyj = False Then
                    ' Without display permission the code is cleared and nothing is loaded.
                    ' Lacking only edit permission shows a notice, but the record is still loaded
                    ' below.
                    MessageBox.Show("権限が無いので表示できません",
                                    "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Try
                End If

                '修正更新用権限チェック
                If m_kengenEdt = False Then
                    MessageBox.Show("修正権限がないので修正後の登録はできません",
                                    "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If


                pnlKobetuBody.Visible = True
                ' The mode label switches to its edit text and edit colour.
                lblMode.Text = "修正" : lblMode.BackColor = FK01.gcolorModeEdt : lblMode.Visible = True

                ' Every field below comes from the first element of m_hinData, the array filled by
                ' GetHin.
                With m_hinData(0)

                    '商品コード
                    txtCd.ReadOnly = True        '商品コードロック

                    'コードに対応する名称を画面に表示
                    txtNm1.Text = Trim(.NM1)
                    txtNm2.Text = Trim(.NM2)
                    KanaNameText.Text = Trim(.KM)
                    txtRm.Text = Trim(.RM)

                    'コードに対応する名称を画面に表示
                    cboTaniNm.Text = Trim(.TANI_NM)

                    '商品使用区分(Option)
                    If .SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                        radSiyoOn.Checked = True
                    Else
                        radSiyoOff.Checked = True
                    End If

                    '完成品区分
                    Select Case .KOUSEI_FL
                        ' A KOUSEI_FL outside these three values leaves the label text unchanged,
                        ' usually the value set during initialisation.
                        Case FKDef.genmKouseiFl.KanseiHin
                            lblKouseiNm.Text = "完成品"
                        Case FKDef.genmKouseiFl.SetHin
                            lblKouseiNm.Text = "セット品"
                        Case FKDef.genmKouseiFl.Nasi
                            lblKouseiNm.Text = "関係なし"
                    End Select

                    FK04.FK04_GetComboSelectIndex(cboJigyou, .JIGYOU_CD, True, 0, 0)      '事業所コード
                    FK04.FK04_GetComboSelectIndex(cboZaikoYouhi, .ZAIKO_YOUHI, True, 0, 0)    '在庫要否

                    txtSoukoCd.Text = .SOUKO_CD                '倉庫コード
                    lblSoukoRm.Text = .SOUKO_RM               '倉庫略称(表示のみ)

                    '個別登録商品のロット管理区分
                    If .LOT_FL = FKDef.genmLotFl.Lot Then
                        radLotFl_Lot.Checked = True
                    Else
                        radLotFl_Normal.Checked = True
                    End If

                    ' Any slips recorded against the product lock Panel7 and grey it. For example,
                    ' denCount = 3 locks it. With no slips the panel is unlocked, and the lot rule
                    ' decides whether cboZaikoYouhi can be used.
                    If .denCount <> 0 Then
                        '伝票登録がある場合は探索項目はロック
                        With Panel7
                            .Enabled = False
                            .BackColor = CtlDef.lockedBackColor
                        End With
                    Else
                        'ロックを解除
                        With Panel7
                            .Enabled = True
                            .BackColor = Color.Transparent
                        End With
                        If .LOT_FL = FKDef.genmLotFl.Lot Then
                            cboZaikoYouhi.Enabled = False
                        Else
                            cboZaikoYouhi.Enabled = True
                        End If
                    End If

                    '商品分類の設定
                    txtHinBnrCd1.Text = .HIN_BNR_CD1      '商品分類1コード
                    lblHinBnrNm1.Text = .HIN_BNR_NM1      '商品分類1名称
                    txtHinBnrCd2.Text = .HIN_BNR_CD2      '商品分類2コード
                    lblHinBnrNm2.Text = .HIN_BNR_NM2      '商品分類2名称
                    txtHinBnrCd3.Text = .HIN_BNR_CD3      '商品分類3コード
                    lblHinBnrNm3.Text = .HIN_BNR_NM3      '商品分類3名称
                    txtHinBnrCd4.Text = .HIN_BNR_CD4      '商品分類4コード
                    lblHinBnrNm4.Text = .HIN_BNR_NM4      '商品分類4名称
                    txtHinBnrCd5.Text = .HIN_BNR_CD5      '商品分類5コード
                    lblHinBnrNm5.Text = .HIN_BNR_NM5      '商品分類5名称
                    txtHinBnrCd6.Text = .HIN_BNR_CD6      '商品分類6コード
                    lblHinBnrNm6.Text = .HIN_BNR_NM6      '商品分類6名称

                    If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                        ' A SYOKEIHI_FL of 1 checks the box; any other value leaves it unchecked.
                        ' The handler is then called directly so its dependent state follows the
                        ' loaded value.
                        If .SYOKEIHI_FL = 1 Then
                            chkSyokeihiFl.Checked = True
                        Else
                            chkSyokeihiFl.Checked = False
                        End If
                        chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

                        ' The Panel7 lock is applied again with the same rule as above, so its
                        ' state does not depend on the checkbox handler just called.
                        If m_hinData(0).denCount <> 0 Then
                            '伝票登録がある場合は探索項目はロック
                            With Panel7
                                .Enabled = False
                                .BackColor = CtlDef.lockedBackColor
                            End With
                        Else
                            'ロックを解除
                            With Panel7
                                .Enabled = True
                                .BackColor = Color.Transparent
                            End With
                        End If
                        ' All three debit account codes are loaded regardless of which accounting
                        ' software's pair is visible.
                        txtBugyoKariKmk.Text = .BUGYO_KARI_KMK
                        txtYayoiKariKmk.Text = .YAYOI_KARI_KMK
                        txtDaijinKariKmk.Text = .DAIJIN_KARI_KMK

                        ' Same pattern as the checkbox above: a flag of 1 means checked, then the
                        ' handler is invoked directly.
                        If .BUGYO_KARI_HJO_FL = 1 Then
                            chkKariHjoFl.Checked = True
                        Else
                            chkKariHjoFl.Checked = False
                        End If
                        chkKariHjoFl_CheckedChanged(Nothing, Nothing)

                        txtBugyoKariHjo.Text = .BUGYO_KARI_HJO
                        txtYayoiKariHjo.Text = .YAYOI_KARI_HJO
                        txtDaijinKariHjo.Text = .DAIJIN_KARI_HJO

                        ' The checkbox is locked only for a positive slip count. The Panel7 lock
                        ' above tests for any non-zero count.
                        If .denCount > 0 Then
                            chkSyokeihiFl.Enabled = False
                            chkSyokeihiFl.BackColor = CtlDef.lockedBackColor
                        End If
                    End If
                    FK04.FK04_GetComboSelectIndex(cboKazeiUricd, .KAZEI_URICD, True, 0, 0)    '売上税区分
                    FK04.FK04_GetComboSelectIndex(cboKazeiSircd, .KAZEI_SIRCD, True, 0, 0)    '仕入税区分

                    '商品区分
                    txtHinKbn1.Text = .HIN_KBN1                '商品区分1
                    txtHinKbn2.Text = .HIN_KBN2                '商品区分2
                    txtHinKbn3.Text = .HIN_KBN3                '商品区分3
                    txtHinKbn4.Text = .HIN_KBN4                '商品区分4
                    txtHinKbn5.Text = .HIN_KBN5                '商品区分5

                    ' Numeric boxes take the stored values directly; nothing here recalculates one
                    ' price from another.
                    txtTaniJur.Value = .TANI_JUR                '単位重量
                    cboJurTaniNm.Text = Trim(.JUR_TANI_NM)       '重量単位名称

                    txtHiriSur.Value = .HIRI_SUR               '秤量数量

                    cboCaseTaniNm.Text = Trim(.CASE_TANI_NM)     'CASE 単位名称

                    txtHatuLotto.Value = .HATU_LOTTO            '発注ロット数

                    FK04.FK04_GetComboSelectIndex(cboKngHsuFl, .KNG_HSU_FL, True, 0, 0)
                    FK04.FK04_GetComboSelectIndex(cboKakerituYouhi, .KAKERITU_YOUHI, True, 0, 0)
                    FK04.FK04_GetComboSelectIndex(cboTanaHou, .TANA_HOU, True, 0, 0)  '棚卸作成方法
                    FK04.FK04_GetComboSelectIndex(cboGenkaHou, .GENKA_HOU, True, 0, 0)  '原価計算方法

                    'トグルのようにして表示する
                    cboTankaFl.Text = Trim(.TANKA_FL) 'P/C/F
                    cboGenTankaFl.Text = Trim(.G_TANKA_FL) 'P/N
                    cboZaiTankaFl.Text = Trim(.ZAI_TANKA_FL) 'P/N
                    ' Uses the same text-then-index mapping as KobetuInitContorl: "P" gives 0, "C"
                    ' gives 1, anything else gives 2 for TANKA_FL, and "P" or not for the other
                    ' two flags.
                    If .TANKA_FL = "P" Then
                        cboTankaFl.SelectedIndex = 0 '指定なし
                    ElseIf .TANKA_FL = "C" Then
                        cboTankaFl.SelectedIndex = 1 '累計
                    Else
                        cboTankaFl.SelectedIndex = 2 '固定
                    End If
                    If .G_TANKA_FL = "P" Then
                        cboGenTankaFl.SelectedIndex = 0 '指定なし
                    Else
                        cboGenTankaFl.SelectedIndex = 1 '固定
                    End If
                    If .ZAI_TANKA_FL = "P" Then
                        cboZaiTankaFl.SelectedIndex = 0 '指定なし
                    Else
                        cboZaiTankaFl.SelectedIndex = 1 '固定
                    End If

                    ' Each code box is paired with its abbreviation label; the label is
                    ' display-only.
                    txtTokskCd.Text = .TOKSK_CD                'コード
                    lblTokskRm.Text = .TOKSK_RM       '略称(表示のみ)

                    txtSirskCd.Text = .SIRSK_CD                'コード
                    lblSirskRm.Text = .SIRSK_RM       '略称(表示のみ)

                    '備考
                    txtBikou.Text = .BIKOU                    '備考
                    txtBikou2.Text = .BIKOU2                '備考
                    txtBikou3.Text = .BIKOU3                '備考
                    ' Tax-excluded (Nuki) and tax-included (Komi) prices are copied as stored,
                    ' each independently, with no conversion between them.
                    txtHgenTnkNuki.Value = .HGEN_TNK_NUKI
                    txtJurHgenTnkNuki.Value = .HGEN_JUR_TNK_NUKI
                    txtHuriTnkNuki.Value = .HURI_TNK_NUKI          '振替単価（抜き）
                    txtHuriTnkKomi.Value = .HURI_TNK_KOMI          '振替単価（込み）
                    txtHuriCaseTnkNuki.Value = .HURI_CASE_TNK_NUKI     '振替CASE単価（抜き）
                    txtHuriCaseTnkKomi.Value = .HURI_CASE_TNK_KOMI     '振替CASE単価（込み）
                    txtJurHuriTnkNuki.Value = .HURI_JUR_TNK_NUKI      '重量振替単価（抜き）
                    txtJurHuriTnkKomi.Value = .HURI_JUR_TNK_KOMI        '重量振替単価（込み）

                    txtUriTnk1_Nuki.Value = .URI_TNK1_NUKI         '売上単価１（抜き）
                    txtUriTnk1_Komi.Value = .URI_TNK1_KOMI         '売上単価１（込み）
                    txtUriTnk2_Nuki.Value = .URI_TNK2_NUKI         '売上単価２（抜き）
                    txtUriTnk2_Komi.Value = .URI_TNK2_KOMI         '売上単価２（込み）
                    txtUriTnk3_Nuki.Value = .URI_TNK3_NUKI         '売上単価３（抜き）
                    txtUriTnk3_Komi.Value = .URI_TNK3_KOMI         '売上単価３（込み）
                    txtUriTnk4_Nuki.Value = .URI_TNK4_NUKI         '売上単価４（抜き）
                    txtUriTnk4_Komi.Value = .URI_TNK4_KOMI         '売上単価４（込み）

                    txtCaseUriTnk1_Nuki.Value = .URI_CASE_TNK1_NUKI    'CASE売上単価１（抜き）
                    txtCaseUriTnk1_Komi.Value = .URI_CASE_TNK1_KOMI    'CASE売上単価１（込み）
                    txtCaseUriTnk2_Nuki.Value = .URI_CASE_TNK2_NUKI    'CASE売上単価２（抜き）
                    txtCaseUriTnk2_Komi.Value = .URI_CASE_TNK2_KOMI    'CASE売上単価２（込み）
                    txtCaseUriTnk3_Nuki.Value = .URI_CASE_TNK3_NUKI    'CASE売上単価３（抜き）
                    txtCaseUriTnk3_Komi.Value = .URI_CASE_TNK3_KOMI    'CASE売上単価３（込み）
                    txtCaseUriTnk4_Nuki.Value = .URI_CASE_TNK4_NUKI    'CASE売上単価４（抜き）
                    txtCaseUriTnk4_Komi.Value = .URI_CASE_TNK4_KOMI    'CASE売上単価４（込み）

                    txtJurUriTnk1_Nuki.Value = .URI_JUR_TNK1_NUKI      '重量売上単価１（抜き）
                    txtJurUriTnk1_Komi.Value = .URI_JUR_TNK1_KOMI       '重量売上単価１（込み）
                    txtJurUriTnk2_Nuki.Value = .URI_JUR_TNK2_NUKI       '重量売上単価２（抜き）
                    txtJurUriTnk2_Komi.Value = .URI_JUR_TNK2_KOMI       '重量売上単価２（込み）
                    txtJurUriTnk3_Nuki.Value = .URI_JUR_TNK3_NUKI       '重量売上単価３（抜き）
                    txtJurUriTnk3_Komi.Value = .URI_JUR_TNK3_KOMI       '重量売上単価３（込み）
                    txtJurUriTnk4_Nuki.Value = .URI_JUR_TNK4_NUKI       '重量売上単価４（抜き）
                    txtJurUriTnk4_Komi.Value = .URI_JUR_TNK4_KOMI       '重量売上単価４（込み）

                    txtHsirTnkNuki.Value = .HSIR_TNK_NUKI
                    txtHsirTnkKomi.Value = .HSIR_TNK_KOMI
                    txtJurHsirTnkNuki.Value = .HSIR_JUR_TNK_NUKI
                    txtJurHsirTnkKomi.Value = .HSIR_JUR_TNK_KOMI

                    txtZaikoTnkNuki.Value = .ZAIKO_TNK_NUKI       '在庫単価（抜き）
                    txtZaikoJurTnkNuki.Value = .ZAIKO_JUR_TNK_NUKI   '重量在庫単価（抜き）

                    'メンテナンス年月日
                    lblMntYmd.Text = .MNT_YMD
                    'メンテナンス者
                    lblInpman.Text = .INPMAN
                    'メンテナンス回数
                    lblCnter.Text = .CNTER & "回"


                End With

                '完了
                InitKobetuModified()

                ' The form is re-enabled before focus moves to txtNm1 and the mode switches; the
                ' Finally block repeats this.
                Me.Enabled = True : Me.Cursor = Cursors.Default

                Me.ActiveControl = txtNm1

                '個別修正モードのコントロール設定
                SubChangeMode(MyMode.KobetuEdit)
            End If

        Catch ex As Exception
            ' GetFrame(0) is the current method's frame, so the message combines the exception
            ' text with this form's type name and this handler's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            wStrErr = ex.Message + vbNewLine + vbNewLine + st.GetMethod().ReflectedType.ToString() + vbNewLine + st.GetMethod().Name

        Finally
            ' Reached on every exit path: any collected message is shown, then the form and cursor
            ' are restored.
            If wStrErr <> "" Then
                MessageBox.Show(wStrErr, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Me.Enabled = True : Me.Cursor = Cursors.Default
        End Try
    End Sub

    '================================================================================
    ' 個別名称１バリデート処理
    '================================================================================
    Private Sub txtKobetuNm1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNm1.Validated
        ' The abbreviation is copied from name 1 only when it is blank after trimming, so an
        ' abbreviation the user typed is never overwritten.
        If Trim(txtRm.Text) = "" Then txtRm.Text = txtNm1.Text

    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected

        ' After a selection from the reference list, focus moves on so txtCd_Validated runs for
        ' the chosen code.
        Me.SelectNextControl(CType(sender, System.Windows.Forms.Control), True, True, True, True)

    End Sub

    ''' <summary>
    ''' When code search is chosen, the condition box is emptied and takes txtCd's IME mode and
    ''' format, so a search value is typed under the same input rules as a code.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSearchCd.CheckedChanged
        'ラジオボタンイベント――条件クリア
        If radSearchCd.Checked Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub
End Class
