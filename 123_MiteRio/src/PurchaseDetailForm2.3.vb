' Checks the purchase detail report's condition screen, copies it into the form-level condition
' object m_Joken, and overwrites the saved condition chosen in cboJoken. The save button's handler
' runs the steps in a fixed order: ErrCheck, then SetSyosaiJoken, then the operation log entry,
' then UpdateJokenDB. The two helpers share one convention: they return -255 on failure and 0 on
' success, and they fill PO_ErrMsg only when they catch an exception. Rule violations are reported
' inside ErrCheck itself. ErrCheck also trims several text boxes in place, and SetSyosaiJoken
' later reads some of them untrimmed.
Partial Public Class PurchaseDetailForm2
    Inherits Form

#Region "メソッド"
    ''' <summary>
    ''' Returns 0 only when every check passes. On a rule violation it switches MainTabs to the page
    ''' with the offending control, focuses that control, shows a warning and exits with PO_ErrMsg
    ''' still empty, so callers must not expect an error text for that case. PO_ErrMsg is non-empty
    ''' only after an exception, which the Catch block turns into a message.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' The function-name variable holds the result: every Exit Function below leaves -255 in
        ' place, and only the last step sets it to 0.
        ErrCheck = -255
        Try
            ' Cleared first, so a non-empty value after return can only come from the Catch block.
            PO_ErrMsg = ""

            'テキストボックス内の左右の空白を除く
            txtGotantou.Text = Trim(txtGotantou.Text)
            DescriptionText.Text = Trim(DescriptionText.Text)
            txtMemo.Text = Trim(txtMemo.Text)
            ' The trimmed values are written back into the boxes, so the screen and the condition
            ' built later both see the stripped text. SetSyosaiJoken copies txtHinmei and txtBikou
            ' without trimming, so it depends on this step having run first.
            txtHinmei.Text = Trim(txtHinmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)
            '---------------------------------------------
            '/ 並べ替え１
            '---------------------------------------------
            '◆並べ替えの重複チェック
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                ' The -1 offset lines up cboKey1 with cboKey2 and cboKey3, whose index 0 the
                ' checks below treat as unset. For example, cboKey1 at index 2 and cboKey2 at
                ' index 3 name the same key, so they are rejected as a duplicate.
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替えの選択が重複しています。", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            ElseIf cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
                        Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                ' Key2 and key3 share the same list layout, so they are compared directly. This
                ' happens only when key2 is set, so two unset keys (both at index 0) do not count
                ' as a duplicate.
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey3
                MessageBox.Show("並べ替えの選択が重複しています。", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                ' Key3 may only be chosen when key2 is, so the sort keys fill from the top without
                ' gaps.
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替え３を指定する場合は並べ替え２を指定してください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            '◆消込チェック
            If chkKesiAll.Checked = False And chkKesiZan.Checked = False Then
                ' At least one settlement-status box must be checked. The same one-or-more rule is
                ' applied below to 仕入計上, 伝票ﾀｲﾌﾟ, 配賦状況 and 国内/海外.
                MainTabs.SelectTab(0)
                Me.ActiveControl = chkKesiAll
                MessageBox.Show("消込は１つ以上チェックを付けてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            '---------------------------------------------
            '/ 伝票条件
            '---------------------------------------------
            '◆伝票Noの範囲指定が不正でないかチェック
            If txtDenNoFr.Text <> "" And txtDenNoTo.Text <> "" Then
                ' Range checks run only when both bounds are filled, so a single bound is accepted
                ' as open-ended. CInt throws on text it cannot convert, which lands in the Catch
                ' and returns -255 with PO_ErrMsg set. For example, From 100 and To 20 fail
                ' because 100 > 20.
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("伝票Noの範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆取引区分の指定が入っているかを確認
            If AccountingOnCheck.Checked = False And chkKeijoOff.Checked = False Then
                MainTabs.SelectTab(2)
                Me.ActiveControl = AccountingOnCheck
                MessageBox.Show("仕入計上は１つ以上チェックを付けてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Rejected only when all three slip-type boxes are unchecked; one checked box is
            ' enough.
            If chkSirDenType_Sir.Checked = False _
                            AndAlso chkSirDenType_ImportCost.Checked = False AndAlso chkSirDenType_ExportCost.Checked = False Then
                MainTabs.SelectTab(2)
                Me.ActiveControl = chkSirDenType_Sir
                MessageBox.Show("伝票ﾀｲﾌﾟは１つ以上チェックを付けてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Rejects the case where 未払 is the only one of 未払, 掛 and 現金 that is checked while 輸入経費
            ' slips are included; 前払 plays no part in this test. For example, 未払 on, 掛 off, 現金 off
            ' and 輸入経費 on gives an error, with focus on the 輸入経費 box.
            If chkTorihiki_Miha.Checked AndAlso Not chkTorihiki_Kake.Checked AndAlso Not chkTorihiki_Gen.Checked _
                                         AndAlso chkSirDenType_ImportCost.Checked Then
                MainTabs.SelectTab(2)
                Me.ActiveControl = chkSirDenType_ImportCost
                MessageBox.Show("未払のみ集計する場合は輸入経費伝票を集計対象から外してください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            '◆レートの範囲指定が不正でないかチェック
            If txtRateFr.Text <> "" And txtRateTo.Text <> "" Then
                ' Numeric boxes are compared through their Value rather than their text, so 9.5
                ' and 10 order numerically.
                If txtRateFr.Value.Value > txtRateTo.Value.Value Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtRateFr
                    MessageBox.Show("レートの範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '---------------------------------------------
            '/ 商品条件
            '---------------------------------------------
            '◆配賦状況の指定が入っているかを確認
            If chkHaifu_Sumi.Checked = False And chkHaifu_Mi.Checked = False Then
                MainTabs.SelectTab(2)
                Me.ActiveControl = chkHaifu_Sumi
                MessageBox.Show("配賦状況は１つ以上チェックを付けてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            '◆更新日の範囲指定が不正でないかチェック
            If Trim(ChangeDateFromBox.Text) <> "" And Trim(ChangeDateToBox.Text) <> "" Then
                ' These bounds are compared as strings, character by character from the left,
                ' without conversion. For example, '2023/04/01' sorts before '2023/11/30' because
                ' the first differing character is 0 < 1.
                If ChangeDateFromBox.Text > ChangeDateToBox.Text Then
                    Me.ActiveControl = ChangeDateToBox
                    MessageBox.Show("更新日の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆発注Noの範囲指定が不正でないかチェック
            If Trim(txtHtuNoFr.Text) <> "" And Trim(txtHtuNoTo.Text) <> "" Then
                ' Order numbers are compared as text, the same way as the dates above. For
                ' example, 'A0100' > 'A0099' because the third character is 1 > 0.
                If txtHtuNoFr.Text > txtHtuNoTo.Text Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆受注Noの範囲指定が不正でないかチェック
            If Trim(OrderNoFromText.Text) <> "" And Trim(OrderNoToText.Text) <> "" Then
                If OrderNoFromText.Text > OrderNoToText.Text Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = OrderNoToText
                    MessageBox.Show("受注Noの範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆商品の範囲指定が不正でないかチェック
            If txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "" Then
                ' Product codes are compared as text, so ordering follows the characters from the
                ' left, not any numeric value.
                If (txtHinCdFr.Text) > (txtHinCdTo.Text) Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtHinCdTo
                    MessageBox.Show("商品の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆重量の範囲指定が不正でないかチェック
            If txtJurFr.Text <> "" And txtJurTo.Text <> "" Then
                ' Weight, like the quantity and amount bounds below, is compared numerically
                ' through Value.
                If txtJurFr.Value.Value > txtJurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtJurTo
                    MessageBox.Show("重量の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆賞味期限の範囲指定が不正でないかチェック
            If Trim(txtSellbyYmdFr.Text) <> "" And Trim(txtSellByYmdTo.Text) <> "" Then
                ' Best-before dates are compared as trimmed-presence strings, in the same way as
                ' the update dates.
                If txtSellbyYmdFr.Text > txtSellByYmdTo.Text Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtSellByYmdTo
                    MessageBox.Show("賞味期限の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆入数の範囲指定が不正でないかチェック
            If txtIriSurFr.Text <> "" And txtIriSurTo.Text <> "" Then
                If txtIriSurFr.Value.Value > txtIriSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtIriSurTo
                    MessageBox.Show("入数の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆ケース数の範囲指定が不正でないかチェック
            If txtCaseSurFr.Text <> "" And txtCaseSurTo.Text <> "" Then
                If txtCaseSurFr.Value.Value > txtCaseSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtCaseSurTo
                    MessageBox.Show("ケース数の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆数量の範囲指定が不正でないかチェック
            If txtSurFr.Text <> "" And txtSurTo.Text <> "" Then
                If txtSurFr.Value.Value > txtSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtSurTo
                    MessageBox.Show("数量の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆単価の範囲指定が不正でないかチェック
            If txtTankaFr.Text <> "" And txtTankaTo.Text <> "" Then
                If txtTankaFr.Value.Value > txtTankaTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtTankaTo
                    MessageBox.Show("単価の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆金額の範囲指定が不正でないかチェック
            If txtKinFr.Text <> "" And txtKinTo.Text <> "" Then
                If txtKinFr.Value.Value > txtKinTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtKinTo
                    MessageBox.Show("金額の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆Lotnoの範囲指定が不正でないかチェック
            If txtLotNoFr.Text <> "" And txtLotNoTo.Text <> "" Then
                ' LotNo is compared as text and sends the user to tab 2, as the slip conditions
                ' do.
                If txtLotNoFr.Text > txtLotNoTo.Text Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtLotNoTo
                    MessageBox.Show("LotNoの範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆LOT連番の範囲指定が不正でないかチェック
            If txtLotRenbanFr.Text <> "" And txtLotRenbanTo.Text <> "" Then
                ' Unlike LotNo, the serial numbers are converted with CInt, so 9 < 10 holds here.
                ' Conversion failures go to the Catch.
                If CInt(txtLotRenbanFr.Text) > CInt(txtLotRenbanTo.Text) Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtLotRenbanTo
                    MessageBox.Show("Lot連番の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆外貨単価の範囲指定が不正でないかチェック
            If txtGaiTankaFr.Text <> "" And txtGaiTankaTo.Text <> "" Then
                If txtGaiTankaFr.Value.Value > txtGaiTankaTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtGaiTankaTo
                    MessageBox.Show("外貨単価の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '◆外貨金額の範囲指定が不正でないかチェック
            If txtGaiKinFr.Text <> "" And txtGaiKinTo.Text <> "" Then
                If txtGaiKinFr.Value.Value > txtGaiKinTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtGaiKinTo
                    MessageBox.Show("外貨金額の範囲指定が不正です", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If
            '-----------------------------------------------
            '/ 国内/海外
            '-----------------------------------------------
            If ForeignDomesticCheck.Checked = False And chkGaikoku_Soto.Checked = False Then
                MainTabs.SelectTab(4)
                Me.ActiveControl = ForeignDomesticCheck
                MessageBox.Show("国内/海外は１つ以上チェックを付けてください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            '-----------------------------------------------
            '/ プリンタ
            '-----------------------------------------------
            '◆プリンタで未選択はない
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Reached only when no check exited early.
            ErrCheck = 0
        Catch ex As Exception
            ' StackTrace(0) frame 0 is the current method, so the text carries the exception
            ' message, the reflected type and the method name. The result stays -255.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Fills m_Joken from the controls and returns 0, or -255 with PO_ErrMsg set when any read
    ''' throws, for example a cell Tag that is Nothing. It is meant to run after ErrCheck has
    ''' passed, which both validates the ranges and trims the free-text boxes.
    ''' </summary>
    Private Function SetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer
        Dim WW_Rtn As Integer = -255
        Dim ws As FarPoint.Win.Spread.SheetView
        Try
            ' m_Joken is form-level state that UpdateJokenDB receives afterwards. Initialize is
            ' called before any field is assigned from the screen.
            m_Joken.Initialize()
            With m_Joken
                '条件名
                .JokenNm = cboJoken.SelectedItem.Text

                '並べ替え
                .Key(1) = cboKey1.SelectedItem.Text
                ' The keys are stored as the items' display texts, not their indexes, so
                ' ErrCheck's index offset does not carry over into the saved condition.
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                '改ページ
                .GokeiOn(1) = TotalOnCheck1.Checked
                ' GokeiOn slots 1 to 3 follow the three sort keys; slot 0 is kept for the
                ' grand-total flag set further down.
                .GokeiOn(2) = TotalOnCheck2.Checked
                .GokeiOn(3) = TotalOnCheck3.Checked

                '集計タイプ
                Select Case lblSyukeiType.Text
                    ' The summary mode is chosen by the label's exact text. Any other text,
                    ' including an empty label, falls through to meisai.
                    Case "合計表"
                        .SyukeiGokei = SummaryMode.gokei
                    Case "消費税合計表"
                        .SyukeiGokei = SummaryMode.gokei_zei
                    Case Else
                        .SyukeiGokei = SummaryMode.meisai
                End Select
                '行数
                If lblLineCount.Text = "２行形式" Then
                    ' Only the exact full-width text '２行形式' selects two lines; anything else gives
                    ' 1. This value also decides whether row 1 of the output grid is read below.
                    .LineCount = 2
                Else
                    .LineCount = 1
                End If
                '諸口摘要入力時のメモ表示
                .MeisaiMemo = chkMeisaiMemoOn.Checked

                '消込状況
                .KesiAll = chkKesiAll.Checked
                .KesiZan = chkKesiZan.Checked
                '合計欄内消費税
                .ZeiKomi = chkZeiKomi.Checked
                '合計欄外消費税の算出方法
                .ZeiSyutuHou = cboZeiSyutuHou.SelectedIndex
                '総合計表示
                .GokeiOn(0) = GrandTotalOnCheck.Checked
                '各項目表示(項目)
                ws = Me.spdOutputItem.ActiveSheet
                ' Despite its name, myRow walks the columns of the output-item sheet. Each column
                ' is one displayed item, with the first-line item's definition in the Tag of row 0
                ' and the second-line item's in row 1.
                Dim myRow As Integer
                For myRow = 0 To ws.ColumnCount - 1
                    ' Tag.ToString throws when a cell has no Tag, which aborts the copy through
                    ' the Catch with -255.
                    .AddHyoji(1, MakeCellDef(ws.Cells(0, myRow).Tag.ToString))
                    If .LineCount = 2 Then
                        ' Row 1 is read only in two-line mode. With three columns and LineCount 2
                        ' this makes six AddHyoji calls; with LineCount 1 it makes three.
                        .AddHyoji(2, MakeCellDef(ws.Cells(1, myRow).Tag.ToString))
                    End If
                Next
                '------------------------------------------
                '/ 伝票条件
                '------------------------------------------
                .DenNoFr = txtDenNoFr.Text
                .DenNoTo = txtDenNoTo.Text
                .Torihiki_Kake = chkTorihiki_Kake.Checked
                .Torihiki_Miha = chkTorihiki_Miha.Checked
                .Torihiki_Gen = chkTorihiki_Gen.Checked   '現金取引(11)
                .Torihiki_Mae = chkTorihiki_Mae.Checked   '前払取引(83)
                .KeijoOn = AccountingOnCheck.Checked
                .KeijoOff = chkKeijoOff.Checked
                ' Combo-based codes are taken from the selected item's Tag, not its visible text.
                .JigyouCd = BusinessCombo.SelectedItem.Tag
                .BukaCd = txtBukaCd.Text
                .TanCd = txtTanCd.Text
                .SirskCd = txtSirskCd.Text
                .ChokusoCd = txtChokusoCd.Text
                .SimeYmd = Trim(txtSimeYmd.Text)
                .ShipVia_Like = txtShipVia.Text.Trim       '配送業者（部分一致）
                .TukaCd = txtTukaCd.Text
                .RateFr = txtRateFr.Text
                .RateTo = txtRateTo.Text
                .Haifu_Sumi = chkHaifu_Sumi.Checked
                .Haifu_Mi = chkHaifu_Mi.Checked
                .SirDenType_Sir = chkSirDenType_Sir.Checked
                .SirDenType_ImportCost = chkSirDenType_ImportCost.Checked
                .SirDenType_ExportCost = chkSirDenType_ExportCost.Checked
                .Gotantou_Like = Trim(txtGotantou.Text)
                .TikuCd = txtTikuCd.Text
                .Kenmei_Like = Trim(txtKenmei.Text)
                .Tekiyou_Like = Trim(DescriptionText.Text)
                .Memo_Like = Trim(txtMemo.Text)
                .InpmanCd = txtInpman.Text
                ' The code is read before CdCheck runs, so whatever CdCheck does to the box
                ' affects the screen but not InpmanCd.
                txtInpman.CdCheck()
                .ChgYmdFr = Trim(ChangeDateFromBox.Text)
                .ChgYmdTo = Trim(ChangeDateToBox.Text)

                '------------------------------------------
                '/ 商品条件
                '------------------------------------------
                .DenkuCd = cboDenkuRm.SelectedItem.Tag
                .SoukoCd = txtSoukoCd.Text
                .HtuNoFr = txtHtuNoFr.Text
                .HtuNoTo = txtHtuNoTo.Text
                .JyuNoFr = OrderNoFromText.Text
                .JyuNoTo = OrderNoToText.Text
                .HinCdFr = txtHinCdFr.Text
                .HinCdTo = txtHinCdTo.Text
                ' Copied untrimmed, relying on ErrCheck having trimmed txtHinmei; the same applies
                ' to txtBikou below.
                .Hinmei_Like = txtHinmei.Text
                .HinNm2_Like = SpecText.Text
                .HinSyuCd = ItemTypeCombo.SelectedItem.Tag
                .KazeiCd = TaxTypeCombo.SelectedItem.Tag
                .JurFr = txtJurFr.Text
                .JurTo = txtJurTo.Text
                .SellByYmdFr = Trim(txtSellbyYmdFr.Text)
                .SellByYmdTo = Trim(txtSellByYmdTo.Text)
                .IriSurFr = txtIriSurFr.Text
                .IriSurTo = txtIriSurTo.Text
                .CaseSurFr = txtCaseSurFr.Text
                .CaseSurTo = txtCaseSurTo.Text
                .SurFr = txtSurFr.Text
                .SurTo = txtSurTo.Text
                .TankaFr = txtTankaFr.Text
                .TankaTo = txtTankaTo.Text
                .KinFr = txtKinFr.Text
                .KinTo = txtKinTo.Text
                .LotNoFr = txtLotNoFr.Text
                .LotNoTo = txtLotNoTo.Text
                .LotRenbanFr = txtLotRenbanFr.Text
                .LotRenbanTo = txtLotRenbanTo.Text
                .GaiTankaFr = txtGaiTankaFr.Text
                .GaiTankaTo = txtGaiTankaTo.Text
                .GaiKinFr = txtGaiKinFr.Text
                .GaiKinTo = txtGaiKinTo.Text
                .Bikou_Like = txtBikou.Text
                ' Three-state filter: '1' when radMarkAri is checked, '0' when radMarkNasi is
                ' checked, and an empty string when neither is checked.
                If radMarkAri.Checked = True Then
                    .Mark = "1"
                ElseIf radMarkNasi.Checked = True Then
                    .Mark = "0"
                Else
                    .Mark = ""
                End If

                .SirskKbn1 = txtSirskKbn1.Text
                .SirskKbn2 = txtSirskKbn2.Text
                .SirskKbn3 = txtSirskKbn3.Text
                .SirskKbn4 = txtSirskKbn4.Text
                .SirskKbn5 = txtSirskKbn5.Text
                .SirskBnrCd1 = SupplierGroupCodeBox1.Text
                .SirskBnrCd2 = SupplierGroupCodeBox2.Text
                .SirskBnrCd3 = SupplierGroupCodeBox3.Text
                .SirskBnrCd4 = SupplierGroupCodeBox4.Text
                .SirskBnrCd5 = SupplierGroupCodeBox5.Text
                .SirskSime = txtSirSime.Text
                .SirJigyouCd = SupplierBusinessCombo.SelectedItem.Tag
                .SirBukaCd = txtSirBukaCd.Text
                .SirTanCd = txtSirTanCd.Text
                ' ForeignDomesticCheck feeds the _Uti flag and chkGaikoku_Soto the _Soto flag.
                ' ErrCheck guarantees that at least one of them is on.
                .GaikokuFl_Uti = ForeignDomesticCheck.Checked
                .GaikokuFl_Soto = chkGaikoku_Soto.Checked
                .HinKbn1 = txtHinKbn1.Text
                .HinKbn2 = txtHinKbn2.Text
                .HinKbn3 = txtHinKbn3.Text
                .HinKbn4 = txtHinKbn4.Text
                .HinKbn5 = txtHinKbn5.Text
                .HinBnrCd1 = txtHinBnrCd1.Text
                .HinBnrCd2 = txtHinBnrCd2.Text
                .HinBnrCd3 = txtHinBnrCd3.Text
                .HinBnrCd4 = txtHinBnrCd4.Text
                .HinBnrCd5 = txtHinBnrCd5.Text
                .HinBnrCd6 = txtHinBnrCd6.Text

                .KaiPage = chkKaiPage.Checked
                .DesignSheetNm = txtDesignSheetNm.Text.Trim
                ' Stored one higher than entered: a box value of 40 gives a PageRowCount of 41.
                ' Convert.ToInt32 rounds a fractional value to the nearest integer, with ties
                ' going to the even one.
                .PageRowCount = Convert.ToInt32(txtPageRowCount.Value.Value) + 1
                .DataStartLine = Convert.ToInt32(txtDataStartLine.Value.Value)

            End With
            ' Set only after every field has been copied. An exception part-way through leaves the
            ' result at -255, so the caller stops before writing anything.
            WW_Rtn = 0
        Catch ex As Exception

            ' Same error text as in ErrCheck, naming this method instead.
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        End Try
        Return WW_Rtn
    End Function

    ''' <summary>
    ''' Overwrites the saved condition named in cboJoken with the current screen. It validates,
    ''' locks the form, rebuilds m_Joken, logs the operation and then writes the condition with
    ''' UpdateJokenDB.
    ''' </summary>
    Private Sub btnHozonUwagaki_Click(sender As Object, e As EventArgs) Handles btnHozonUwagaki.Click
        Dim WW_errMsg As String = ""
        Dim WW_Rtn As Integer
        Try
            ' 入力チェック
            WW_Rtn = ErrCheck(WW_errMsg)
            ' A validation failure has already been shown by ErrCheck and leaves WW_errMsg empty,
            ' so Finally shows nothing more. Only an exception message from ErrCheck reaches the
            ' dialog there.
            If WW_Rtn < 0 Then Exit Sub

            ' The form is disabled and the wait cursor shown only after validation passes. Finally
            ' restores both on every exit, including the early Exit Sub paths.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '詳細設定の読込
            WW_Rtn = SetSyosaiJoken(WW_errMsg)
            ' A failed copy stops before logging and writing, so nothing is saved; its message is
            ' shown by the Finally block.
            If WW_Rtn < 0 Then
                Exit Sub
            End If
            ' The log entry is written before the update, so it is recorded even if UpdateJokenDB
            ' then fails.
            FK01_WriteOpeLog("条件上書", cboJoken.SelectedItem.Text)
            '/*仕入明細表条件ﾏｽﾀ上書き */
            UpdateJokenDB(cboJoken.SelectedItem.Text, m_Joken, WW_errMsg)
        Catch ex As Exception
            ' Exceptions from the calls above become a message built like those in the helpers.
            Dim st As New StackTrace(0)
            WW_errMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetFrame(0).GetMethod.Name
        Finally
            ' Runs on every path out of the Try, so the form is re-enabled even after an early
            ' exit or an exception.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' The one place that shows any error text collected from SetSyosaiJoken, UpdateJokenDB
            ' or the Catch block.
            If WW_errMsg <> "" Then
                MessageBox.Show(WW_errMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
End Class
