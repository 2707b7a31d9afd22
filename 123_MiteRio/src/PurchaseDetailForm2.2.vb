' Backs the purchase-detail report's condition dialog. GetSyosaiJoken copies the shared
' MDL_LS03_Main.m_Joken into the controls: key combos, totals flags, output-item grid, filter
' ranges and page settings. SetHyojiCtrl hides control groups that FK01 flags switch off. On OK,
' btnOk_Click runs ErrCheck and then SetSyosaiJoken, stopping if either returns a negative value.
' It then stores the chosen printer in the ini file and closes with DialogResult.OK. Both handlers
' report failures in the same way: the exception message, followed by the reflected type and
' method name from the current stack frame.
Partial Public Class PurchaseDetailForm2
    Inherits System.Windows.Forms.Form

#Region "コントロールイベント"

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' ErrMsg starts empty and is shown in the Finally block only if something filled it. Exit
        ' Sub inside the Try still runs Finally, so a message set by ErrCheck or SetSyosaiJoken is
        ' displayed just like an exception message.
        Dim ErrMsg As String = ""
        Try
            ' The check runs before SetSyosaiJoken, so conditions are only written back after they
            ' pass. A negative result leaves the dialog open for correction.
            If ErrCheck(ErrMsg) < 0 Then
                Exit Sub
            End If

            If SetSyosaiJoken(ErrMsg) < 0 Then
                Exit Sub
            End If

            'プリンタ名情報をiniに書く
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' This is reached only when both checks returned non-negative and the printer name was
            ' saved. The ini section is this form's Name with "002" replaced by "001", which is
            ' not this form's own name when it contains "002". The caller therefore sees OK only
            ' after the conditions and printer are stored.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this handler itself, so the message names this
            ' class and method rather than the place the exception was thrown.
            ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing a modal form this way gives the caller DialogResult.Cancel. SetSyosaiJoken is not
    ''' called and nothing is written to the ini file.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "内部処理"

    ''' <summary>
    ''' Each FK01 flag that equals 0 hides its whole group of labels and inputs. Any other value
    ''' leaves those controls at their existing visibility rather than forcing them visible.
    ''' </summary>
    Private Sub SetHyojiCtrl()
        If FK01.gunyUSE_SOUKO = 0 Then
            txtSoukoCd.Visible = False
            lblSoukoNm.Visible = False
            lblSoukoTitle.Visible = False
        End If

        If FK01.gunyUSE_IRISU_CASE = 0 Then
            Me.lblIriSurTitle.Visible = False
            Me.txtIriSurFr.Visible = False
            Me.txtIriSurTo.Visible = False
            Me.lblCaseSurTitle.Visible = False
            Me.txtCaseSurFr.Visible = False
            Me.txtCaseSurTo.Visible = False
        End If

        If FK01.gunyGAIKOKU_RIYO = 0 Then
            Me.lblShipVia_Title.Visible = False
            Me.txtShipVia.Visible = False
            Me.lblShipVia_Fukumu.Visible = False
            Me.lblRate_Title.Visible = False
            Me.txtRateFr.Visible = False
            Me.txtRateTo.Visible = False
            Me.lblRate_Kara.Visible = False
            Me.lblTukaCd_Title.Visible = False
            Me.txtTukaCd.Visible = False
            Me.lblGaiTanka_Title.Visible = False
            Me.txtGaiTankaFr.Visible = False
            Me.txtGaiTankaTo.Visible = False
            Me.lblGaiTanka_Kara.Visible = False
            Me.lblGaiKin_Title.Visible = False
            Me.txtGaiKinFr.Visible = False
            Me.txtGaiKinTo.Visible = False
            Me.ForeignAmountUnitLabel.Visible = False
            Me.lblGaikokuFl_Title.Visible = False
            Me.ForeignDomesticCheck.Visible = False
            Me.chkGaikoku_Soto.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Returns -255 until every assignment has succeeded and 0 only at the end. If an exception
    ''' occurs, PO_ErrMsg is filled and -255 stays the result, leaving the controls filled only up
    ''' to the failing field.
    ''' </summary>
    Private Function GetSyosaiJoken(ByRef PO_ErrMsg As String) As Integer

        GetSyosaiJoken = -255

        Try

            With MDL_LS03_Main.m_Joken

                ' The three sort-key combos are selected from the stored key values through FK04,
                ' the same helper used for every combo below.
                FK04.FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)

                ' GokeiOn(1) to GokeiOn(3) pair with the three key levels. Index 0 holds the grand
                ' total and is applied further down.
                Me.TotalOnCheck1.Checked = .GokeiOn(1)
                Me.TotalOnCheck2.Checked = .GokeiOn(2)
                Me.TotalOnCheck3.Checked = .GokeiOn(3)

                ' Only the two total modes get their own title. Any other summary mode, including
                ' an unexpected value, shows the 明細表 title.
                Select Case .SyukeiGokei
                    Case CellDefinitions.SummaryMode.gokei : Me.lblSyukeiType.Text = "合計表"
                    Case CellDefinitions.SummaryMode.gokei_zei : Me.lblSyukeiType.Text = "消費税合計表"
                    Case Else : Me.lblSyukeiType.Text = "明細表"
                End Select

                ' Only a LineCount of exactly 1 shows the one-line label. Every other value is
                ' labelled as two-line.
                If .LineCount = 1 Then
                    Me.lblLineCount.Text = "１行形式"
                Else
                    Me.lblLineCount.Text = "２行形式"
                End If

                Me.chkMeisaiMemoOn.Checked = .MeisaiMemo

                Me.chkKesiAll.Checked = .KesiAll
                Me.chkKesiZan.Checked = .KesiZan
                Me.chkZeiKomi.Checked = .ZeiKomi
                Me.cboZeiSyutuHou.SelectedIndex = .ZeiSyutuHou

                ' For the tax-total mode the tax-included box is locked but still shows the stored
                ' ZeiKomi value. Any other mode re-enables it, undoing a lock left from an earlier
                ' load.
                If .SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei Then
                    '消費税合計表は税込を変更不可にする
                    Me.chkZeiKomi.Enabled = False
                    Me.chkZeiKomi.BackColor = CtlDef.lockedBackColor
                Else
                    Me.chkZeiKomi.Enabled = True
                    Me.chkZeiKomi.BackColor = Color.Transparent
                End If

                GrandTotalOnCheck.Checked = .GokeiOn(0)
                ' LineCount picks the spread sheet: 1 selects sheet 0 and 2 selects sheet 1. This
                ' must stay in step with the row-1 filling below, which only happens for LineCount
                ' 2.
                Me.spdOutputItem.ActiveSheetIndex = .LineCount - 1
                Dim sheet As FarPoint.Win.Spread.SheetView = Me.spdOutputItem.ActiveSheet
                ' Clearing first stops columns from a previous load from surviving. Add(0, n) then
                ' inserts n fresh columns; for example, 3 display cells give columns 0 to 2.
                sheet.Columns.Clear()

                If .Display1Cells.Count > 0 Then
                    sheet.Columns.Add(0, .Display1Cells.Count)
                End If

                ' Each column carries the item ID in Tag and the display name in Text. With two
                ' lines, Display2Cells must have at least as many items as Display1Cells, or
                ' Item(I) throws and the method returns -255.
                For I = 0 To .Display1Cells.Count - 1
                    sheet.Cells(0, I).Tag = .Display1Cells.Item(I).ID
                    sheet.Cells(0, I).Text = .Display1Cells.Item(I).JpnNm
                    If .LineCount = 2 Then
                        sheet.Cells(1, I).Tag = .Display2Cells.Item(I).ID
                        sheet.Cells(1, I).Text = .Display2Cells.Item(I).JpnNm
                    End If
                Next

                ' Widths are sized after all texts are set, so each column fits its longest name
                ' across both rows.
                For I = 0 To sheet.ColumnCount - 1
                    sheet.Columns(I).Width = sheet.Columns(I).GetPreferredWidth
                Next


                Me.txtDenNoFr.Text = .DenNoFr
                Me.txtDenNoTo.Text = .DenNoTo

                Me.chkTorihiki_Kake.Checked = .Torihiki_Kake
                Me.chkTorihiki_Miha.Checked = .Torihiki_Miha
                Me.chkTorihiki_Gen.Checked = .Torihiki_Gen
                Me.chkTorihiki_Mae.Checked = .Torihiki_Mae

                Me.AccountingOnCheck.Checked = .KeijoOn
                Me.chkKeijoOff.Checked = .KeijoOff

                FK04.FK04_GetComboSelectIndex(BusinessCombo, .JigyouCd, True, 0, 0)

                Me.txtBukaCd.Text = .BukaCd
                ' Each code box gets CdCheck immediately after its Text is assigned, so the box's
                ' own check runs on the loaded value. The same pattern repeats for every code
                ' field below.
                Me.txtBukaCd.CdCheck()

                Me.txtTanCd.Text = .TanCd
                Me.txtTanCd.CdCheck()
                Me.txtSirskCd.Text = .SirskCd
                Me.txtSirskCd.CdCheck()

                Me.txtChokusoCd.Text = .ChokusoCd
                Me.txtChokusoCd.CdCheck()

                Me.txtSimeYmd.Text = .SimeYmd

                Me.txtShipVia.Text = .ShipVia_Like
                Me.txtTukaCd.Text = .TukaCd
                ' Blank or whitespace-only range strings clear the box. Anything else goes through
                ' CDec into Value, so a stored value that is not numeric raises an exception and
                ' aborts the load with -255. Every numeric range below follows this rule.
                If Trim(.RateFr) = "" Then
                    Me.txtRateFr.Text = ""
                Else
                    Me.txtRateFr.Value = CDec(.RateFr)
                End If
                If Trim(.RateTo) = "" Then
                    Me.txtRateTo.Text = ""
                Else
                    Me.txtRateTo.Value = CDec(.RateTo)
                End If

                Me.chkHaifu_Sumi.Checked = .Haifu_Sumi
                Me.chkHaifu_Mi.Checked = .Haifu_Mi

                Me.chkSirDenType_Sir.Checked = .SirDenType_Sir
                Me.chkSirDenType_ImportCost.Checked = .SirDenType_ImportCost
                Me.chkSirDenType_ExportCost.Checked = .SirDenType_ExportCost

                Me.txtGotantou.Text = .Gotantou_Like
                Me.txtTikuCd.Text = .TikuCd
                Me.txtTikuCd.CdCheck()
                Me.txtKenmei.Text = .Kenmei_Like
                Me.DescriptionText.Text = .Tekiyou_Like
                Me.txtMemo.Text = .Memo_Like
                Me.txtInpman.Text = .InpmanCd
                Me.txtInpman.CdCheck()

                Me.ChangeDateFromBox.Text = .ChgYmdFr
                Me.ChangeDateToBox.Text = .ChgYmdTo

                FK04.FK04_GetComboSelectIndex(cboDenkuRm, .DenkuCd, True, 0, 0)

                Me.txtSoukoCd.Text = .SoukoCd
                Me.txtSoukoCd.CdCheck()

                Me.txtHtuNoFr.Text = .HtuNoFr
                Me.txtHtuNoTo.Text = .HtuNoTo
                Me.OrderNoFromText.Text = .JyuNoFr
                Me.OrderNoToText.Text = .JyuNoTo

                Me.txtHinCdFr.Text = .HinCdFr
                Me.txtHinCdFr.CdCheck()
                Me.txtHinCdTo.Text = .HinCdTo
                Me.txtHinCdTo.CdCheck()

                Me.txtHinmei.Text = .Hinmei_Like
                Me.SpecText.Text = .HinNm2_Like
                Me.txtSellbyYmdFr.Text = .SellByYmdFr
                Me.txtSellByYmdTo.Text = .SellByYmdTo

                If Trim(.IriSurFr) = "" Then
                    Me.txtIriSurFr.Text = ""
                Else
                    Me.txtIriSurFr.Value = CDec(.IriSurFr)
                End If
                If Trim(.IriSurTo) = "" Then
                    Me.txtIriSurTo.Text = ""
                Else
                    Me.txtIriSurTo.Value = CDec(.IriSurTo)
                End If

                If Trim(.CaseSurFr) = "" Then
                    Me.txtCaseSurFr.Text = ""
                Else
                    Me.txtCaseSurFr.Value = CDec(.CaseSurFr)
                End If
                If Trim(.CaseSurTo) = "" Then
                    Me.txtCaseSurTo.Text = ""
                Else
                    Me.txtCaseSurTo.Value = CDec(.CaseSurTo)
                End If

                ' Unlike the other combo calls, these two pass -1 as the fourth argument.
                FK04.FK04_GetComboSelectIndex(ItemTypeCombo, .HinSyuCd, True, -1, 0)
                FK04.FK04_GetComboSelectIndex(TaxTypeCombo, .KazeiCd, True, -1, 0)

                If Trim(.JurFr) = "" Then
                    Me.txtJurFr.Text = ""
                Else
                    Me.txtJurFr.Value = CDec(.JurFr)
                End If
                If Trim(.JurTo) = "" Then
                    Me.txtJurTo.Text = ""
                Else
                    Me.txtJurTo.Value = CDec(.JurTo)
                End If

                If Trim(.SurFr) = "" Then
                    Me.txtSurFr.Text = ""
                Else
                    Me.txtSurFr.Value = CDec(.SurFr)
                End If
                If Trim(.SurTo) = "" Then
                    Me.txtSurTo.Text = ""
                Else
                    Me.txtSurTo.Value = CDec(.SurTo)
                End If

                If Trim(.TankaFr) = "" Then
                    Me.txtTankaFr.Text = ""
                Else
                    Me.txtTankaFr.Value = CDec(.TankaFr)
                End If
                If Trim(.TankaTo) = "" Then
                    Me.txtTankaTo.Text = ""
                Else
                    Me.txtTankaTo.Value = CDec(.TankaTo)
                End If

                If Trim(.KinFr) = "" Then
                    Me.txtKinFr.Text = ""
                Else
                    Me.txtKinFr.Value = CDec(.KinFr)
                End If
                If Trim(.KinTo) = "" Then
                    Me.txtKinTo.Text = ""
                Else
                    Me.txtKinTo.Value = CDec(.KinTo)
                End If

                Me.txtLotNoFr.Text = .LotNoFr
                Me.txtLotNoTo.Text = .LotNoTo

                Me.txtLotRenbanFr.Text = .LotRenbanFr
                Me.txtLotRenbanTo.Text = .LotRenbanTo

                If Trim(.GaiTankaFr) = "" Then
                    Me.txtGaiTankaFr.Text = ""
                Else
                    Me.txtGaiTankaFr.Value = CDec(.GaiTankaFr)
                End If
                If Trim(.GaiTankaTo) = "" Then
                    Me.txtGaiTankaTo.Text = ""
                Else
                    Me.txtGaiTankaTo.Value = CDec(.GaiTankaTo)
                End If

                If Trim(.GaiKinFr) = "" Then
                    Me.txtGaiKinFr.Text = ""
                Else
                    Me.txtGaiKinFr.Value = CDec(.GaiKinFr)
                End If
                If Trim(.GaiKinTo) = "" Then
                    Me.txtGaiKinTo.Text = ""
                Else
                    Me.txtGaiKinTo.Value = CDec(.GaiKinTo)
                End If

                Me.txtBikou.Text = .Bikou_Like

                ' Mark "1" selects radMarkAri and "0" selects radMarkNasi. Any other value,
                ' including an empty string, falls back to radMarkAll.
                If .Mark = "1" Then
                    Me.radMarkAri.Checked = True
                ElseIf .Mark = "0" Then
                    Me.radMarkNasi.Checked = True
                Else
                    Me.radMarkAll.Checked = True
                End If

                Me.txtSirskKbn1.Text = .SirskKbn1
                Me.txtSirskKbn2.Text = .SirskKbn2
                Me.txtSirskKbn3.Text = .SirskKbn3
                Me.txtSirskKbn4.Text = .SirskKbn4
                Me.txtSirskKbn5.Text = .SirskKbn5

                Me.SupplierGroupCodeBox1.Text = .SirskBnrCd1
                Me.SupplierGroupCodeBox1.CdCheck()
                Me.SupplierGroupCodeBox2.Text = .SirskBnrCd2
                Me.SupplierGroupCodeBox2.CdCheck()
                Me.SupplierGroupCodeBox3.Text = .SirskBnrCd3
                Me.SupplierGroupCodeBox3.CdCheck()
                Me.SupplierGroupCodeBox4.Text = .SirskBnrCd4
                Me.SupplierGroupCodeBox4.CdCheck()
                Me.SupplierGroupCodeBox5.Text = .SirskBnrCd5
                Me.SupplierGroupCodeBox5.CdCheck()

                Me.txtSirSime.Text = .SirskSime
                FK04.FK04_GetComboSelectIndex(Me.SupplierBusinessCombo, .SirJigyouCd, True, 0, 0)
                Me.txtSirBukaCd.Text = .SirBukaCd
                Me.txtSirBukaCd.CdCheck()
                Me.txtSirTanCd.Text = .SirTanCd
                Me.txtSirTanCd.CdCheck()

                Me.ForeignDomesticCheck.Checked = .GaikokuFl_Uti
                Me.chkGaikoku_Soto.Checked = .GaikokuFl_Soto

                Me.txtHinKbn1.Text = .HinKbn1
                Me.txtHinKbn2.Text = .HinKbn2
                Me.txtHinKbn3.Text = .HinKbn3
                Me.txtHinKbn4.Text = .HinKbn4
                Me.txtHinKbn5.Text = .HinKbn5

                Me.txtHinBnrCd1.Text = .HinBnrCd1
                Me.txtHinBnrCd1.CdCheck()
                Me.txtHinBnrCd2.Text = .HinBnrCd2
                Me.txtHinBnrCd2.CdCheck()
                Me.txtHinBnrCd3.Text = .HinBnrCd3
                Me.txtHinBnrCd3.CdCheck()
                Me.txtHinBnrCd4.Text = .HinBnrCd4
                Me.txtHinBnrCd4.CdCheck()
                Me.txtHinBnrCd5.Text = .HinBnrCd5
                Me.txtHinBnrCd5.CdCheck()
                Me.txtHinBnrCd6.Text = .HinBnrCd6
                Me.txtHinBnrCd6.CdCheck()

                Me.chkKaiPage.Checked = .KaiPage
                Me.txtDesignSheetNm.Text = .DesignSheetNm
                ' The box shows one less than the stored value; for example, a stored PageRowCount
                ' of 51 displays as 50. DataStartLine is shown unchanged.
                Me.txtPageRowCount.Value = .PageRowCount - 1
                Me.txtDataStartLine.Value = .DataStartLine

                ' Both total modes fill the form with the item-total panel and force page breaks
                ' off. This overwrites the KaiPage value loaded above, so a saved true is shown as
                ' unchecked.
                If .SyukeiGokei = CellDefinitions.SummaryMode.gokei OrElse .SyukeiGokei = CellDefinitions.SummaryMode.gokei_zei Then
                    '合計時の項目表示の調整--------------------------------------
                    Me.pnlKoumokuGoukei.Dock = DockStyle.Fill
                    Me.lblKoumokuGoukei.Dock = DockStyle.Fill
                    Me.pnlKoumokuGoukei.Visible = True

                    '合計表はページ区切り無し
                    chkKaiPage.BackColor = CtlDef.lockedBackColor
                    chkKaiPage.Enabled = False
                    chkKaiPage.Checked = False
                Else
                    ' In detail mode the page-break box is unlocked but keeps the stored KaiPage
                    ' value. Its colour is reset because an earlier load may have locked it.
                    Me.pnlKoumokuGoukei.Visible = False

                    chkKaiPage.BackColor = Color.Transparent
                    chkKaiPage.Enabled = True
                End If

            End With

            ' Success is reported only after every control, including the page settings, has been
            ' filled without an exception.
            GetSyosaiJoken = 0

        Catch ex As Exception
            ' This uses the same message format as btnOk_Click. Here frame 0 is GetSyosaiJoken, so
            ' the caller's dialog names this method.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

#End Region

End Class
