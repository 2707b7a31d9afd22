' Shows help text in lblSetumei when a control on the customer entry form gains focus, and drives
' the inline editors of the spdMaster list grid. The focus handlers match the focused control and
' either call ShowSetumei with a fixed number or write literal text. For the grid,
' SetItiranCboList records the edited cell in m_curRow and m_curCol and fills the shared
' cboItiranCombo for that column. FncItiranKeyDown reads that position to move the editor between
' cells, always closing the current editor with HideEditor before ShowEditor opens the next one.
' txtItiranMstCd_SansyoSelected uses the same position to write a looked-up name into the cell
' beside it.
Imports GrapeCity.Win.Editors

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region " コントロールイベント　共通"

    ''' <summary>
    ''' One handler serves the Enter event of every detail-entry control. It finds the sender by
    ''' reference with Is, and the first matching test sets the label and exits, so only one text is
    ''' ever shown. Most tests call ShowSetumei(0, n), where the second number differs per control.
    ''' Several of those numbers match the column cases of SetItiranCboList for the same item, for
    ''' example 27 事業所, 58 得意先種別, 79 課税処理区分 and 89 納品書印刷. A sender that matches no test reaches the
    ''' final clear and leaves the label empty.
    ''' </summary>
    Private Sub txtCd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) _
                                        Handles txtCd.Enter _
                                              , txtNm1.Enter _
                                              , txtNm2.Enter _
                                              , _kanaTextBox.Enter _
                                              , txtRm.Enter _
                                              , txtPostNo.Enter _
                                              , txtAdr1.Enter _
                                              , txtAdr2.Enter _
                                              , txtAdr3.Enter _
                                              , txtAdr4.Enter _
                                              , txtTelno.Enter _
                                              , txtFaxno.Enter _
                                              , txtMail.Enter _
                                              , txtBikou.Enter _
                                              , txtBikou2.Enter _
                                              , txtBikou3.Enter _
                                              , SequenceCodeBox.Enter _
                                              , txtEigTntCd.Enter _
                                              , txtTikuCd.Enter _
                                              , txtUrl.Enter _
                                              , txtTokskBnrCd1.Enter _
                                              , txtTokskBnrCd2.Enter _
                                              , txtTokskBnrCd3.Enter _
                                              , txtTokskBnrCd4.Enter _
                                              , txtTokskBnrCd5.Enter _
                                              , txtTokskKbn1.Enter _
                                              , txtTokskKbn2.Enter _
                                              , txtTokskKbn3.Enter _
                                              , txtTokskKbn4.Enter _
                                              , txtTokskKbn5.Enter _
                                              , AccountCodeBox.Enter _
                                              , txtYsn_t_day.Enter _
                                              , txtYsn_t_gak.Enter _
                                              , txtYsn_r_day.Enter _
                                              , txtYsn_r_gak.Enter _
                                              , txtTegataSite.Enter _
                                              , txtTkaKakeRate.Enter _
                                              , AccountingRemarkBox.Enter _
                                              , AllCollectorCodeBox.Enter _
                                              , txtKaisyuCd1.Enter _
                                              , txtKaisyuCd2.Enter _
                                              , txtKaisyuCd3.Enter _
                                              , txtChuketKaisyuCd.Enter _
                                              , txtHonketKaisyuCd.Enter _
                                              , txtSousaiSirskCd.Enter _
                                              , txtBugyoTorisk.Enter _
                                              , txtGotantou.Enter _
                                              , txtIraininNm.Enter _
                                              , txtJidoMeigi.Enter _
                                              , txtJidoBankCd.Enter _
                                              , txtJidoBankNm.Enter _
                                              , txtJidoSitenCd.Enter _
                                              , txtJidoSitenNm.Enter _
                                              , txtJidoKozaNo.Enter _
                                              , ProxyRemarkBox.Enter _
                                              , UsageTypeCombo.Enter _
                                              , cboTokskSyubetu.Enter _
                                              , BusinessCombo.Enter _
                                              , cboGenkakeFl.Enter _
                                              , AmountRoundingFlagCombo.Enter _
                                              , TaxRoundingFlagCombo.Enter _
                                              , cboTaxProcFl.Enter _
                                              , cboTesuuryoFl.Enter _
                                              , ClaimPrintFlagCombo.Enter _
                                              , cboTkaSyurui.Enter _
                                              , DeliveryPrintFlagCombo.Enter _
                                              , cboMitPrnFl.Enter _
                                              , ForeignReceiptPrintFlagCombo.Enter _
                                              , cboSimeYmd1.Enter _
                                              , cboSimeYmd2.Enter _
                                              , cboSimeYmd3.Enter _
                                              , cboKeisyoNm.Enter _
                                              , cboHonketM.Enter _
                                              , cboHonketD.Enter _
                                              , cboChuketM.Enter _
                                              , cboChuketD.Enter _
                                              , txtSoufuCd.Enter _
                                              , txtTukaCd.Enter _
                                              , radGaikoku_Yes.Enter _
                                              , ForeignNoRadio.Enter _
                                              , radSimeTuki.Enter _
                                              , radSimeSyu.Enter _
                                              , radSimeTudo.Enter _
                                              , ParentAccountCheck.Enter _
                                              , AutoDebitRequiredCheck.Enter _
                                              , radJidoHikiKozaFl_KozaCd.Enter _
                                              , radJidoHikiKozaFl_Toksk.Enter
        '入力コントロールに応じて右側に説明を出す
        If sender Is txtCd Then
            ' The first argument is 0 in every ShowSetumei call in this handler; only the second
            ' argument selects the text.
            ShowSetumei(0, 2)
            Exit Sub
        End If

        If sender Is txtNm1 Then
            ShowSetumei(0, 3)
            ' The GrapeCity IME component is registered again on each Enter. While the user types
            ' a name through the IME, the reading string is appended to _kanaTextBox rather than
            ' replacing it.
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(_kanaTextBox, ReadingStringOutputMode.Append))
            Exit Sub
        End If

        If sender Is txtNm2 Then
            ShowSetumei(0, 4)
            ' txtNm2 appends into the same _kanaTextBox as txtNm1. Entering name 1 and then name 2
            ' therefore builds one kana string from both readings, in the order they were typed.
            ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(_kanaTextBox, ReadingStringOutputMode.Append))
            Exit Sub
        End If

        If sender Is cboKeisyoNm Then
            ShowSetumei(0, 5)
            Exit Sub
        End If

        If sender Is txtRm Then
            ShowSetumei(0, 6)
            Exit Sub
        End If

        If sender Is _kanaTextBox Then
            ShowSetumei(0, 7)
            Exit Sub
        End If

        ' Both radio buttons of the 外国籍 pair share help number 9. That is also the grid column
        ' SetItiranCboList fills from m_listGaikokuFl.
        If sender Is radGaikoku_Yes _
        OrElse sender Is ForeignNoRadio Then
            ShowSetumei(0, 9)
            Exit Sub
        End If

        If sender Is txtTukaCd Then
            ShowSetumei(0, 10)
            Exit Sub
        End If

        If sender Is txtPostNo Then
            ShowSetumei(0, 12)
            Exit Sub
        End If

        If sender Is txtAdr1 Then
            ShowSetumei(0, 13)
            Exit Sub
        End If

        If sender Is txtAdr2 Then
            ShowSetumei(0, 14)
            Exit Sub
        End If

        If sender Is txtAdr3 Then
            ShowSetumei(0, 15)
            Exit Sub
        End If

        If sender Is txtAdr4 Then
            ShowSetumei(0, 16)
            Exit Sub
        End If

        If sender Is txtTelno Then
            ShowSetumei(0, 17)
            Exit Sub
        End If

        If sender Is txtFaxno Then
            ShowSetumei(0, 18)
            Exit Sub
        End If

        If sender Is txtMail Then
            ShowSetumei(0, 19)
            Exit Sub
        End If

        If sender Is txtUrl Then
            ShowSetumei(0, 20)
            Exit Sub
        End If

        If sender Is txtBikou Then
            ShowSetumei(0, 21)
            Exit Sub
        End If

        If sender Is txtBikou2 Then
            ShowSetumei(0, 22)
            Exit Sub
        End If

        If sender Is txtBikou3 Then
            ShowSetumei(0, 23)
            Exit Sub
        End If

        If sender Is UsageTypeCombo Then
            ShowSetumei(0, 116)
            Exit Sub
        End If

        ' All five 得意先区分 boxes show the same text, number 92.
        If sender Is txtTokskKbn1 _
        OrElse sender Is txtTokskKbn2 _
        OrElse sender Is txtTokskKbn3 _
        OrElse sender Is txtTokskKbn4 _
        OrElse sender Is txtTokskKbn5 Then
            ShowSetumei(0, 92)
            Exit Sub
        End If

        If sender Is BusinessCombo Then
            ShowSetumei(0, 27)
            Exit Sub
        End If

        ' All five 分類 code boxes share number 97, so adding a sixth box needs only another OrElse
        ' here.
        If sender Is txtTokskBnrCd1 _
        OrElse sender Is txtTokskBnrCd2 _
        OrElse sender Is txtTokskBnrCd3 _
        OrElse sender Is txtTokskBnrCd4 _
        OrElse sender Is txtTokskBnrCd5 Then
            ShowSetumei(0, 97)
            Exit Sub
        End If

        If sender Is txtEigTntCd Then
            ShowSetumei(0, 24)
            Exit Sub
        End If

        If sender Is cboTokskSyubetu Then
            ShowSetumei(0, 58)
            Exit Sub
        End If

        If sender Is txtTikuCd Then
            ShowSetumei(0, 107)
            Exit Sub
        End If

        If sender Is ParentAccountCheck Then
            ' Unlike most controls, this checkbox writes its text directly rather than through
            ' ShowSetumei. The text tells the user to enter a different customer code to the right
            ' when this customer is not its own billing account.
            lblSetumei.Text = "【請求先として使用】この得意先を請求先としても使用する場合はチェックをONにしてください。" & _
                              "別の得意先を請求先にする場合はその得意先コードを右に指定して下さい。"
            Exit Sub
        End If

        If sender Is SequenceCodeBox Then
            ShowSetumei(0, 30)
            Exit Sub
        End If

        If sender Is cboNyukinGrpKbn Then
            ShowSetumei(0, 31)
            Exit Sub
        End If

        If sender Is txtYsn_t_day Then
            ShowSetumei(0, 51)
            Exit Sub
        End If

        If sender Is txtYsn_t_gak Then
            ShowSetumei(0, 52)
            Exit Sub
        End If

        If sender Is txtYsn_r_day Then
            ShowSetumei(0, 53)
            Exit Sub
        End If

        If sender Is txtYsn_r_gak Then
            ShowSetumei(0, 54)
            Exit Sub
        End If

        If sender Is radSimeTuki _
        OrElse sender Is radSimeSyu _
        OrElse sender Is radSimeTudo Then
            ' All three 締切形式 radios share one literal text. That radio choice also decides which
            ' 締日 help the cboSimeYmd boxes show below.
            lblSetumei.Text = "【締切形式】締切形式を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Exit Sub
        End If

        ' Every check from here to the final clear sits in the Else of this test, so the 締日 boxes
        ' clear the label in their own branch.
        If sender Is cboSimeYmd1 _
        OrElse sender Is cboSimeYmd2 _
        OrElse sender Is cboSimeYmd3 Then
            ' Which text appears depends on the 締切形式 radio checked when the box gains focus. With
            ' radSimeTudo checked neither branch runs and lblSetumei is cleared.
            If radSimeTuki.Checked Then
                ' Example: with radSimeTuki checked, focusing cboSimeYmd2 shows the monthly text,
                ' where month end is 99. With radSimeSyu checked, the same box shows the weekday
                ' codes 91 to 97 instead.
                lblSetumei.Text = "【締日】リストから選択してください。末日は99です。締日１は必須入力です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
                Exit Sub
            End If
            If radSimeSyu.Checked Then
                lblSetumei.Text = "【締日】リストから選択してください。91=月曜、92=火曜、93=水曜、94=木曜、95=金曜、96=土曜、97=日曜です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
                Exit Sub
            End If
            ' This is reached when neither radSimeTuki nor radSimeSyu is checked, such as when
            ' radSimeTudo is selected. The 締日 boxes then show no help.
            lblSetumei.Text = ""
        Else

            ' The text ends with the box's current m_Rm, read at the moment of focus, so it
            ' reflects whatever was last resolved into the box. The cast assumes the sender is a
            ' Ctl_GcCdBox; any other type makes CType throw inside this handler.
            If sender Is AllCollectorCodeBox Then
                lblSetumei.Text = "【回収方法】回収方法を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                   "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
                Exit Sub
            End If

            If sender Is txtKaisyuCd1 _
            OrElse sender Is txtKaisyuCd2 _
            OrElse sender Is txtKaisyuCd3 _
            OrElse sender Is txtChuketKaisyuCd _
            OrElse sender Is txtHonketKaisyuCd Then
                ' These five 回収方法 boxes share the prefix text, but each appends its own m_Rm. Two
                ' boxes can therefore show different [現在の設定] values.
                lblSetumei.Text = "【回収方法】締めに対応する回収方法を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                   "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
                Exit Sub
            End If

            If sender Is cboChuketM _
            OrElse sender Is cboChuketD Then
                ' The month and day combos of 中間決算日 share one text; month end is 99, as with the
                ' 締日.
                lblSetumei.Text = "【中間決算日】通常の締日と別に締切を行う場合は中間決算日を指定してください。末日は99です。" & _
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
                Exit Sub
            End If

            If sender Is cboHonketM _
            OrElse sender Is cboHonketD Then
                ' The same pattern as 中間決算日, applied to the 本決算日 month and day combos.
                lblSetumei.Text = "【本決算日】通常の締日と別に締切を行う場合は本決算日を指定してください。末日は99です。" & _
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
                Exit Sub
            End If

            If sender Is cboTaxProcFl Then
                ' Tax processing, tax rounding and amount rounding use 79, 81 and 83. These are
                ' the same numbers as their grid column cases in SetItiranCboList.
                ShowSetumei(0, 79)
                Exit Sub
            End If

            If sender Is TaxRoundingFlagCombo Then
                ShowSetumei(0, 81)
                Exit Sub
            End If

            If sender Is AmountRoundingFlagCombo Then
                ShowSetumei(0, 83)
                Exit Sub
            End If

            If sender Is cboTkaSyurui Then
                ShowSetumei(0, 85)
                Exit Sub
            End If

            If sender Is txtTkaKakeRate Then
                ShowSetumei(0, 86)
                Exit Sub
            End If

            If sender Is txtGotantou Then
                ShowSetumei(0, 87)
                Exit Sub
            End If

            If sender Is DeliveryPrintFlagCombo Then
                ShowSetumei(0, 89)
                Exit Sub
            End If

            If sender Is ClaimPrintFlagCombo Then
                ' The 請求書印刷 combo uses 56, matching grid column 56, while 納品書印刷 uses 89 and the
                ' foreign-tax print flag uses 91.
                ShowSetumei(0, 56)
                Exit Sub
            End If

            If sender Is ForeignReceiptPrintFlagCombo Then
                ShowSetumei(0, 91)
                Exit Sub
            End If

            If sender Is txtUnsouCd Then
                ShowSetumei(0, 109)
                Exit Sub
            End If

            If sender Is txtSoufuCd Then
                ShowSetumei(0, 111)
                Exit Sub
            End If

            If sender Is cboTesuuryoFl Then
                ShowSetumei(0, 60)
                Exit Sub
            End If

            If sender Is txtTegataSite Then
                ShowSetumei(0, 61)
                Exit Sub
            End If

            If sender Is AccountCodeBox Then
                ShowSetumei(0, 62)
                Exit Sub
            End If

            If sender Is txtSousaiSirskCd Then
                ShowSetumei(0, 64)
                Exit Sub
            End If

            If sender Is txtIraininNm Then
                ShowSetumei(0, 66)
                Exit Sub
            End If

            If sender Is AutoDebitRequiredCheck Then
                ShowSetumei(0, 67)
                Exit Sub
            End If

            If sender Is radJidoHikiKozaFl_KozaCd _
            OrElse sender Is radJidoHikiKozaFl_Toksk Then
                ' Both 口座使用 radios share number 68.
                ShowSetumei(0, 68)
                Exit Sub
            End If

            If sender Is txtJidoBankCd Then
                ShowSetumei(0, 70)
                Exit Sub
            End If

            If sender Is txtJidoBankNm Then
                ShowSetumei(0, 71)
                Exit Sub
            End If

            If sender Is txtJidoSitenCd Then
                ShowSetumei(0, 72)
                Exit Sub
            End If

            If sender Is txtJidoSitenNm Then
                ShowSetumei(0, 73)
                Exit Sub
            End If

            If sender Is radJidoKozaSyu_Toza _
            OrElse sender Is radJidoKozaSyu_Futu Then
                ' Both 口座種別 radios share number 75. That is also the grid column SetItiranCboList
                ' fills from m_listJidoKozaSyu.
                ShowSetumei(0, 75)
                Exit Sub
            End If

            If sender Is txtJidoKozaNo Then
                ShowSetumei(0, 76)
                Exit Sub
            End If

            If sender Is txtJidoMeigi Then
                ShowSetumei(0, 77)
                Exit Sub
            End If

            If sender Is AccountingRemarkBox Then
                ShowSetumei(0, 113)
                Exit Sub
            End If

            If sender Is txtBugyoTorisk Then
                ShowSetumei(0, 114)
                Exit Sub
            End If

            If sender Is ProxyRemarkBox Then
                ShowSetumei(0, 115)
                Exit Sub
            End If

            ' This is the fallthrough for any sender outside the 締日 branch that matched no test
            ' above.
            lblSetumei.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' This handler covers the function-key buttons and the list search controls. It selects by
    ''' Control.Name rather than by reference, so renaming a control in the designer sends it to
    ''' Case Else, which clears the label.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) _
                                         Handles btnF5.Enter _
                                               , btnF6.Enter _
                                               , btnF7.Enter _
                                               , btnF8.Enter _
                                               , btnF9.Enter _
                                               , btnF10.Enter _
                                               , btnF11.Enter _
                                               , btnF12.Enter _
                                               , cboItiranJigyou.Enter _
                                               , radSearchCd.Enter _
                                               , radSearchNm.Enter _
                                               , radSearchKm.Enter _
                                               , txtJoken.Enter _
                                               , _displayButton.Enter

        ' Every event wired here comes from a Control, so the cast to Control reaches Name for
        ' each sender.
        Select Case CType(sender, Control).Name
            Case "btnF5"
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6"
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7"
                ' F7 has no help text, so its focus clears the label.
                lblSetumei.Text = ""
            Case "btnF8"
                ' The text is built from btnF8's caption at focus time, so the help follows
                ' whatever display mode the button currently names.
                lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9"
                lblSetumei.Text = "【削除】表示中の得意先を削除します"
            Case "btnF10"
                lblSetumei.Text = "【印刷、出力】得意先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11"
                lblSetumei.Text = "【複写】現在選択中の得意先を新規得意先に複写します"
            Case "btnF12"
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou"
                lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd"
                lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm"
                lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm"
                lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken"
                lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji"
                lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

