' Builds the two halves of a purchase-data extraction query from the shared search criteria in
' m_Joken. MakeJoinTblSQL returns the table list: header H, detail B, supplier SK and slip-type DN
' joined inner, plus lookup masters joined left, each restricted to the company code
' FK01.gstrKaiCd. MakeJokenSQL returns the filter text, built only from criteria that are set or
' that narrow a group of check options. Its predicates use the aliases H, B, SK, HN, DN, SirTN and
' KESI, so the two methods must stay in step whenever an alias or join is renamed or dropped.
Imports MiteRio.FK01
Imports MiteRio.MDL_LS03_Main

Partial Module CellDefinitions
#Region "仕入データ抽出SQL文字列の作成"

    '---------------------------------------------------------------------
    '機能 :WHERE句以降（条件）
    '
    'PI_Nasi_KesiJoken 消込条件がなしならTrue、ありならFalse
    '---------------------------------------------------------------------
    Public Function MakeJokenSQL(PI_Nasi_KesiJoken As Boolean) As String
        ' Every fragment appended below ends in "AND", so the finished text is never a complete
        ' expression on its own; something has to follow the last AND.
        Dim sb As New System.Text.StringBuilder

        ' Everything inside this block reads the module-level criteria; nothing in m_Joken is
        ' changed here.
        With m_Joken

            'ベースにかぶる抽出条件
            '備考欄区分はコードで設定すること
            '伝区=装備費（190）は何が来ても表示しない
            sb.AppendLine("B.DENKU_CD <> '190' AND ")
            ' Slip type 190 is excluded unconditionally above, and 191 is excluded too when
            ' MeisaiMemo is off.
            If Not .MeisaiMemo Then
                '明細メモは非表示にするケース
                sb.AppendLine(" B.DENKU_CD <> '191' AND ")
            End If

            ' A filter is added only when reconciliation applies and the two options differ:
            ' KesiAll alone gives MIKESI_KIN = 0, KesiZan alone gives MIKESI_KIN <> 0, and both
            ' True or both False give nothing. These predicates use KESI, which MakeJoinTblSQL
            ' joins only when m_Joken.NeedKesiSyukei is True.
            If PI_Nasi_KesiJoken = False _
                AndAlso Not (.KesiAll = True And .KesiZan = True) Then  '消込 消込済のみ・消込残のみ指定があれば
                If .KesiAll = True Then
                    sb.AppendLine(" KESI.MIKESI_KIN = 0 AND ")
                ElseIf .KesiZan = True Then
                    sb.AppendLine(" KESI.MIKESI_KIN <> 0 AND ")
                End If
            End If

            ' Date bounds are quoted as entered, while slip-number bounds go through Com06_ForSql
            ' first; all are inclusive string comparisons.
            If .DenYmdFr <> "" Then sb.AppendLine("H.DEN_YMD >= '" & .DenYmdFr & "' AND ")
            If .DenYmdTo <> "" Then sb.AppendLine("H.DEN_YMD <= '" & .DenYmdTo & "' AND ")
            If .DenNoFr <> "" Then sb.AppendLine("H.DEN_NO >= '" & Com06_ForSql(.DenNoFr, False) & "' AND ")
            If .DenNoTo <> "" Then sb.AppendLine("H.DEN_NO <= '" & Com06_ForSql(.DenNoTo, False) & "' AND ")


            '取引区分
            If .Torihiki_Kake = False Or .Torihiki_Miha = False Or .Torihiki_Gen = False Or .Torihiki_Mae = False Then   '4つとも指定があればの条件

                ' Entered when at least one of the four trade options is off, and collects an OR
                ' list of the ones still on. Example: Kake and Gen on, Miha and Mae off gives "(
                ' (H.GENKAKE_FL = 1 AND B.DENKU_CD <> '114') OR H.GENKAKE_FL = 2 ) AND".
                Dim torihiki_jyouken As New System.Text.StringBuilder
                torihiki_jyouken.Length = 0

                If .Torihiki_Kake = True Then        '掛計
                    ' Slip type 114 is kept out of this branch because it belongs to the Miha list
                    ' below, so the two options never select the same row.
                    torihiki_jyouken.AppendLine(" (H.GENKAKE_FL = " & 1 & " AND B.DENKU_CD <> '114') ")
                End If
                If .Torihiki_Miha = True Then        '未払
                    ' " OR " goes in only after an earlier entry, so the first entry has no
                    ' leading operator.
                    If torihiki_jyouken.Length <> 0 Then torihiki_jyouken.Append(" OR ")        'Orをつけとく
                    torihiki_jyouken.AppendLine(" B.DENKU_CD IN ('114', ")
                    torihiki_jyouken.AppendLine("   '965', ")
                    torihiki_jyouken.AppendLine("   '997')")
                End If
                If .Torihiki_Gen = True Then         '現金
                    If torihiki_jyouken.Length <> 0 Then torihiki_jyouken.Append(" OR ") 'Orをつけとく
                    torihiki_jyouken.AppendLine(" H.GENKAKE_FL = " & 2 & " ")
                End If
                If .Torihiki_Mae = True Then         '前受金相殺
                    If torihiki_jyouken.Length <> 0 Then torihiki_jyouken.Append(" OR ") 'Orをつけとく
                    torihiki_jyouken.AppendLine(" H.GENKAKE_FL = " & 3 & " ")
                End If
                ' With all four options off the list stays empty and no condition is added, so the
                ' result is the same as with all four on.
                If torihiki_jyouken.Length <> 0 Then sb.Append("(" & torihiki_jyouken.ToString & ") AND ")

            End If

            '計上済
            If .KeijoOn = False Or .KeijoOff = False Then   'どっちもがONであることが普通だから片方がOFFならば条件追加
                ' Only one of the two options being True narrows the rows; with both False neither
                ' branch runs and every row passes.
                If .KeijoOn = True Then
                    sb.AppendLine("H.KEIJO_FL = " & 1 & " AND ")
                ElseIf .KeijoOff = True Then
                    sb.AppendLine("H.KEIJO_FL = " & 0 & " AND ")
                End If
            End If

            '事業所コード
            If .JigyouCd <> "" Then sb.AppendLine("H.JIGYOU_CD = '" & .JigyouCd & "' AND ")

            '部門コード
            If .BukaCd <> "" Then sb.AppendLine("H.BUKA_CD = '" & .BukaCd & "' AND ")

            '担当者コード
            If .TanCd <> "" Then sb.AppendLine("H.TAN_CD = '" & .TanCd & "' AND ")

            '仕入先コード
            If .SirskCd <> "" Then sb.AppendLine("H.SIRSK_CD = '" & .SirskCd & "' AND ")

            '直送先コード
            If .ChokusoCd <> "" Then sb.AppendLine("H.CHOKUSO_CD = '" & .ChokusoCd & "' AND ")

            '締日
            If .SimeYmd <> "" Then sb.AppendLine("H.SIME_YMD = '" & Com06_DDto99(.SimeYmd) & "' AND ")

            'ShipVia
            If .ShipVia_Like <> "" Then sb.AppendLine("(LOWER(H.SHIP_VIA) LIKE LOWER( N'%" & Com06_ForSql(.ShipVia_Like, False) & "%')) AND ")

            '通貨コード
            If .TukaCd <> "" Then sb.AppendLine("H.TUKA_CD = '" & .TukaCd & "' AND ")

            'レート
            If .RateFr <> "" Then sb.AppendLine("H.RATE >= " & .RateFr & " AND ")
            ' Rate bounds are inserted without quotes, so RateFr and RateTo must already be valid
            ' numeric text.
            If .RateTo <> "" Then sb.AppendLine("H.RATE <= " & .RateTo & " AND ")

            '配賦済まないもの
            If Not (.Haifu_Sumi = True And .Haifu_Mi = True) Then     'どっちでもなければ条件追加
                ' Applies unless both options are on. Haifu_Sumi on selects allocated rows; any
                ' other case, including both off, selects unallocated ones. Either way only
                ' SIR_DEN_TYPE_FL = 0 rows remain.
                If .Haifu_Sumi = True Then
                    sb.AppendLine("(H.SIR_DEN_TYPE_FL = " & 0 & " AND H.HAIFU_SUMI_FL= 1) AND")
                Else
                    sb.AppendLine("(H.SIR_DEN_TYPE_FL = " & 0 & " AND H.HAIFU_SUMI_FL= 0) AND")
                End If
            End If

            '仕入伝票区分
            If Not (.SirDenType_Sir = True And .SirDenType_ImportCost = True And .SirDenType_ExportCost = True) Then   'どっちでもなければ条件追加
                ' Builds an OR list of the slip kinds still selected, opening the parenthesis with
                ' the first one. Example: Sir and ExportCost on gives "(H.SIR_DEN_TYPE_FL = 0 OR
                ' H.SIR_DEN_TYPE_FL = 2 ) AND".
                Dim sirDenTypeSB As New System.Text.StringBuilder
                sirDenTypeSB.Length = 0

                If .SirDenType_Sir = True Then
                    If sirDenTypeSB.Length = 0 Then sirDenTypeSB.Append("(")
                    sirDenTypeSB.AppendLine("H.SIR_DEN_TYPE_FL = " & 0 & "  ")
                End If

                If .SirDenType_ImportCost = True Then
                    If sirDenTypeSB.Length = 0 Then
                        sirDenTypeSB.Append("(")
                    Else
                        sirDenTypeSB.Append(" OR ")
                    End If
                    sirDenTypeSB.AppendLine("H.SIR_DEN_TYPE_FL = " & 1 & "  ")
                End If

                If .SirDenType_ExportCost = True Then
                    If sirDenTypeSB.Length = 0 Then
                        sirDenTypeSB.Append("(")
                    Else
                        sirDenTypeSB.Append(" OR ")
                    End If
                    sirDenTypeSB.AppendLine("H.SIR_DEN_TYPE_FL = " & 2 & "  ")
                End If

                ' The closing parenthesis and AND go in only if an option was selected; with all
                ' three off, no condition is added.
                If sirDenTypeSB.Length <> 0 Then
                    sirDenTypeSB.Append(" ) AND ")
                    sb.AppendLine(sirDenTypeSB.ToString)
                End If
            End If

            '御担当
            If .Gotantou_Like <> "" Then sb.AppendLine("(LOWER(H.GOTANTOU) LIKE LOWER( N'%" & Com06_ForSql(.Gotantou_Like, False) & "%')) AND ")

            '地区コード
            If .TikuCd <> "" Then sb.AppendLine("H.TIKU_CD = '" & .TikuCd & "' AND ")

            '件名
            If .Kenmei_Like <> "" Then sb.AppendLine("LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%') AND ")

            '摘要
            If .Tekiyou_Like <> "" Then sb.AppendLine("(LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")

            'メモ1
            If .Memo_Like <> "" Then sb.AppendLine("(LOWER(H.MEMO) LIKE LOWER( N'%" & Com06_ForSql(.Memo_Like, False) & "%')) AND ")

            '入力者コード
            If .InpmanCd <> "" Then sb.AppendLine("H.INPMAN = '" & .InpmanCd & "' AND ")

            '更新日
            If .ChgYmdFr <> "" Then sb.AppendLine("H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            ' The day bounds get the times 00:00:00 and 23:59:59 so that every change made on the
            ' end day is included.
            If .ChgYmdTo <> "" Then sb.AppendLine("H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")

            '伝票区分
            If .DenkuCd <> "" Then sb.AppendLine("B.DENKU_CD = '" & .DenkuCd & "' AND ")

            'ロケーション
            If .SoukoCd <> "" Then sb.AppendLine("B.SOUKO_CD = '" & .SoukoCd & "' AND ")

            '発注No
            If Trim(.HtuNoFr) <> "" Then sb.AppendLine("B.HTU_NO >= '" & Com06_ForSql(Trim(.HtuNoFr).PadLeft(9), False) & "' AND ")
            ' Both order-number bounds are trimmed and left-padded with spaces to 9 characters, so
            ' "25" becomes "       25" and sorts before "      100" in a string comparison.
            If Trim(.HtuNoTo) <> "" Then sb.AppendLine("B.HTU_NO <= '" & Com06_ForSql(Trim(.HtuNoTo).PadLeft(9), False) & "' AND ")

            '受注No
            If Trim(.JyuNoFr) <> "" Then sb.AppendLine("B.JYU_NO >= '" & Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
            ' Same trimming and 9-character padding as the order-number bounds above.
            If Trim(.JyuNoTo) <> "" Then sb.AppendLine("B.JYU_NO <= '" & Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")

            '品番
            If .HinCdFr <> "" Then sb.AppendLine("B.HIN_CD >= '" & Com06_ForSql(.HinCdFr, False) & "' AND ")
            If .HinCdTo <> "" Then sb.AppendLine("B.HIN_CD <= '" & Com06_ForSql(.HinCdTo, False) & "' AND ")

            '品名
            If .Hinmei_Like <> "" Then sb.AppendLine("(LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Hinmei_Like, False) & "%')) AND ")
            ' LOWER on both sides makes each LIKE case-insensitive, and the surrounding % signs
            ' make it a substring match. The N prefix keeps the literal Unicode. HinNm2_Like is
            ' matched against B.KIKAKU.
            If .HinNm2_Like <> "" Then sb.AppendLine("(LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm2_Like, False) & "%')) AND ")

            '品種コード
            If .HinSyuCd <> "" Then sb.AppendLine("B.HIN_SYU_CD = '" & .HinSyuCd & "' AND ")

            '課税区分
            If .KazeiCd <> "" Then sb.AppendLine("B.KAZEI_CD = '" & .KazeiCd & "' AND ")

            '販売期限
            If .SellByYmdFr <> "" Then sb.AppendLine("B.SELL_BY_YMD >= '" & .SellByYmdFr & "' AND ")
            If .SellByYmdTo <> "" Then sb.AppendLine("B.SELL_BY_YMD <= '" & .SellByYmdTo & "' AND ")

            '入数
            If .IriSurFr <> "" Then sb.AppendLine("B.IRI_SUR >= " & .IriSurFr & " AND ")
            If .IriSurTo <> "" Then sb.AppendLine("B.IRI_SUR <= " & .IriSurTo & " AND ")

            'ケース(入数)
            If .CaseSurFr <> "" Then sb.AppendLine("B.CASE_SUR >= " & .CaseSurFr & " AND ")
            If .CaseSurTo <> "" Then sb.AppendLine("B.CASE_SUR <= " & .CaseSurTo & " AND ")

            '数量
            If .SurFr <> "" Then sb.AppendLine("B.SUR >= " & .SurFr & " AND ")
            ' Quantity, price and amount bounds, like the other numeric ranges here, are inserted
            ' unquoted and compared inclusively.
            If .SurTo <> "" Then sb.AppendLine("B.SUR <= " & .SurTo & " AND ")

            '単価
            If .TankaFr <> "" Then sb.AppendLine("B.TANKA >= " & .TankaFr & " AND ")
            If .TankaTo <> "" Then sb.AppendLine("B.TANKA <= " & .TankaTo & " AND ")

            '金額
            If .KinFr <> "" Then sb.AppendLine("B.KIN >= " & .KinFr & " AND ")
            If .KinTo <> "" Then sb.AppendLine("B.KIN <= " & .KinTo & " AND ")

            '外貨単価
            If .GaiTankaFr <> "" Then sb.AppendLine("B.GAI_TANKA >= " & .GaiTankaFr & " AND ")
            If .GaiTankaTo <> "" Then sb.AppendLine("B.GAI_TANKA <= " & .GaiTankaTo & " AND ")

            '外貨金額
            If .GaiKinFr <> "" Then sb.AppendLine("B.GAI_KIN >= " & .GaiKinFr & " AND ")
            If .GaiKinTo <> "" Then sb.AppendLine("B.GAI_KIN <= " & .GaiKinTo & " AND ")

            'ロットNo
            If .LotNoFr <> "" Then sb.AppendLine("B.LOT_NO >= '" & Com06_ForSql(.LotNoFr, False) & "' AND ")
            If .LotNoTo <> "" Then sb.AppendLine("B.LOT_NO <= '" & Com06_ForSql(.LotNoTo, False) & "' AND ")

            'ロット連番
            If .LotRenbanFr <> "" Then sb.AppendLine("B.LOT_RENBAN >= " & .LotRenbanFr & " AND ")
            If .LotRenbanTo <> "" Then sb.AppendLine("B.LOT_RENBAN <= " & .LotRenbanTo & " AND ")

            '備考（包含）
            If .Bikou_Like <> "" Then
                ' Matches when either remark column contains the text; the outer parentheses keep
                ' the OR from escaping the AND chain.
                sb.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR ")
                sb.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            'マーク
            If .Mark <> "" Then sb.AppendLine("B.CHECK_MK = " & .Mark & " AND ")

            '仕入先分類区分
            If .SirskKbn1 <> "" Then sb.AppendLine("SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND ")
            ' Supplier classification filters go through Com06_ForSql, while the classification
            ' codes below are inserted as entered.
            If .SirskKbn2 <> "" Then sb.AppendLine("SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND ")
            If .SirskKbn3 <> "" Then sb.AppendLine("SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND ")
            If .SirskKbn4 <> "" Then sb.AppendLine("SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND ")
            If .SirskKbn5 <> "" Then sb.AppendLine("SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND ")

            '仕入先分類コード
            If .SirskBnrCd1 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD1 = '" & .SirskBnrCd1 & "' AND ")
            ' These match SK directly, so the SKB aliases joined in MakeJoinTblSQL are not needed
            ' for filtering.
            If .SirskBnrCd2 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD2 = '" & .SirskBnrCd2 & "' AND ")
            If .SirskBnrCd3 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD3 = '" & .SirskBnrCd3 & "' AND ")
            If .SirskBnrCd4 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD4 = '" & .SirskBnrCd4 & "' AND ")
            If .SirskBnrCd5 <> "" Then sb.AppendLine(" SK.SIRSK_BNR_CD5 = '" & .SirskBnrCd5 & "' AND ")

            '仕入先締日
            If .SirskSime <> "" Then
                ' "0" and "00" both become '0', so either entry matches the same suppliers; any
                ' other value, such as "25", is used as entered.
                If .SirskSime = "0" Or .SirskSime = "00" Then
                    sb.AppendLine("SK.SIME_YMD1 = '0' AND ")
                Else
                    sb.AppendLine("SK.SIME_YMD1 = '" & .SirskSime & "' AND ")
                End If
            End If

            '仕入先事業所コード
            If .SirJigyouCd <> "" Then sb.AppendLine("SK.JIGYOU_CD = '" & .SirJigyouCd & "' AND ")

            '仕入先部門コード
            If .SirBukaCd <> "" Then sb.AppendLine("SirTN.BUKA_CD = '" & .SirBukaCd & "' AND ")

            '仕入先担当者コード
            If .SirTanCd <> "" Then sb.AppendLine("SK.EIG_TNT_CD = '" & .SirTanCd & "' AND ")

            'かいしゃ内外判定区分
            If .GaikokuFl_Uti = False Or .GaikokuFl_Soto = False Then    'どっちでもなければ条件へ投入
                ' GaikokuFl_Uti alone gives 0 and GaikokuFl_Soto alone gives 1; both on or both
                ' off add no condition.
                If .GaikokuFl_Uti = True Then
                    sb.AppendLine("SK.GAIKOKU_FL = " & 0 & " AND ")
                ElseIf .GaikokuFl_Soto = True Then
                    sb.AppendLine("SK.GAIKOKU_FL = " & 1 & " AND ")
                End If
            End If

            '品分類区分
            If .HinKbn1 <> "" Then sb.AppendLine("HN.HIN_KBN1 = '" & Com06_ForSql(.HinKbn1, False) & "' AND ")
            ' Item classification filters use HN, which is left-joined, so a detail row with no
            ' item-master match has NULL columns and fails any of these equalities.
            If .HinKbn2 <> "" Then sb.AppendLine("HN.HIN_KBN2 = '" & Com06_ForSql(.HinKbn2, False) & "' AND ")
            If .HinKbn3 <> "" Then sb.AppendLine("HN.HIN_KBN3 = '" & Com06_ForSql(.HinKbn3, False) & "' AND ")
            If .HinKbn4 <> "" Then sb.AppendLine("HN.HIN_KBN4 = '" & Com06_ForSql(.HinKbn4, False) & "' AND ")
            If .HinKbn5 <> "" Then sb.AppendLine("HN.HIN_KBN5 = '" & Com06_ForSql(.HinKbn5, False) & "' AND ")

            '品分類コード
            If .HinBnrCd1 <> "" Then sb.AppendLine("HN.HIN_BNR_CD1 = '" & .HinBnrCd1 & "' AND ")
            ' Item classification codes 1 to 6 are matched as entered, without Com06_ForSql.
            If .HinBnrCd2 <> "" Then sb.AppendLine("HN.HIN_BNR_CD2 = '" & .HinBnrCd2 & "' AND ")
            If .HinBnrCd3 <> "" Then sb.AppendLine("HN.HIN_BNR_CD3 = '" & .HinBnrCd3 & "' AND ")
            If .HinBnrCd4 <> "" Then sb.AppendLine(" HN.HIN_BNR_CD4 = '" & .HinBnrCd4 & "' AND ")
            If .HinBnrCd5 <> "" Then sb.AppendLine(" HN.HIN_BNR_CD5 = '" & .HinBnrCd5 & "' AND ")
            If .HinBnrCd6 <> "" Then sb.AppendLine(" HN.HIN_BNR_CD6 = '" & .HinBnrCd6 & "' AND ")

            '税区分条件
            If .ZeiKomi = False Then
                '外税の場合
                sb.AppendLine(" NOT DN.ZEIDEN_FL = " & 1 & " AND ")
            Else
                ' When ZeiKomi is off, every row whose slip type is a tax slip is dropped. When it
                ' is on and the method is Gyou, only tax-slip rows with both ZEIOFF and ZEI at
                ' zero are dropped; any other method adds no condition.
                Select Case .ZeiSyutuHou
                    Case FKDef.genmZeiSansyutu.Gyou
                        sb.AppendLine(" NOT (DN.ZEIDEN_FL = " & 1 & " AND B.ZEIOFF = 0 AND B.ZEI = 0 ) AND ")
                    Case Else
                        '行番号毎抽出の場合
                End Select
            End If

        End With

        ' The text is never empty, because the slip-type 190 exclusion is always written first.
        MakeJokenSQL = sb.ToString

    End Function

    ''' <summary>
    ''' Returns the table list for the same query. Each joined table is tied to the current company
    ''' through FK01.gstrKaiCd, and the aliases defined here are the ones MakeJokenSQL refers to.
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        Dim sb As New System.Text.StringBuilder
        '基本ヘッダ
        sb.AppendLine("D31_SIR_HD AS H ")
        '基本明細
        sb.AppendLine("INNER JOIN D32_SIR_BD AS B ON ")
        ' The inner joins to B, SK and DN drop any header or detail whose supplier or slip type
        ' has no master row for this company.
        sb.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '仕入先マスタ
        sb.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
        sb.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '伝区マスタ
        sb.AppendLine("INNER JOIN C06_DENKU AS DN ON ")
        sb.AppendLine(" DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '消込み集計（『'0'=消込済のみ』と'『2'=消込見込残のみ』指定のとき）
        If m_Joken.NeedKesiSyukei Then
            ' The work table is matched per detail line and per terminal through FK01.gstrTanmatu,
            ' so only the current terminal's rows are seen. This join exists only when
            ' NeedKesiSyukei is True.
            sb.AppendLine("LEFT JOIN WLS03_SIR_MIKESI AS KESI ON ")
            sb.AppendLine(" KESI.DATA_NO = B.DATA_NO AND KESI.MEI_SEQ = B.MEI_SEQ AND ")
            sb.AppendLine(" KESI.TANID = '" & FK01.gstrTanmatu & "' AND KESI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        End If
        '担当者
        sb.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '請求先
        sb.AppendLine("LEFT JOIN M42_SIRSK AS SEQ ON SEQ.SIRSK_CD = H.SIHSK_CD AND SEQ.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '直送先
        sb.AppendLine("LEFT JOIN M34_CHOKUSOSAKI AS CS ON CS.CHOKUSO_CD = H.CHOKUSO_CD AND CS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '地区
        sb.AppendLine("LEFT JOIN M27_TIKU AS TI ON  TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '品種
        sb.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON  HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '倉庫
        sb.AppendLine("LEFT JOIN M50_SOUKO AS SO ON  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '品
        sb.AppendLine("LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '品分類
        For i As Integer = 1 To 6
            ' Generates aliases HNB1 to HNB6. For i = 2 this gives "LEFT JOIN M51_HIN_BNR AS HNB2
            ' ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 ...". These joins
            ' depend on HN, so they must come after it.
            sb.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & i & " ON  HNB" & i & ".HIN_BNR_KBN = '" & i & "' AND " & " HNB" & i & ".HIN_BNR_CD = HN.HIN_BNR_CD" & i & " AND HNB" & i & ".KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        Next
        '仕入先分類
        For i As Integer = 1 To 5
            ' Same pattern against SK, giving aliases SKB1 to SKB5 from SK.SIRSK_BNR_CD1 to
            ' SK.SIRSK_BNR_CD5.
            sb.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & i & " ON  SKB" & i & ".SIRSK_BNR_KBN = '" & i & "' AND " & " SKB" & i & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & i & " AND SKB" & i & ".KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        Next
        '課税区分
        sb.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON " & " KZ.ZEIBUN = 2 AND KZ.KAZEI = B.KAZEI_CD ")
        '受注明細
        sb.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON JB.JDATA_NO = B.JDATA_NO AND JB.JMEI_SEQ = B.JMEI_SEQ AND JB.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
        '担当者（仕入先に設定されている担当者名）
        sb.AppendLine("LEFT JOIN M29_TANTO AS SirTN ON SirTN.TAN_CD = SK.EIG_TNT_CD AND SirTN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        ' The text starts with the table name itself and has no FROM keyword. The SirTN join just
        ' above has to stay, because MakeJokenSQL filters on SirTN.BUKA_CD.
        Return sb.ToString

    End Function

#End Region

End Module
