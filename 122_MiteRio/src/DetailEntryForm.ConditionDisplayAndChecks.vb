' Moves saved report conditions between the m_Joken object and this form. GetSyosaiJoken fills the
' combos, check boxes, radio buttons, range boxes and the output-column grid from m_Joken.
' ErrCheck validates what is on screen, stopping at the first problem and sending the user to the
' tab and field concerned. Both return 0 on success and -255 otherwise, passing a caught
' exception's text back through PO_ErrMsg. The grid columns that GetSyosaiJoken builds carry each
' item ID in the cell Tag, and ErrCheck reads those Tags back when it checks the delivery status.
Imports FarPoint.Win
Imports FarPoint.Win.Spread

Partial Public Class DetailEntryForm
    Inherits System.Windows.Forms.Form

#Region "Functionメソッド定義 - GetSyosaiJoken(条件表示処理)"
    ''' <summary>
    ''' Copies the saved conditions in m_Joken into the controls and the output-column grid. Returns
    ''' 0 on success. On an exception it returns -255 with the message, class and method name in
    ''' PO_ErrMsg, and controls after the failing step keep their earlier values. PO_ErrMsg is not
    ''' cleared on success.
    ''' </summary>
    Private Function GetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer
        ' Starts as the failure code. Only the assignment after the whole With block turns it into
        ' 0, so any exception on the way leaves -255.
        Dim RtnVal As Integer = -255

        Try
            With m_Joken
                'ドロップダウンリスト
                Call FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
                Call FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
                Call FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)

                '改ページ・小計
                chkGokeiOn1.Checked = .GokeiOn(1)
                chkGokeiOn2.Checked = .GokeiOn(2)
                chkGokeiOn3.Checked = .GokeiOn(3)

                '集計表・合計表
                If .SyukeiGokei = True Then
                    lblSyukeiType.Text = "合計表"
                Else
                    lblSyukeiType.Text = "明細表"
                End If

                '１行形式 or ２行形式
                If .LineCount = 1 Then
                    lblLineCount.Text = "１行形式"
                Else
                    lblLineCount.Text = "２行形式"
                End If

                '明細備考
                chkMeisaiMemoOn.Checked = .MeisaiMemo

                '消費税込み
                chkZeiKomi.Checked = .ZeiKomi

                '総計を表示
                chkSouGokeiOn.Checked = .GokeiOn(0)

                '納品状況
                Select Case .NouhinState
                    Case enmJokenNouhin.Zan
                        radNouhinZan.Checked = True
                    Case enmJokenNouhin.Sumi
                        radNouhinSumi.Checked = True
                    Case enmJokenNouhin.All
                        radNouhinAll.Checked = True
                End Select

                '出力項目
                spdOutputItem.ActiveSheetIndex = .LineCount - 1
                With spdOutputItem.ActiveSheet
                    ' Columns are rebuilt on every load so no column from earlier conditions
                    ' remains; with an empty Hyoji_1 no columns are added and both loops are
                    ' skipped.
                    .Columns.Clear()
                    '１行目の列数で判断（１行目と２行目は列数同じ）
                    If m_Joken.Hyoji_1.Count > 0 Then
                        ' Inserts Hyoji_1.Count columns starting at index 0, so 5 items give
                        ' columns 0 to 4. The guard skips Add when the list is empty.
                        .Columns.Add(0, m_Joken.Hyoji_1.Count)    '連番は除く
                    End If
                    For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                        ' The ID in Tag is what ErrCheck later compares against, while JpnNm is
                        ' the visible caption.
                        .Cells(0, i).Tag = m_Joken.Hyoji_1(i).ID    'キー情報
                        .Cells(0, i).Text = m_Joken.Hyoji_1(i).JpnNm   '項目名

                        ' For the two-line layout, Hyoji_2 must have at least as many entries as
                        ' Hyoji_1; a shorter list throws and the load stops here.
                        If m_Joken.LineCount = 2 Then
                            .Cells(1, i).Tag = m_Joken.Hyoji_2(i).ID    'キー情報
                            .Cells(1, i).Text = m_Joken.Hyoji_2(i).JpnNm   '項目名
                        End If
                    Next i

                    '列幅設定
                    For i As Integer = 0 To .ColumnCount - 1
                        .Columns(i).Width = .Columns(i).GetPreferredWidth
                    Next i
                End With

                '発注明細表
                txtHtuNoFr.Text = .HtuNoFr
                txtHtuNoTo.Text = .HtuNoTo

                Call FK04_GetComboSelectIndex(BusinessCombo, .JigyouCd, True, 0, 0)

                ' Each code box gets its Text first and CdCheck right after, so the check runs on
                ' the value just loaded from m_Joken.
                txtBukaCd.Text = .BukaCd
                txtBukaCd.CdCheck()
                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()
                txtSirskCd.Text = .SirskCd
                txtSirskCd.CdCheck()
                txtChokusoCd.Text = .ChokusoCd
                txtChokusoCd.CdCheck()
                txtShipVia.Text = .ShipVia_Like
                txtTukaCd.Text = .TukaCd
                ' A non-blank saved value that is not numeric makes CDec throw, which ends the
                ' load through the catch; this holds for every CDec below.
                If Trim(.RateFr) = "" Then
                    txtRateFr.Text = ""
                Else
                    ' Rate bounds are set through Value as decimals, so a blank bound is cleared
                    ' through Text instead.
                    txtRateFr.Value = CDec(.RateFr)
                End If
                If Trim(.RateTo) = "" Then
                    txtRateTo.Text = ""
                Else
                    txtRateTo.Value = CDec(.RateTo)
                End If
                txtGotantou.Text = .Gotantou_Like
                txtTikuCd.Text = .TikuCd
                txtTikuCd.CdCheck()
                txtKenmei.Text = .Kenmei_Like
                RemarkBox.Text = .Tekiyou_Like
                txtMemo.Text = .Memo_Like
                chkTorihiki_Kake.Checked = .Torihiki_Kake
                chkTorihiki_Miha.Checked = .Torihiki_Miha
                chkTorihiki_Gen.Checked = .Torihiki_Gen
                chkTorihiki_Mae.Checked = .Torihiki_Mae
                txtInpman.Text = .InpmanCd
                txtInpman.CdCheck()
                txtChgYmdFr.Text = .ChgYmdFr
                txtChgYmdTo.Text = .ChgYmdTo
                Call FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd, True, 0, 0)

                '受注明細表
                txtSoukoCd.Text = .SoukoCd
                txtSoukoCd.CdCheck()
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo
                txtHinCdFr.Text = .HinCdFr
                txtHinCdFr.CdCheck()
                txtHinCdTo.Text = .HinCdTo
                txtHinCdTo.CdCheck()
                txtHinmei.Text = .Hinmei_Like
                SpecTextBox.Text = .HinNm2_Like
                If Trim(.IriSurFr) = "" Then
                    txtIriSurFr.Text = ""
                Else
                    txtIriSurFr.Value = CDec(.IriSurFr)
                End If
                If Trim(.IriSurTo) = "" Then
                    txtIriSurTo.Text = ""
                Else
                    txtIriSurTo.Value = CDec(.IriSurTo)
                End If
                If Trim(.CaseSurFr) = "" Then
                    txtCaseSurFr.Text = ""
                Else
                    txtCaseSurFr.Value = CDec(.CaseSurFr)
                End If
                If Trim(.CaseSurTo) = "" Then
                    txtCaseSurTo.Text = ""
                Else
                    txtCaseSurTo.Value = CDec(.CaseSurTo)
                End If
                Call FK04_GetComboSelectIndex(ItemTypeComboBox, .HinSyuCd, True, -1, 0)
                Call FK04_GetComboSelectIndex(cboKazeiRm, .KazeiCd, True, -1, 0)
                ' Quantity, unit price and amount bounds are copied as text without CDec, so a
                ' non-numeric saved value does not throw here. The Trim test only turns an
                ' all-space value such as "   " into an empty box.
                If Trim(.SurFr) = "" Then
                    txtSurFr.Text = ""
                Else
                    txtSurFr.Text = .SurFr
                End If
                If Trim(.SurTo) = "" Then
                    txtSurTo.Text = ""
                Else
                    txtSurTo.Text = .SurTo
                End If
                If Trim(.TankaFr) = "" Then
                    txtTankaFr.Text = ""
                Else
                    txtTankaFr.Text = .TankaFr
                End If
                If Trim(.TankaTo) = "" Then
                    txtTankaTo.Text = ""
                Else
                    txtTankaTo.Text = .TankaTo
                End If
                If Trim(.KinFr) = "" Then
                    txtKinFr.Text = ""
                Else
                    txtKinFr.Text = .KinFr
                End If
                If Trim(.KinTo) = "" Then
                    txtKinTo.Text = ""
                Else
                    txtKinTo.Text = .KinTo
                End If
                ' Foreign-currency price and amount bounds go back to the CDec path used for the
                ' rate, pack and case bounds above.
                If Trim(.GaiTankaFr) = "" Then
                    txtGaiTankaFr.Text = ""
                Else
                    txtGaiTankaFr.Value = CDec(.GaiTankaFr)
                End If
                If Trim(.GaiTankaTo) = "" Then
                    txtGaiTankaTo.Text = ""
                Else
                    txtGaiTankaTo.Value = CDec(.GaiTankaTo)
                End If
                If Trim(.GaiKinFr) = "" Then
                    txtGaiKinFr.Text = ""
                Else
                    txtGaiKinFr.Value = CDec(.GaiKinFr)
                End If
                If Trim(.GaiKinTo) = "" Then
                    txtGaiKinTo.Text = ""
                Else
                    txtGaiKinTo.Value = CDec(.GaiKinTo)
                End If
                txtBikou.Text = .Bikou_Like
                ' Any Mark other than "1" or "0", blank included, selects radMarkAll.
                If .Mark = "1" Then
                    radMarkAri.Checked = True
                ElseIf .Mark = "0" Then
                    radMarkNasi.Checked = True
                Else
                    radMarkAll.Checked = True
                End If
                ' The supplier and item classification codes 1 to 5 are copied without CdCheck.
                ' Each supplier and item category code that follows gets one.
                txtSirskKbn1.Text = .SirskKbn1
                txtSirskKbn2.Text = .SirskKbn2
                txtSirskKbn3.Text = .SirskKbn3
                txtSirskKbn4.Text = .SirskKbn4
                txtSirskKbn5.Text = .SirskKbn5
                SupplierBrandCodeBox1.Text = .SirskBnrCd1
                SupplierBrandCodeBox1.CdCheck()
                txtSirBnrCd2.Text = .SirskBnrCd2
                txtSirBnrCd2.CdCheck()
                txtSirBnrCd3.Text = .SirskBnrCd3
                txtSirBnrCd3.CdCheck()
                txtSirBnrCd4.Text = .SirskBnrCd4
                txtSirBnrCd4.CdCheck()
                txtSirBnrCd5.Text = .SirskBnrCd5
                txtSirBnrCd5.CdCheck()
                txtSirSime.Text = .SirskSime
                Call FK04_GetComboSelectIndex(SupplierBusinessComboBox, .SirJigyouCd, True, 0, 0)
                txtSirBukaCd.Text = .SirBukaCd
                txtSirBukaCd.CdCheck()
                txtSirTanCd.Text = .SirTanCd
                txtSirTanCd.CdCheck()
                chkGaikoku_Uti.Checked = .GaikokuFl_Uti
                chkGaikoku_Soto.Checked = .GaikokuFl_Soto
                txtHinKbn1.Text = .HinKbn1
                txtHinKbn2.Text = .HinKbn2
                txtHinKbn3.Text = .HinKbn3
                txtHinKbn4.Text = .HinKbn4
                txtHinKbn5.Text = .HinKbn5
                txtHinBnrCd1.Text = .HinBnrCd1
                txtHinBnrCd1.CdCheck()
                txtHinBnrCd2.Text = .HinBnrCd2
                txtHinBnrCd2.CdCheck()
                txtHinBnrCd3.Text = .HinBnrCd3
                txtHinBnrCd3.CdCheck()
                txtHinBnrCd4.Text = .HinBnrCd4
                txtHinBnrCd4.CdCheck()
                txtHinBnrCd5.Text = .HinBnrCd5
                txtHinBnrCd5.CdCheck()
                txtHinBnrCd6.Text = .HinBnrCd6
                txtHinBnrCd6.CdCheck()


                '詳細設定画面
                chkKaiPage.Checked = .KaiPage
                txtDesignSheetNm.Text = .DesignSheetNm
                ' Example: a saved PageRowCount of 41 shows as 40.
                txtPageRowCount.Value = CDec(.PageRowCount - 1)      '出力行数は、入力した値の１つ前 ← 1ページの行数に改行出力（最終行の１行前）が含まれるため
                txtDataStartLine.Value = CDec(.DataStartLine)       'Cdec追加する ←小数点は表示せず、整数のみ

                ' This layout branch comes last so that its forced values override anything set
                ' earlier in this method.
                If .SyukeiGokei = True Then     '集計表・合計表
                    pnlKoumokuGoukei.Dock = System.Windows.Forms.DockStyle.Fill
                    lblKoumokuGoukei.Dock = System.Windows.Forms.DockStyle.Fill
                    pnlKoumokuGoukei.Visible = True
                    chkKaiPage.BackColor = CtlDef.lockedBackColor
                    ' This runs after chkKaiPage was loaded from .KaiPage above, so for a total
                    ' report the box always ends unchecked and disabled whatever was saved.
                    chkKaiPage.Enabled = False
                    chkKaiPage.Checked = False
                Else
                    ' For a detail report the page-break box keeps the value loaded from KaiPage
                    ' and becomes editable again, undoing a lock left by an earlier total-report
                    ' load.
                    pnlKoumokuGoukei.Visible = False
                    chkKaiPage.BackColor = Color.Transparent
                    chkKaiPage.Enabled = True
                End If

            End With
            RtnVal = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame

            st = New System.Diagnostics.StackTrace()
            ' Frame 0 is this method itself, not the throw site, so the message names
            ' GetSyosaiJoken even when a called method failed.
            sf = st.GetFrame(0)

            ' Message layout: the exception text, a blank line, the class declaring this method,
            ' then the method name, each on its own line.
            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try

        Return RtnVal

    End Function