#End Region

#Region "一覧"

    ''' <summary>
    ''' Prepares the shared cboItiranCombo for editing grid cell (PI_Row, PI_Col). It first records
    ''' the position in m_curRow and m_curCol, which FncItiranKeyDown and
    ''' txtItiranMstCd_SansyoSelected read later. It then rebuilds the items for that column.
    ''' Finally it asks FK04_GetComboSelectIndex to select the item matching the text of the cell
    ''' one column to the left (PI_Col - 1). Any exception is shown as a message box rather than
    ''' raised to the caller.
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer _
                               , ByVal PI_Col As Integer)
        Dim errMsg As String = ""
        Dim stackFrame As System.Diagnostics.StackFrame = Nothing
        Dim ii As Integer

        Dim lstValLst As List(Of MstDef.gtypValList) = Nothing

        Try
            ' The position is stored before any step that can fail. A failure while filling the
            ' list therefore still leaves m_curRow and m_curCol pointing at the requested cell.
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' Clearing first keeps items from the previously edited column out of the list. A
            ' column with no case below ends with an empty combo.
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 9 '外国籍
                    lstValLst = MDL_M32_Main.m_listGaikokuFl

                Case 27 '事業所
                    ' Column 27 copies Text and Tag from each BusinessCombo item, so the grid
                    ' offers the same 事業所 choices as the detail combo. lstValLst stays Nothing
                    ' here, so the generic fill below is skipped.
                    For ii = 0 To BusinessCombo.Items.Count - 1
                        cboItiranCombo.AddList(BusinessCombo.Items(ii).Text, BusinessCombo.Items(ii).Tag)
                    Next

                Case 60 '手数料印刷
                    lstValLst = MDL_M32_Main.m_listTesuuryoFl

                Case 89 '納品書印刷
                    lstValLst = MDL_M32_Main.m_listNhnPrnFl

                Case 56 '請求書印刷
                    lstValLst = MDL_M32_Main.m_listSekPrnFl

                Case 91 '外税額用請求書等印刷
                    lstValLst = MDL_M32_Main.m_listGaiJyuPrnFl

                Case 58 '得意先種別
                    lstValLst = MDL_M32_Main.m_listTokskSyubetu

                Case 33 '搬外コード
                    ' Column 33 gets two fixed entries. The first is the active cell's current
                    ' text, with value "0". The second is "変更、確認", with value "1".
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 79 '課税処理区分
                    lstValLst = MDL_M32_Main.m_listTaxProcFl

                Case 81 '課税方式区分
                    lstValLst = MDL_M32_Main.m_listTaxHsuFl

                Case 83 '管理方式区分
                    lstValLst = MDL_M32_Main.m_listKngHsuFl

                Case 85 '諸掛種類
                    lstValLst = MDL_M32_Main.m_listTkaSyurui

                Case 29 '得意先区分
                    lstValLst = MDL_M32_Main.m_listSeqSiyoKbn

                Case 117 '使用区分
                    lstValLst = MDL_M32_Main.m_listSiyoKbn

                Case 69 '口座使用
                    lstValLst = MDL_M32_Main.m_listJidoHikiKozaFl

                Case 75 '口座種別
                    lstValLst = MDL_M32_Main.m_listJidoKozaSyu

            End Select

            ' lstValLst is Nothing for column 27, column 33 and every column not listed. Those
            ' columns keep only what was added in their case, or nothing at all.
            If Not lstValLst Is Nothing Then
                For ii = 0 To lstValLst.Count - 1
                    ' Each gtypValList entry supplies nm as the displayed text and value as the
                    ' item's key.
                    cboItiranCombo.AddList(lstValLst(ii).nm, lstValLst(ii).value)
                Next

            End If

            '初期選択位置
            FK04.FK04_GetComboSelectIndex(CType(cboItiranCombo, Object), spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' A new StackTrace is built inside the catch, so frame 0 is this method itself. The
            ' message names this form class and SetItiranCboList, not the deeper frame where the
            ' exception was raised.
            stackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod.Name

        Finally
            ' errMsg stays "" unless the catch ran. Even an exception with an empty Message yields
            ' a non-empty errMsg, because the line breaks and method names are always appended.
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "一覧 コントロールイベント"

    ''' <summary>
    ''' KeyDown from every inline grid editor, plus txtItiranNum's KeyDownArrow, is forwarded to
    ''' FncItiranKeyDown. The Boolean result is dropped here; the effect reaches the editor through
    ''' e.Handled.
    ''' </summary>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As KeyEventArgs) _
                                        Handles txtItiranCd.KeyDown _
                                              , txtItiranNum.KeyDown _
                                              , txtItiranNum.KeyDownArrow _
                                              , txtItiranDate.KeyDown _
                                              , txtItiranMstCd.KeyDown _
                                              , txtItiranStr.KeyDown _
                                              , cboItiranCombo.KeyDown _
                                              , cboItiranKeisyoNm.KeyDown _
                                              , txtItiranYayoiHjo.KeyDown _
                                              , txtItiranBugyoTorisk.KeyDown _
                                              , txtItiranYmd.KeyDown _
                                              , txtItiranDaijinHjo.KeyDown _
                                              , cboItiranNyukinGrpKbn.KeyDown

        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' [KeyPreview]画面キー操作
    ''' </summary>
    ''' <param name="keyData">キー情報</param>
    ''' <returns>True=論理値,False=論理値</returns>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Inline editors are recognized by the first nine characters of their name, and
        ' "txtItiran" and "cboItiran" are exactly nine long. A new grid editor must keep one of
        ' these prefixes to get the Tab behaviour.
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                ' Tab leaves the grid entirely, moving forward to the next tab-stop control after
                ' spdMaster and wrapping at the end. Returning True stops the base class from
                ' moving focus a second time.
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                '明細行の項目は設計時に操作順を設定できるのでデフォルト処理を使う
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else '一覧明細行情報では無い場合
            ' Every key outside the inline editors keeps the normal dialog-key processing.
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    ''' <summary>
    ''' KeyDown・一覧でのカーソルキー操作イベント
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        ' Each arrow, Enter, Home or End key is handled the same way. With a modifier key held, it
        ' exits the Select and leaves the default behaviour. At a grid edge or mid-text caret, it
        ' exits the Try without handling. Otherwise it sets e.Handled, closes the editor, computes
        ' the target cell and opens the editor there. The current cell comes from m_curRow and
        ' m_curCol.
        Dim errMsg As String = ""
        Dim stackFrame As System.Diagnostics.StackFrame = Nothing
        Dim setCol As Integer
        Dim setRow As Integer
        Dim ii As Integer

        Try
            ' While the editor's dropdown is open, arrow keys and Enter are left to the dropdown
            ' list.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    'SHIFT+ENTERはデフォルトを利用。
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' e.Handled is set before the move, so the editor itself does not also act on
                    ' the key.
                    e.Handled = True

                    ' The current editor is closed before ShowEditor opens one at the target cell.
                    ' Every move branch keeps this order.
                    HideEditor(True)

                    ' SubSearchNextCell works from the stored position and yields setRow and
                    ' setCol, which ShowEditor then opens.
                    SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, setRow, setCol)
                    ShowEditor(setRow, setCol)
                Case Keys.Up
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' On the top row, Exit Try leaves e.Handled False, so Up reaches the editor's
                    ' own handling and the grid position does not change.
                    If m_curRow = 0 Then
                        Exit Try
                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow - 1
                    setCol = m_curCol

                    ShowEditor(setRow, setCol)

                Case Keys.Down
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' On the last row (RowCount - 1), Down is likewise left unhandled.
                    If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                        Exit Try
                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow + 1
                    setCol = m_curCol

                    ShowEditor(setRow, setCol)

                Case Keys.Left
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' In the leftmost column, Left stays inside the editor.
                    If m_curCol = 0 Then
                        Exit Try
                    End If

                    'カーソルが先頭でないならば処理しない。
                    If TypeOf sender Is GcTextBox Then
                        With CType(sender, GcTextBox)
                            ' The caret must be at position 0 with nothing selected. Example: with
                            ' the caret at 3 in "ABCDE", Left just moves the caret to 2. Editors
                            ' of other types, such as combos, skip this test and always move on
                            ' Left.
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcNumber Then
                        With CType(sender, GcNumber)
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcDateTime Then
                        With CType(sender, GcDateTime)
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow
                    setCol = m_curCol

                    ' This scans leftward for the nearest visible column. Example: from column 10
                    ' with columns 9 and 8 hidden, setCol becomes 7. If no visible column is
                    ' found, setCol stays m_curCol and the editor reopens on the same cell.
                    For ii = m_curCol - 1 To 0 Step -1
                        If spdMaster.ActiveSheet.Columns(ii).Visible Then
                            setCol = ii
                            Exit For
                        End If
                    Next

                    ShowEditor(setRow, setCol)

                Case Keys.Right
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    End If

                    'カーソルが末尾でないならば処理しない。
                    If TypeOf sender Is GcTextBox Then
                        With CType(sender, GcTextBox)
                            ' The caret must be at the end with no selection. For "ABC" that means
                            ' SelectionStart = 3; any earlier caret keeps Right inside the text.
                            If Not (.SelectionStart = CType(sender, GcTextBox).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcNumber Then
                        With CType(sender, GcNumber)
                            If Not (.SelectionStart = CType(sender, GcNumber).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcDateTime Then
                        With CType(sender, GcDateTime)
                            If Not (.SelectionStart = CType(sender, GcDateTime).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow
                    setCol = m_curCol

                    ' This is the rightward counterpart of the Left scan, landing on the nearest
                    ' visible column, or on the same cell when none is visible.
                    For ii = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                        If spdMaster.ActiveSheet.Columns(ii).Visible Then
                            setCol = ii
                            Exit For
                        End If
                    Next

                    ShowEditor(setRow, setCol)

                Case Keys.Home
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' Home is ignored only in column 0. From any other column, including column 1
                    ' itself, it reopens the editor.
                    If m_curCol = 0 Then
                        Exit Try
                    End If

                    'カーソルが先頭でないならば処理しない。
                    If TypeOf sender Is GcTextBox Then
                        With CType(sender, GcTextBox)
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcNumber Then
                        With CType(sender, GcNumber)
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcDateTime Then
                        With CType(sender, GcDateTime)
                            If Not (.SelectionStart = 0 And .SelectionLength = 0) Then Exit Try
                        End With

                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow
                    ' Home always targets column 1 of the current row. It does not check that
                    ' column's visibility, unlike the Left and Right scans.
                    setCol = 1

                    ShowEditor(setRow, setCol)

                Case Keys.End
                    If e.Control OrElse e.Alt OrElse e.Shift Then
                        Exit Select
                    End If

                    ' End is ignored in the last column. Otherwise it follows the same end-of-text
                    ' rule as Right.
                    If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                        Exit Try
                    End If

                    'カーソルが末尾でないならば処理しない。
                    If TypeOf sender Is GcTextBox Then
                        With CType(sender, GcTextBox)
                            If Not (.SelectionStart = CType(sender, GcTextBox).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcNumber Then
                        With CType(sender, GcNumber)
                            If Not (.SelectionStart = CType(sender, GcNumber).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With

                    ElseIf TypeOf sender Is GcDateTime Then
                        With CType(sender, GcDateTime)
                            If Not (.SelectionStart = CType(sender, GcDateTime).Text.Length And .SelectionLength = 0) Then Exit Try
                        End With
                    End If

                    e.Handled = True

                    HideEditor(True)

                    setRow = m_curRow
                    ' End always targets fixed column 123 of the current row, without checking
                    ' visibility.
                    setCol = 123

                    ShowEditor(setRow, setCol)

            End Select

        Catch ex As Exception
            ' Errors are reported the same way as in SetItiranCboList, with the message naming
            ' this method.
            stackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & stackFrame.GetMethod().ReflectedType.ToString & vbCrLf & stackFrame.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' After an early Exit Try, or a key with a modifier held, e.Handled keeps its incoming
        ' value (normally False), so the editor's default handling still applies.
        Return e.Handled
    End Function

    ''' <summary>
    ''' Runs after a lookup selection in the shared txtItiranMstCd editor. It writes the looked-up
    ''' name into the cell right of the code column being edited, on the row and column last stored
    ''' in m_curRow and m_curCol. Columns without a case leave the grid unchanged.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) _
                                            Handles txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet
            Select Case m_curCol
                Case 24 '仕入計上科目
                    ' Example: editing row 4, column 24, a selection writes m_Rm into cell (4,
                    ' 25).
                    .Cells(m_curRow, 25).Text = txtItiranMstCd.m_Rm

                Case 97 '手形分類（仕入）
                    .Cells(m_curRow, 98).Text = txtItiranMstCd.m_Rm

                Case 99 '回収日数
                    .Cells(m_curRow, 100).Text = txtItiranMstCd.m_Rm

                Case 101 '回収方法（中間決算）
                    .Cells(m_curRow, 102).Text = txtItiranMstCd.m_Rm

                Case 103 '回収方法（本決算）
                    .Cells(m_curRow, 104).Text = txtItiranMstCd.m_Rm

                Case 105 '回収方法（締１）
                    .Cells(m_curRow, 106).Text = txtItiranMstCd.m_Rm

                Case 107 '回収方法（締２）
                    .Cells(m_curRow, 108).Text = txtItiranMstCd.m_Rm

                Case 109 '回収方法（締３）
                    .Cells(m_curRow, 110).Text = txtItiranMstCd.m_Rm

                Case 111 '相殺科目コード
                    .Cells(m_curRow, 112).Text = txtItiranMstCd.m_Rm

                Case 62 '請求担当者コード
                    ' Column 62 copies m_Nm1 instead of m_Rm, unlike every other case here.
                    .Cells(m_curRow, 63).Text = txtItiranMstCd.m_Nm1

                Case 64 'ご担当者コード
                    .Cells(m_curRow, 65).Text = txtItiranMstCd.m_Rm

            End Select
        End With
    End Sub

#End Region

End Class
