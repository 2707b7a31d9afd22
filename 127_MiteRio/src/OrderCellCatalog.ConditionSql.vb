' Builds two SQL text fragments for a search over header rows (H) and detail rows (B) joined to
' master tables. MakeJoinTblSQL returns the table-and-join part: H inner-joined to B, TK and DN,
' then left-joined to the other master tables. MakeJokenSQL returns the condition part, read from
' the filter fields of MDL_LU06_Main.m_Joken. Its predicates use the aliases H, B, TK, HN, DN and
' TokTN, which only the join text defines, so the two are used together. Each predicate ends in
' "AND", and the caller has to finish the chain with another predicate.
Option Strict Off
Option Explicit On

Partial Module OrderCellCatalog

    '******************
    '*条件式作成
    '******************
    Public Function MakeJokenSQL() As String
        ' Each filter that is set adds one line ending in "AND ", so the result always ends with a
        ' dangling AND. This first line is unconditional, so the result is never empty even when
        ' no filter is set.
        Dim SQL As New System.Text.StringBuilder

        With MDL_LU06_Main.m_Joken

            '日付
            SQL.AppendLine(" B.DENKU_CD <> '490' AND ")
            ' With MeisaiMemo False, DENKU_CD 491 is excluded as well as 490. With it True, only
            ' 490 is excluded.
            If .MeisaiMemo = False Then
                SQL.AppendLine(" B.DENKU_CD <> '491' AND ")
            End If
            ' The date bounds are inserted as quoted text, so they compare as strings. An empty
            ' bound adds nothing, which leaves that side of the range open.
            If .DenYmdFr <> "" Then SQL.AppendLine(" H.DEN_YMD >= '" & .DenYmdFr & "' AND ")
            If .DenYmdTo <> "" Then SQL.AppendLine(" H.DEN_YMD <= '" & .DenYmdTo & "' AND ")
            If .NoukiYmdFr <> "" Then SQL.AppendLine("H.NOUKI_YMD >= '" & .NoukiYmdFr & "' AND ")
            If .NoukiYmdTo <> "" Then SQL.AppendLine("H.NOUKI_YMD <= '" & .NoukiYmdTo & "' AND ")
            If .MeiNoukiYmdFr <> "" Then SQL.AppendLine("B.NOUKI_YMD >= '" & .MeiNoukiYmdFr & "' AND ")
            If .MeiNoukiYmdTo <> "" Then SQL.AppendLine("B.NOUKI_YMD <= '" & .MeiNoukiYmdTo & "' AND ")

            '出荷
            Select Case .NouhinState
                ' Only Zan and Sumi filter on SYUKKA_FL. Any other NouhinState value adds no
                ' shipping predicate.
                Case OrderCellCatalog.enmJokenNouhin.Zan
                    SQL.AppendLine(" B.SYUKKA_FL <> " & CStr(1) & " AND ")
                Case OrderCellCatalog.enmJokenNouhin.Sumi
                    SQL.AppendLine(" B.SYUKKA_FL = " & CStr(1) & " AND ")
            End Select

            '伝票番号
            If Trim(.JyuNoFr) <> "" Then SQL.AppendLine(" H.JYU_NO >= '" & Com06_ForSql(.JyuNoFr, False) & "' AND ")
            ' Only the JyuNo bounds are trimmed before the empty check, so a blank-only value is
            ' ignored here. In the other fields it would still produce a predicate.
            If Trim(.JyuNoTo) <> "" Then SQL.AppendLine(" H.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")

            '事業所・担当者条件
            If .JigyouCd <> "" Then SQL.AppendLine(" H.JIGYOU_CD = '" & .JigyouCd & "' AND ")
            If .BukaCd <> "" Then SQL.AppendLine(" H.BUKA_CD = '" & .BukaCd & "' AND ")
            If .TanCd <> "" Then SQL.AppendLine(" H.TAN_CD = '" & .TanCd & "' AND ")

            '取引先条件
            If .TokskCd <> "" Then SQL.AppendLine(" H.TOKSK_CD = '" & .TokskCd & "' AND ")
            If .NounyuCd <> "" Then SQL.AppendLine(" H.NOUNYU_CD = '" & .NounyuCd & "' AND ")
            ' LOWER on both sides makes this a case-insensitive substring match, and the N prefix
            ' makes the pattern a Unicode literal. For example, "abc" becomes LOWER(H.SHIP_VIA)
            ' LIKE LOWER( N'%abc%').
            If .ShipVia_Like <> "" Then SQL.AppendLine("(LOWER(H.SHIP_VIA) LIKE LOWER( N'%" & Com06_ForSql(.ShipVia_Like, False) & "%')) AND ")
            If .VesselName_Like <> "" Then SQL.AppendLine("(LOWER(H.VESSEL_NAME) LIKE LOWER( N'%" & Com06_ForSql(.VesselName_Like, False) & "%')) AND ")

            '通貨条件
            If .TukaCd <> "" Then SQL.AppendLine("H.TUKA_CD = '" & .TukaCd & "' AND ")
            ' Numeric bounds are inserted without quotes, so the text must be a valid number. For
            ' example, RateFr "1.5" yields "H.RATE >= 1.5 AND".
            If .RateFr <> "" Then SQL.AppendLine("H.RATE >= " & .RateFr & " AND ")
            If .RateTo <> "" Then SQL.AppendLine("H.RATE <= " & .RateTo & " AND ")

            '御担当・得意先担当・建名・摘要・備考
            If .Gotantou_Like <> "" Then SQL.AppendLine(" (LOWER(H.GOTANTOU) LIKE LOWER( N'%" & Com06_ForSql(.Gotantou_Like, False) & "%')) AND ")
            If .TokskTno_Like <> "" Then SQL.AppendLine(" (LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(.TokskTno_Like, False) & "%')) AND ")
            If .TikuCd <> "" Then SQL.AppendLine(" H.TIKU_CD = '" & .TikuCd & "' AND ")
            If .Kenmei_Like <> "" Then SQL.AppendLine(" LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%') AND ")
            ' The same text is matched against TEKI_NM1 or TEKI_NM2. The outer parentheses keep
            ' the OR from breaking out of the AND chain.
            If .Tekiyou_Like <> "" Then SQL.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR" & _
                                                                " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            If .Memo_Like <> "" Then SQL.AppendLine(" (LOWER(H.MEMO) LIKE LOWER( N'%" & Com06_ForSql(.Memo_Like, False) & "%')) AND ")
            If .Busyo_Like <> "" Then SQL.AppendLine(" (LOWER(H.BUSYO_NM) LIKE LOWER( N'%" & Com06_ForSql(.Busyo_Like, False) & "%')) AND ")

            '取引区分
            If CInt(.Torihiki) <> 0 Then SQL.AppendLine("H.GENKAKE_FL = " & CStr(.Torihiki) & " And ")

            '入力者・チェックマーク
            If .InpmanCd <> "" Then SQL.AppendLine(" H.INPMAN = '" & .InpmanCd & "' AND ")

            '変更日
            If .ChgYmdFr <> "" Then SQL.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            ' Each change-date bound gets a time of day appended. The lower bound starts at
            ' 00:00:00 and the upper ends at 23:59:59, so the whole end day is included.
            If .ChgYmdTo <> "" Then SQL.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")

            '電伝区分・倉庫
            If .DenkuCd <> "" Then SQL.AppendLine(" B.DENKU_CD = '" & .DenkuCd & "' AND ")
            If .SoukoCd <> "" Then SQL.AppendLine(" B.SOUKO_CD = '" & .SoukoCd & "' AND ")

            '品物
            If .HinCdFr <> "" Then SQL.AppendLine(" B.HIN_CD >= '" & .HinCdFr & "' AND ")
            If .HinCdTo <> "" Then SQL.AppendLine(" B.HIN_CD <= '" & .HinCdTo & "' AND ")
            If .Hinmei_Like <> "" Then SQL.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Hinmei_Like, False) & "%')) AND ")
            If .HinNm2_Like <> "" Then SQL.AppendLine(" (LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm2_Like, False) & "%')) AND ")

            '入数・ケース数
            If .IriSurFr <> "" Then SQL.AppendLine("B.IRI_SUR >= " & .IriSurFr & " AND ")
            If .IriSurTo <> "" Then SQL.AppendLine("B.IRI_SUR <= " & .IriSurTo & " AND ")
            If .CaseSurFr <> "" Then SQL.AppendLine("B.CASE_SUR >= " & .CaseSurFr & " AND ")
            If .CaseSurTo <> "" Then SQL.AppendLine("B.CASE_SUR <= " & .CaseSurTo & " AND ")

            '品種・課税区分
            If .HinSyuCd <> "" Then SQL.AppendLine("B.HIN_SYU_CD = '" & .HinSyuCd & "' AND ")
            If .KazeiCd <> "" Then SQL.AppendLine("B.KAZEI_CD = '" & .KazeiCd & "' AND ")

            '重量・数量・単価・金額
            If .JurFr <> "" Then SQL.AppendLine("B.JUR >= " & .JurFr & " AND ")
            If .JurTo <> "" Then SQL.AppendLine("B.JUR <= " & .JurTo & " AND ")
            If .SurFr <> "" Then SQL.AppendLine(" B.SUR >= " & .SurFr & " AND ")
            If .SurTo <> "" Then SQL.AppendLine(" B.SUR <= " & .SurTo & " AND ")
            If .TankaFr <> "" Then SQL.AppendLine(" B.TANKA >= " & .TankaFr & " AND ")
            If .TankaTo <> "" Then SQL.AppendLine(" B.TANKA <= " & .TankaTo & " AND ")
            If .KinFr <> "" Then SQL.AppendLine(" B.KIN >= " & .KinFr & " AND ")
            If .KinTo <> "" Then SQL.AppendLine(" B.KIN <= " & .KinTo & " AND ")
            If .GaiTankaFr <> "" Then SQL.AppendLine("B.GAI_TANKA >= " & .GaiTankaFr & " AND ")
            If .GaiTankaTo <> "" Then SQL.AppendLine("B.GAI_TANKA <= " & .GaiTankaTo & " AND ")
            If .GaiKinFr <> "" Then SQL.AppendLine("B.GAI_KIN >= " & .GaiKinFr & " AND ")
            If .GaiKinTo <> "" Then SQL.AppendLine("B.GAI_KIN <= " & .GaiKinTo & " AND ")

            'ロット
            If .LotNoFr <> "" Then SQL.AppendLine("B.LOT_NO >= '" & .LotNoFr & "' AND ")
            If .LotNoTo <> "" Then SQL.AppendLine("B.LOT_NO <= '" & .LotNoTo & "' AND ")
            If .LotRenbanFr <> "" Then SQL.AppendLine("B.LOT_RENBAN >= " & .LotRenbanFr & " AND ")
            If .LotRenbanTo <> "" Then SQL.AppendLine("B.LOT_RENBAN <= " & .LotRenbanTo & " AND ")
            If .SellByYmdFr <> "" Then SQL.AppendLine("B.SELL_BY_YMD >= '" & .SellByYmdFr & "' AND ")
            If .SellByYmdTo <> "" Then SQL.AppendLine("B.SELL_BY_YMD <= '" & .SellByYmdTo & "' AND ")

            '仕入先
            If .SirskCd <> "" Then SQL.AppendLine(" B.SIRSK_CD = '" & .SirskCd & "' AND ")

            '明細備考
            If .Bikou_Like <> "" Then
                ' The parenthesis opened on this line closes on the next one, so both BIKOU
                ' columns form a single OR term.
                SQL.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR ")
                SQL.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            'チェックマーク
            If .Mark <> "" Then SQL.AppendLine(" B.CHECK_MK = " & .Mark & " AND ")

            '取引先区分・分類
            If .TokskKbn1 <> "" Then SQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
            If .TokskKbn2 <> "" Then SQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
            If .TokskKbn3 <> "" Then SQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
            If .TokskKbn4 <> "" Then SQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
            If .TokskKbn5 <> "" Then SQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
            If .TokskBnrCd1 <> "" Then SQL.AppendLine("TK.TOKSK_BNR_CD1 = '" & .TokskBnrCd1 & "' AND ")
            If .TokskBnrCd2 <> "" Then SQL.AppendLine("TK.TOKSK_BNR_CD2 = '" & .TokskBnrCd2 & "' AND ")
            If .TokskBnrCd3 <> "" Then SQL.AppendLine("TK.TOKSK_BNR_CD3 = '" & .TokskBnrCd3 & "' AND ")
            If .TokskBnrCd4 <> "" Then SQL.AppendLine("TK.TOKSK_BNR_CD4 = '" & .TokskBnrCd4 & "' AND ")
            If .TokskBnrCd5 <> "" Then SQL.AppendLine("TK.TOKSK_BNR_CD5 = '" & .TokskBnrCd5 & "' AND ")

            '締日
            If .TokskSime <> "" Then
                ' "0" and "00" are both turned into '0'. Any other value is inserted as typed, so
                ' "05" stays '05'.
                If .TokskSime = "0" Or .TokskSime = "00" Then
                    SQL.AppendLine(" TK.SIME_YMD1 = '0' AND ")
                Else
                    SQL.AppendLine("TK.SIME_YMD1 = '" & .TokskSime & "' AND ")
                End If
            End If
            '事業所・担当者条件
            If .TokJigyouCd <> "" Then SQL.AppendLine(" TK.JIGYOU_CD = '" & .TokJigyouCd & "' AND ")
            ' TokTN is the last join added by MakeJoinTblSQL. It is the staff row for
            ' TK.EIG_TNT_CD, not for H.TAN_CD.
            If .TokBukaCd <> "" Then SQL.AppendLine(" TokTN.BUKA_CD = '" & .TokBukaCd & "' AND ")
            If .TokTanCd <> "" Then SQL.AppendLine(" TK.EIG_TNT_CD = '" & .TokTanCd & "' AND ")


            '内外区分
            If Not (.GaikokuFl_Uti And .GaikokuFl_Soto) Then
                ' A filter is added only when exactly one flag is set. For example, Uti True and
                ' Soto False adds GAIKOKU_FL = 0, while both True or both False add nothing.
                If .GaikokuFl_Uti Then
                    SQL.AppendLine("TK.GAIKOKU_FL = " & CStr(0) & " AND ")
                ElseIf .GaikokuFl_Soto Then
                    SQL.AppendLine("TK.GAIKOKU_FL = " & CStr(1) & " AND ")
                End If
            End If

            'ロット品区分
            If Not (.LotFl_Normal And .LotFl_Lot) Then
                ' HN comes from a left join, so when one of these flags restricts LOT_FL, detail
                ' rows with no matching HN row drop out.
                If .LotFl_Normal Then
                    SQL.AppendLine("HN.LOT_FL = " & CStr(0) & " AND ")
                ElseIf .LotFl_Lot Then
                    SQL.AppendLine("HN.LOT_FL = " & CStr(1) & " AND ")
                End If
            End If


            '品物区分・分類
            If .HinKbn1 <> "" Then SQL.AppendLine(" HN.HIN_KBN1 = '" & Com06_ForSql(.HinKbn1, False) & "' AND ")
            If .HinKbn2 <> "" Then SQL.AppendLine(" HN.HIN_KBN2 = '" & Com06_ForSql(.HinKbn2, False) & "' AND ")
            If .HinKbn3 <> "" Then SQL.AppendLine(" HN.HIN_KBN3 = '" & Com06_ForSql(.HinKbn3, False) & "' AND ")
            If .HinKbn4 <> "" Then SQL.AppendLine(" HN.HIN_KBN4 = '" & Com06_ForSql(.HinKbn4, False) & "' AND ")
            If .HinKbn5 <> "" Then SQL.AppendLine(" HN.HIN_KBN5 = '" & Com06_ForSql(.HinKbn5, False) & "' AND ")
            If .HinBnrCd1 <> "" Then SQL.AppendLine(" HN.HIN_BNR_CD1 = '" & .HinBnrCd1 & "' AND ")
            If .HinBnrCd2 <> "" Then SQL.AppendLine("HN.HIN_BNR_CD2 = '" & .HinBnrCd2 & "' AND ")
            If .HinBnrCd3 <> "" Then SQL.AppendLine("HN.HIN_BNR_CD3 = '" & .HinBnrCd3 & "' AND ")
            If .HinBnrCd4 <> "" Then SQL.AppendLine(" HN.HIN_BNR_CD4 = '" & .HinBnrCd4 & "' AND ")
            If .HinBnrCd5 <> "" Then SQL.AppendLine(" HN.HIN_BNR_CD5 = '" & .HinBnrCd5 & "' AND ")
            If .HinBnrCd6 <> "" Then SQL.AppendLine(" HN.HIN_BNR_CD6 = '" & .HinBnrCd6 & "' AND ")

            ' 税込
            If .ZeiKomi = False Then
                'チェックありの時は、消費税も抽出する
                SQL.AppendLine(" NOT DN.ZEIDEN_FL = " & CStr(1) & " AND ")
            End If
        End With

        Return SQL.ToString
    End Function


    ''' <summary>
    ''' Builds the text that follows FROM, without the FROM keyword. Every join except KZ is limited
    ''' to company gstrKaiCd.
    ''' </summary>
    Public Function MakeJoinTblSQL() As String
        Dim SQL As New System.Text.StringBuilder
        ' intFl is the loop counter for the HNB1..6 and TKB1..5 joins.
        Dim intFl As Integer

        '受注ヘッダーデータ
        SQL.AppendLine("D06_JYU_HD AS H ")

        '受注データ
        SQL.AppendLine("INNER JOIN D07_JYU_BD AS B ON " & _
                                " B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

        '取引先マスタ
        SQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                                " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        '電伝区分マスタ
        SQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                                " DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' This text is appended straight after the DN join's ON clause, so it extends that join
        ' condition. Because DN is an inner join, rows with other ZEIDEN_FL values are dropped. It
        ' has to stay directly after the DN join, or it would attach to a different ON clause.
        If m_Joken.NouhinState = enmJokenNouhin.Zan Or m_Joken.NouhinState = enmJokenNouhin.Sumi Or Not m_Joken.ZeiKomi Then
            ' 消費税の電区は対象外
            SQL.AppendLine(" AND DN.ZEIDEN_FL = " & CStr(0) & " ")
        End If
        ' 出荷残数集計を必要とするかを考慮する
        If m_Joken.NouhinState = enmJokenNouhin.Zan Or m_Joken.NeedZanSyukei Then

            ' The SYUKKA join is only present for Zan or NeedZanSyukei. Any other SQL that uses
            ' the SYUKKA alias needs the same condition, or it will name a missing table.
            SQL.AppendLine("LEFT JOIN WLU06_JYUTYU_SYUKKA AS SYUKKA ON ")
            SQL.AppendLine(" SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ AND ")
            ' SYUKKA rows are limited to TANID = gstrTanmatu. Because this is a left join, detail
            ' rows with no match stay in the result with NULL SYUKKA columns.
            SQL.AppendLine(" SYUKKA.TANID = '" & gstrTanmatu & "' AND SYUKKA.KAISYA_CD = '" & gstrKaiCd & "' ")
        End If

        '担当者マスタ
        SQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' M32_TOKSK is joined a second time as SEQ, through TK.SEQSK_CD.
        SQL.AppendLine("LEFT JOIN M32_TOKSK AS SEQ ON TK.SEQSK_CD = SEQ.TOKSK_CD AND SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")
        '納入先マスタ
        SQL.AppendLine("LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '地区マスタ
        SQL.AppendLine("LEFT JOIN M27_TIKU AS TI ON " & _
                                " TI.TIKU_CD = H.TIKU_CD AND TI.KAISYA_CD = '" & gstrKaiCd & "' ")
        '品種マスタ
        SQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                                " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        '倉庫マスタ
        SQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                                " SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        '仕入先マスタ
        SQL.AppendLine("LEFT JOIN M42_SIRSK AS SK ON " & _
                                " SK.SIRSK_CD = B.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")

        '品物マスタ
        SQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                                " HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '品物分類((HIN_BNR_CD1～HIN_BNR_CD6)　←　M51_HIN_BNR.HIN_BNR_CD)
        For intFl = 1 To 6
            ' Each pass adds one alias, and HIN_BNR_KBN is matched to the loop number as text. For
            ' example, intFl = 2 adds HNB2 with HIN_BNR_KBN = '2' and HIN_BNR_CD = HN.HIN_BNR_CD2,
            ' which relies on HN having been joined earlier.
            SQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & CStr(intFl) & " ON " & _
                                    " HNB" & CStr(intFl) & ".HIN_BNR_KBN = '" & CStr(intFl) & "' AND " & _
                                    " HNB" & CStr(intFl) & ".HIN_BNR_CD = HN.HIN_BNR_CD" & CStr(intFl) & " AND" & " " & _
                                    "HNB" & CStr(intFl) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next

        '取引先分類((TOKSK_BNR_CD1～TOKSK_BNR_CD5)　←　M31_TOKSK_BNR.TOKSK_BNR_CD)
        For intFl = 1 To 5
            ' This loop works the same way for TKB1..TKB5 against TK.TOKSK_BNR_CD1..5, which
            ' relies on TK already being joined.
            SQL.AppendLine("LEFT JOIN M31_TOKSK_BNR AS TKB" & CStr(intFl) & " ON " & _
                                    " TKB" & CStr(intFl) & ".TOKSK_BNR_KBN = '" & CStr(intFl) & "' AND " & _
                                    " TKB" & CStr(intFl) & ".TOKSK_BNR_CD = TK.TOKSK_BNR_CD" & CStr(intFl) & " AND" & " " & _
                                     "TKB" & CStr(intFl) & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next

        '課税区分マスタ
        SQL.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON " & _
                                " KZ.ZEIBUN = 1 AND KZ.KAZEI = B.KAZEI_CD ")

        '担当者マスタ（得意先窓口担当者)
        SQL.AppendLine("LEFT JOIN M29_TANTO AS TokTN ON TokTN.TAN_CD = TK.EIG_TNT_CD AND TokTN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The TokTN join comes last, and MakeJokenSQL's TokTN.BUKA_CD condition relies on it.
        Return SQL.ToString
    End Function

End Module
