' Turns the rows of the purchase detail grid spd1_Main back into records in m_SirNew.Bd, one
' record per block of m_SpdInfo.DanSuu grid rows. Rows that carry a detail sequence number start
' from the matching record in m_SirOld.Bd, so fields not read from the grid keep their loaded
' values; rows with sequence 0 start from an initialized record. Each record gets its grid values,
' any unit price that must be derived, tax-exclusive and display unit prices, and an update
' instruction (Add, Upd, Del or Skip). m_SirOld.Bd must already hold the records the grid was
' filled from, and m_SpdInfo.Fld must map each field number to a row offset (Dan) and column
' (Retu) inside a block. The result is 0 on success or -255 with a message in PO_ErrMsg.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '画面内で扱う情報

    '登録対象を示す情報

    '仕入伝票ヘッダー


    '---------------------------------------------------------------------------------------------------------------------------------------------
    'スプレッド行番号⇔データ項目名リスト

    '★520
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the whole loop finishes, so both the GoTo exit and the Catch path
        ' return -255.
        Dim In_RetIdx As Integer = -255 '戻り番号
        Dim In_RowIdx As Integer              '読み込み行
        Dim Max_Row As Integer
        ' One record variable is reused for every block; each pass either initializes it or
        ' reloads it from m_SirOld.Bd before filling it.
        Dim Lo_SirBd As New CLS_D31_Sir.gtypSirBd
        Dim In_MeiSeq As Integer              '明細SEQ
        Dim lngIdx As Integer
        Dim intM As Integer
        Dim Lo_Idx As Integer
        Dim strWk As String
        Dim LO_TANKA As Decimal

        Try
            PO_ErrMsg = ""

            '読込時の情報をクリア
            m_SirNew.Bd.Clear()

            ' Index of the last grid row. When row adding is allowed, the trailing blank input
            ' block of DanSuu rows is excluded so it is not read as a detail.
            Max_Row = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd = True Then      '16/08/24 IsRowAdd →　RowAdd に修正
                Max_Row = Max_Row - m_SpdInfo.DanSuu
            End If

            '-----------------------------------------------------------------
            '読み込み制御処理開始
            '-----------------------------------------------------------------
            With m_SpdInfo
                ' Each pass reads one detail block that starts at In_RowIdx. Example: RowCount 10,
                ' DanSuu 2, RowAdd True gives Max_Row 9-2=7 and starts 0,2,4,6, so rows 8-9 are
                ' skipped.
                For In_RowIdx = 0 To Max_Row - .DanSuu + 1 Step .DanSuu

                    '->リストに読込みSEQをセットする
                    In_MeiSeq = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(32).Dan, .Fld(32).Retu)

                    ' Sequence 0 marks a row entered on screen and not loaded from the old list.
                    If In_MeiSeq = 0 Then
                        Lo_SirBd.Initialize()
                    Else
                        ' Linear search of the loaded list for the record with the same MEI_SEQ;
                        ' -1 means not found.
                        lngIdx = -1
                        For intM = 0 To m_SirOld.Bd.Count - 1
                            If m_SirOld.Bd(intM).MEI_SEQ = In_MeiSeq Then
                                lngIdx = intM
                                Exit For
                            End If
                        Next

                        ' A grid row whose sequence has no loaded record stops the whole read with
                        ' an error. Records already added to m_SirNew.Bd stay there.
                        If lngIdx = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbNewLine & _
                                        "明細SEQ＝" & CStr(In_MeiSeq) & "のデータが読み込み時のリスト内に見つかりません。"
                            GoTo ExitSub
                        End If
                        ' Starting from the loaded record keeps fields that are never read from
                        ' the grid, such as HAIFU_KIN, at their loaded values.
                        Lo_SirBd = m_SirOld.Bd(lngIdx)
                    End If

                    ' The delete check drives the update instruction chosen at the end of the
                    ' loop.
                    Lo_SirBd.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, In_RowIdx + .Fld(0).Dan, .Fld(0).Retu)       '削除チェック

                    '->行No取得
                    With spd1_Main.RowHeader.Cells(In_RowIdx, 0)
                        ' The line number comes from the row header of the block's first row; a
                        ' blank or non-numeric header gives 0.
                        If IsNumeric(.Value) = True Then
                            Lo_SirBd.LINE_NO = CInt(.Value)
                        Else
                            Lo_SirBd.LINE_NO = 0
                        End If
                    End With

                    Lo_SirBd.HDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(33).Dan, .Fld(33).Retu)       'イベントＳＥＱ
                    Lo_SirBd.HTU_NO = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(1).Dan, .Fld(1).Retu)       '納品書番号・データＳＥＱのコード
                    Lo_SirBd.CNTER_Htu = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(34).Dan, .Fld(34).Retu)       'カウンターＳＥＱ(納品書番号用)
                    Lo_SirBd.HMEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(35).Dan, .Fld(35).Retu)     '発注データ用トランSEQ
                    Lo_SirBd.HLINE_NO = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(2).Dan, .Fld(2).Retu)       '伝票行番号
                    Lo_SirBd.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(38).Dan, .Fld(38).Retu)       '伝発区分コード

                    Lo_SirBd.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(3).Dan, .Fld(3).Retu)       '伝発区分名
                    ' The slip-type code picks an entry in m_DenkuSir, and that entry's
                    ' TANKA_UPD_FL is copied, so the code read from the grid must resolve to an
                    ' index there.
                    Lo_Idx = FK07_GetDenkuIdx(m_DenkuSir, Lo_SirBd.DENKU_CD)
                    Lo_SirBd.TANKA_UPD_FL = m_DenkuSir(Lo_Idx).TANKA_UPD_FL   '単価反映区分
                    Lo_SirBd.NYUUKA_FL = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(56).Dan, .Fld(56).Retu)       '入荷フラグ 
                    Lo_SirBd.HIN_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(4).Dan, .Fld(4).Retu)           '品番
                    Lo_SirBd.HIN_NM1 = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(5).Dan, .Fld(5).Retu).Trim     '品名
                    Lo_SirBd.KIKAKU = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(6).Dan, .Fld(6).Retu).Trim     '規格
                    ' Warehouse fields are read only when warehouse use is enabled. Otherwise they
                    ' keep the loaded or initialized values.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        Lo_SirBd.SOUKO_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(7).Dan, .Fld(7).Retu)      '倉庫コード
                        Lo_SirBd.SOUKO_RM = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(8).Dan, .Fld(8).Retu)      '倉庫名
                        Lo_SirBd.Sou_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(39).Dan, .Fld(39).Retu)      '倉庫事業所コード
                    End If
                    Lo_SirBd.LOT_NO = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(9).Dan, .Fld(9).Retu).Trim        'ＬＯＴ－ＮＯ
                    ' Lot serial is read as text, so a blank or non-numeric cell gives 0 instead
                    ' of failing.
                    strWk = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(10).Dan, .Fld(10).Retu)
                    If IsNumeric(strWk) = True Then
                        Lo_SirBd.LOT_RENBAN = CInt(strWk)
                    Else
                        Lo_SirBd.LOT_RENBAN = 0
                    End If
                    Lo_SirBd.SELL_BY_YMD = SpdComm.GetCellValue_Date(spd1_Main, In_RowIdx + .Fld(11).Dan, .Fld(11).Retu).Trim       '賞味期限
                    ' G_TANKA_FL selects the pricing mode below: "K" treats the unit price as per
                    ' weight, any other value as per quantity.
                    Lo_SirBd.G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(12).Dan, .Fld(12).Retu).Trim       '外貨単価フラグ

                    '入数/ケース
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        ' Pieces per case and case count are read only when that feature is
                        ' enabled, as with warehouse.
                        Lo_SirBd.IRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(13).Dan, .Fld(13).Retu) '入数
                        Lo_SirBd.CASE_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(14).Dan, .Fld(14).Retu)      'ケース数
                    End If
                    Lo_SirBd.JUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(16).Dan, .Fld(16).Retu)       '重量
                    Lo_SirBd.SUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(15).Dan, .Fld(15).Retu)       '数量
                    Lo_SirBd.TANI_NM = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(18).Dan, .Fld(18).Retu)       '単位名
                    Lo_SirBd.TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(22).Dan, .Fld(22).Retu)       '単価
                    Lo_SirBd.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(23).Dan, .Fld(23).Retu)       '金額
                    Lo_SirBd.GAI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(19).Dan, .Fld(19).Retu)       '外貨単価
                    Lo_SirBd.GAI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(20).Dan, .Fld(20).Retu)       '外貨金額
                    ' When an amount exists but no unit price was entered, the unit price is
                    ' derived from the amount. Example: KIN 1000, SUR 3, mode not "K" gives
                    ' 1000/3, rounded to gKetaTANKA_SYOSU_CALC places with the KNG_HSU_FL
                    ' rounding.
                    If Lo_SirBd.TANKA = 0 AndAlso Lo_SirBd.KIN <> 0 Then
                        ' In "K" mode the amount is divided by weight; a zero weight gives a unit
                        ' price of 0 and avoids a divide by zero.
                        If Lo_SirBd.G_TANKA_FL = "K" Then '（単価円）
                            '3桁表示から小数点表示へ変更（K）
                            If Lo_SirBd.JUR = Decimal.Zero Then
                                LO_TANKA = 0
                            Else
                                LO_TANKA = Com07_RoundDecimal(Lo_SirBd.KIN / Lo_SirBd.JUR, gKetaTANKA_SYOSU_CALC, m_Sirsk.KNG_HSU_FL, True)
                            End If
                            Lo_SirBd.TANKA = LO_TANKA

                        Else
                            '3桁表示から小数点表示へ変更（G）
                            If Lo_SirBd.SUR = Decimal.Zero Then
                                ' Zero quantity gives 0 and avoids a divide by zero.
                                LO_TANKA = 0
                            Else
                                LO_TANKA = Com07_RoundDecimal(Lo_SirBd.KIN / Lo_SirBd.SUR, gKetaTANKA_SYOSU_CALC, m_Sirsk.KNG_HSU_FL, True)
                            End If
                            Lo_SirBd.TANKA = LO_TANKA
                        End If
                    End If

                    '備考
                    Lo_SirBd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(24).Dan, .Fld(24).Retu).Trim             '備考
                    Lo_SirBd.BIKOU2 = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(25).Dan, .Fld(25).Retu).Trim            '備考２
                    Lo_SirBd.JDATA_NO = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(36).Dan, .Fld(36).Retu)             '発注データNo
                    Lo_SirBd.JYU_NO = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(26).Dan, .Fld(26).Retu)               '発注書No
                    Lo_SirBd.JMEI_SEQ = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(37).Dan, .Fld(37).Retu)            '明細SEQNO
                    Lo_SirBd.JLINE_NO = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(27).Dan, .Fld(27).Retu)            '明細行番号
                    ' The checkbox is stored as 1 or 0.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, In_RowIdx + .Fld(28).Dan, .Fld(28).Retu) Then            '処理チェックマーク
                        Lo_SirBd.CHECK_MK = 1
                    Else
                        Lo_SirBd.CHECK_MK = 0
                    End If

                    '課税区分
                    Lo_SirBd.KAZEI_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(40).Dan, .Fld(40).Retu)              '課税区分コード
                    Lo_SirBd.KAZEI_RM = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(29).Dan, .Fld(29).Retu)              '課税区分名
                    ' ZEIRIT is a whole-number percentage and is used below as 100 + ZEIRIT.
                    Lo_SirBd.ZEIRIT = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(41).Dan, .Fld(41).Retu)               '税率

                    '消費税
                    Lo_SirBd.ZEIOFF = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(42).Dan, .Fld(42).Retu)               '税抜金額
                    Lo_SirBd.ZEI = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(43).Dan, .Fld(43).Retu)               '消費税金額
                    ' The bulk tax amount is always reset to zero here, whatever the loaded record
                    ' held.
                    Lo_SirBd.IKKATUZEI = Decimal.Zero                                                              '一括税転嫁額

                    'その他納品明細
                    Lo_SirBd.NyuukaCnt_Other = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(57).Dan, .Fld(57).Retu)              '入荷ﾁｪｯｸ件数（その他）
                    ' The "other" arrival and delivery totals are copied from hidden grid columns
                    ' so they can be written back with the record.
                    Lo_SirBd.NyuukaSur_Other = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(58).Dan, .Fld(58).Retu)              '入荷数量（その他）
                    Lo_SirBd.NyuukaJur_Other = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(59).Dan, .Fld(59).Retu)              '入荷重量（その他）
                    Lo_SirBd.NyuukaKin_Other = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(60).Dan, .Fld(60).Retu)              '入荷金額（その他）
                    Lo_SirBd.HMeiNoukiYmd = SpdComm.GetCellValue_Date(spd1_Main, In_RowIdx + .Fld(61).Dan, .Fld(61).Retu)                    '納期（その他）
                    Lo_SirBd.HtuSur = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(62).Dan, .Fld(62).Retu)              '納品数（その他）
                    Lo_SirBd.HtuJur = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(63).Dan, .Fld(63).Retu)              '納品重量（その他）
                    Lo_SirBd.HtuKin = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(64).Dan, .Fld(64).Retu)              '納品金額（その他）

                    '品種項目の設定 2006/09/13 →　品種マスタの情報は伝票作成時の物として履歴を残す為関連データも転記する
                    Lo_SirBd.HIN_SYU_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(44).Dan, .Fld(44).Retu)              '品種コード
                    ' Item-type master values are copied from the grid so the record keeps them as
                    ' they were when the slip was made.
                    Lo_SirBd.HIN_SYU_BNR = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(45).Dan, .Fld(45).Retu)              '品種区分
                    Lo_SirBd.Hin_JIGYOU_CD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(46).Dan, .Fld(46).Retu)             '事業所コード
                    Lo_SirBd.Hin_SYOKEIHI_FL = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(47).Dan, .Fld(47).Retu)         '消耗品フラグ
                    Lo_SirBd.Hin_LOT_FL = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(48).Dan, .Fld(48).Retu)              'ロットフラグ
                    Lo_SirBd.Hin_TANI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(49).Dan, .Fld(49).Retu)           '単位重量
                    Lo_SirBd.Hin_HIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(50).Dan, .Fld(50).Retu)           '包含数
                    Lo_SirBd.Hin_ZAIKO_YOUHI = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(51).Dan, .Fld(51).Retu)         '在庫要否
                    Lo_SirBd.LotUriCnt = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(52).Dan, .Fld(52).Retu)              'ロット売数
                    Lo_SirBd.LotNskCnt = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(53).Dan, .Fld(53).Retu)              'ロット仕入数
                    Lo_SirBd.LotPrdCnt = SpdComm.GetCellValue_Integer(spd1_Main, In_RowIdx + .Fld(54).Dan, .Fld(54).Retu)              'ロット生産数
                    Lo_SirBd.LOT_IN_YMD = SpdComm.GetCellValue_String(spd1_Main, In_RowIdx + .Fld(55).Dan, .Fld(55).Retu)             '入荷日


                    '単位数量・単位重量の設定 2006/09/13
                    '品種マスタに単位重量がある場合には単位重量を採用する
                    Lo_SirBd.TANI_JUR = Lo_SirBd.Hin_TANI_JUR             '単位重量

                    '-画面単価等の単価定義-------------------------------------------------------------
                    '単価計算
                    If Lo_SirBd.G_TANKA_FL = "K" Then '（単価円）
                        ' In "K" mode the per-quantity tax-exclusive price comes from the
                        ' tax-exclusive amount. The per-weight price comes from TANKA, which is
                        ' per weight in this mode.
                        If Lo_SirBd.SUR = Decimal.Zero Then
                            Lo_SirBd.TANKA_ZEIOFF = Decimal.Zero
                        Else
                            Lo_SirBd.TANKA_ZEIOFF = Lo_SirBd.ZEIOFF / Lo_SirBd.SUR            '基本単価
                        End If

                        Lo_SirBd.TANKA_ZEIOFF = Com07_RoundDecimal(Lo_SirBd.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, m_Sirsk.KNG_HSU_FL, False)

                        ' Under slip-inclusive tax (DenUti) the entered price includes tax, so tax
                        ' is removed and rounded with TAX_HSU_FL. Example: TANKA 110, ZEIRIT 10
                        ' gives 110*100/110 = 100. Otherwise TANKA is used as it is.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            Lo_SirBd.JUR_TANKA_ZEIOFF = Lo_SirBd.TANKA * 100 / (100 + Lo_SirBd.ZEIRIT)
                            Lo_SirBd.JUR_TANKA_ZEIOFF = Com07_RoundDecimal(Lo_SirBd.JUR_TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, m_Sirsk.TAX_HSU_FL, False)          '基本単価
                        Else
                            Lo_SirBd.JUR_TANKA_ZEIOFF = Lo_SirBd.TANKA
                        End If

                    Else
                        ' This is the mirror of the "K" branch: TANKA is per quantity here, so it
                        ' gives TANKA_ZEIOFF directly, and the per-weight price comes from ZEIOFF
                        ' divided by weight.
                        If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                            Lo_SirBd.TANKA_ZEIOFF = Lo_SirBd.TANKA * 100 / (100 + Lo_SirBd.ZEIRIT)          '基本単価
                            Lo_SirBd.TANKA_ZEIOFF = Com07_RoundDecimal(Lo_SirBd.TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, m_Sirsk.TAX_HSU_FL, False)          '基本単価
                        Else
                            Lo_SirBd.TANKA_ZEIOFF = Lo_SirBd.TANKA
                        End If

                        ' Zero weight gives a zero per-weight price and avoids a divide by zero.
                        If Lo_SirBd.JUR = Decimal.Zero Then
                            Lo_SirBd.JUR_TANKA_ZEIOFF = Decimal.Zero
                        Else
                            Lo_SirBd.JUR_TANKA_ZEIOFF = Lo_SirBd.ZEIOFF / Lo_SirBd.JUR             '基本単価
                        End If

                        Lo_SirBd.JUR_TANKA_ZEIOFF = Com07_RoundDecimal(Lo_SirBd.JUR_TANKA_ZEIOFF, gKetaTANKA_SYOSU_CALC, m_Sirsk.KNG_HSU_FL, False)          '基本単価
                    End If

                    '表示単価の設定
                    '----------------------------------------------------------------------------------------------------------------------------------------------
                    If Lo_SirBd.G_TANKA_FL = "K" Then '（単価円）
                        ' The display column holds the price for the unit the mode prices by. The
                        ' other unit's display price is computed from (ZEIOFF + HAIFU_KIN) and
                        ' rounded to the display places gKetaTANKA_SYOSU_DISP.
                        Lo_SirBd.JUR_HAIFU_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(21).Dan, .Fld(21).Retu) '表示単価
                        If Lo_SirBd.SUR <> Decimal.Zero Then
                            Lo_SirBd.HAIFU_TANKA = Com07_RoundDecimal((Lo_SirBd.ZEIOFF + Lo_SirBd.HAIFU_KIN) / Lo_SirBd.SUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            Lo_SirBd.HAIFU_TANKA = Decimal.Zero
                        End If
                    Else
                        ' In quantity mode the display column fills HAIFU_TANKA, and the
                        ' per-weight display price is derived from weight.
                        Lo_SirBd.HAIFU_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, In_RowIdx + .Fld(21).Dan, .Fld(21).Retu) '表示単価
                        If Lo_SirBd.JUR <> Decimal.Zero Then
                            Lo_SirBd.JUR_HAIFU_TANKA = Com07_RoundDecimal((Lo_SirBd.ZEIOFF + Lo_SirBd.HAIFU_KIN) / Lo_SirBd.JUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)
                        Else
                            Lo_SirBd.JUR_HAIFU_TANKA = Decimal.Zero
                        End If

                    End If


                    ' Every record is stamped with the current input user. CNTER is set to -1
                    ' whether the record is new or loaded.
                    Lo_SirBd.INPMAN = gstrInpMan
                    Lo_SirBd.CNTER = -1            'カウンタＳＥＱ(伝票一覧用)

                    '-読込時指示-------------------------------------------------------------------------------
                    If In_MeiSeq = 0 Then
                        ' New and deleted gives Skip, so the row is never saved. New and not
                        ' deleted gives Add. A loaded row gives Del or Upd the same way.
                        If Lo_SirBd.DelChk = True Then
                            Lo_SirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Skip
                        Else
                            Lo_SirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
                        End If
                    Else
                        If Lo_SirBd.DelChk = True Then
                            Lo_SirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Del
                        Else
                            Lo_SirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Upd
                        End If
                    End If
                    '------------------------------------------------------------------------------------------

                    m_SirNew.Bd.Add(Lo_SirBd)
                Next
            End With

            '---------------------------------------------------------------------------------------------------------------------------------------------
            '読み込み制御処理終了
            '---------------------------------------------------------------------------------------------------------------------------------------------

            In_RetIdx = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message ends with this class and
            ' method name.
            Dim Lo_Frame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        Lo_Frame.GetMethod.ReflectedType.ToString() & vbNewLine & Lo_Frame.GetMethod.Name
        End Try

' Both the lookup failure and normal completion reach this point; only completion has set the
' result to 0.
ExitSub:
        Return In_RetIdx

    End Function

End Class
