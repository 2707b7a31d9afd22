' Collects supplier master edits and saves them as one unit. KousinSirsk reads either every
' changed grid row (m_curTaisyo = Itiran) or the single-record panel (Kobetu) into gtypSirsk
' records, writes an operation-log entry for each, and passes the list to SirskWriteList.
' SirskWriteList applies the deletes, inserts and updates through m_clsSirsk inside one
' transaction, committing only after every call succeeds and rolling back otherwise. A grid-combo
' handler opens the closing-day sub screen, and KobetuInitContorl resets the panel to new-entry
' defaults drawn from system settings, which KousinSirsk later reads back.
Option Explicit On

Imports MiteRio.FKDef
Imports MiteRio.MstDef

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 仕入先情報更新処理
    ''' </summary>
    Private Function KousinSirsk() As Integer
        ' strErrMsg is the only error signal the user sees: the Finally block shows it whenever it
        ' is non-empty, whether SirskWriteList or the Catch below filled it.
        Dim strErrMsg As String = ""

        ' Gets one record per grid row that has a change instruction, or exactly one record in
        ' Kobetu mode; it is handed to SirskWriteList in this order.
        Dim listWriteData As New List(Of CLS_M42_Sirsk.gtypSirsk)
        Dim sirsk_Now As New CLS_M42_Sirsk.gtypSirsk
        ' Stays RTN_ERR unless the whole write succeeds, so every early exit and every exception
        ' returns failure.
        Dim iRet As Integer = RTN_ERR

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With Me.spdMaster.ActiveSheet
                        ' Stops one row before the last grid row. With RowCount = 5, rows 0 to 3
                        ' are read and row 4 is never considered.
                        For intRow As Integer = 0 To .RowCount - 2
                            ' sirsk_Now is reused for every row and reset here first. The test on
                            ' KousinSiji below treats 0 as "nothing to do", so a row is skipped
                            ' unless one of the following branches sets an instruction.
                            Call sirsk_Now.Initialize(False) '権限による項目の初期化は行わない

                            '更新指示
                            If .Cells(intRow, m_trkCol).Text = "" Then
                                '新規登録行

                                If CBool(.Cells(intRow, m_delCol).Value) = False Then
                                    ' Example: a new row with m_delCol unticked becomes Add, and
                                    ' all columns below are read from it.
                                    sirsk_Now.KousinSiji = defKousin.Add
                                End If
                            Else
                                '既存行

                                If CBool(.Cells(intRow, m_delCol).Value) = True Then
                                    ' Delete wins over the change flag. An existing row that is
                                    ' both edited (m_chgCol = 1) and ticked for deletion is only
                                    ' deleted.
                                    sirsk_Now.KousinSiji = defKousin.Del

                                ElseIf CInt(.Cells(intRow, m_chgCol).Value) = 1 Then
                                    ' An existing row that is neither deleted nor marked changed
                                    ' keeps instruction 0 and is skipped.
                                    sirsk_Now.KousinSiji = defKousin.Upd

                                End If
                            End If

                            ' Only rows with Add, Upd or Del reach the log and the list.
                            ' Everything else in the grid is ignored.
                            If sirsk_Now.KousinSiji <> 0 Then
                                '登録・更新・削除データが有る場合
                                sirsk_Now.CD = .Cells(intRow, 2).Text '仕入先コード

                                ' The field copy below runs only for Add and Upd. A Del record
                                ' keeps the values left by Initialize, including the JIGYOU_CD
                                ' shown in its log line.
                                If sirsk_Now.KousinSiji = MstDef.defKousin.Add Or sirsk_Now.KousinSiji = MstDef.defKousin.Upd Then
                                    '追加・更新データ取得
                                    sirsk_Now.NM1 = .Cells(intRow, 3).Text
                                    sirsk_Now.NM2 = .Cells(intRow, 4).Text
                                    sirsk_Now.KEISYO_NM = .Cells(intRow, 5).Text
                                    sirsk_Now.RM = .Cells(intRow, 6).Text
                                    sirsk_Now.KM = .Cells(intRow, 7).Text
                                    ' Coded fields use the cell Value converted with CType, CInt
                                    ' or CDec, and plain strings use Text. A value that cannot be
                                    ' converted throws and ends in the Catch, so nothing is
                                    ' written.
                                    sirsk_Now.GAIKOKU_FL = CType(.Cells(intRow, 8).Value, FKDef.genmGaikokuFl)
                                    sirsk_Now.TUKA_CD = .Cells(intRow, 10).Text
                                    sirsk_Now.POST_NO = .Cells(intRow, 12).Text
                                    sirsk_Now.ADR1 = .Cells(intRow, 13).Text
                                    sirsk_Now.ADR2 = .Cells(intRow, 14).Text
                                    sirsk_Now.ADR3 = .Cells(intRow, 15).Text
                                    sirsk_Now.ADR4 = .Cells(intRow, 16).Text
                                    sirsk_Now.TELNO = .Cells(intRow, 17).Text
                                    sirsk_Now.FAXNO = .Cells(intRow, 18).Text
                                    sirsk_Now.MAIL = .Cells(intRow, 19).Text
                                    sirsk_Now.URL = .Cells(intRow, 20).Text
                                    sirsk_Now.BIKOU = .Cells(intRow, 21).Text
                                    sirsk_Now.BIKOU2 = .Cells(intRow, 22).Text
                                    sirsk_Now.BIKOU3 = .Cells(intRow, 23).Text
                                    ' SIYO_KBN comes from column 83, out of sequence with its
                                    ' neighbours. Columns such as 9, 11, 30 and 32 are skipped and
                                    ' are not read by this method.
                                    sirsk_Now.SIYO_KBN = CType(.Cells(intRow, 83).Value, FKDef.genmSiyoKbn)
                                    sirsk_Now.SIRSK_KBN1 = .Cells(intRow, 24).Text
                                    sirsk_Now.SIRSK_KBN2 = .Cells(intRow, 25).Text
                                    sirsk_Now.SIRSK_KBN3 = .Cells(intRow, 26).Text
                                    sirsk_Now.SIRSK_KBN4 = .Cells(intRow, 27).Text
                                    sirsk_Now.SIRSK_KBN5 = .Cells(intRow, 28).Text
                                    sirsk_Now.JIGYOU_CD = .Cells(intRow, 29).Text
                                    sirsk_Now.SIRSK_BNR_CD1 = .Cells(intRow, 31).Text
                                    sirsk_Now.SIRSK_BNR_CD2 = .Cells(intRow, 33).Text
                                    sirsk_Now.SIRSK_BNR_CD3 = .Cells(intRow, 35).Text
                                    sirsk_Now.SIRSK_BNR_CD4 = .Cells(intRow, 37).Text
                                    sirsk_Now.SIRSK_BNR_CD5 = .Cells(intRow, 39).Text
                                    sirsk_Now.EIG_TNT_CD = .Cells(intRow, 41).Text
                                    sirsk_Now.SIRSK_SYUBETU = CType(.Cells(intRow, 43).Value, FKDef.genmSirskSyubetu)
                                    sirsk_Now.TIKU_CD = .Cells(intRow, 45).Text
                                    sirsk_Now.OYA_FL = CType(.Cells(intRow, 47).Value, FKDef.genmOyaFl)
                                    sirsk_Now.SIHSK_CD = .Cells(intRow, 49).Text
                                    sirsk_Now.SIME_TYPE = CType(.Cells(intRow, 50).Value, FKDef.genmSimeType)
                                    sirsk_Now.KAISYU_CD_TUDO = .Cells(intRow, 52).Text
                                    ' CInt of an empty cell Value (Nothing) gives 0, so a blank
                                    ' closing day is stored as 0 instead of raising an error.
                                    sirsk_Now.SIME_YMD1 = CInt(.Cells(intRow, 54).Value)
                                    sirsk_Now.KAISYU_CD1 = .Cells(intRow, 55).Text
                                    sirsk_Now.SIME_YMD2 = CInt(.Cells(intRow, 57).Value)
                                    sirsk_Now.KAISYU_CD2 = .Cells(intRow, 58).Text
                                    sirsk_Now.SIME_YMD3 = CInt(.Cells(intRow, 60).Value)
                                    sirsk_Now.KAISYU_CD3 = .Cells(intRow, 61).Text
                                    sirsk_Now.TAX_PROC_FL = CType(.Cells(intRow, 63).Value, FKDef.genmTaxProcFl)
                                    sirsk_Now.TAX_HSU_FL = CType(.Cells(intRow, 65).Value, FKDef.genmTaxHsuFl)
                                    sirsk_Now.KNG_HSU_FL = CType(.Cells(intRow, 67).Value, FKDef.genmKngHsuFl)
                                    sirsk_Now.TKA_SYURUI = CType(.Cells(intRow, 69).Value, FKDef.genmSirskTkaSyurui)
                                    sirsk_Now.TKA_KAKE_RATE = CInt(.Cells(intRow, 71).Value)
                                    sirsk_Now.GOTANTOU = .Cells(intRow, 72).Text
                                    sirsk_Now.TESUURYO_FL = CType(.Cells(intRow, 73).Value, FKDef.genmTesuuryoFl)
                                    sirsk_Now.TEGATA_SITE = CInt(.Cells(intRow, 75).Value)
                                    sirsk_Now.KOZA_CD = .Cells(intRow, 76).Text
                                    sirsk_Now.SOUSAI_TOKSK_CD = .Cells(intRow, 78).Text
                                    sirsk_Now.YAYOI_HJO = .Cells(intRow, 80).Text
                                    sirsk_Now.BUGYO_TORISK = .Cells(intRow, 81).Text
                                    sirsk_Now.DAIJIN_HJO = .Cells(intRow, 82).Text
                                    sirsk_Now.FB_FL = CType(.Cells(intRow, 85).Value, FKDef.genmFbFl)
                                    sirsk_Now.FB_BANK_CD = .Cells(intRow, 87).Text
                                    sirsk_Now.FB_BANK_NM = .Cells(intRow, 88).Text
                                    sirsk_Now.FB_BANK_KN = .Cells(intRow, 89).Text
                                    sirsk_Now.FB_SITEN_CD = .Cells(intRow, 90).Text
                                    sirsk_Now.FB_SITEN_NM = .Cells(intRow, 91).Text
                                    sirsk_Now.FB_SITEN_KN = .Cells(intRow, 92).Text
                                    sirsk_Now.FB_KOZA_NO = .Cells(intRow, 93).Text
                                    sirsk_Now.FB_KOZA_SYU = CType(.Cells(intRow, 94).Value, FKDef.genmKozaSyu)
                                    sirsk_Now.FB_KOZA_KN = .Cells(intRow, 96).Text
                                    sirsk_Now.FB_TAKO_FL = CType(.Cells(intRow, 97).Value, FKDef.genmFbTakoFl)
                                    sirsk_Now.FB_TESURYO_FL = CType(.Cells(intRow, 99).Value, FKDef.genmFbTesuryoFl)
                                    ' The FB fee is read as Decimal. The other numeric cells here
                                    ' are read as Integer.
                                    sirsk_Now.FB_TESURYO = CDec(.Cells(intRow, 101).Value)
                                    sirsk_Now.FB_FURI_HOU_FL = CType(.Cells(intRow, 102).Value, FKDef.genmFbFuriHouFl)
                                    ' The input user always comes from the login setting
                                    ' FK01.gstrInpMan, never from the grid.
                                    sirsk_Now.INPMAN = FK01.gstrInpMan
                                    ' The counter value in column 108 travels with the record to
                                    ' FncInsert or FncUpdate unchanged.
                                    sirsk_Now.CNTER = CInt(.Cells(intRow, 108).Value)
                                End If

                                'ｵﾍﾟﾚｰｼｮﾝﾛｸﾞ書き出し
                                Select Case sirsk_Now.KousinSiji
                                    ' List-mode log lines all use the action "登録" and include the
                                    ' office code as well as the supplier code.
                                    Case defKousin.Del
                                        '削除
                                        FK01.FK01_WriteOpeLog("登録", "削除, " & _
                                            "事業所コード: " & sirsk_Now.JIGYOU_CD & ", 仕入先コード: " & sirsk_Now.CD)

                                    Case defKousin.Upd
                                        '更新
                                        FK01.FK01_WriteOpeLog("登録", "更新, " & _
                                            "事業所コード: " & sirsk_Now.JIGYOU_CD & ", 仕入先コード: " & sirsk_Now.CD)

                                    Case defKousin.Add
                                        '新規
                                        FK01.FK01_WriteOpeLog("登録", "追加, " & _
                                            "事業所コード: " & sirsk_Now.JIGYOU_CD & ", 仕入先コード: " & sirsk_Now.CD)

                                End Select

                                '格納
                                listWriteData.Add(sirsk_Now)
                            End If

                        Next intRow
                    End With

                ' Panel mode always produces exactly one record, and only Add or Upd. Deletion is
                ' not offered from this path.
                Case enmTaisyo.Kobetu
                    Call sirsk_Now.Initialize(False)  '権限による項目の初期化は行わない

                    '更新指示
                    If lblMode.Text = "新規" Then
                        ' lblMode holds "新規" after KobetuInitContorl. Any other caption is treated
                        ' as an update of an existing supplier.
                        sirsk_Now.KousinSiji = defKousin.Add
                    Else
                        sirsk_Now.KousinSiji = defKousin.Upd
                    End If

                    '追加・更新データ取得
                    sirsk_Now.CD = txtCd.Text                                '仕入先コード
                    ' Names, addresses and notes are trimmed. Code fields such as CD, TUKA_CD and
                    ' the classification codes are stored exactly as typed.
                    sirsk_Now.NM1 = Trim(txtNm1.Text)                        '仕入先名１
                    sirsk_Now.NM2 = Trim(txtNm2.Text)                        '仕入先名２
                    sirsk_Now.KEISYO_NM = Trim(cboKeisyoNm.Text)             '敬称
                    sirsk_Now.RM = Trim(txtRm.Text)                          '略称
                    sirsk_Now.KM = Trim(txtKm.Text)                          '検索用カナ
                    If radGaikoku_Yes.Checked = True Then                       '国内・国外
                        ' The "Yes" radio means overseas (Soto). Any other state stores domestic
                        ' (Uti).
                        sirsk_Now.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto
                    Else
                        sirsk_Now.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti
                    End If
                    sirsk_Now.TUKA_CD = txtTukaCd.Text                       '通貨コード
                    sirsk_Now.POST_NO = Trim(txtPostNo.Text)                 '郵便番号
                    sirsk_Now.ADR1 = Trim(txtAdr1.Text)                      '住所１
                    sirsk_Now.ADR2 = Trim(txtAdr2.Text)                      '住所２
                    sirsk_Now.ADR3 = Trim(txtAdr3.Text)                      '住所３
                    sirsk_Now.ADR4 = Trim(txtAdr4.Text)                      '住所４
                    sirsk_Now.TELNO = Trim(txtTelno.Text)                    '電話番号
                    sirsk_Now.FAXNO = Trim(txtFaxno.Text)                    'FAX番号
                    sirsk_Now.MAIL = Trim(txtMail.Text)                      'E-MAIL
                    sirsk_Now.URL = Trim(txtUrl.Text)                        'URL
                    sirsk_Now.BIKOU = Trim(txtBikou.Text)                    '備考1
                    sirsk_Now.BIKOU2 = Trim(txtBikou2.Text)                  '備考2
                    sirsk_Now.BIKOU3 = Trim(txtBikou3.Text)                  '備考3
                    ' SIYO_KBN and JIGYOU_CD come from the Tag of the selected combo item, not
                    ' from its text.
                    sirsk_Now.SIYO_KBN = CType(cboSiyoKbn.SelectedItem.Tag, FKDef.genmSiyoKbn) '使用区分
                    sirsk_Now.SIRSK_KBN1 = Trim(txtSirskKbn1.Text)           '仕入先区分1
                    sirsk_Now.SIRSK_KBN2 = Trim(txtSirskKbn2.Text)           '仕入先区分2
                    sirsk_Now.SIRSK_KBN3 = Trim(txtSirskKbn3.Text)           '仕入先区分3
                    sirsk_Now.SIRSK_KBN4 = Trim(txtSirskKbn4.Text)           '仕入先区分4
                    sirsk_Now.SIRSK_KBN5 = Trim(txtSirskKbn5.Text)           '仕入先区分5
                    sirsk_Now.JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)   '事業所コード
                    sirsk_Now.SIRSK_BNR_CD1 = txtSirskBnrCd1.Text             '仕入先分類コード1
                    sirsk_Now.SIRSK_BNR_CD2 = txtSirskBnrCd2.Text             '仕入先分類コード2
                    sirsk_Now.SIRSK_BNR_CD3 = txtSirskBnrCd3.Text             '仕入先分類コード3
                    sirsk_Now.SIRSK_BNR_CD4 = txtSirskBnrCd4.Text             '仕入先分類コード4
                    sirsk_Now.SIRSK_BNR_CD5 = txtSirskBnrCd5.Text             '仕入先分類コード5
                    sirsk_Now.EIG_TNT_CD = txtEigTntCd.Text                  '営業担当コード
                    ' The combo's SelectedIndex is used as the position in m_listSirskSyubetu, so
                    ' the list must hold its entries in the same order as the combo items. The
                    ' same holds for the other m_list lookups below.
                    sirsk_Now.SIRSK_SYUBETU = CType(m_listSirskSyubetu(cboSirskSyubetu.SelectedIndex).value, FKDef.genmSirskSyubetu) '仕入先種別
                    sirsk_Now.TIKU_CD = txtTikuCd.Text                       '地区コード
                    If chkOyaFl.Checked = True Then                     '親依存フラグ
                        ' A ticked box stores Oya and an unticked one stores Ko.
                        ' SetStatusOyaIzonKoumoku, called from KobetuInitContorl, reacts to the
                        ' same box.
                        sirsk_Now.OYA_FL = FKDef.genmOyaFl.Oya
                    Else
                        sirsk_Now.OYA_FL = FKDef.genmOyaFl.Ko
                    End If
                    sirsk_Now.SIHSK_CD = txtSihskCd.Text                     '仕払先コード
                    If radSimeTuki.Checked = True Then                  '締め日種別
                        ' If neither the monthly nor the weekly radio is checked, the per-occasion
                        ' type Tudo is stored.
                        sirsk_Now.SIME_TYPE = FKDef.genmSimeType.Tuki
                    ElseIf radSimeSyu.Checked = True Then
                        sirsk_Now.SIME_TYPE = FKDef.genmSimeType.Syu
                    Else
                        sirsk_Now.SIME_TYPE = FKDef.genmSimeType.Tudo
                    End If
                    sirsk_Now.KAISYU_CD_TUDO = txtKaisyuCdTudo.Text          '回収コード（都度締め時）
                    ' CInt on combo text throws for empty or non-numeric text. That failure goes
                    ' to the Catch and becomes the message shown in Finally.
                    sirsk_Now.SIME_YMD1 = CInt(cboSimeYmd1.Text)             '締め日1
                    sirsk_Now.KAISYU_CD1 = txtKaisyuCd1.Text                 '回収コード1
                    sirsk_Now.SIME_YMD2 = CInt(cboSimeYmd2.Text)             '締め日2
                    sirsk_Now.KAISYU_CD2 = txtKaisyuCd2.Text                 '回収コード2
                    sirsk_Now.SIME_YMD3 = CInt(cboSimeYmd3.Text)             '締め日3
                    sirsk_Now.KAISYU_CD3 = txtKaisyuCd3.Text                 '回収コード3
                    sirsk_Now.TAX_PROC_FL = CType(m_listTaxProcFl(cboTaxProcFl.SelectedIndex).value, FKDef.genmTaxProcFl) '消費税課税方式
                    sirsk_Now.TAX_HSU_FL = CType(m_listTaxHsuFl(cboTaxHsuFl.SelectedIndex).value, FKDef.genmTaxHsuFl) '消費税端数処理区分
                    sirsk_Now.KNG_HSU_FL = CType(m_listKngHsuFL(cboKngHsuFl.SelectedIndex).value, FKDef.genmKngHsuFl) '金額端数処理区分
                    sirsk_Now.TKA_SYURUI = CType(m_listTkaSyurui(cboTkaSyurui.SelectedIndex).value, FKDef.genmSirskTkaSyurui) '単価種類
                    ' Rate and note site come from the control's Value and are cut to Integer by
                    ' CInt. KobetuInitContorl sets the rate to 100 as the default.
                    sirsk_Now.TKA_KAKE_RATE = CInt(txtTkaKakeRate.Value)     '単価掛率
                    sirsk_Now.GOTANTOU = Trim(txtGotantou.Text)               '御担当
                    sirsk_Now.TESUURYO_FL = CType(m_listTesuuryoFl(cboTesuuryoFl.SelectedIndex).value, FKDef.genmTesuuryoFl) '手数料負担区分
                    sirsk_Now.TEGATA_SITE = CInt(txtTegataSite.Value)        '手形サイト
                    sirsk_Now.KOZA_CD = txtKozaCd.Text                       '口座コード
                    sirsk_Now.SOUSAI_TOKSK_CD = txtSousaiTokskCd.Text        '相殺特殊先コード
                    sirsk_Now.YAYOI_HJO = txtYayoiHjo.Text                   '弥生変換情報
                    sirsk_Now.BUGYO_TORISK = txtBugyoTorisk.Text             '部課取引先コード
                    ' PadLeft(4) right-aligns short input with spaces, so "12" is stored as "
                    ' 12". Text of four or more characters is stored unchanged.
                    sirsk_Now.DAIJIN_HJO = txtDaijinHjo.Text.PadLeft(4)      '台帳変換情報
                    If chkFbFl.Checked = True Then                      '総合振込フラグ
                        sirsk_Now.FB_FL = FKDef.genmFbFl.Suru
                    Else
                        sirsk_Now.FB_FL = FKDef.genmFbFl.Sinai
                    End If
                    sirsk_Now.FB_BANK_CD = txtFbBankCd.Text                  'FB用銀行コード
                    sirsk_Now.FB_BANK_NM = txtFbBankNm.Text                  'FB用銀行名
                    sirsk_Now.FB_BANK_KN = txtFbBankkn.Text                  'FB用銀行名ｶﾅ
                    sirsk_Now.FB_SITEN_CD = txtFbSitenCd.Text                'FB用支店コード
                    sirsk_Now.FB_SITEN_NM = txtFbSitenNm.Text                'FB用支店名
                    sirsk_Now.FB_SITEN_KN = txtFbSitenKn.Text                'FB用支店名ｶﾅ
                    sirsk_Now.FB_KOZA_NO = txtFbKozaNo.Text                  'FB用口座番号
                    sirsk_Now.FB_KOZA_SYU = CType(m_listFbKozaSyu(cboFbKozaSyu.SelectedIndex).value, FKDef.genmKozaSyu) 'FB用口座種類
                    sirsk_Now.FB_KOZA_KN = txtFbKozaKn.Text                  'FB用口座名
                    sirsk_Now.FB_TAKO_FL = CType(m_listFbTakoFl(cboFbTakoFl.SelectedIndex).value, FKDef.genmFbTakoFl) 'FB他行ﾌﾗｸﾞ
                    sirsk_Now.FB_TESURYO_FL = CType(m_listFbTesuryoFl(cboFbTesuryoFl.SelectedIndex).value, FKDef.genmFbTesuryoFl) 'FB手数料フラグ
                    sirsk_Now.FB_TESURYO = CDec(txtFbTesuryo.Value)  'FB手数料
                    sirsk_Now.FB_FURI_HOU_FL = CType(m_listFbFuriHouFl(cboFbFuriHouFl.SelectedIndex).value, FKDef.genmFbFuriHouFl) 'FB振込方法ﾌﾗｸﾞ
                    sirsk_Now.INPMAN = FK01.gstrInpMan                       '入力者
                    ' The label shows the counter with a "回" suffix, for example "3回". Removing
                    ' the suffix leaves "3", which CInt turns into 3. KobetuInitContorl starts it
                    ' at "0回".
                    sirsk_Now.CNTER = CInt(Replace(lblCnter.Text, "回", "")) 'カウンタ

                    'ｵﾍﾟﾚｰｼｮﾝﾛｸﾞ書き出し
                    Select Case sirsk_Now.KousinSiji
                        Case defKousin.Upd
                            '更新
                            FK01.FK01_WriteOpeLog("修正", "仕入先コード: " & sirsk_Now.CD)

                        Case defKousin.Add
                            '新規
                            FK01.FK01_WriteOpeLog("追加", "仕入先コード: " & sirsk_Now.CD)

                    End Select

                    '格納
                    listWriteData.Add(sirsk_Now)

            End Select

            'データ入替え
            If SirskWriteList(listWriteData, strErrMsg) < RTN_OK Then
                Exit Try
            End If

            ' Reached only when the batch was committed, or when there was nothing to write.
            iRet = RTN_OK

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this form class
            ' and KousinSirsk after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' No dialog appears on success. An empty list also returns RTN_OK silently.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 入替え処理
    ''' </summary>
    ''' <param name="PI_WriteData">一覧</param>
    ''' <param name="PO_ErrMsg">エラー</param>
    ''' <returns>処理結果</returns>
    Private Function SirskWriteList(ByRef PI_WriteData As List(Of CLS_M42_Sirsk.gtypSirsk), ByRef PO_ErrMsg As String) As Integer
        ' Returns RTN_OK in two cases: there was nothing to do, or every record was applied and
        ' committed. Anything else returns RTN_ERR with PO_ErrMsg describing the cause.
        Dim iRet As Integer = RTN_ERR          '関数戻り値
        ' Marks that this method opened a transaction. Finally rolls back only when this flag is
        ' set and the result is not RTN_OK.
        Dim TRAN_START As Boolean = False      '(あり・なし)トランザクションの開始
        Dim intRet As Integer                  '各処理の戻り値

        Try
            Dim rstData As CLS_M42_Sirsk.gtypSirsk

            ' Cleared first, so the caller's message stays empty unless this method or a
            ' m_clsSirsk call fills it.
            PO_ErrMsg = ""

            ' A missing or empty list counts as success and opens no transaction.
            If PI_WriteData Is Nothing Then
                iRet = RTN_OK
                Exit Try
            End If

            If PI_WriteData.Count = 0 Then
                iRet = RTN_OK
                Exit Try
            End If

            'トランザクション開始
            If m_clsSirsk.m_Com01.BeginTrans <> RTN_OK Then
                ' Here iRet is still RTN_ERR and TRAN_START is False, so Finally does not try a
                ' rollback.
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                TRAN_START = True
            End If

            ' Records are applied in list order, which is grid row order. The first failing call
            ' stops the loop, and the remaining records are never attempted.
            For intCnt As Integer = 0 To PI_WriteData.Count - 1
                rstData = PI_WriteData(intCnt)

                Select Case rstData.KousinSiji
                    Case defKousin.Del
                        ' A deletion needs only the supplier code. The message from the m_clsSirsk
                        ' call lands directly in PO_ErrMsg.
                        intRet = m_clsSirsk.FncDelete(rstData.CD, False, PO_ErrMsg)
                        If intRet <> RTN_OK Then
                            Exit Try
                        End If

                    Case defKousin.Add
                        ' Leaving with Exit Try skips the commit, so every change already made in
                        ' this batch is rolled back in Finally.
                        intRet = m_clsSirsk.FncInsert(rstData, False, PO_ErrMsg)
                        If intRet <> RTN_OK Then
                            Exit Try
                        End If

                    Case defKousin.Upd
                        intRet = m_clsSirsk.FncUpdate(rstData, False, PO_ErrMsg)
                        If intRet <> RTN_OK Then
                            Exit Try
                        End If

                End Select
            Next

            'コミット
            m_clsSirsk.m_Com01.Commit()
            ' Cleared once the commit has run, so the Finally block does not roll back a committed
            ' batch.
            TRAN_START = False

            ' iRet becomes RTN_OK only after the commit has been issued.
            iRet = RTN_OK

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message names this form class and SirskWriteList. iRet stays RTN_ERR, which
            ' triggers the rollback below.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' This covers both a failed m_clsSirsk call and an exception thrown anywhere after
            ' BeginTrans, including one thrown by Commit itself.
            If iRet <> RTN_OK And TRAN_START = True Then
                'ロールバック
                Call m_clsSirsk.m_Com01.RollBack()
                TRAN_START = False
            End If
        End Try

        Return iRet
    End Function

    ''' <summary>
    ''' [締め日設定]時の処理
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベント</param>
    ''' <remarks><see cref="cboItiranCombo"/></remarks>
    Private Sub cboItiranCombo_DropDownClose(sender As Object, e As EventArgs) Handles cboItiranCombo.DropDownClosed
        'コンボボックスの場合は、＜ボタン＞選択時にドロップダウンの選択が前段処理で変更されるため、「前の選択値」で判断する

        If Me.m_curCol = 51 AndAlso Me.cboItiranCombo.SelectedIndex = 1 Then
            '一覧の締め日列かつコンボボックスの選択が「締め日設定へ」の場合
            Call Me.ShowSimeTypeSubGamen()

        End If

    End Sub


    ''' <summary>
    ''' 個別項目クリア処理
    ''' </summary>
    Private Sub KobetuInitContorl()
        ' Filled by Initialize(True) near the end of this method; its values override some of the
        ' selections made earlier.
        Dim sirsk_Init As New CLS_M42_Sirsk.gtypSirsk

        '追加モード
        lblMode.Text = "新規"
        ' The "新規" caption set above is what KousinSirsk reads to choose Add.
        lblMode.BackColor = FK01.gcolorModeNew
        lblMode.Visible = False

        ' The panel stays hidden while it is reset. Other code is responsible for showing it
        ' again.
        pnlKobetuBody.Visible = False

        ' InitContainer clears the whole panel first, and the statements below then set the
        ' specific new-entry defaults.
        Call InitContainer(pnlKobetuBody)       '個別画面のコントロール初期化

        '個別画面の入力処理
        txtCd.Text = ""                         '仕入先コード
        ' In new mode the supplier code is typeable and reachable with Tab.
        txtCd.ReadOnly = False                  '仕入先コードのTAB可
        txtCd.TabStop = True
        radGaikoku_No.Checked = True            '国内・国外の初期値設定
        ' The handler is called directly, with radGaikoku_No as sender and no event args.
        Call radSiyoOn_CheckedChanged(radGaikoku_No, Nothing)
        cboSiyoKbn.SelectedIndex = GetValListIdx(m_listSiyoKbn, CStr(genmSiyoKbn.SiyoOn)) '使用区分
        ' The login user's office is preselected only when that system setting is on. Otherwise
        ' the office combo keeps whatever InitContainer left.
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            'ログインユーザーの所属「事業所」を初期表示する指定なら、設定
            FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou)
        Else
            '空白で表示
        End If
        ' The first classification code gets the default and goes through CdCheck. Only name
        ' labels 2 to 5 are cleared here.
        txtSirskBnrCd1.Text = m_DefaultSirskBnrCd  '汎用コード1
        txtSirskBnrCd1.CdCheck()
        lblSirskBnrNm2.Text = ""
        lblSirskBnrNm3.Text = ""
        lblSirskBnrNm4.Text = ""
        lblSirskBnrNm5.Text = ""
        lblTanRm.Text = ""                      '担当略称
        cboSirskSyubetu.SelectedIndex = GetValListIdx(m_listSirskSyubetu, CStr(genmSirskSyubetu.Common)) '仕入先種別
        lblTikuRm.Text = ""                     '地区略称
        chkOyaFl.Checked = True                 '親依存フラグ
        ' Receives True, matching the box ticked on the line above.
        Call Me.SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
        lblSihskRm.Text = ""                    '仕払先略称
        lblShaSim.Text = ""                     '株式会社
        radSimeTuki.Checked = True              '締め日種別
        ' The handler is called directly so it runs for the monthly closing type just set.
        Call radSimeTuki_CheckedChanged(radSimeTuki, Nothing)
        '消費税課税方式
        Select Case FK01.gunyZEI_KEISAN
            ' The default tax method follows the system tax setting: DenpyoUti gives DenUti,
            ' DenpyoSoto gives DenSoto, DenMeisaiSoto gives DenMeisaiSoto, Nasi gives Nasi, and
            ' any other value looks up the entry "0".
            Case FKDef.genmZeiKeisan.DenpyoUti
                cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(FKDef.genmTaxProcFl.DenUti))      '消費税課税方式
            Case FKDef.genmZeiKeisan.DenpyoSoto
                cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(FKDef.genmTaxProcFl.DenSoto))
            Case FKDef.genmZeiKeisan.DenMeisaiSoto
                cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(FKDef.genmTaxProcFl.DenMeisaiSoto))
            Case FKDef.genmZeiKeisan.Nasi
                cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(FKDef.genmTaxProcFl.Nasi))
            Case Else
                cboTaxProcFl.SelectedIndex = MstDef.GetValListIdx(m_listTaxProcFl, CStr(0))
        End Select
        ' New suppliers default to the standard purchase unit-price type.
        cboTkaSyurui.SelectedIndex = GetValListIdx(m_listTkaSyurui, CStr(genmSirskTkaSyurui.HyojunSir))  '単価種類
        ' A rate of 100 is the new-entry default that KousinSirsk later reads with CInt.
        txtTkaKakeRate.Value = 100              '単価掛率
        lblKozaNm.Text = ""                     '口座名
        lblSousaiTokskRm.Text = ""              '相殺特殊先略称
        'オプション
        If FK01.gunyKAIKEI_SOFT = 0 Then pnlKobetu_Kaikei.Visible = False
        ' The FB panel is shown only when the payables option is Ari and hidden for every other
        ' value.
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then pnlKobetu_Fb.Visible = True Else pnlKobetu_Fb.Visible = False
        'FB
        chkFbFl.Checked = False                 '総合振込フラグ
        ' The FB fee box starts read-only.
        txtFbTesuryo.ReadOnly = True
        FK04.FK04_GetComboSelectIndex(cboFbTakoFl, CStr(CInt(genmFbTakoFl.Tako)))            '他行フラグ
        FK04.FK04_GetComboSelectIndex(cboFbKozaSyu, CStr(CInt(genmKozaSyu.Toza)))           'FB用口座種類
        ' The handler is called directly with Nothing for both sender and event args.
        Call cboTesuuryoFl_SelectedIndexChanged(Nothing, Nothing)
        'システム
        lblMntYmd.Text = ""                     '年月日
        lblInpman.Text = ""                     '入力者
        ' This "0回" caption is the format KousinSirsk strips back to the number 0.
        lblCnter.Text = "0回"

        If FK01.gunyGAIKOKU_RIYO = 0 Then
            '外国使用しない
            lblGaikoku_Title.Visible = False
            Me.pnlGaikoku.Visible = False
            lblTukaCd_Title.Visible = False
            Me.txtTukaCd.Visible = False
            Me.txtAdr3.Visible = False
            Me.txtAdr4.Visible = False
        End If

        ' Unlike KousinSirsk, this calls Initialize with True. The honorific and all three tax
        ' combos are then set from its result, so the tax method chosen by the Select above is
        ' replaced here. InitKobetuModified runs last, which makes these defaults the baseline for
        ' later change checks.
        Call sirsk_Init.Initialize(True)        '個別項目初期化

        '敬称 
        cboKeisyoNm.Text = sirsk_Init.KEISYO_NM  '敬称
        '消費税課税方式 （複数以上がくるる可能性があるため）
        FK04.FK04_GetComboSelectIndex(cboTaxProcFl, CStr(sirsk_Init.TAX_PROC_FL))      '消費税課税方式
        '消費税端数処理区分 
        FK04.FK04_GetComboSelectIndex(cboTaxHsuFl, CStr(sirsk_Init.TAX_HSU_FL))        '消費税端数処理区分
        '金額端数処理区分 
        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(sirsk_Init.KNG_HSU_FL))            '金額端数処理区分

        '個別項目変更check用   ------------------start
        Call Me.InitKobetuModified()
        '個別項目変更check用   ------------------end
    End Sub

End Class
