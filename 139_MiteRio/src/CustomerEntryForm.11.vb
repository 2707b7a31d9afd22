' Saves customer records to the database from one of two sources, chosen by m_curTaisyo: each
' changed row of the spreadsheet list, or the single record on the detail form. KousinToksk turns
' each source row into a CLS_M32_Toksk.gtypToksk record with an add, update or delete instruction,
' writes an operation log line for each, and collects the records in a list. TokskWriteList then
' applies the whole list inside one transaction through m_clsToksk, rolling back if any record
' fails. Errors from either method end up in one message string, which KousinToksk shows in a
' warning dialog. A drop-down handler opens a sub-screen for one column of the list.
Imports MiteRio.FKDef
Imports MiteRio.MstDef

Partial Public Class CustomerEntryForm
    Inherits FRM_COM01_001

#Region "変数定義"

#End Region

#Region "コントロール"

#End Region

    ''' <summary>個別データ確定キー押下時、DB更新処理を実行する</summary>
    ''' <returns>0正常終了、0以外エラー</returns>
    Private Function KousinToksk() As Integer
        ' Filled either by the Catch below or, through ByRef, by TokskWriteList; the Finally block
        ' shows a dialog whenever it is non-empty, so both kinds of failure reach the user the
        ' same way.
        Dim strErrMsg As String = ""        'メッセージ退避
        Dim intRtn, R As Integer
        ' Records are only collected here; nothing touches the database until the single
        ' TokskWriteList call after the Select, so either all collected records are written or
        ' none are.
        Dim Wrt As New List(Of CLS_M32_Toksk.gtypToksk)     '書込構造体
        Dim typToksk As CLS_M32_Toksk.gtypToksk

        ' Stays -255 on every failure path; only a successful TokskWriteList call reaches the line
        ' that sets 0.
        KousinToksk = -255
        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran       '一覧の場合
                    With spdMaster.ActiveSheet
                        ' The loop stops at RowCount - 2, so the last row of the sheet is never
                        ' read or saved.
                        For R = 0 To .RowCount - 2
                            '更新フラグを一旦クリア
                            typToksk.Initialize(False)
                            '更新指示を判断
                            If .Cells(R, m_trkCol).Text = "" Then
                                ' A row with no stored record that is also ticked for deletion
                                ' gets no instruction here. It is then skipped by the KousinSiji
                                ' <> 0 check below, with nothing to insert or delete.
                                If CBool(.Cells(R, m_delCol).Value) = False Then typToksk.KousinSiji = defKousin.Add
                            Else
                                ' For a stored row, the delete tick is checked before the change
                                ' flag, so a row that is both edited and ticked for deletion is
                                ' deleted.
                                If CBool(.Cells(R, m_delCol).Value) = True Then
                                    typToksk.KousinSiji = defKousin.Del
                                Else
                                    ' The update instruction is set only when the change column
                                    ' holds exactly 1; a stored, untouched row gets no instruction
                                    ' and is skipped.
                                    If CInt(.Cells(R, m_chgCol).Value) = 1 Then typToksk.KousinSiji = defKousin.Upd
                                End If
                            End If
                            '更新指示がある場合、構造体にセット
                            If typToksk.KousinSiji <> 0 Then
                                ' The code is read for every instruction, because a delete needs
                                ' only this key, while the other columns below are read only for
                                ' add and update.
                                typToksk.CD = .Cells(R, 2).Text
                                If typToksk.KousinSiji = defKousin.Add Or typToksk.KousinSiji = defKousin.Upd Then
                                    typToksk.NM1 = .Cells(R, 3).Text 'Cell_名称1
                                    typToksk.NM2 = .Cells(R, 4).Text 'Cell_名称2
                                    typToksk.KEISYO_NM = .Cells(R, 5).Text '敬称名称
                                    typToksk.RM = .Cells(R, 6).Text '略名
                                    typToksk.KM = .Cells(R, 7).Text 'カナ名
                                    typToksk.GAIKOKU_FL = CInt(.Cells(R, 8).Value) '国内外区分
                                    typToksk.TUKA_CD = .Cells(R, 10).Text ' 通貨コード
                                    typToksk.POST_NO = .Cells(R, 12).Text '郵便番号
                                    typToksk.ADR1 = .Cells(R, 13).Text '住所_1
                                    typToksk.ADR2 = .Cells(R, 14).Text '住所_2
                                    typToksk.ADR3 = .Cells(R, 15).Text '住所_3
                                    typToksk.ADR4 = .Cells(R, 16).Text '住所_4
                                    typToksk.TELNO = .Cells(R, 17).Text '電話番号
                                    typToksk.FAXNO = .Cells(R, 18).Text 'FAX番号
                                    typToksk.MAIL = .Cells(R, 19).Text 'メールアドレス
                                    typToksk.URL = .Cells(R, 20).Text 'ホームページ
                                    typToksk.BIKOU = .Cells(R, 21).Text '備考
                                    typToksk.BIKOU2 = .Cells(R, 22).Text '備考２
                                    typToksk.BIKOU3 = .Cells(R, 23).Text '備考３
                                    ' Grid columns are not read in order and some indexes are
                                    ' never read, so a change to the sheet layout must be matched
                                    ' here column by column.
                                    typToksk.SIYO_KBN = CInt(.Cells(R, 116).Value) '使用区分
                                    typToksk.TOKSK_KBN1 = .Cells(R, 92).Text '得意先区分１
                                    typToksk.TOKSK_KBN2 = .Cells(R, 93).Text '得意先区分２
                                    typToksk.TOKSK_KBN3 = .Cells(R, 94).Text '得意先区分３
                                    typToksk.TOKSK_KBN4 = .Cells(R, 95).Text '得意先区分４
                                    typToksk.TOKSK_KBN5 = .Cells(R, 96).Text '得意先区分５
                                    typToksk.JIGYOU_CD = .Cells(R, 26).Text '事業所コード
                                    typToksk.TOKSK_BNR_CD1 = .Cells(R, 97).Text '得意先分類コード１
                                    typToksk.TOKSK_BNR_CD2 = .Cells(R, 99).Text '得意先分類コード２
                                    typToksk.TOKSK_BNR_CD3 = .Cells(R, 101).Text '得意先分類コード３
                                    typToksk.TOKSK_BNR_CD4 = .Cells(R, 103).Text '得意先分類コード４
                                    typToksk.TOKSK_BNR_CD5 = .Cells(R, 105).Text '得意先分類コード５
                                    typToksk.EIG_TNT_CD = .Cells(R, 24).Text '営業担当コード
                                    typToksk.TOKSK_SYUBETU = CInt(.Cells(R, 57).Value) '得意先種別
                                    typToksk.TIKU_CD = .Cells(R, 107).Text '地区コード
                                    typToksk.OYA_FL = CInt(.Cells(R, 28).Value) '親・子フラグ
                                    typToksk.SEQSK_CD = .Cells(R, 30).Text '請求先コード
                                    typToksk.NYUKIN_GRP_KBN = .Cells(R, 31).Text '入金グルーピング区分
                                    typToksk.SIME_TYPE = CInt(.Cells(R, 32).Value) '締め処理種別
                                    typToksk.KAISYU_CD_TUDO = .Cells(R, 34).Text '回収コード（月末月中締の時、DB.KAISYU_CD）
                                    typToksk.SIME_YMD1 = CInt(.Cells(R, 36).Value) '締め日１（入力締めの時、DB.SIME_YMD)
                                    typToksk.KAISYU_CD1 = .Cells(R, 37).Text '回収コード１（入力締めの時、DB.KAISYU_CD)
                                    typToksk.SIME_YMD2 = CInt(.Cells(R, 39).Value) ' 締め日２（入力締めの時、DB.SIME_YMD)
                                    typToksk.KAISYU_CD2 = .Cells(R, 40).Text '回収コード２（入力締めの時、DB.KAISYU_CD)
                                    typToksk.SIME_YMD3 = CInt(.Cells(R, 42).Value) '締め日３（入力締めの時、DB.SIME_YMD)
                                    typToksk.KAISYU_CD3 = .Cells(R, 43).Text '回収コード３（入力締めの時、DB.KAISYU_CD)
                                    typToksk.CHUKET_MD = .Cells(R, 45).Text '中間決算月日
                                    typToksk.CHUKET_KAISYU_CD = .Cells(R, 46).Text '中間決算回収コード
                                    typToksk.HONKET_MD = .Cells(R, 48).Text '本決算月日
                                    typToksk.HONKET_KAISYU_CD = .Cells(R, 49).Text '本決算回収コード
                                    ' Slashes are stripped from the displayed date, so a cell
                                    ' showing "04/01" is stored as "0401"; the same is done for
                                    ' column 53 below.
                                    typToksk.YSN_T_DAY = Replace(.Cells(R, 51).Text, "/", "") '年初月日
                                    typToksk.YSN_T_GAK = CDec(.Cells(R, 52).Value) '年初元金額
                                    typToksk.YSN_R_DAY = Replace(.Cells(R, 53).Text, "/", "") '年末月日
                                    typToksk.YSN_R_GAK = CDec(.Cells(R, 54).Value) '年末元金額
                                    ' The raw cell value is cast straight to the enum, so the
                                    ' column's values must match that enum's members.
                                    typToksk.TAX_PROC_FL = CType(.Cells(R, 78).Value, genmTaxProcFl) '消費税処理区分
                                    typToksk.TAX_HSU_FL = CType(.Cells(R, 80).Value, genmTaxHsuFl) '消費税端数区分
                                    typToksk.KNG_HSU_FL = CType(.Cells(R, 82).Value, genmKngHsuFl) '金額端数区分
                                    typToksk.TKA_SYURUI = CType(.Cells(R, 84).Value, genmTokskTkaSyurui) '単価種類
                                    typToksk.TKA_KAKE_RATE = CInt(.Cells(R, 86).Value) '単価掛率
                                    typToksk.GOTANTOU = .Cells(R, 87).Text '御担当 
                                    typToksk.NHN_PRN_FL = CType(.Cells(R, 88).Value, genmNhnPrnFl) '納品書印刷区分
                                    typToksk.SEK_PRN_FL = CType(.Cells(R, 55).Value, genmSekPrnFl) '請求書印刷区分
                                    typToksk.GAI_JYU_PRN_FL = CType(.Cells(R, 90).Value, genmGaiJyuPrnFl) '外国受領書印刷区分
                                    typToksk.UNSOU_CD = .Cells(R, 109).Text '運送コード
                                    typToksk.SOUFU_CD = .Cells(R, 111).Text '送付コード
                                    typToksk.TESUURYO_FL = CType(.Cells(R, 59).Value, genmTesuuryoFl) '手数料区分
                                    typToksk.TEGATA_SITE = CInt(.Cells(R, 61).Value) '手形サイト
                                    typToksk.KOZA_CD = .Cells(R, 62).Text '口座コード
                                    typToksk.SOUSAI_SIRSK_CD = .Cells(R, 64).Text '相殺仕入先コード
                                    typToksk.IRAININ_NM = .Cells(R, 66).Text '依頼人名
                                    ' The checkbox cell's Boolean is stored as 1 when ticked and 0
                                    ' otherwise.
                                    typToksk.JIDO_HIKI_YOUHI = If(CBool(.Cells(R, 67).Value), 1, 0) '自動引落要否
                                    typToksk.JIDO_HIKI_KOZA_FL = CInt(.Cells(R, 68).Value) '自動引落使用口座区分
                                    typToksk.JIDO_BANK_CD = .Cells(R, 70).Text '自動引落用_銀行コード
                                    typToksk.JIDO_BANK_NM = .Cells(R, 71).Text '自動引落用_銀行名
                                    typToksk.JIDO_SITEN_CD = .Cells(R, 72).Text '自動引落用_支店コード
                                    typToksk.JIDO_SITEN_NM = .Cells(R, 73).Text '自動引落用_支店名
                                    typToksk.JIDO_KOZA_SYU = CType(.Cells(R, 74).Value, genmKozaSyu) '自動引落用_預金種別
                                    typToksk.JIDO_KOZA_NO = .Cells(R, 76).Text '自動引落用_口座番号 
                                    '自動引落用_預金名義
                                    typToksk.JIDO_MEIGI = .Cells(R, 77).Text
                                    typToksk.YAYOI_HJO = .Cells(R, 113).Text '弥生補助科目コード
                                    typToksk.BUGYO_TORISK = .Cells(R, 114).Text '奉行取引先
                                    typToksk.DAIJIN_HJO = .Cells(R, 115).Text '大臣補助科目コード
                                    ' The input user comes from FK01.gstrInpMan, not from the
                                    ' grid, so every written row carries the logged-in user.
                                    typToksk.INPMAN = FK01.gstrInpMan
                                    ' The counter from column 123 is sent with the record so that
                                    ' FncUpdate receives the value the row was loaded with.
                                    typToksk.CNTER = CInt(.Cells(R, 123).Value) 'カウンタ
                                End If

                                '操作ログ書込
                                Select Case typToksk.KousinSiji
                                    Case defKousin.Del
                                        FK01.FK01_WriteOpeLog("登録", "削除, 事業所コード：" & typToksk.JIGYOU_CD & _
                                                         ", 得意先コード:" & typToksk.CD)
                                    Case defKousin.Upd
                                        FK01.FK01_WriteOpeLog("登録", "更新, 事業所コード：" & typToksk.JIGYOU_CD & _
                                                         ", 得意先コード:" & typToksk.CD)
                                    Case defKousin.Add
                                        FK01.FK01_WriteOpeLog("登録", "追加, 事業所コード：" & typToksk.JIGYOU_CD & _
                                                         ", 得意先コード:" & typToksk.CD)
                                End Select

                                '更新領域へ１レコード追加
                                Wrt.Add(typToksk)
                            End If
                        Next R
                    End With
                ' The detail path always produces exactly one record, and never a delete.
                Case enmTaisyo.DetailTarget     '個別の場合
                    '更新フラグを一旦クリア
                    typToksk.Initialize(False)
                    '更新指示を判断
                    If Me.lblMode.Text = "新規" Then
                        typToksk.KousinSiji = defKousin.Add
                    Else
                        typToksk.KousinSiji = defKousin.Upd
                    End If
                    ' The code is taken as typed, without Trim, unlike the name and address fields
                    ' below.
                    typToksk.CD = txtCd.Text
                    typToksk.NM1 = Trim(txtNm1.Text)                'Cell_名称1
                    typToksk.NM2 = Trim(txtNm2.Text)                'Cell_名称2
                    typToksk.KEISYO_NM = Trim(cboKeisyoNm.Text)     '敬称名称
                    typToksk.RM = Trim(txtRm.Text)                  '略名
                    typToksk.KM = Trim(_kanaTextBox.Text)           'カナ名
                    ' The domestic/foreign flag comes from the radio button: Soto when the "yes"
                    ' button is checked, otherwise Uti.
                    If radGaikoku_Yes.Checked Then                  '国内外区分
                        typToksk.GAIKOKU_FL = genmGaikokuFl.Soto
                    Else
                        typToksk.GAIKOKU_FL = genmGaikokuFl.Uti
                    End If

                    typToksk.TUKA_CD = txtTukaCd.Text               ' 通貨コード
                    typToksk.POST_NO = Trim(txtPostNo.Text)         '郵便番号
                    typToksk.ADR1 = Trim(txtAdr1.Text)              '住所_1
                    typToksk.ADR2 = Trim(txtAdr2.Text)              '住所_2
                    typToksk.ADR3 = Trim(txtAdr3.Text)              '住所_3
                    typToksk.ADR4 = Trim(txtAdr4.Text)              '住所_4
                    typToksk.TELNO = Trim(txtTelno.Text)            '電話番号
                    typToksk.FAXNO = Trim(txtFaxno.Text)            'FAX番号
                    typToksk.MAIL = Trim(txtMail.Text)              'メールアドレス
                    typToksk.URL = Trim(txtUrl.Text)                'ホームページ
                    typToksk.BIKOU = Trim(txtBikou.Text)            '備考
                    typToksk.BIKOU2 = Trim(txtBikou2.Text)          '備考２
                    typToksk.BIKOU3 = Trim(txtBikou3.Text)          '備考３
                    ' Selection lists store their database value in each item's Tag, which is cast
                    ' to the matching enum here and in the combos below.
                    typToksk.SIYO_KBN = CType(UsageTypeCombo.SelectedItem.Tag, genmSiyoKbn) '使用区分

                    typToksk.TOKSK_KBN1 = Trim(txtTokskKbn1.Text)    '得意先区分１
                    typToksk.TOKSK_KBN2 = Trim(txtTokskKbn2.Text)    '得意先区分２
                    typToksk.TOKSK_KBN3 = Trim(txtTokskKbn3.Text)    '得意先区分３
                    typToksk.TOKSK_KBN4 = Trim(txtTokskKbn4.Text)    '得意先区分４
                    typToksk.TOKSK_KBN5 = Trim(txtTokskKbn5.Text)    '得意先区分５

                    ' The office code is the Tag of the selected combo item, converted with CStr.
                    typToksk.JIGYOU_CD = CStr(BusinessCombo.SelectedItem.Tag) '事業所コード
                    typToksk.TOKSK_BNR_CD1 = txtTokskBnrCd1.Text '得意先分類コード１
                    typToksk.TOKSK_BNR_CD2 = txtTokskBnrCd2.Text '得意先分類コード２
                    typToksk.TOKSK_BNR_CD3 = txtTokskBnrCd3.Text '得意先分類コード３
                    typToksk.TOKSK_BNR_CD4 = txtTokskBnrCd4.Text '得意先分類コード４
                    typToksk.TOKSK_BNR_CD5 = txtTokskBnrCd5.Text '得意先分類コード５

                    typToksk.EIG_TNT_CD = txtEigTntCd.Text          '営業担当コード
                    typToksk.TOKSK_SYUBETU = CType(cboTokskSyubetu.SelectedItem.Tag, genmTokskSyubetu) '得意先種別
                    typToksk.TIKU_CD = txtTikuCd.Text               '地区コード
                    '親・子フラグ
                    If ParentAccountCheck.Checked Then
                        typToksk.OYA_FL = genmOyaFl.Oya
                    Else
                        typToksk.OYA_FL = genmOyaFl.Ko
                    End If
                    typToksk.SEQSK_CD = SequenceCodeBox.Text        '請求先コード
                    typToksk.NYUKIN_GRP_KBN = cboNyukinGrpKbn.Text.Trim '入金グルーピング区分
                    '締め処理種別
                    If radSimeTuki.Checked Then
                        typToksk.SIME_TYPE = genmSimeType.Tuki
                    ElseIf radSimeSyu.Checked Then
                        typToksk.SIME_TYPE = genmSimeType.Syu
                    Else
                        typToksk.SIME_TYPE = genmSimeType.Tudo
                    End If
                    typToksk.KAISYU_CD_TUDO = AllCollectorCodeBox.Text  '回収コード（月末月中締の時、DB.KAISYU_CD）
                    ' Combo text is assigned to the closing-day fields as is, while the grid path
                    ' converts its cells with CInt.
                    typToksk.SIME_YMD1 = cboSimeYmd1.Text           '締め日１（入力締めの時、DB.SIME_YMD)
                    typToksk.KAISYU_CD1 = txtKaisyuCd1.Text         '回収コード１（入力締めの時、DB.KAISYU_CD)
                    typToksk.SIME_YMD2 = cboSimeYmd2.Text           ' 締め日２（入力締めの時、DB.SIME_YMD)
                    typToksk.KAISYU_CD2 = txtKaisyuCd2.Text         '回収コード２（入力締めの時、DB.KAISYU_CD)
                    typToksk.SIME_YMD3 = cboSimeYmd3.Text           '締め日３（入力締めの時、DB.SIME_YMD)
                    typToksk.KAISYU_CD3 = txtKaisyuCd3.Text         '回収コード３（入力締めの時、DB.KAISYU_CD)
                    ' Month and day combo texts are joined, so "09" and "30" give "0930"; two
                    ' empty combos give "".
                    typToksk.CHUKET_MD = cboChuketM.Text & cboChuketD.Text                         '中間決算月日
                    typToksk.CHUKET_KAISYU_CD = txtChuketKaisyuCd.Text '中間決算回収コード
                    typToksk.HONKET_MD = cboHonketM.Text & cboHonketD.Text  '本決算月日
                    typToksk.HONKET_KAISYU_CD = txtHonketKaisyuCd.Text '本決算回収コード
                    ' Unlike the grid path, the text is only trimmed; any slashes in it are kept.
                    typToksk.YSN_T_DAY = Trim(txtYsn_t_day.Text)    '年初月日
                    ' Amounts and rates come from the numeric boxes' Value property rather than
                    ' their text.
                    typToksk.YSN_T_GAK = txtYsn_t_gak.Value         '年初元金額
                    typToksk.YSN_R_DAY = Trim(txtYsn_r_day.Text)    '年末月日
                    typToksk.YSN_R_GAK = txtYsn_r_gak.Value         '年末元金額
                    typToksk.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, genmTaxProcFl) '消費税処理区分
                    typToksk.TAX_HSU_FL = CType(TaxRoundingFlagCombo.SelectedItem.Tag, genmTaxHsuFl) '消費税端数区分
                    typToksk.KNG_HSU_FL = CType(AmountRoundingFlagCombo.SelectedItem.Tag, genmKngHsuFl) '金額端数区分
                    typToksk.TKA_SYURUI = CType(cboTkaSyurui.SelectedItem.Tag, genmTokskTkaSyurui) '単価種類
                    typToksk.TKA_KAKE_RATE = txtTkaKakeRate.Value      '単価掛率
                    typToksk.GOTANTOU = Trim(txtGotantou.Text)      '御担当 
                    typToksk.NHN_PRN_FL = CType(DeliveryPrintFlagCombo.SelectedItem.Tag, genmNhnPrnFl) '納品書印刷区分
                    typToksk.SEK_PRN_FL = CType(ClaimPrintFlagCombo.SelectedItem.Tag, genmSekPrnFl) '請求書印刷区分
                    typToksk.GAI_JYU_PRN_FL = CType(ForeignReceiptPrintFlagCombo.SelectedItem.Tag, genmGaiJyuPrnFl) '外国受領書印刷区分
                    '運送コード
                    typToksk.UNSOU_CD = txtUnsouCd.Text
                    '送付コード
                    typToksk.SOUFU_CD = txtSoufuCd.Text
                    typToksk.TESUURYO_FL = CType(cboTesuuryoFl.SelectedItem.Tag, genmTesuuryoFl) '手数料区分
                    typToksk.TEGATA_SITE = txtTegataSite.Value      '手形サイト
                    typToksk.KOZA_CD = AccountCodeBox.Text          '口座コード
                    typToksk.SOUSAI_SIRSK_CD = txtSousaiSirskCd.Text '相殺仕入先コード
                    typToksk.IRAININ_NM = txtIraininNm.Text.Trim    '依頼人名
                    typToksk.JIDO_HIKI_YOUHI = If(AutoDebitRequiredCheck.Checked, 1, 0) '自動引落要否
                    ' 0 when the account-code radio button is checked, otherwise 1.
                    typToksk.JIDO_HIKI_KOZA_FL = If(radJidoHikiKozaFl_KozaCd.Checked, 0, 1) '自動引落使用口座区分
                    typToksk.JIDO_BANK_CD = txtJidoBankCd.Text      '自動引落用_銀行コード
                    typToksk.JIDO_BANK_NM = txtJidoBankNm.Text      '自動引落用_銀行名
                    typToksk.JIDO_SITEN_CD = txtJidoSitenCd.Text    '自動引落用_支店コード
                    typToksk.JIDO_SITEN_NM = txtJidoSitenNm.Text    '自動引落用_支店名
                    ' Futu when its radio button is checked, otherwise Toza.
                    typToksk.JIDO_KOZA_SYU = If(radJidoKozaSyu_Futu.Checked, genmKozaSyu.Futu, genmKozaSyu.Toza) '自動引落用_預金種別
                    typToksk.JIDO_KOZA_NO = txtJidoKozaNo.Text      '自動引落用_口座番号 
                    typToksk.JIDO_MEIGI = txtJidoMeigi.Text         '自動引落用_預金名義
                    typToksk.YAYOI_HJO = AccountingRemarkBox.Text   '弥生補助科目コード
                    typToksk.BUGYO_TORISK = txtBugyoTorisk.Text     '奉行取引先
                    ' PadLeft(4) right-aligns with spaces to width 4, so "12" becomes "  12"; a
                    ' value of four or more characters is left unchanged.
                    typToksk.DAIJIN_HJO = ProxyRemarkBox.Text.PadLeft(4)      '大臣補助科目コード
                    typToksk.INPMAN = FK01.gstrInpMan
                    ' The counter label carries a "回" suffix, which is removed before conversion,
                    ' so "3回" gives 3.
                    typToksk.CNTER = CInt(Replace(lblCnter.Text, "回", ""))   'カウンタ
                    '操作ログ書込
                    Select Case typToksk.KousinSiji
                        Case defKousin.Add
                            FK01.FK01_WriteOpeLog("追加", "得意先コード: " & typToksk.CD)
                        Case defKousin.Upd
                            FK01.FK01_WriteOpeLog("修正", "得意先コード: " & typToksk.CD)
                    End Select
                    Wrt.Add(typToksk)
            End Select
            'DB更新処理実行
            intRtn = TokskWriteList(Wrt, strErrMsg)
            ' Any negative result leaves the return value at -255.
            If intRtn < 0 Then Exit Function
            KousinToksk = 0
        Catch oExcept As Exception
            ' Frame 0 of a StackTrace built here is the method running this Catch, so the message
            ' names KousinToksk and its class, not necessarily the method where the exception was
            ' thrown.
            Dim oStFrm As StackFrame = New StackTrace().GetFrame(0)           '例外が発生したメソッドの情報を示すオブジェクト
            strErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        oStFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                        oStFrm.GetMethod.Name
        Finally
            ' No dialog appears when strErrMsg is empty, as on success.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function


    ''' <summary>DB更新処理</summary>
    ''' <param name="PI_WriteData">書込データ</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了 , 負数:異常終了 エラーメッセージはPO_ErrMsgに返す</returns>
    Private Function TokskWriteList(ByRef PI_WriteData As List(Of CLS_M32_Toksk.gtypToksk), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer           '関数戻り値（０：正常終了）
        ' Records whether a transaction is open, so that the Finally block knows whether a
        ' rollback is needed.
        Dim blnTrans As Boolean = False
        Dim intI As Integer
        Dim typToksk As CLS_M32_Toksk.gtypToksk

        ' Stays -255 on every early exit, which is what lets the Finally block detect failure.
        TokskWriteList = -255
        Try
            ' Cleared first so the caller sees only errors from this call.
            PO_ErrMsg = ""
            ' Nothing and an empty list both return 0 at once, without opening a transaction.
            If PI_WriteData Is Nothing Then
                TokskWriteList = 0
                Exit Function
            End If
            If PI_WriteData.Count = 0 Then
                TokskWriteList = 0
                Exit Function
            End If

            'トランザクション開始
            If m_clsToksk.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            End If
            ' Set right after the transaction opens, so that every later exit, normal or by
            ' exception, is checked by the Finally block.
            blnTrans = True     'トランザクション中

            '１レコードづつ処理
            For intI = 0 To PI_WriteData.Count - 1
                typToksk = PI_WriteData(intI)
                ' Records whose instruction is none of Del, Add or Upd are passed over without any
                ' write.
                Select Case typToksk.KousinSiji
                    Case defKousin.Del
                        ' A delete is keyed only by the customer code.
                        intRtn = m_clsToksk.FncDelete(typToksk.CD, False, PO_ErrMsg)
                        ' Exit Function inside Try still runs Finally. With the result still -255
                        ' and blnTrans True, the rollback there undoes every record already
                        ' applied in this batch.
                        If intRtn <> 0 Then Exit Function
                    Case defKousin.Add
                        intRtn = m_clsToksk.FncInsert(typToksk, False, PO_ErrMsg)
                        If intRtn <> 0 Then Exit Function
                    Case defKousin.Upd
                        intRtn = m_clsToksk.FncUpdate(typToksk, False, PO_ErrMsg)
                        If intRtn <> 0 Then Exit Function
                End Select
            Next
            'トランザクションコミット
            m_clsToksk.m_Com01.Commit()
            ' Cleared after the commit so the Finally block does not roll back. If Commit itself
            ' throws, the flag is still True and the transaction is rolled back.
            blnTrans = False    'トランザクション中ではない
            TokskWriteList = 0
        Catch oExcept As Exception
            ' As in KousinToksk, frame 0 names this method, and the text goes back to the caller
            ' through PO_ErrMsg.
            Dim oStFrm As StackFrame = New StackTrace().GetFrame(0)           '例外が発生したメソッドの情報を示すオブジェクト
            PO_ErrMsg = oExcept.Message & vbCrLf & vbCrLf & _
                        oStFrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                        oStFrm.GetMethod.Name
        Finally
            ' Rolls back only when the call has failed and a transaction is still open; success
            ' and failures before BeginTrans skip it.
            If TokskWriteList <> 0 And blnTrans = True Then
                m_clsToksk.m_Com01.RollBack()
                blnTrans = False
            End If
        End Try
    End Function


    ''' <summary>一覧表示の際の締め処理種別選択コンボの選択時処理</summary>
    ''' <param name="sender">イベント引数</param>
    ''' <param name="e">イベント引数</param>
    Private Sub cboItiranCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranCombo.DropDownClosed
        ' Reacts only while the current column index is 33.
        If m_curCol = 33 Then
            ' Only the item at index 1 opens the sub-screen; other choices just close the
            ' drop-down.
            If cboItiranCombo.SelectedIndex = 1 Then
                ShowSimeTypeSubGamen()
            End If
        End If
    End Sub

End Class
