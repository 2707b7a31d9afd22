' Shows context help as focus moves across the product master entry fields. One Enter handler is
' wired to the form's input controls. It maps the focused control's Name to a message number for
' ShowSetumei, or clears lblSetumei when the name has no mapping. When the first name field gains
' focus, the handler also links the IME component so that readings typed there go into the
' kana-name field. Apart from that IME link, each call works from the sender alone, so the help on
' screen follows the last control entered.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "イベント"
    ''' <summary>
    '''項目移動時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Enter(sender As System.Object, e As System.EventArgs) Handles txtCd.Enter _
                                                                                 , txtNm1.Enter _
                                                                                 , txtNm2.Enter _
                                                                                 , KanaNameText.Enter _
                                                                                 , txtRm.Enter _
                                                                                 , cboTaniNm.Enter _
                                                                                 , cboJigyou.Enter _
                                                                                 , cboZaikoYouhi.Enter _
                                                                                 , txtSoukoCd.Enter _
                                                                                 , radLotFl_Normal.Enter _
                                                                                 , radLotFl_Lot.Enter _
                                                                                 , txtHinBnrCd1.Enter _
                                                                                 , txtHinBnrCd2.Enter _
                                                                                 , txtHinBnrCd3.Enter _
                                                                                 , txtHinBnrCd4.Enter _
                                                                                 , txtHinBnrCd5.Enter _
                                                                                 , txtHinBnrCd6.Enter _
                                                                                 , chkSyokeihiFl.Enter _
                                                                                 , txtBugyoKariKmk.Enter _
                                                                                 , txtYayoiKariKmk.Enter _
                                                                                 , txtDaijinKariKmk.Enter _
                                                                                 , chkKariHjoFl.Enter _
                                                                                 , txtBugyoKariHjo.Enter _
                                                                                 , txtYayoiKariHjo.Enter _
                                                                                 , txtDaijinKariHjo.Enter _
                                                                                 , cboKazeiUricd.Enter _
                                                                                 , cboKazeiSircd.Enter _
                                                                                 , cboHinSyuCdJyu.Enter _
                                                                                 , cboHinSyuCdSir.Enter _
                                                                                 , cboHinSyuCdHtu.Enter _
                                                                                 , cboHinSyuCdUri.Enter _
                                                                                 , cboHinSyuCdNsk.Enter _
                                                                                 , cboHinSyuCdPrd.Enter _
                                                                                 , txtHinKbn1.Enter _
                                                                                 , txtHinKbn2.Enter _
                                                                                 , txtHinKbn3.Enter _
                                                                                 , txtHinKbn4.Enter _
                                                                                 , txtHinKbn5.Enter _
                                                                                 , txtLeadTime.Enter _
                                                                                 , radSiyoOn.Enter _
                                                                                 , radSiyoOff.Enter _
                                                                                 , txtTaniJur.Enter _
                                                                                 , cboJurTaniNm.Enter _
                                                                                 , txtHiriSur.Enter _
                                                                                 , cboCaseTaniNm.Enter _
                                                                                 , txtTokskCd.Enter _
                                                                                 , txtSirskCd.Enter _
                                                                                 , cboKngHsuFl.Enter _
                                                                                 , cboKakerituYouhi.Enter _
                                                                                 , cboTanaHou.Enter _
                                                                                 , cboGenkaHou.Enter _
                                                                                 , cboTankaFl.Enter _
                                                                                 , cboGenTankaFl.Enter _
                                                                                 , cboZaiTankaFl.Enter _
                                                                                 , txtHgenTnkNuki.Enter _
                                                                                 , txtHgenCaseTnkNuki.Enter _
                                                                                 , txtJurHgenTnkNuki.Enter _
                                                                                 , txtHuriTnkNuki.Enter _
                                                                                 , txtHuriTnkKomi.Enter _
                                                                                 , txtHuriCaseTnkNuki.Enter _
                                                                                 , txtHuriCaseTnkKomi.Enter _
                                                                                 , txtJurHuriTnkNuki.Enter _
                                                                                 , txtJurHuriTnkKomi.Enter _
                                                                                 , txtHatuLotto.Enter _
                                                                                 , txtUriTnk1_Nuki.Enter _
                                                                                 , txtUriTnk1_Komi.Enter _
                                                                                 , txtUriTnk2_Nuki.Enter _
                                                                                 , txtUriTnk2_Komi.Enter _
                                                                                 , txtUriTnk3_Nuki.Enter _
                                                                                 , txtUriTnk3_Komi.Enter _
                                                                                 , txtUriTnk4_Nuki.Enter _
                                                                                 , txtUriTnk4_Komi.Enter _
                                                                                 , txtCaseUriTnk1_Nuki.Enter _
                                                                                 , txtCaseUriTnk1_Komi.Enter _
                                                                                 , txtCaseUriTnk2_Nuki.Enter _
                                                                                 , txtCaseUriTnk2_Komi.Enter _
                                                                                 , txtCaseUriTnk3_Nuki.Enter _
                                                                                 , txtCaseUriTnk3_Komi.Enter _
                                                                                 , txtCaseUriTnk4_Nuki.Enter _
                                                                                 , txtCaseUriTnk4_Komi.Enter _
                                                                                 , txtJurUriTnk1_Nuki.Enter _
                                                                                 , txtJurUriTnk1_Komi.Enter _
                                                                                 , txtJurUriTnk2_Nuki.Enter _
                                                                                 , txtJurUriTnk2_Komi.Enter _
                                                                                 , txtJurUriTnk3_Nuki.Enter _
                                                                                 , txtJurUriTnk3_Komi.Enter _
                                                                                 , txtJurUriTnk4_Nuki.Enter _
                                                                                 , txtJurUriTnk4_Komi.Enter _
                                                                                 , txtHsirTnkNuki.Enter _
                                                                                 , txtHsirTnkKomi.Enter _
                                                                                 , txtJurHsirTnkNuki.Enter _
                                                                                 , txtJurHsirTnkKomi.Enter _
                                                                                 , txtZaikoTnkNuki.Enter _
                                                                                 , txtZaikoCaseTnkNuki.Enter _
                                                                                 , txtZaikoJurTnkNuki.Enter _
                                                                                 , txtBikou.Enter _
                                                                                 , txtBikou2.Enter _
                                                                                 , txtBikou3.Enter

        ' Every control in the Handles list arrives here, and the help text is picked by the
        ' sender's Name string rather than by reference. Renaming a control in the designer
        ' therefore drops it silently into Case Else. DirectCast throws InvalidCastException for a
        ' sender that is not a Control; every sender wired above is one.
        Dim ctlName As String = DirectCast(sender, System.Windows.Forms.Control).Name

        ' Adding a field needs both an entry in the Handles list and a Case here. A Case alone
        ' never runs, and a Handles entry alone falls to Case Else and clears the help.
        Select Case ctlName
            ' Cases are tested from top to bottom and the first match wins. Each name appears in
            ' only one Case, so reordering the cases changes nothing. A name listed a second time
            ' would only ever reach its first Case.
            Case "txtCd"
                ' The first argument to ShowSetumei is 0 in every branch; only the second, the
                ' message number, differs per field. The numbers do not follow the order of the
                ' cases (cboTanaHou uses 18 while txtTokskCd uses 60), so a new field's number
                ' cannot be inferred from its neighbours.
                ShowSetumei(0, 3)
            Case "txtNm1"
                ' The help message is shown before the IME link is set. It is therefore already on
                ' screen when SetReadingStringOutput runs, whatever that call does.
                ShowSetumei(0, 4)
                ' The link is made each time txtNm1 gains focus. From then on, the IME reading of
                ' text typed into txtNm1 is written to KanaNameText as hiragana. Text that does
                ' not go through IME composition produces no reading here.
                With ImeComp
                    ' SetReadingStringOutput is keyed by the source control, here txtNm1, and
                    ' names KanaNameText as the destination. The same pair is set on every entry,
                    ' so repeated visits to txtNm1 keep pointing at the same target field.
                    .SetReadingStringOutput(txtNm1, New ReadingStringOutput(KanaNameText, ReadingStringOutputMode.Hiragana))
                End With
            Case "txtNm2"
                ' The header fields take message numbers in a near run down the cases. txtCd is 3,
                ' txtNm1 is 4, txtNm2 is 5, txtRm is 7 and cboTaniNm is 8, so each field has its
                ' own number.
                ShowSetumei(0, 5)
            Case "txtKm"
                ShowSetumei(0, 6)
            Case "txtRm"
                ShowSetumei(0, 7)
            Case "cboTaniNm"
                ShowSetumei(0, 8)
            ' From cboTaniNm the numbers rise by two: 8, 10, 12. The numbers skipped here, 9 and
            ' 11, are not used anywhere in this handler.
            Case "cboJigyou"
                ShowSetumei(0, 10)
            Case "cboZaikoYouhi"
                ShowSetumei(0, 12)
            ' txtSoukoCd breaks the step-of-two pattern with 13. The lot radio pair that follows
            ' jumps to 16.
            Case "txtSoukoCd"
                ShowSetumei(0, 13)
            ' Both radio buttons of one setting share a message, so the help does not change when
            ' focus moves between them.
            Case "radLotFl_Normal", "radLotFl_Lot"
                ShowSetumei(0, 16)
            ' The six classification code boxes follow 27 plus two for each step, ending at 37.
            ' For example, txtHinBnrCd4 is the fourth box, so 27 + 2 × 3 = 33, which matches its
            ' Case. The even numbers 28 to 36 are unused here.
            Case "txtHinBnrCd1"
                ShowSetumei(0, 27)
            Case "txtHinBnrCd2"
                ShowSetumei(0, 29)
            Case "txtHinBnrCd3"
                ShowSetumei(0, 31)
            Case "txtHinBnrCd4"
                ShowSetumei(0, 33)
            Case "txtHinBnrCd5"
                ShowSetumei(0, 35)
            Case "txtHinBnrCd6"
                ShowSetumei(0, 37)
            Case "chkSyokeihiFl"
                ShowSetumei(0, 39)
            ' Message numbers 39 to 45 are consecutive, one per field, starting with chkSyokeihiFl
            ' at 39. The three KariKmk boxes take 40, 41 and 42, chkKariHjoFl takes 43, and the
            ' two Hjo boxes that have a Case take 44 and 45. Unlike the price pairs further down,
            ' these fields never share a number.
            Case "txtBugyoKariKmk"
                ShowSetumei(0, 40)
            Case "txtYayoiKariKmk"
                ShowSetumei(0, 41)
            Case "txtDaijinKariKmk"
                ShowSetumei(0, 42)
            Case "chkKariHjoFl"
                ShowSetumei(0, 43)
            Case "txtBugyoKariHjo"
                ShowSetumei(0, 44)
            Case "txtYayoiKariHjo"
                ShowSetumei(0, 45)
            Case "cboKazeiUricd"
                ' The two tax combos step by two, 48 and 50. 49 is unused, and 46 and 47 are
                ' skipped after the Hjo run.
                ShowSetumei(0, 48)
            Case "cboKazeiSircd"
                ShowSetumei(0, 50)
            ' All five txtHinKbn fields show the same message, 51.
            Case "txtHinKbn1", "txtHinKbn2", "txtHinKbn3", "txtHinKbn4", "txtHinKbn5"
                ShowSetumei(0, 51)
            ' Both radio buttons share message 110, which sits outside the range used by the other
            ' fields in this handler.
            Case "radSiyoOn", "radSiyoOff"
                ShowSetumei(0, 110)
            Case "txtTaniJur"
                ' The unit and quantity fields take 64, 65, 66 and 67 in case order. This run sits
                ' after the partner-code numbers 60 and 62, although those fields appear later in
                ' the Select.
                ShowSetumei(0, 64)
            Case "cboJurTaniNm"
                ShowSetumei(0, 65)
            Case "txtHiriSur"
                ShowSetumei(0, 66)
            Case "cboCaseTaniNm"
                ShowSetumei(0, 67)
            Case "txtTokskCd"
                ' txtTokskCd and txtSirskCd take 60 and 62. cboKngHsuFl and cboKakerituYouhi,
                ' listed next, take 57 and 59, lower than the codes before them.
                ShowSetumei(0, 60)
            Case "txtSirskCd"
                ShowSetumei(0, 62)
            Case "cboKngHsuFl"
                ShowSetumei(0, 57)
            Case "cboKakerituYouhi"
                ShowSetumei(0, 59)
            Case "cboTanaHou"
                ' cboTanaHou through cboZaiTankaFl take 18, 20, 22, 24 and 26 in case order. This
                ' run fills the gap between the lot setting at 16 and the classification codes
                ' starting at 27.
                ShowSetumei(0, 18)
            Case "cboGenkaHou"
                ShowSetumei(0, 20)
            Case "cboTankaFl"
                ShowSetumei(0, 22)
            Case "cboGenTankaFl"
                ShowSetumei(0, 24)
            Case "cboZaiTankaFl"
                ShowSetumei(0, 26)
            Case "txtHgenTnkNuki"
                ' txtHgenTnkNuki has a Case of its own with 68. The next number, 69, goes to the
                ' Jur pair below, so 68 and 69 are the only adjacent numbers in the price block.
                ShowSetumei(0, 68)
            ' In the price block, the tax-excluded (_Nuki) and tax-included (_Komi) entries of one
            ' price are listed together and share one message number.
            Case "txtJurHgenTnkNuki", "txtJurHgenTnkKomi"
                ShowSetumei(0, 69)
            Case "txtHuriTnkNuki", "txtHuriTnkKomi"
                ' Example: entering txtHuriTnkKomi gives ctlName "txtHuriTnkKomi". That matches
                ' the second label of this Case, so ShowSetumei(0, 70) runs, exactly as it does
                ' for txtHuriTnkNuki. From this pair on, each pair's number is two above the
                ' previous one.
                ShowSetumei(0, 70)
            Case "txtHuriCaseTnkNuki", "txtHuriCaseTnkKomi"
                ShowSetumei(0, 72)
            Case "txtJurHuriTnkNuki", "txtJurHuriTnkKomi"
                ShowSetumei(0, 74)
            Case "txtUriTnk1_Nuki", "txtUriTnk1_Komi"
                ' The four selling price pairs follow 76 plus two per price level: txtUriTnk1 gets
                ' 76 and txtUriTnk4 gets 82. The case and Jur groups below use the same pattern
                ' from 84 and 92.
                ShowSetumei(0, 76)
            Case "txtUriTnk2_Nuki", "txtUriTnk2_Komi"
                ShowSetumei(0, 78)
            Case "txtUriTnk3_Nuki", "txtUriTnk3_Komi"
                ShowSetumei(0, 80)
            Case "txtUriTnk4_Nuki", "txtUriTnk4_Komi"
                ShowSetumei(0, 82)
            Case "txtCaseUriTnk1_Nuki", "txtCaseUriTnk1_Komi"
                ' Example: txtCaseUriTnk3_Komi is level 3 of the group starting at 84, so 84 + 2 ×
                ' 2 = 88. This matches its Case.
                ShowSetumei(0, 84)
            Case "txtCaseUriTnk2_Nuki", "txtCaseUriTnk2_Komi"
                ShowSetumei(0, 86)
            Case "txtCaseUriTnk3_Nuki", "txtCaseUriTnk3_Komi"
                ShowSetumei(0, 88)
            Case "txtCaseUriTnk4_Nuki", "txtCaseUriTnk4_Komi"
                ShowSetumei(0, 90)
            Case "txtJurUriTnk1_Nuki", "txtJurUriTnk1_Komi"
                ' The Jur selling prices end at 98 for level 4. The purchase and stock pairs below
                ' continue the same step with 100, 102 and 104.
                ShowSetumei(0, 92)
            Case "txtJurUriTnk2_Nuki", "txtJurUriTnk2_Komi"
                ShowSetumei(0, 94)
            Case "txtJurUriTnk3_Nuki", "txtJurUriTnk3_Komi"
                ShowSetumei(0, 96)
            Case "txtJurUriTnk4_Nuki", "txtJurUriTnk4_Komi"
                ShowSetumei(0, 98)
            Case "txtHsirTnkNuki", "txtHsirTnkKomi"
                ShowSetumei(0, 100)
            Case "txtJurHsirTnkNuki", "txtJurHsirTnkKomi"
                ShowSetumei(0, 102)
            Case "txtZaikoTnkNuki", "txtZaikoTnkKomi"
                ShowSetumei(0, 104)
            Case "txtZaikoJurTnkNuki"
                ' txtZaikoJurTnkNuki is a single field with 105. Its odd number falls between the
                ' last price pair at 104 and the memo fields starting at 106.
                ShowSetumei(0, 105)
            Case "txtBikou" 'ﾒﾓ
                ' The three memo fields take 106, 107 and 108 in order, one number each. The
                ' trailing ﾒﾓ remarks only label which memo each Case serves.
                ShowSetumei(0, 106)
            Case "txtBikou2" 'ﾒﾓ2
                ShowSetumei(0, 107)
            Case "txtBikou3" 'ﾒﾓ3
                ShowSetumei(0, 108)
            ' Any wired control with no Case above clears the help label, so the previous field's
            ' message never stays on screen. This applies to KanaNameText, txtDaijinKariHjo,
            ' txtLeadTime, txtHatuLotto, txtHgenCaseTnkNuki, txtZaikoCaseTnkNuki and the
            ' cboHinSyuCd combos.
            Case Else
                ' Blanking is done by writing the empty string straight to lblSetumei.Text rather
                ' than calling ShowSetumei. This branch is the only place in the handler that
                ' touches lblSetumei directly.
                lblSetumei.Text = ""
        End Select
    End Sub


#End Region

End Class
