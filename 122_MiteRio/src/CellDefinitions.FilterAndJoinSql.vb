' Builds two SQL text fragments for one query over the header table H and its body rows B, which
' are joined on HDATA_NO. MakeJokenSQL turns the search settings held in m_Joken into a chain of
' WHERE predicates, and MakeJoinTblSQL produces the table list with its joins. The predicates
' refer to the aliases H, B, SK, DN, HN and SirTN that the join text declares, so the two strings
' only work together, and an alias renamed in one must be renamed in the other. Both read m_Joken,
' and the join text also reads gstrKaiCd and gstrTanmatu, so these must be set before either is
' called. Numeric criteria go through SqlNumberLiteral, which parses them before they enter the
' text.
Partial Module CellDefinitions

    ''' <summary>
    ''' Every fragment appended here ends with AND, and the first exclusion is appended
    ''' unconditionally, so the result is never empty and always ends with a dangling AND, usually
    ''' followed by a line break. The caller must follow it with another predicate or strip that
    ''' last AND. A string criterion left as an empty string adds nothing.
    ''' </summary>
    Function MakeJokenSQL() As String
        Dim strSQL As New System.Text.StringBuilder
        With m_Joken
            strSQL.AppendLine(" B.DENKU_CD <> '090' AND ")  '風袋行は除外
            '20200202--------------------------------start
            If Not .MeisaiMemo = True Then
                ' Memo rows stay in the result only when MeisaiMemo is True; any other value
                ' appends this exclusion as well.
                strSQL.AppendLine(" B.DENKU_CD <> '091' AND ")  'メモ明細行は除外
            End If
            '20200202--------------------------------end
            If .DenYmdFr <> "" Then
                ' Text criteria go through Com06.Com06_ForSql and are then wrapped in single
                ' quotes, so dates are compared as strings. Each From and To bound is tested on
                ' its own, so giving only one of them yields an open-ended range.
                strSQL.AppendLine(" H.DEN_YMD >= '" & Com06.Com06_ForSql(.DenYmdFr, False) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                strSQL.AppendLine(" H.DEN_YMD <= '" & Com06.Com06_ForSql(.DenYmdTo, False) & "' AND ")
            End If
            If .NoukiYmdFr <> "" Then
                ' NoukiYmd bounds test the header column, and MeiNoukiYmd bounds test the body
                ' column of the same name; the two pairs are independent and can be combined.
                strSQL.AppendLine("H.NOUKI_YMD >= '" & Com06.Com06_ForSql(.NoukiYmdFr, False) & "' AND ")
            End If
            If .NoukiYmdTo <> "" Then
                strSQL.AppendLine("H.NOUKI_YMD <= '" & Com06.Com06_ForSql(.NoukiYmdTo, False) & "' AND ")
            End If
            If .MeiNoukiYmdFr <> "" Then
                strSQL.AppendLine("B.NOUKI_YMD >= '" & Com06.Com06_ForSql(.MeiNoukiYmdFr, False) & "' AND ")
            End If
            If .MeiNoukiYmdTo <> "" Then
                strSQL.AppendLine("B.NOUKI_YMD <= '" & Com06.Com06_ForSql(.MeiNoukiYmdTo, False) & "' AND ")
            End If
            ' Zan keeps rows whose NYUUKA_FL is not 1, and Sumi keeps rows where it is 1; any
            ' other NouhinState adds no condition. Under SQL comparison rules, a row whose
            ' NYUUKA_FL is NULL matches neither case.
            Select Case .NouhinState
                Case enmJokenNouhin.Zan
                    strSQL.AppendLine(" B.NYUUKA_FL <> " & 1 & " AND ")
                Case enmJokenNouhin.Sumi
                    strSQL.AppendLine(" B.NYUUKA_FL = " & 1 & " AND ")
            End Select
            If Trim(.HtuNoFr) <> "" Then
                ' The number is trimmed and left-padded with spaces to nine characters so that a
                ' string comparison orders it by width. For example, "123" becomes six spaces plus
                ' "123" and sorts below "     1000", whereas unpadded "123" would sort above
                ' "1000". Input longer than nine characters is left unpadded.
                strSQL.AppendLine(" H.HTU_NO >= '" & Com06.Com06_ForSql(Trim(.HtuNoFr).PadLeft(9), False) & "' AND ")
            End If
            If Trim(.HtuNoTo) <> "" Then
                strSQL.AppendLine(" H.HTU_NO <= '" & Com06.Com06_ForSql(Trim(.HtuNoTo).PadLeft(9), False) & "' AND ")
            End If
            If .JigyouCd <> "" Then
                strSQL.AppendLine(" H.JIGYOU_CD = '" & Com06.Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            If .BukaCd <> "" Then
                strSQL.AppendLine(" H.BUKA_CD = '" & Com06.Com06_ForSql(.BukaCd, False) & "' AND ")
            End If
            If .TanCd <> "" Then
                strSQL.AppendLine(" H.TAN_CD = '" & Com06.Com06_ForSql(.TanCd, False) & "' AND ")
            End If
            If .SirskCd <> "" Then
                strSQL.AppendLine(" H.SIRSK_CD = '" & Com06.Com06_ForSql(.SirskCd, False) & "' AND ")
            End If
            If .ChokusoCd <> "" Then
                strSQL.AppendLine(" H.CHOKUSO_CD = '" & Com06.Com06_ForSql(.ChokusoCd, False) & "' AND ")
            End If
            If .ShipVia_Like <> "" Then
                ' Partial-text criteria are wrapped in % on both sides for a contains match, and
                ' LOWER is applied to both the column and the pattern so case is ignored. The N
                ' prefix makes the pattern a Unicode literal.
                strSQL.AppendLine("(LOWER(H.SHIP_VIA) LIKE LOWER( N'%" & Com06.Com06_ForSql(.ShipVia_Like, False) & "%')) AND ")
            End If
            If .TukaCd <> "" Then
                strSQL.AppendLine("H.TUKA_CD = '" & Com06.Com06_ForSql(.TukaCd, False) & "' AND ")
            End If
            If .RateFr <> "" Then
                ' Numeric criteria are emitted unquoted through SqlNumberLiteral, so RATE is
                ' compared as a number. Input that does not parse raises an exception out of
                ' MakeJokenSQL instead of producing SQL.
                strSQL.AppendLine("H.RATE >= " & SqlNumberLiteral(.RateFr) & " AND ")
            End If
            If .RateTo <> "" Then
                strSQL.AppendLine("H.RATE <= " & SqlNumberLiteral(.RateTo) & " AND ")
            End If
            If .Gotantou_Like <> "" Then
                strSQL.AppendLine(" LOWER(H.GOTANTOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Gotantou_Like, False) & "%') AND ")
            End If
            If .TikuCd <> "" Then
                strSQL.AppendLine(" H.TIKU_CD = '" & Com06.Com06_ForSql(.TikuCd, False) & "' AND ")
            End If
            If .Kenmei_Like <> "" Then
                strSQL.AppendLine(" LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Kenmei_Like, False) & "%') AND ")
            End If
            If .Tekiyou_Like <> "" Then
                ' The text matches if it appears in either TEKI_NM1 or TEKI_NM2. The outer
                ' parentheses keep this OR from splitting the surrounding AND chain.
                strSQL.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%') OR LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If
            If .Memo_Like <> "" Then
                strSQL.AppendLine(" (LOWER(H.MEMO) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Memo_Like, False) & "%')) AND ")
            End If
            ' When all four Torihiki flags are checked, no condition is added. Otherwise the
            ' checked ones are joined with OR. If none is checked, strTmp stays empty and nothing
            ' is added either, so checking nothing filters the same as checking everything.
            If Not (.Torihiki_Kake = True And .Torihiki_Miha = True And .Torihiki_Gen = True And .Torihiki_Mae = True) Then
                Dim strTmp As New Text.StringBuilder
                strTmp.Length = 0
                If .Torihiki_Kake = True Then
                    ' Kake excludes DENKU_CD '014' while Miha selects exactly those rows, so the
                    ' two alternatives never overlap. For example, Kake plus Gen gives
                    ' ((H.GENKAKE_FL = 1 AND B.DENKU_CD <> '014') OR H.GENKAKE_FL = 2) AND.
                    strTmp.AppendLine(" (H.GENKAKE_FL = " & 1 & " AND B.DENKU_CD <> '014') ")
                End If
                If .Torihiki_Miha = True Then
                    If strTmp.Length <> 0 Then strTmp.Append(" OR ")
                    strTmp.AppendLine(" B.DENKU_CD = '014' ")
                End If
                If .Torihiki_Gen = True Then
                    If strTmp.Length <> 0 Then strTmp.Append(" OR ")
                    strTmp.AppendLine(" H.GENKAKE_FL = " & 2 & " ")
                End If
                If .Torihiki_Mae = True Then
                    If strTmp.Length <> 0 Then strTmp.Append(" OR ")
                    strTmp.AppendLine(" H.GENKAKE_FL = " & 3 & " ")
                End If

                If strTmp.Length <> 0 Then
                    ' Without these parentheses, AND would bind tighter than OR and would split
                    ' the whole WHERE chain into separate alternatives. This fragment uses Append,
                    ' so no line break follows it.
                    strSQL.Append("(" & strTmp.ToString & ") AND ")
                End If

            End If

            If .InpmanCd <> "" Then
                strSQL.AppendLine(" H.INPMAN = '" & Com06.Com06_ForSql(.InpmanCd, False) & "' AND ")
            End If
            If .ChgYmdFr <> "" Then
                ' The date passes through Com06.Com06_DayFmt, and a time suffix is then added:
                ' 00:00:00 on the From bound and 23:59:59 on the To bound. This lets a To date
                ' include changes made during that day.
                strSQL.AppendLine(" H.CHG_YMD >= '" & Com06.Com06_ForSql(Com06.Com06_DayFmt(.ChgYmdFr), False) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                strSQL.AppendLine(" H.CHG_YMD <= '" & Com06.Com06_ForSql(Com06.Com06_DayFmt(.ChgYmdTo), False) & " 23:59:59' AND ")
            End If
            If .DenkuCd <> "" Then
                strSQL.AppendLine(" B.DENKU_CD = '" & Com06.Com06_ForSql(.DenkuCd, False) & "' AND ")
            End If
            If .SoukoCd <> "" Then
                strSQL.AppendLine(" B.SOUKO_CD = '" & Com06.Com06_ForSql(.SoukoCd, False) & "' AND ")
            End If
            If Trim(.JyuNoFr) <> "" Then
                ' Receipt numbers are trimmed and padded to nine characters exactly like HtuNo
                ' above, so both range filters compare by width in the same way.
                strSQL.AppendLine(" B.JYU_NO >= '" & Com06.Com06_ForSql(Trim(.JyuNoFr).PadLeft(9), False) & "' AND ")
            End If
            If Trim(.JyuNoTo) <> "" Then
                strSQL.AppendLine(" B.JYU_NO <= '" & Com06.Com06_ForSql(Trim(.JyuNoTo).PadLeft(9), False) & "' AND ")
            End If
            '20190402加筆--------------------------------start
            If Trim(.PrdNoFr) <> "" Then
                ' PrdNo bounds are compared as unquoted numbers, unlike the padded string ranges
                ' above. The blank check trims first, and SqlNumberLiteral trims again before
                ' parsing.
                strSQL.AppendLine(" PH.DEN_NO >= " & SqlNumberLiteral(.PrdNoFr) & " AND ")
            End If
            If Trim(.PrdNoTo) <> "" Then
                strSQL.AppendLine(" PH.DEN_NO <= " & SqlNumberLiteral(.PrdNoTo) & " AND ")
            End If
            '20190402加筆--------------------------------end

            If .HinCdFr <> "" Then
                strSQL.AppendLine(" B.HIN_CD >= '" & Com06.Com06_ForSql(.HinCdFr, False) & "' AND ")
            End If
            If .HinCdTo <> "" Then
                strSQL.AppendLine(" B.HIN_CD <= '" & Com06.Com06_ForSql(.HinCdTo, False) & "' AND ")
            End If
            If .Hinmei_Like <> "" Then
                strSQL.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Hinmei_Like, False) & "%')) AND ")
            End If
            If .HinNm2_Like <> "" Then
                strSQL.AppendLine(" (LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.HinNm2_Like, False) & "%')) AND ")
            End If
            If .IriSurFr <> "" Then
                strSQL.AppendLine("B.IRI_SUR >= " & SqlNumberLiteral(.IriSurFr) & " AND ")
            End If
            If .IriSurTo <> "" Then
                strSQL.AppendLine("B.IRI_SUR <= " & SqlNumberLiteral(.IriSurTo) & " AND ")
            End If
            If .CaseSurFr <> "" Then
                strSQL.AppendLine("B.CASE_SUR >= " & SqlNumberLiteral(.CaseSurFr) & " AND ")
            End If
            If .CaseSurTo <> "" Then
                strSQL.AppendLine("B.CASE_SUR <= " & SqlNumberLiteral(.CaseSurTo) & " AND ")
            End If
            If .HinSyuCd <> "" Then
                strSQL.AppendLine("B.HIN_SYU_CD = '" & Com06.Com06_ForSql(.HinSyuCd, False) & "' AND ")
            End If
            If .KazeiCd <> "" Then
                strSQL.AppendLine("B.KAZEI_CD = '" & Com06.Com06_ForSql(.KazeiCd, False) & "' AND ")
            End If
            If .SurFr <> "" Then
                strSQL.AppendLine(" B.SUR >= " & SqlNumberLiteral(.SurFr) & " AND ")
            End If
            If .SurTo <> "" Then
                strSQL.AppendLine(" B.SUR <= " & SqlNumberLiteral(.SurTo) & " AND ")
            End If
            If .JurFr <> "" Then
                strSQL.AppendLine(" B.JUR >= " & SqlNumberLiteral(.JurFr) & " AND ")
            End If
            If .JurTo <> "" Then
                strSQL.AppendLine(" B.JUR <= " & SqlNumberLiteral(.JurTo) & " AND ")
            End If
            If .TankaFr <> "" Then
                strSQL.AppendLine(" B.TANKA >= " & SqlNumberLiteral(.TankaFr) & " AND ")
            End If
            If .TankaTo <> "" Then
                strSQL.AppendLine(" B.TANKA <= " & SqlNumberLiteral(.TankaTo) & " AND ")
            End If
            If .KinFr <> "" Then
                strSQL.AppendLine(" B.KIN >= " & SqlNumberLiteral(.KinFr) & " AND ")
            End If
            If .KinTo <> "" Then
                strSQL.AppendLine(" B.KIN <= " & SqlNumberLiteral(.KinTo) & " AND ")
            End If

            If .GaiTankaFr <> "" Then
                strSQL.AppendLine("B.GAI_TANKA >= " & SqlNumberLiteral(.GaiTankaFr) & " AND ")
            End If
            If .GaiTankaTo <> "" Then
                strSQL.AppendLine("B.GAI_TANKA <= " & SqlNumberLiteral(.GaiTankaTo) & " AND ")
            End If
            If .GaiKinFr <> "" Then
                strSQL.AppendLine("B.GAI_KIN >= " & SqlNumberLiteral(.GaiKinFr) & " AND ")
            End If
            If .GaiKinTo <> "" Then
                strSQL.AppendLine("B.GAI_KIN <= " & SqlNumberLiteral(.GaiKinTo) & " AND ")
            End If

            If .Bikou_Like <> "" Then
                ' The open parenthesis here is closed on the next line, so BIKOU and BIKOU2 form a
                ' single OR group inside the AND chain.
                strSQL.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Bikou_Like, False) & "%') OR ")
                strSQL.AppendLine("  LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If
            If .Mark <> "" Then
                ' Mark is parsed as a number, so CHECK_MK is compared numerically rather than as
                ' quoted text.
                strSQL.AppendLine(" B.CHECK_MK = " & SqlNumberLiteral(.Mark) & " AND ")
            End If

            '仕入先
            If .SirskKbn1 <> "" Then
                ' The SK filters test the M42_SIRSK row that is joined with INNER JOIN on
                ' H.SIRSK_CD, so every row reaching this WHERE clause has a matching SK row.
                strSQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06.Com06_ForSql(.SirskKbn1, False) & "' AND ")
            End If
            If .SirskKbn2 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06.Com06_ForSql(.SirskKbn2, False) & "' AND ")
            End If
            If .SirskKbn3 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06.Com06_ForSql(.SirskKbn3, False) & "' AND ")
            End If
            If .SirskKbn4 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06.Com06_ForSql(.SirskKbn4, False) & "' AND ")
            End If
            If .SirskKbn5 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06.Com06_ForSql(.SirskKbn5, False) & "' AND ")
            End If
            If .SirskBnrCd1 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_BNR_CD1 = '" & Com06.Com06_ForSql(.SirskBnrCd1, False) & "' AND ")
            End If
            If .SirskBnrCd2 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_BNR_CD2 = '" & Com06.Com06_ForSql(.SirskBnrCd2, False) & "' AND ")
            End If
            If .SirskBnrCd3 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_BNR_CD3 = '" & Com06.Com06_ForSql(.SirskBnrCd3, False) & "' AND ")
            End If
            If .SirskBnrCd4 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_BNR_CD4 = '" & Com06.Com06_ForSql(.SirskBnrCd4, False) & "' AND ")
            End If
            If .SirskBnrCd5 <> "" Then
                strSQL.AppendLine(" SK.SIRSK_BNR_CD5 = '" & Com06.Com06_ForSql(.SirskBnrCd5, False) & "' AND ")
            End If
            If .SirskSime <> "" Then
                ' "0" and "00" both map to '0'; any other value is compared exactly as typed. For
                ' example, "5" and "05" therefore match different SIME_YMD1 values.
                If .SirskSime = "0" Or .SirskSime = "00" Then
                    strSQL.AppendLine(" SK.SIME_YMD1 = '0' AND ")
                Else
                    strSQL.AppendLine("SK.SIME_YMD1 = '" & Com06.Com06_ForSql(.SirskSime, False) & "' AND ")
                End If
            End If
            '20191204加筆--------------------------------start 
            If .SirJigyouCd <> "" Then
                strSQL.AppendLine(" SK.JIGYOU_CD = '" & Com06.Com06_ForSql(.SirJigyouCd, False) & "' AND ")
            End If
            If .SirBukaCd <> "" Then
                ' SirTN is a LEFT JOIN in MakeJoinTblSQL. When SK.EIG_TNT_CD has no M29_TANTO row,
                ' BUKA_CD is NULL, and this equality then excludes the row.
                strSQL.AppendLine(" SirTN.BUKA_CD = '" & Com06.Com06_ForSql(.SirBukaCd, False) & "' AND ")
            End If
            If .SirTanCd <> "" Then
                ' This criterion tests SK.EIG_TNT_CD directly, so it does not depend on the SirTN
                ' join finding a row.
                strSQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.SirTanCd, False) & "' AND ")
            End If
            '20191204加筆--------------------------------end

            '仕入区分
            If .GaikokuFl_Uti = True And .GaikokuFl_Soto = True Then
                '両方ある場合
            ElseIf .GaikokuFl_Uti = True Then
                ' Checking only Uti gives GAIKOKU_FL = 0, and checking only Soto gives 1. Checking
                ' both or neither adds no condition.
                strSQL.AppendLine("SK.GAIKOKU_FL = " & 0 & " AND ")
            ElseIf .GaikokuFl_Soto = True Then
                strSQL.AppendLine("SK.GAIKOKU_FL = " & 1 & " AND ")
            End If

            'HIN
            If .HinKbn1 <> "" Then
                ' HN is a LEFT JOIN, so any HN criterion also drops body rows whose HIN_CD has no
                ' M52_HIN row, because a comparison with NULL is never true.
                strSQL.AppendLine(" HN.HIN_KBN1 = '" & Com06.Com06_ForSql(.HinKbn1, False) & "' AND ")
            End If
            If .HinKbn2 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN2 = '" & Com06.Com06_ForSql(.HinKbn2, False) & "' AND ")
            End If
            If .HinKbn3 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN3 = '" & Com06.Com06_ForSql(.HinKbn3, False) & "' AND ")
            End If
            If .HinKbn4 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN4 = '" & Com06.Com06_ForSql(.HinKbn4, False) & "' AND ")
            End If
            If .HinKbn5 <> "" Then
                strSQL.AppendLine(" HN.HIN_KBN5 = '" & Com06.Com06_ForSql(.HinKbn5, False) & "' AND ")
            End If
            If .HinBnrCd1 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & Com06.Com06_ForSql(.HinBnrCd1, False) & "' AND ")
            End If
            If .HinBnrCd2 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD2 = '" & Com06.Com06_ForSql(.HinBnrCd2, False) & "' AND ")
            End If
            If .HinBnrCd3 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD3 = '" & Com06.Com06_ForSql(.HinBnrCd3, False) & "' AND ")
            End If
            If .HinBnrCd4 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD4 = '" & Com06.Com06_ForSql(.HinBnrCd4, False) & "' AND ")
            End If

            If .HinBnrCd5 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD5 = '" & Com06.Com06_ForSql(.HinBnrCd5, False) & "' AND ")
            End If
            If .HinBnrCd6 <> "" Then
                strSQL.AppendLine(" HN.HIN_BNR_CD6 = '" & Com06.Com06_ForSql(.HinBnrCd6, False) & "' AND ")
            End If

            If Not .ZeiKomi Then
                ' This works together with MakeJoinTblSQL, which adds DN.ZEIDEN_FL = 0 to the DN
                ' join condition under the same ZeiKomi setting.
                strSQL.AppendLine(" NOT DN.ZEIDEN_FL = " & 1 & " AND ")

            End If

        End With

        MakeJokenSQL = strSQL.ToString

    End Function

    ''' <summary>
    ''' The value is trimmed and parsed as a Decimal in the invariant culture, then written back out
    ''' in that culture. The output therefore always uses "." as the decimal point, whatever the
    ''' machine's locale. NumberStyles.Float accepts a sign, a decimal point and an exponent but no
    ''' thousands separators, so "1,000" throws a FormatException. " 12.50 " comes back as "12.50"
    ''' because Decimal keeps trailing zeros.
    ''' </summary>
    Private Function SqlNumberLiteral(ByVal value As String) As String
        Return Decimal.Parse(Trim(value), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the table-list text starting at D21_HTU_HD AS H, without the FROM keyword. Every
    ''' join except KZ also matches KAISYA_CD against gstrKaiCd, so only one company's rows are
    ''' combined.
    ''' </summary>
    Function MakeJoinTblSQL() As String
        Dim strSQL As New System.Text.StringBuilder

        strSQL.AppendLine("D21_HTU_HD AS H ")
        ' B, SK and DN are INNER JOINs. A header with no body rows, or a body row whose supplier
        ' or DENKU_CD has no master row, drops out of the result. All joins after these are LEFT
        ' JOINs and remove nothing.
        strSQL.AppendLine("INNER JOIN D22_HTU_BD AS B ON " & _
                          " B.HDATA_NO = H.HDATA_NO AND " & _
                          "B.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("INNER JOIN M42_SIRSK AS SK ON " & _
                          " SK.SIRSK_CD = H.SIRSK_CD AND " & _
                          "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("INNER JOIN C06_DENKU AS DN ON " & _
                          " DN.DENKU_CD = B.DENKU_CD AND " & _
                          "DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        With m_Joken
            ' This text is appended right after the DN ON clause, so it extends that INNER JOIN's
            ' condition and discards rows whose DENKU has any other ZEIDEN_FL. It must stay before
            ' the next JOIN line, or it would attach to a different join.
            If .NouhinState = enmJokenNouhin.Zan Or .NouhinState = enmJokenNouhin.Sumi Or Not .ZeiKomi Then
                strSQL.AppendLine(" AND DN.ZEIDEN_FL = " & 0 & " ")
            End If
            If .NouhinState = enmJokenNouhin.Zan Or .NeedZanSyukei Then
                ' The NYUUKA rows are joined only when Zan is selected or NeedZanSyukei is set.
                ' They are matched on HDATA_NO and HMEI_SEQ and restricted to the current
                ' gstrTanmatu, so rows stored for other values of TANID are ignored.
                strSQL.AppendLine("LEFT JOIN WLS01_HATTYU_NYUUKA AS NYUUKA ON ")
                strSQL.AppendLine(" NYUUKA.HDATA_NO = B.HDATA_NO AND " & _
                     "NYUUKA.HMEI_SEQ = B.HMEI_SEQ AND ")
                strSQL.AppendLine(" NYUUKA.TANID = '" & gstrTanmatu & "' AND " & _
                     "NYUUKA.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
        End With


        strSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                          "TN.TAN_CD = H.TAN_CD AND " & _
                          "TN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' M42_SIRSK is joined a second time, as SEQ, on SK.SIHSK_CD. This is kept separate from
        ' SK, which is matched on the header's SIRSK_CD.
        strSQL.AppendLine("LEFT JOIN M42_SIRSK AS SEQ ON " & _
                          "SEQ.SIRSK_CD = SK.SIHSK_CD AND " & _
                          "SEQ.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("LEFT JOIN M34_CHOKUSOSAKI AS CS ON " & _
                          "CS.CHOKUSO_CD = H.CHOKUSO_CD AND " & _
                          "CS.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("LEFT JOIN M27_TIKU AS TI ON " & _
                          " TI.TIKU_CD = H.TIKU_CD AND " & _
                          "TI.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("LEFT JOIN M62_HIN_SYU AS HNS ON " & _
                          " HNS.HIN_SYU_CD = B.HIN_SYU_CD AND " & _
                          "HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine("LEFT JOIN M50_SOUKO AS SO ON " & _
                          " SO.SOUKO_CD = B.SOUKO_CD AND " & _
                          "SO.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("LEFT JOIN M52_HIN AS HN ON " & _
                          " HN.HIN_CD = B.HIN_CD AND " & _
                          "HN.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Each pass adds its own alias. For example, i = 3 produces HNB3 matched on HIN_BNR_KBN =
        ' '3' and HN.HIN_BNR_CD3. The loop bound of 6 matches the six HinBnrCd columns filtered in
        ' MakeJokenSQL.
        For i As Integer = 1 To 6
            strSQL.AppendLine("LEFT JOIN M51_HIN_BNR AS HNB" & i & " ON " & _
                            " HNB" & i & ".HIN_BNR_KBN = '" & i & "' AND " & _
                            " HNB" & i & ".HIN_BNR_CD = HN.HIN_BNR_CD" & i & " AND " & _
                            "HNB" & i & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next

        '仕入区分取得
        For i As Integer = 1 To 5
            ' Like the HNB loop, this produces SKB1 to SKB5, each keyed by its own SIRSK_BNR_KBN
            ' value and the matching SK.SIRSK_BNR_CD column.
            strSQL.AppendLine("LEFT JOIN M41_SIRSK_BNR AS SKB" & i & " ON " & _
                           " SKB" & i & ".SIRSK_BNR_KBN = '" & i & "' AND " & _
                           " SKB" & i & ".SIRSK_BNR_CD = SK.SIRSK_BNR_CD" & i & " AND " & _
                           "SKB" & i & ".KAISYA_CD = '" & gstrKaiCd & "' ")
        Next

        ' This join has no KAISYA_CD condition and matches on a fixed ZEIBUN of 2 plus the body
        ' row's KAZEI_CD.
        strSQL.AppendLine("LEFT JOIN M01_KAZEI_HD AS KZ ON " & _
                         " KZ.ZEIBUN = 2 AND " & _
                        "KZ.KAZEI = B.KAZEI_CD ")

        '20200305--------------------------start------------------------------------------------

        strSQL.AppendLine("LEFT JOIN D07_JYU_BD AS JB ON " & _
                      "JB.JDATA_NO = B.JDATA_NO AND " & _
                      "JB.JMEI_SEQ = B.JMEI_SEQ AND " & _
                      "JB.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' SirTN is a second M29_TANTO join, separate from TN. It is keyed on SK.EIG_TNT_CD and
        ' supplies the BUKA_CD that the SirBukaCd criterion tests.
        strSQL.AppendLine("LEFT JOIN M29_TANTO AS SirTN ON " & _
                         "SirTN.TAN_CD = SK.EIG_TNT_CD AND " & _
                         "SirTN.KAISYA_CD = '" & gstrKaiCd & "' ")

        '20200305--------------------------end------------------------------------------------

        MakeJoinTblSQL = strSQL.ToString

    End Function

End Module
