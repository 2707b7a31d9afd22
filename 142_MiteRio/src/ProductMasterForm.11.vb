' Gathers product master edits, either from every changed row of the spread grid in list mode or
' from the single-record form controls in individual mode, into a list of records tagged add,
' update or delete. An operation log entry is written for each record as it is collected.
' KousinHin then passes the list to HinWriteList, which applies every record inside one
' transaction, commits only if all succeed and otherwise rolls back. Both methods return 0 on
' success and -255 on failure, and any error text HinWriteList returns through its ByRef parameter
' is shown by KousinHin's Finally block.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport.CellReport

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "更新"
    ''' <summary>商品情報の更新</summary>
    Private Function KousinHin() As Integer
        ' Filled by HinWriteList through ByRef or by the Catch block below; a non-empty value at
        ' the end causes the Finally block to show it to the user.
        Dim strErrMsg As String = "" 'エラーメッセージ
        Dim intRow As Integer    '行カウンタ
        ' Collected records for this save, handed as a whole to HinWriteList so they are written
        ' in one transaction.
        Dim ary_Write As New List(Of CLS_M52_Hin.gtypHin) '書き込みデータ
        ' One working record, reinitialized with Initialize(False) before each row or form read so
        ' no fields are meant to carry over between rows.
        Dim strHin As CLS_M52_Hin.gtypHin = Nothing
        ' Failure value kept unless every step below completes; an exception or a negative
        ' HinWriteList result leaves it at -255.
        KousinHin = -255

        Try
            ' m_curTaisyo decides the data source: grid rows in list mode, form controls in
            ' individual mode.
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran  '一覧修正モード
                    With spdMaster.ActiveSheet()
                        ' Reads rows 0 through RowCount-2, so the sheet's last row is never read;
                        ' for example with 5 rows only indexes 0 to 3 are visited.
                        For intRow = 0 To CInt(.RowCount - 2)
                            strHin.Initialize(False)
                            ' An empty m_trkCol cell marks a row not yet in the master, so it
                            ' becomes an Add unless its delete box is checked, in which case it is
                            ' simply not written.
                            If .Cells(intRow, m_trkCol).Text = "" Then  '登録モード
                                If CBool(.Cells(intRow, m_delCol).Value) = False Then
                                    strHin.KousinSiji = MstDef.defKousin.Add
                                End If
                            Else  '登録モード以外
                                ' The delete check is tested before the change flag, so a row that
                                ' is both flagged changed and checked for deletion is deleted.
                                If CBool(.Cells(intRow, m_delCol).Value) Then
                                    strHin.KousinSiji = MstDef.defKousin.Del
                                ElseIf CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                    strHin.KousinSiji = MstDef.defKousin.Upd
                                End If
                            End If

                            ' Only rows flagged by the branches above are collected; the rest are
                            ' skipped without a log entry.
                            If strHin.KousinSiji <> 0 Then
                                ' The code from column 3 is read for every kind of change, because
                                ' a delete needs only this key.
                                strHin.CD = .Cells(intRow, 3).Text

                                ' Full field copy happens only for adds and updates; a delete
                                ' record carries just the code set above.
                                If strHin.KousinSiji = MstDef.defKousin.Add Or strHin.KousinSiji = MstDef.defKousin.Upd Then
                                    strHin.NM1 = .Cells(intRow, 4).Text
                                    strHin.NM2 = .Cells(intRow, 5).Text
                                    strHin.KM = .Cells(intRow, 6).Text
                                    strHin.RM = .Cells(intRow, 7).Text
                                    strHin.TANI_NM = .Cells(intRow, 8).Text
                                    ' SIYO_KBN comes from column 109, out of order with the other
                                    ' columns.
                                    strHin.SIYO_KBN = CInt(.Cells(intRow, 109).Value)
                                    strHin.JIGYOU_CD = .Cells(intRow, 9).Text
                                    strHin.ZAIKO_YOUHI = .Cells(intRow, 11).Value
                                    strHin.SOUKO_CD = .Cells(intRow, 13).Text
                                    strHin.LOT_FL = .Cells(intRow, 15).Value
                                    strHin.HIN_BNR_CD1 = .Cells(intRow, 27).Text
                                    strHin.HIN_BNR_CD2 = .Cells(intRow, 29).Text
                                    strHin.HIN_BNR_CD3 = .Cells(intRow, 31).Text
                                    strHin.HIN_BNR_CD4 = .Cells(intRow, 33).Text
                                    strHin.HIN_BNR_CD5 = .Cells(intRow, 35).Text
                                    strHin.HIN_BNR_CD6 = .Cells(intRow, 37).Text
                                    ' The checkbox cell value is turned into 1 or 0 for storage.
                                    strHin.SYOKEIHI_FL = CInt(IIf(.Cells(intRow, 39).Value, 1, 0))
                                    strHin.BUGYO_KARI_KMK = .Cells(intRow, 40).Text
                                    strHin.YAYOI_KARI_KMK = .Cells(intRow, 41).Text
                                    strHin.DAIJIN_KARI_KMK = .Cells(intRow, 42).Text
                                    ' The same column 43 checkbox drives all three KARI_HJO flags,
                                    ' matching the single chkKariHjoFl used in individual mode.
                                    strHin.BUGYO_KARI_HJO_FL = CInt(IIf(.Cells(intRow, 43).Value, 1, 0))
                                    strHin.YAYOI_KARI_HJO_FL = CInt(IIf(.Cells(intRow, 43).Value, 1, 0))
                                    strHin.DAIJIN_KARI_HJO_FL = CInt(IIf(.Cells(intRow, 43).Value, 1, 0))
                                    strHin.BUGYO_KARI_HJO = .Cells(intRow, 44).Text
                                    strHin.YAYOI_KARI_HJO = .Cells(intRow, 45).Text
                                    strHin.DAIJIN_KARI_HJO = .Cells(intRow, 46).Text
                                    strHin.KAZEI_URICD = .Cells(intRow, 47).Text
                                    strHin.KAZEI_SIRCD = .Cells(intRow, 49).Text
                                    strHin.HIN_KBN1 = .Cells(intRow, 51).Text
                                    strHin.HIN_KBN2 = .Cells(intRow, 52).Text
                                    strHin.HIN_KBN3 = .Cells(intRow, 53).Text
                                    strHin.HIN_KBN4 = .Cells(intRow, 54).Text
                                    strHin.HIN_KBN5 = .Cells(intRow, 55).Text
                                    ' CDec turns an empty cell (Nothing) into 0, but a non-numeric
                                    ' value throws and ends in the Catch block with nothing
                                    ' written.
                                    strHin.TANI_JUR = CDec(.Cells(intRow, 64).Value)
                                    strHin.JUR_TANI_NM = .Cells(intRow, 65).Text
                                    strHin.HIRI_SUR = CDec(.Cells(intRow, 66).Value)
                                    strHin.CASE_TANI_NM = .Cells(intRow, 67).Text
                                    strHin.KNG_HSU_FL = .Cells(intRow, 56).Value
                                    strHin.KAKERITU_YOUHI = .Cells(intRow, 58).Value
                                    strHin.TANA_HOU = .Cells(intRow, 17).Value
                                    strHin.GENKA_HOU = .Cells(intRow, 19).Value

                                    ' Maps the display text to a one-letter code: "P:数量×単価" gives
                                    ' P, "C:ケース×単価" gives C, and any other text, including an
                                    ' empty cell, gives K.
                                    If .Cells(intRow, 22).Text = "P:数量×単価" Then
                                        strHin.TANKA_FL = "P"
                                    ElseIf .Cells(intRow, 22).Text = "C:ケース×単価" Then
                                        strHin.TANKA_FL = "C"
                                    Else
                                        strHin.TANKA_FL = "K"
                                    End If
                                    ' The cost and stock unit-price flags have only two outcomes,
                                    ' P for the quantity-times-price text and K for anything else.
                                    If .Cells(intRow, 24).Text = "P:数量×単価" Then
                                        strHin.G_TANKA_FL = "P"
                                    Else
                                        strHin.G_TANKA_FL = "K"
                                    End If
                                    If .Cells(intRow, 26).Text = "P:数量×単価" Then
                                        strHin.ZAI_TANKA_FL = "P"
                                    Else
                                        strHin.ZAI_TANKA_FL = "K"
                                    End If

                                    strHin.TOKSK_CD = .Cells(intRow, 60).Text
                                    strHin.SIRSK_CD = .Cells(intRow, 62).Text
                                    strHin.HGEN_TNK_NUKI = CDec(.Cells(intRow, 68).Value)
                                    strHin.HGEN_JUR_TNK_NUKI = CDec(.Cells(intRow, 69).Value)
                                    strHin.HURI_TNK_NUKI = CDec(.Cells(intRow, 70).Value)
                                    strHin.HURI_TNK_KOMI = CDec(.Cells(intRow, 71).Value)
                                    strHin.HURI_CASE_TNK_NUKI = CDec(.Cells(intRow, 72).Value)
                                    strHin.HURI_CASE_TNK_KOMI = CDec(.Cells(intRow, 73).Value)
                                    strHin.HURI_JUR_TNK_NUKI = CDec(.Cells(intRow, 74).Value)
                                    strHin.HURI_JUR_TNK_KOMI = CDec(.Cells(intRow, 75).Value)
                                    strHin.URI_TNK1_NUKI = CDec(.Cells(intRow, 76).Value)
                                    strHin.URI_TNK1_KOMI = CDec(.Cells(intRow, 77).Value)
                                    strHin.URI_TNK2_NUKI = CDec(.Cells(intRow, 78).Value)
                                    strHin.URI_TNK2_KOMI = CDec(.Cells(intRow, 79).Value)
                                    strHin.URI_TNK3_NUKI = CDec(.Cells(intRow, 80).Value)
                                    strHin.URI_TNK3_KOMI = CDec(.Cells(intRow, 81).Value)
                                    strHin.URI_TNK4_NUKI = CDec(.Cells(intRow, 82).Value)
                                    strHin.URI_TNK4_KOMI = CDec(.Cells(intRow, 83).Value)
                                    strHin.URI_CASE_TNK1_NUKI = CDec(.Cells(intRow, 84).Value)
                                    strHin.URI_CASE_TNK1_KOMI = CDec(.Cells(intRow, 85).Value)
                                    strHin.URI_CASE_TNK2_NUKI = CDec(.Cells(intRow, 86).Value)
                                    strHin.URI_CASE_TNK2_KOMI = CDec(.Cells(intRow, 87).Value)
                                    strHin.URI_CASE_TNK3_NUKI = CDec(.Cells(intRow, 88).Value)
                                    strHin.URI_CASE_TNK3_KOMI = CDec(.Cells(intRow, 89).Value)
                                    strHin.URI_CASE_TNK4_NUKI = CDec(.Cells(intRow, 90).Value)
                                    strHin.URI_CASE_TNK4_KOMI = CDec(.Cells(intRow, 91).Value)
                                    strHin.URI_JUR_TNK1_NUKI = CDec(.Cells(intRow, 92).Value)
                                    strHin.URI_JUR_TNK1_KOMI = CDec(.Cells(intRow, 93).Value)
                                    strHin.URI_JUR_TNK2_NUKI = CDec(.Cells(intRow, 94).Value)
                                    strHin.URI_JUR_TNK2_KOMI = CDec(.Cells(intRow, 95).Value)
                                    strHin.URI_JUR_TNK3_NUKI = CDec(.Cells(intRow, 96).Value)
                                    strHin.URI_JUR_TNK3_KOMI = CDec(.Cells(intRow, 97).Value)
                                    strHin.URI_JUR_TNK4_NUKI = CDec(.Cells(intRow, 98).Value)
                                    strHin.URI_JUR_TNK4_KOMI = CDec(.Cells(intRow, 99).Value)
                                    strHin.HSIR_TNK_NUKI = CDec(.Cells(intRow, 100).Value)
                                    strHin.HSIR_TNK_KOMI = CDec(.Cells(intRow, 101).Value)
                                    strHin.HSIR_JUR_TNK_NUKI = CDec(.Cells(intRow, 102).Value)
                                    strHin.HSIR_JUR_TNK_KOMI = CDec(.Cells(intRow, 103).Value)
                                    strHin.ZAIKO_TNK_NUKI = CDec(.Cells(intRow, 104).Value)
                                    strHin.ZAIKO_JUR_TNK_NUKI = CDec(.Cells(intRow, 105).Value)
                                    strHin.BIKOU = .Cells(intRow, 106).Text
                                    strHin.BIKOU2 = .Cells(intRow, 107).Text
                                    strHin.BIKOU3 = .Cells(intRow, 108).Text

                                    ' The input user is always the current login user rather than
                                    ' anything stored in the row.
                                    strHin.INPMAN = gstrInpMan
                                    ' The row's counter from column 115 is carried into the record
                                    ' unchanged.
                                    strHin.CNTER = CInt(.Cells(intRow, 115).Value)
                                End If

                                ' The log entry is written here while collecting, before
                                ' HinWriteList runs, so it is recorded even if the database write
                                ' later fails and is rolled back.
                                Select Case strHin.KousinSiji
                                    Case MstDef.defKousin.Del : FK01_WriteOpeLog("登録", "削除" & ", 事業所コード: " & strHin.JIGYOU_CD & ", 商品コード: " & strHin.CD)
                                    Case MstDef.defKousin.Upd : FK01_WriteOpeLog("登録", "更新" & ", 事業所コード: " & strHin.JIGYOU_CD & ", 商品コード: " & strHin.CD)
                                    Case MstDef.defKousin.Add : FK01_WriteOpeLog("登録", "追加" & ", 事業所コード: " & strHin.JIGYOU_CD & ", 商品コード: " & strHin.CD)
                                End Select

                                ' Added after the log so the list order matches the grid's row
                                ' order, which is also the order HinWriteList applies them in.
                                ary_Write.Add(strHin)
                            End If
                        Next intRow
                    End With

                ' Individual mode always produces exactly one record, built from the edit
                ' controls.
                Case enmTaisyo.Individual  '個別修正モード
                    strHin.Initialize(False)

                    ' The mode label text "新規" means a new record; any other text means update, so
                    ' this mode never deletes.
                    If lblMode.Text = "新規" Then
                        strHin.KousinSiji = MstDef.defKousin.Add
                    Else
                        strHin.KousinSiji = MstDef.defKousin.Upd
                    End If

                    strHin.CD = txtCd.Text
                    ' Name fields are trimmed of surrounding spaces, while codes such as CD and
                    ' SOUKO_CD are stored as typed.
                    strHin.NM1 = Trim(txtNm1.Text)
                    strHin.NM2 = Trim(txtNm2.Text)
                    strHin.KM = Trim(KanaNameText.Text)
                    strHin.RM = Trim(txtRm.Text)
                    strHin.TANI_NM = Trim(cboTaniNm.Text)
                    ' Combo values come from the selected item's Tag; with nothing selected
                    ' SelectedItem is Nothing and the access throws into the Catch block.
                    strHin.JIGYOU_CD = cboJigyou.SelectedItem.Tag
                    strHin.ZAIKO_YOUHI = cboZaikoYouhi.SelectedItem.Tag
                    strHin.SOUKO_CD = txtSoukoCd.Text
                    ' The lot radio button gives the Lot flag; any other state gives Normal.
                    If radLotFl_Lot.Checked = True Then
                        strHin.LOT_FL = FKDef.genmLotFl.Lot
                    Else
                        strHin.LOT_FL = FKDef.genmLotFl.Normal
                    End If
                    strHin.HIN_BNR_CD1 = txtHinBnrCd1.Text
                    strHin.HIN_BNR_CD2 = txtHinBnrCd2.Text
                    strHin.HIN_BNR_CD3 = txtHinBnrCd3.Text
                    strHin.HIN_BNR_CD4 = txtHinBnrCd4.Text
                    strHin.HIN_BNR_CD5 = txtHinBnrCd5.Text
                    strHin.HIN_BNR_CD6 = txtHinBnrCd6.Text
                    strHin.SYOKEIHI_FL = CInt(IIf(chkSyokeihiFl.Checked, 1, 0))
                    strHin.BUGYO_KARI_KMK = txtBugyoKariKmk.Text
                    strHin.YAYOI_KARI_KMK = txtYayoiKariKmk.Text
                    strHin.DAIJIN_KARI_KMK = txtDaijinKariKmk.Text
                    strHin.BUGYO_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    strHin.YAYOI_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    strHin.DAIJIN_KARI_HJO_FL = CInt(IIf(chkKariHjoFl.Checked, 1, 0))
                    strHin.BUGYO_KARI_HJO = txtBugyoKariHjo.Text
                    strHin.YAYOI_KARI_HJO = txtYayoiKariHjo.Text
                    strHin.DAIJIN_KARI_HJO = txtDaijinKariHjo.Text
                    strHin.KAZEI_URICD = cboKazeiUricd.SelectedItem.Tag
                    strHin.KAZEI_SIRCD = cboKazeiSircd.SelectedItem.Tag
                    strHin.HIN_KBN1 = txtHinKbn1.Text
                    strHin.HIN_KBN2 = txtHinKbn2.Text
                    strHin.HIN_KBN3 = txtHinKbn3.Text
                    strHin.HIN_KBN4 = txtHinKbn4.Text
                    strHin.HIN_KBN5 = txtHinKbn5.Text
                    strHin.TANI_JUR = txtTaniJur.Value
                    strHin.JUR_TANI_NM = Trim(cboJurTaniNm.Text)
                    strHin.HIRI_SUR = txtHiriSur.Value
                    strHin.CASE_TANI_NM = Trim(cboCaseTaniNm.Text)
                    strHin.KNG_HSU_FL = cboKngHsuFl.SelectedItem.Tag
                    strHin.KAKERITU_YOUHI = cboKakerituYouhi.SelectedItem.Tag
                    strHin.TANA_HOU = cboTanaHou.SelectedItem.Tag
                    strHin.GENKA_HOU = cboGenkaHou.SelectedItem.Tag
                    ' Selection index 0 gives P and 1 gives C; any other index, including -1 for
                    ' no selection, gives K.
                    If cboTankaFl.SelectedIndex = 0 Then
                        strHin.TANKA_FL = "P"
                    ElseIf cboTankaFl.SelectedIndex = 1 Then
                        strHin.TANKA_FL = "C"
                    Else
                        strHin.TANKA_FL = "K"
                    End If
                    ' Index 0 gives P, everything else gives K, and the same rule holds for the
                    ' stock flag below.
                    If cboGenTankaFl.SelectedIndex = 0 Then
                        strHin.G_TANKA_FL = "P"
                    Else
                        strHin.G_TANKA_FL = "K"
                    End If
                    If cboZaiTankaFl.SelectedIndex = 0 Then
                        strHin.ZAI_TANKA_FL = "P"
                    Else
                        strHin.ZAI_TANKA_FL = "K"
                    End If
                    strHin.TOKSK_CD = txtTokskCd.Text
                    strHin.SIRSK_CD = txtSirskCd.Text
                    strHin.HGEN_TNK_NUKI = txtHgenTnkNuki.Value
                    strHin.HGEN_JUR_TNK_NUKI = txtJurHgenTnkNuki.Value
                    strHin.HURI_TNK_NUKI = txtHuriTnkNuki.Value
                    strHin.HURI_TNK_KOMI = txtHuriTnkKomi.Value
                    strHin.HURI_CASE_TNK_NUKI = txtHuriCaseTnkNuki.Value
                    strHin.HURI_CASE_TNK_KOMI = txtHuriCaseTnkKomi.Value
                    strHin.HURI_JUR_TNK_NUKI = txtJurHuriTnkNuki.Value
                    strHin.HURI_JUR_TNK_KOMI = txtJurHuriTnkKomi.Value
                    strHin.URI_TNK1_NUKI = txtUriTnk1_Nuki.Value
                    strHin.URI_TNK1_KOMI = txtUriTnk1_Komi.Value
                    strHin.URI_TNK2_NUKI = txtUriTnk2_Nuki.Value
                    strHin.URI_TNK2_KOMI = txtUriTnk2_Komi.Value
                    strHin.URI_TNK3_NUKI = txtUriTnk3_Nuki.Value
                    strHin.URI_TNK3_KOMI = txtUriTnk3_Komi.Value
                    strHin.URI_TNK4_NUKI = txtUriTnk4_Nuki.Value
                    strHin.URI_TNK4_KOMI = txtUriTnk4_Komi.Value
                    strHin.URI_CASE_TNK1_NUKI = txtCaseUriTnk1_Nuki.Value
                    strHin.URI_CASE_TNK1_KOMI = txtCaseUriTnk1_Komi.Value
                    strHin.URI_CASE_TNK2_NUKI = txtCaseUriTnk2_Nuki.Value
                    strHin.URI_CASE_TNK2_KOMI = txtCaseUriTnk2_Komi.Value
                    strHin.URI_CASE_TNK3_NUKI = txtCaseUriTnk3_Nuki.Value
                    strHin.URI_CASE_TNK3_KOMI = txtCaseUriTnk3_Komi.Value
                    strHin.URI_CASE_TNK4_NUKI = txtCaseUriTnk4_Nuki.Value
                    strHin.URI_CASE_TNK4_KOMI = txtCaseUriTnk4_Komi.Value
                    strHin.URI_JUR_TNK1_NUKI = txtJurUriTnk1_Nuki.Value
                    strHin.URI_JUR_TNK1_KOMI = txtJurUriTnk1_Komi.Value
                    strHin.URI_JUR_TNK2_NUKI = txtJurUriTnk2_Nuki.Value
                    strHin.URI_JUR_TNK2_KOMI = txtJurUriTnk2_Komi.Value
                    strHin.URI_JUR_TNK3_NUKI = txtJurUriTnk3_Nuki.Value
                    strHin.URI_JUR_TNK3_KOMI = txtJurUriTnk3_Komi.Value
                    strHin.URI_JUR_TNK4_NUKI = txtJurUriTnk4_Nuki.Value
                    strHin.URI_JUR_TNK4_KOMI = txtJurUriTnk4_Komi.Value
                    strHin.HSIR_TNK_NUKI = txtHsirTnkNuki.Value
                    strHin.HSIR_TNK_KOMI = txtHsirTnkKomi.Value
                    strHin.HSIR_JUR_TNK_NUKI = txtJurHsirTnkNuki.Value
                    strHin.HSIR_JUR_TNK_KOMI = txtJurHsirTnkKomi.Value
                    strHin.ZAIKO_TNK_NUKI = txtZaikoTnkNuki.Value
                    strHin.ZAIKO_JUR_TNK_NUKI = txtZaikoJurTnkNuki.Value
                    strHin.BIKOU = txtBikou.Text
                    strHin.BIKOU2 = txtBikou2.Text
                    strHin.BIKOU3 = txtBikou3.Text
                    ' Usage flag is on only when radSiyoOn is checked; otherwise it is stored as
                    ' off.
                    If radSiyoOn.Checked Then
                        strHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn
                    Else
                        strHin.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOff
                    End If
                    strHin.INPMAN = gstrInpMan
                    ' The counter label carries the suffix "回", which is removed before
                    ' conversion, so "3回" becomes 3; a label left empty after removal makes CInt
                    ' throw.
                    strHin.CNTER = CInt(Replace(lblCnter.Text, "回", ""))
                    ' Individual mode logs under its own operation names, with only the product
                    ' code in the detail.
                    Select Case strHin.KousinSiji
                        Case MstDef.defKousin.Add : FK01_WriteOpeLog("追加", "商品コード: " & strHin.CD)
                        Case MstDef.defKousin.Upd : FK01_WriteOpeLog("修正", "商品コード: " & strHin.CD)
                    End Select
                    ary_Write.Add(strHin)
            End Select

            ' On failure HinWriteList has already set strErrMsg, so leaving here keeps -255 and
            ' the Finally block shows the message; an empty list returns 0 and counts as success.
            If HinWriteList(ary_Write, strErrMsg) < 0 Then Exit Function

            KousinHin = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' KousinHin as the place of failure.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name

        Finally
            ' Runs on every exit path, including the early Exit Function above, so one message box
            ' covers both write failures and exceptions.
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>商品マスタオブジェクトを使用して、リストに含まれる内容をすべて更新・追加・削除する</summary>
    ''' <param name="PI_WriteData">[Set] Writeする値</param>
    ''' <param name="PO_ErrMsg">[Get] エラーメッセージ</param>
    Private Function HinWriteList(ByRef PI_WriteData As List(Of CLS_M52_Hin.gtypHin), ByRef PO_ErrMsg As String) As Integer
        ' True only while a transaction opened here is still uncommitted; the Finally block uses
        ' it to decide whether to roll back.
        Dim blnTrans As Boolean 'トランザクション開始フラグ
        Dim intCnt As Integer   'Forカウンター
        Dim intRtn As Integer   '関数戻り値
        Dim objHin As CLS_M52_Hin.gtypHin   'Write対象１レコード分

        ' Failure value kept unless the loop finishes and the commit is reached.
        HinWriteList = -255

        Try

            ' Cleared first so the caller sees an empty message on success and on the empty-list
            ' early return.
            PO_ErrMsg = ""

            ' A Nothing or empty list returns success without opening a transaction, so nothing
            ' needs rolling back.
            If PI_WriteData Is Nothing Then
                HinWriteList = 0 : Exit Function
            ElseIf PI_WriteData.Count = 0 Then
                HinWriteList = 0 : Exit Function
            End If

            'トランザクション開始
            If _product.m_Com01.BeginTrans() <> 0 Then
                ' blnTrans is still False here, so the Finally block does not try to roll back a
                ' transaction that never started.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTrans = True
            End If

            '商品マスタ登録
            For intCnt = 0 To PI_WriteData.Count - 1

                ' Records are applied in list order, one at a time, within the same transaction.
                objHin = PI_WriteData.Item(intCnt)

                ' A record with any KousinSiji value other than Del, Add or Upd matches no case
                ' and is passed over without error.
                Select Case objHin.KousinSiji
                    Case MstDef.defKousin.Del  '削除
                        ' Delete is keyed by product code alone; on a nonzero result the callee's
                        ' message stays in PO_ErrMsg and leaving here triggers rollback in
                        ' Finally.
                        intRtn = _product.FncDelete(objHin.CD, False, PO_ErrMsg)
                        If intRtn <> 0 Then Exit Function

                    Case MstDef.defKousin.Add  '追加
                        ' Insert takes the whole record; a nonzero result stops the loop, so later
                        ' records are never attempted.
                        intRtn = _product.FncInsert(objHin, False, PO_ErrMsg)
                        If intRtn <> 0 Then Exit Function

                    Case MstDef.defKousin.Upd  '更新
                        ' Update takes the whole record, including the counter read from the grid
                        ' or label; failure is handled the same way as insert.
                        intRtn = _product.FncUpdate(objHin, False, PO_ErrMsg)
                        If intRtn <> 0 Then Exit Function

                End Select

            Next intCnt

            ' Reached only when every record returned 0, so all changes are committed together.
            _product.m_Com01.Commit()
            ' Cleared before the result is set so the Finally block sees no open transaction and
            ' does not roll back.
            blnTrans = False

            HinWriteList = 0

        Catch ex As Exception
            ' Frame 0 names this method, so the message shows HinWriteList and its class as the
            ' place of failure.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
            ' Leaves the result at -255 with blnTrans possibly still True, which the Finally block
            ' turns into a rollback.
            Exit Function

        Finally
            ' Rolls back whenever the method is ending without success while a transaction is
            ' open; for example if the third of five records fails, the first two writes are
            ' undone as well.
            If HinWriteList <> 0 And blnTrans = True Then
                _product.m_Com01.RollBack()
                blnTrans = False
            End If

        End Try
    End Function

#End Region

End Class