#End Region

#Region "Functionメソッド定義 - ErrCheck(エラーチェック)"
    ''' <summary>
    ''' Runs the checks in order and stops at the first failure. Returns 0 only when every check
    ''' passes. -255 with an empty PO_ErrMsg means a warning has already been shown; -255 with text
    ''' in PO_ErrMsg means an exception was caught.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Constant flag compared with radNouhinAll.Checked in the output-item check; nothing in
        ' this method reassigns it.
        Dim clngNounyuZan As Boolean = True
        Dim RtnVal As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '前後の空白を削除
            txtGotantou.Text = Trim(txtGotantou.Text)
            RemarkBox.Text = Trim(RemarkBox.Text)
            txtMemo.Text = Trim(txtMemo.Text)
            txtHinmei.Text = Trim(txtHinmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '並べ替え項目の重複チェック
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替えの選択が重複しています。", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Exit Try leaves RtnVal at -255 and PO_ErrMsg empty. Every check below does the
                ' same after selecting its tab, focusing the field and warning the user.
                Exit Try
            End If

            ' Key 3 is compared to key 1 with the same offset and to key 2 directly. The key 2
            ' comparison is skipped when key 2 is 0, so two unset keys do not count as a
            ' duplicate.
            If cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 Or _
                (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex) Then
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey3
                MessageBox.Show("並べ替えの選択が重複しています。", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            ' Key 3 may only be set when key 2 is set.
            If cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                MainTabs.SelectTab(0)
                Me.ActiveControl = cboKey2
                MessageBox.Show("並べ替え３を指定する場合は並べ替え２を指定してください", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            '発注No
            If Trim(txtHtuNoFr.Text) <> "" And Trim(txtHtuNoTo.Text) <> "" Then
                ' Compared as strings, not numbers, so order follows characters: "9" > "10" is
                ' True, and that pair is rejected.
                If txtHtuNoFr.Text > txtHtuNoTo.Text Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '出力項目チェック
            If radNouhinZan.Checked = False Then
                With spdOutputItem.ActiveSheet
                    For i As Integer = 0 To .ColumnCount - 1
                        ' Tags come from the IDs stored by GetSyosaiJoken. A cell whose Tag is
                        ' Nothing makes ToString throw, which ends the check through the catch.
                        ' Row 1 of a column is examined only when row 0 did not match.
                        If .Cells(0, i).Tag.ToString() = "発注残" Then
                            MainTabs.SelectTab(0)
                            ' clngNounyuZan is always True, so focus goes to radNouhinAll when it
                            ' is checked and to radNouhinSumi otherwise.
                            If clngNounyuZan = radNouhinAll.Checked Then
                                Me.ActiveControl = radNouhinAll
                            Else
                                Me.ActiveControl = radNouhinSumi
                            End If
                            MessageBox.Show("出力項目に発注残を含む場合は、納品状況は「発注残」を指定してください", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Try
                        ElseIf m_Joken.LineCount = 2 Then
                            If .Cells(1, i).Tag.ToString() = "発注残" Then
                                MainTabs.SelectTab(0)
                                If clngNounyuZan = radNouhinAll.Checked Then
                                    Me.ActiveControl = radNouhinAll
                                Else
                                    Me.ActiveControl = radNouhinSumi
                                End If
                                MessageBox.Show("出力項目に発注残を含む場合は、納品状況は「発注残」を指定してください", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Try
                            End If
                        End If
                    Next
                End With
            End If

            'レート(FROM-TO)
            If txtRateFr.Text <> "" And txtRateTo.Text <> "" Then
                If txtRateFr.Value.Value > txtRateTo.Value.Value Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtRateFr
                    MessageBox.Show("レートの範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '更新日
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    MainTabs.SelectTab(2)
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '受注No
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '商品
            If txtHinCdFr.Text <> "" And txtHinCdTo.Text <> "" Then
                If txtHinCdFr.Text > txtHinCdTo.Text Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtHinCdTo
                    MessageBox.Show("商品の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '入数(FROM-TO)
            If txtIriSurFr.Text <> "" And txtIriSurTo.Text <> "" Then
                If txtIriSurFr.Value.Value > txtIriSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtIriSurTo
                    MessageBox.Show("入数の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            'ケース数(FROM-TO)
            If txtCaseSurFr.Text <> "" And txtCaseSurTo.Text <> "" Then
                If txtCaseSurFr.Value.Value > txtCaseSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtCaseSurTo
                    MessageBox.Show("ケース数の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '数量(FROM-TO)
            If txtSurFr.Text <> "" And txtSurTo.Text <> "" Then
                If txtSurFr.Value.Value > txtSurTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtSurTo
                    MessageBox.Show("数量の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '単価(FROM-TO)
            If txtTankaFr.Text <> "" And txtTankaTo.Text <> "" Then
                If txtTankaFr.Value.Value > txtTankaTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtTankaTo
                    MessageBox.Show("単価の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '金額(FROM-TO)
            If txtKinFr.Text <> "" And txtKinTo.Text <> "" Then
                If txtKinFr.Value.Value > txtKinTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtKinTo
                    MessageBox.Show("金額の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '外貨単価(FROM-TO)
            If txtGaiTankaFr.Text <> "" And txtGaiTankaTo.Text <> "" Then
                If txtGaiTankaFr.Value.Value > txtGaiTankaTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtGaiTankaTo
                    MessageBox.Show("外貨単価の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '外貨金額(FROM-TO)
            If txtGaiKinFr.Text <> "" And txtGaiKinTo.Text <> "" Then
                If txtGaiKinFr.Value.Value > txtGaiKinTo.Value.Value Then
                    MainTabs.SelectTab(3)
                    Me.ActiveControl = txtGaiKinTo
                    MessageBox.Show("外貨金額の範囲指定が不正です", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            '海外/国内 どちらも未チェックの場合
            If chkGaikoku_Uti.Checked = False And chkGaikoku_Soto.Checked = False Then
                MainTabs.SelectTab(4)
                Me.ActiveControl = chkGaikoku_Uti
                MessageBox.Show("国内/海外は１つ以上チェックを付けてください", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            'プリンター存在チェック
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If

            ' Reached only when no check above has left through Exit Try.
            RtnVal = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame

            st = New System.Diagnostics.StackTrace()
            ' As in GetSyosaiJoken, frame 0 names ErrCheck, not the method where the exception
            ' arose.
            sf = st.GetFrame(0)

            ' Same message layout as in GetSyosaiJoken. RtnVal stays -255, and the non-empty
            ' PO_ErrMsg tells the caller that an exception occurred.
            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        End Try
        Return RtnVal

    End Function

#End Region

End Class
