' Builds and runs the SQL that lists sales detail lines and payment lines, and the balances around
' a period, reading every filter from MDL_LU31_Main.m_Joken and the company code gstrKaiCd.
' GetData_T and GetData_S each UNION a sales SELECT with a payment SELECT whose columns line up
' one for one, sorting by customer code (_T) or by billing code (_S). GetToksk lists the matching
' customers, and GetZandaka_S joins the stored starting balances in M63_SEQSK_ZAN to
' per-billing-code running totals from the four SubMakeSql_Rui*_S builders. Every WHERE or ON
' chain is built from conditions that each end in AND, then closed by a company-code test that
' must stay last. Each builder reads m_Joken directly, so it must be filled before any Get* call;
' each Get* returns 0 on success or -255 with a message in PO_ErrMsg.
Imports System.Text

Module MDL_LU31_001

    ' 条件
    Public Structure Joken
        ''' <summary>
        ''' KikanFr and KikanTo are pasted as quoted strings into DEN_YMD BETWEEN tests, so they
        ''' must use the same text format as the DEN_YMD columns. The running-total builders treat
        ''' KikanFr as an exclusive bound and KikanTo as an inclusive one.
        ''' </summary>
        Dim KikanFr As String           ' 期間From
        Dim KikanTo As String           ' 期間To
        ''' <summary>
        ''' Customer code bounds are applied only by the _T builders and GetToksk. The _S builders
        ''' and GetZandaka_S use the SeqskCd bounds instead. An empty string leaves that side of the
        ''' range open.
        ''' </summary>
        Dim TokskCdFr As String         ' 得意先Fr
        Dim TokskCdTo As String         ' 得意先To
        ''' <summary>
        ''' Billing code bounds are inclusive at both ends through &gt;= and &lt;=. An empty value
        ''' leaves that side open, so setting only SeqskCdFr selects every code from it upward.
        ''' </summary>
        Dim SeqskCdFr As String         ' 請求先Fr
        Dim SeqskCdTo As String         ' 請求先To
        Dim chkToksk_Out As Boolean     '改ページ（得意先）  True：する False：しない
        ''' <summary>
        ''' Taisyo works with GenkinUri, UrikakeUri and MaeukeUri to pick the DN.GENKAKE_FL filter
        ''' in the four detail builders. On its own, it decides which balance columns and
        ''' running-total joins GetZandaka_S builds.
        ''' </summary>
        Dim Taisyo As Taisyo            ' 対象勘定
        ''' <summary>
        ''' NykMi, NykItibu and NykAll are read together, and only by the two sales-detail builders.
        ''' Leaving all three True, as Initialize does, adds no payment-state filter at all.
        ''' </summary>
        Dim NykMi As Boolean            ' 入金額（未）
        Dim NykItibu As Boolean         ' 入金額（一部）
        Dim NykAll As Boolean           ' 入金額（全額）
        ''' <summary>
        ''' TokTanCd, the five TokskKbn values and TokJigyouCd each add an equality test on the
        ''' joined M32_TOKSK row when not empty. The tests are combined with AND, so each one
        ''' further narrows the result.
        ''' </summary>
        Dim TokTanCd As String          ' 得意先担当者コード
        Dim TokskKbn1 As String         ' 得意先区分１
        Dim TokskKbn2 As String         ' 得意先区分２
        Dim TokskKbn3 As String         ' 得意先区分３
        Dim TokskKbn4 As String         ' 得意先区分４
        Dim TokskKbn5 As String         ' 得意先区分５
        Dim TokJigyouCd As String       ' 得意先事業所
        ''' <summary>
        ''' ZeiSyutuHou changes only the sales running totals. Gyou sums ZEIOFF + ZEI; any other
        ''' value sums ZEIOFF + IKKATUZEI. Detail queries and payment totals ignore it.
        ''' </summary>
        Dim ZeiSyutuHou As FKDef.genmZeiSansyutu       ' 税抽出
        Dim Jogai_Hassei0 As Boolean    ' （発生ゼロ含む）
        Dim Jogai_StartZan0 As Boolean  ' 除外する
        Dim Jogai_EndZan0 As Boolean    ' 除外する
        Dim Jogai_All0 As Boolean       '  （発生ゼロ含む）
        Dim DenKei As DenpyoKei         ' 伝票形態（明細、伝票、両方）
        Dim Bikou_Up As Bikou_Up_Hyo    ' 備考列（納入先、得意先）
        Dim GenkinUri As Boolean        '現金売上
        Dim UrikakeUri As Boolean       '売掛売上
        Dim MaeukeUri As Boolean        '前受売上
        ''' <summary>
        ''' Jisya filters on TK.TOKSK_SYUBETU in every query here, including GetToksk and
        ''' GetZandaka_S, so all result sets agree on which customers appear.
        ''' </summary>
        Dim Jisya As JisyaSyuturyoku    ' 自社伝票
        ''' <summary>
        ''' When False, Gyo_Tekiyo drops sales lines with DENKU_CD '590' and Gyo_Memo drops those
        ''' with '591'. Payment queries have no such exclusion.
        ''' </summary>
        Dim Gyo_Tekiyo As Boolean       ' 行摘要
        Dim Gyo_Memo As Boolean         ' 行メモ

        ''' <summary>
        ''' Resets every field to its default. With all three Nyk flags True, no payment-state
        ''' filter is built. Taisyo is All with only UrikakeUri set, which adds no GENKAKE_FL
        ''' filter. Jisya is Nomi, so only TOKSK_SYUBETU '1' customers are selected until the caller
        ''' changes it.
        ''' </summary>
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            TokskCdFr = ""
            TokskCdTo = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            chkToksk_Out = False
            Taisyo = Taisyo.All
            NykMi = True
            NykItibu = True
            NykAll = True
            TokTanCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            ' TokJigyouCd starts filled from gstrInpJigyou only when gunyKNSK_INIT_JIGYOU is
            ' LoginJigyou. Otherwise it is empty and no JIGYOU_CD test is added.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If
            ' The default tax setting comes from the global gunyZEI_SANSYUTU rather than a
            ' constant, so it follows whatever that global holds when Initialize runs.
            ZeiSyutuHou = gunyZEI_SANSYUTU
            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            DenKei = DenpyoKei.Both
            Bikou_Up = Bikou_Up_Hyo.Nounyusaki
            GenkinUri = False
            UrikakeUri = True
            MaeukeUri = False
            Jisya = JisyaSyuturyoku.Nomi
            Gyo_Tekiyo = True
            Gyo_Memo = True
        End Sub
    End Structure

    ' 対象勘定
    Public Enum Taisyo    ' 対象勘定
        ''' <summary>
        ''' GetZandaka_S picks its columns and joins from this value. All builds both balance sets,
        ''' Mae only the MAE columns, and Uri only START_ZAN and END_ZAN.
        ''' </summary>
        Mae             '前受金
        Uri             '売掛金
        All             '全て
    End Enum

    ' 伝票形態
    Public Enum DenpyoKei
        Both            '明細、伝票を出力
        Meisai          '明細のみ出力
        Denpyo          '伝票のみ出力
    End Enum

    ' 自社伝票
    Public Enum JisyaSyuturyoku
        ''' <summary>
        ''' Ari adds no TOKSK_SYUBETU test. Nasi excludes TOKSK_SYUBETU '1' and Nomi keeps only it.
        ''' </summary>
        Ari             '出力する
        Nasi            '出力しない
        Nomi            '自社伝票のみ
    End Enum

    ' 備考列
    Public Enum Bikou_Up_Hyo
        Nounyusaki          '納入先
        Toksk               '得意先
    End Enum

    ' 条件
    Public m_JokenSql As New StringBuilder

#Region "【異なる納入先ＣＤを表示するための専用】"

#Region "売上データ、入金データの読み込み"
    ''' <summary>
    ''' 売上データ、入金データの読み込み
    ''' </summary>
    ''' <param name="PO_ds">読み込んだデータセットが返る</param>
    ''' <returns>0=正常、0<>異常</returns>
    Public Function GetData_T(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder
        ' lngRtn starts at -255 and becomes 0 only after ExecuteAdapter succeeds. A negative
        ' adapter result (through Exit Try) and any exception both return -255.
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strSql.Length = 0

            ' The sales and payment halves are wrapped as derived table A so that a single ORDER
            ' BY sorts the merged rows. Both halves must keep the same column count and order,
            ' which is why the payment builder fills sales-only columns with 0 or ''.
            strSql.AppendLine("SELECT A.* FROM (")
            strSql.AppendLine("(")
            strSql.AppendLine(SubMakeSql_GetUri_T())
            strSql.AppendLine(")")
            ' UNION rather than UNION ALL merges rows that are identical in every column. Because
            ' SORT_KEY and DATA_TYPE differ between the halves, only rows from within one half can
            ' be merged.
            strSql.AppendLine(" UNION ")
            strSql.AppendLine("(")
            strSql.AppendLine(SubMakeSql_GetNyk_T())
            strSql.AppendLine(")")
            strSql.AppendLine(") AS A ")
            strSql.AppendLine("ORDER BY")
            ' Sorting by SORT_KEY after DEN_YMD puts sales lines (1) before payment lines (2) for
            ' the same customer and date. DEN_NO, DATA_NO and LINE_NO then fix the order of lines
            ' within one slip.
            strSql.AppendLine(" A.TOKSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")

            ' ExecuteAdapter fills PO_ds, and a negative return is treated as failure. Exit Try
            ' then skips the assignment of 0, so the function returns -255.
            If gcnnMain.ExecuteAdapter(strSql.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データ、入金データの読み込みに失敗しました"
                Exit Try
            End If

            lngRtn = 0

        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0. The message therefore
            ' ends with this module's type name and the method name.
            Dim Trace As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Trace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & Trace.GetFrame(0).GetMethod.Name()
        End Try

        Return lngRtn

    End Function

#End Region

#Region "SQL作成(売上データ)"
    ''' <summary>
    ''' SQL作成(売上データ)
    ''' </summary>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_GetUri_T() As String

        ' Returns a bare SELECT with no ORDER BY so GetData_T can place it inside its UNION. Its
        ' column list and order must match SubMakeSql_GetNyk_T exactly.
        Dim strSql As New StringBuilder        ' 作成用変数

        strSql.Length = 0

        strSql.AppendLine("SELECT")
        ' SORT_KEY 1 and DATA_TYPE '5' mark these rows as sales lines in the merged result; the
        ' payment builder uses 2 and '6'.
        strSql.AppendLine(" 1 AS SORT_KEY,")
        strSql.AppendLine(" '5' AS DATA_TYPE,")
        strSql.AppendLine(" UH.TOKSK_CD, UH.TAX_PROC_FL, ")
        strSql.AppendLine(" UH.SEQSK_CD, ")
        strSql.AppendLine(" UH.DATA_NO, UH.DEN_NO, ")
        strSql.AppendLine(" UH.DEN_YMD, ")
        strSql.AppendLine(" UH.NOUNYU_NM1,")
        strSql.AppendLine(" UB.LINE_NO, ")
        strSql.AppendLine(" UB.DENKU_CD, ")
        strSql.AppendLine(" UB.HIN_CD, ")
        strSql.AppendLine(" UB.KIKAKU, ")
        strSql.AppendLine(" UB.HIN_NM1, ")
        strSql.AppendLine(" UB.LOT_RENBAN, UB.LOT_NO, ")
        strSql.AppendLine(" UB.JUR, IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
        strSql.AppendLine(" UB.TANKA_FL AS TANKA_FL, ")
        strSql.AppendLine(" UB.IRI_SUR, UB.CASE_SUR, UB.SUR, UB.TANI_NM, ")
        strSql.AppendLine(" UB.TANKA,")
        strSql.AppendLine(" UB.KIN AS URI_KIN, ")
        strSql.AppendLine(" UB.ZEIOFF AS URI_ZEIOFF, ")
        strSql.AppendLine(" UB.ZEI AS URI_ZEI, ")
        strSql.AppendLine(" UB.IKKATUZEI AS URI_IKKATUZEI, ")
        strSql.AppendLine(" UB.ZEIRIT AS URI_ZEIRIT, ")
        strSql.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS URI_KAZEI_RM, ")
        ' KESI values come from a left join. Lines with no clearing records get '' for both dates
        ' and 0 for KESI_KIN in the output, while the WHERE clause below still sees the raw NULL.
        strSql.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        strSql.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        strSql.AppendLine(" IsNull(KESI.KESI_KIN, 0 ) AS KESI_KIN, ")
        ' KESI_TAISYO is the line amount including tax according to the header's flag. With KIN
        ' 1000, ZEI 100 and IKKATUZEI 80, TAX_PROC_FL 2 gives 1000, 0 gives 1100, and any other
        ' value gives 1080.
        strSql.AppendLine(" CASE UH.TAX_PROC_FL " &
                          " WHEN 2 THEN UB.KIN " &
                          " WHEN 0 THEN (UB.KIN + UB.ZEI) " &
                          " ELSE (UB.KIN + UB.IKKATUZEI) END AS KESI_TAISYO, ")
        ' NYK_KIN is 0 on every sales line; payment amounts reach the merged result only through
        ' the payment half.
        strSql.AppendLine(" 0 AS NYK_KIN,")
        strSql.AppendLine(" UB.BIKOU, UB.CHECK_MK,")
        strSql.AppendLine(" TK.TOKSK_RM,")
        strSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ")
        strSql.AppendLine(" '' AS NYUDEN_SYU_FL,")
        strSql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D11_URI_HD AS UH ")
        strSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        ' Detail lines join their header on DATA_NO. Most joins below also filter on KAISYA_CD;
        ' the M01_KAZEI_HD join matches on the tax code alone.
        strSql.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "'")
        ' The KESI subquery totals clearing records per sales line (DATA_NO, MEI_SEQ) and takes
        ' the earliest and latest payment DEN_YMD among them. Grouping first keeps one row per
        ' line, so the left join never repeats a sales line.
        strSql.AppendLine(" LEFT JOIN (")
        strSql.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
        strSql.AppendLine(" MIN(NH.DEN_YMD) AS MIN_KESI_YMD, MAX(NH.DEN_YMD) AS MAX_KESI_YMD, ")
        strSql.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN ")
        strSql.AppendLine(" FROM D16_URI_KESI AS KESI ")
        ' Clearing records join the payment header to take its DEN_YMD. Because this is an inner
        ' join, a clearing record whose NYUKN_DATA_NO has no header row is left out of the totals.
        strSql.AppendLine(" INNER JOIN D71_NYUKN_HD AS NH ON ")
        strSql.AppendLine(" NH.DATA_NO = KESI.NYUKN_DATA_NO AND NH.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
        strSql.AppendLine(" ) AS KESI ON ")
        strSql.AppendLine(" KESI.DATA_NO = UB.DATA_NO AND KESI.MEI_SEQ = UB.MEI_SEQ ")
        ' M32_TOKSK and C06_DENKU are inner joins, so a sales line whose customer or DENKU_CD has
        ' no master row for this company is dropped entirely.
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")
        ' The HIN_SYU, HIN and KAZEI lookups are outer joins. Missing rows show as ' ' for
        ' HIN_SYU_RM and '' for JUR_TANI_NM and URI_KAZEI_RM through the IsNull calls above.
        strSql.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        strSql.AppendLine(" HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
        strSql.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        strSql.AppendLine(" KZ.KAZEI = UB.KAZEI_CD ")
        strSql.AppendLine("WHERE")
        ' Only headers with KEIJO_FL = 1 are read. Every condition appended after this ends in
        ' AND, and the company-code test at the end closes the chain.
        strSql.AppendLine(" UH.KEIJO_FL = 1 AND ")

        With MDL_LU31_Main.m_Joken
            ' Unlike the other filters, the date range has no empty check and is always written.
            ' Both KikanFr and KikanTo must be set before calling, and both ends are inclusive.
            strSql.AppendLine(" (UH.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")
            If .SeqskCdFr <> "" Then
                strSql.AppendLine(" UH.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                strSql.AppendLine(" UH.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If
            If .TokskCdFr <> "" Then
                strSql.AppendLine(" UH.TOKSK_CD >= '" & Com06_ForSql(.TokskCdFr, False) & "' AND")
            End If
            If .TokskCdTo <> "" Then
                strSql.AppendLine(" UH.TOKSK_CD <= '" & Com06_ForSql(.TokskCdTo, False) & "' AND")
            End If
            ' Customer-attribute filters test the TK row joined through the sales header's
            ' TOKSK_CD, so they select lines by the customer on the slip.
            If .TokTanCd <> "" Then
                strSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            If .TokJigyouCd <> "" Then
                strSql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If
            '2017/04/12　入金額（未）（一部）（全額）追加
            If Not (.NykMi And .NykItibu And .NykAll) Then
                ' Reached when at least one payment-state flag is False. Each chosen state adds
                ' one parenthesised group, joined by OR after the first. With NykMi and NykAll
                ' True and NykItibu False, the text becomes ( (unpaid) OR (fully paid) ) AND.
                Dim strbuf As New StringBuilder
                ' Unpaid means a non-zero amount with no clearing rows at all. For DENKU_CD 991
                ' and 961 the amount tested is IKKATUZEI; for every other code it is KIN.
                If .NykMi Then  '入金額（未）
                    With strbuf
                        .Append(" (")
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> 0) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> 0) OR ")
                        .Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> 0) ")
                        .Append(" ) AND ")
                        .Append(" KESI.KESI_KIN Is Null ")
                        .Append(" )")
                    End With
                End If
                ' Partly paid means clearing rows exist but their total differs from the amount.
                ' When KESI_KIN is NULL the <> comparison is unknown in SQL, so unpaid lines never
                ' fall into this group. KIN 5000 with KESI_KIN 2000 matches; KIN 5000 with
                ' KESI_KIN 5000 does not.
                If .NykItibu Then   '入金額（一部）
                    With strbuf
                        ' OR is written only after an earlier group, so the combined text never
                        ' starts with OR.
                        If strbuf.Length <> 0 Then

                            strbuf.Append(" OR ")
                        End If
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> KESI.KESI_KIN) ")
                        .Append(" )")
                    End With
                End If
                ' Fully paid means the cleared total equals the amount. For codes other than 991
                ' and 961, a KIN of 0 also counts even with no clearing rows, so zero-amount lines
                ' land here and not in the unpaid group.
                If .NykAll Then   '入金額（全額）
                    With strbuf
                        If strbuf.Length <> 0 Then

                            strbuf.Append(" OR ")
                        End If
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                        '（現基準の時）
                        .Append("((UB.DENKU_CD <> '991' AND   UB.DENKU_CD <> '961') AND  (UB.KIN = 0 or UB.KIN = KESI.KESI_KIN) ) ")
                        .Append(" )")
                    End With
                End If
                ' If all three flags are False, no group is written and strbuf stays empty. No
                ' condition is then added, giving the same result as leaving all three True.
                If strbuf.Length <> 0 Then
                    ' 条件により（入金額設定）の入金額行全体を括弧で囲む
                    strSql.AppendLine("(" & strbuf.ToString() & ") AND ")
                End If
            End If

            '-----------------------------------------------
            ' 自社伝票
            '-----------------------------------------------
            If .Jisya = JisyaSyuturyoku.Nasi Then
                ' 自社伝票を出力しない
                strSql.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
            ' Ari matches neither branch and adds no TOKSK_SYUBETU test, so customers of both
            ' kinds are returned.
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                ' 自社伝票のみ出力
                strSql.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
            End If

            '-----------------------------------------------
            ' 行摘要
            '-----------------------------------------------
            If Not .Gyo_Tekiyo Then
                strSql.AppendLine(" UB.DENKU_CD <> '590' AND")
            End If

            '-----------------------------------------------
            ' 行メモ
            '-----------------------------------------------
            If Not .Gyo_Memo Then
                strSql.AppendLine(" UB.DENKU_CD <> '591' AND")
            End If

            '-----------------------------------------------
            '対象勘定
            '-----------------------------------------------
            If .Taisyo = Taisyo.Mae Then
                ' Under Mae, the narrow form (GENKAKE_FL '3' or DENKU_CD '689') is used only when
                ' MaeukeUri is set and GenkinUri is not. Any other combination, including both
                ' False, also admits GENKAKE_FL '2'.
                If MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
            ElseIf .Taisyo = Taisyo.Uri Then
                ' Under Uri, UrikakeUri without GenkinUri keeps only GENKAKE_FL '1'. Every other
                ' combination admits '2' as well.
                If MDL_LU31_Main.m_Joken.UrikakeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2') AND")
                End If
            Else
                ' Under All, a filter is added in only two cases. GenkinUri alone keeps GENKAKE_FL
                ' '2'; UrikakeUri with MaeukeUri but without GenkinUri keeps '1', '3' and DENKU_CD
                ' '689'. Any other combination, such as the Initialize default with only
                ' UrikakeUri set, adds nothing.
                If (Not MDL_LU31_Main.m_Joken.UrikakeUri) AndAlso (Not MDL_LU31_Main.m_Joken.MaeukeUri) AndAlso MDL_LU31_Main.m_Joken.GenkinUri Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' AND")
                ElseIf MDL_LU31_Main.m_Joken.UrikakeUri AndAlso MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='3') AND")
                End If
            End If

            ' The slip's billing code must equal the customer master's SEQSK_CD. Lines billed to
            ' any other code for that customer are left out of the _T result.
            strSql.AppendLine(" UH.SEQSK_CD = TK.SEQSK_CD AND")
        End With


        ' 会社コード
        strSql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The returned text ends with the company-code test, which has no trailing AND and so
        ' closes the WHERE chain.
        Return strSql.ToString

    End Function
#End Region

#Region "SQL作成(入金データ)"
    ''' <summary>
    ''' SQL作成(入金データ)
    ''' </summary>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_GetNyk_T() As String

        ' Builds the payment half of GetData_T's UNION. Each column of the sales SELECT has a
        ' counterpart here in the same position: a payment value, a renamed payment column, or a 0
        ' or '' placeholder.
        Dim strSql As New StringBuilder        ' 作成用変数

        strSql.Length = 0

        strSql.AppendLine("SELECT")
        ' SORT_KEY 2 places payments after sales of the same date. TAX_PROC_FL is a fixed 9 here
        ' rather than a header value, and KESI_TAISYO is 0 regardless.
        strSql.AppendLine(" 2 AS SORT_KEY,")
        strSql.AppendLine(" '6' AS DATA_TYPE,")
        strSql.AppendLine(" NH.TOKSK_CD, 9 AS TAX_PROC_FL, ")
        strSql.AppendLine(" NH.SEQSK_CD, ")
        strSql.AppendLine(" NH.DATA_NO, NH.DEN_NO, ")
        strSql.AppendLine(" NH.DEN_YMD, ")
        strSql.AppendLine(" '' AS NOUNYU_NM1,")
        strSql.AppendLine(" NB.LINE_NO, ")
        strSql.AppendLine(" NB.DENKU_CD, ")
        ' TEG_NO and TEG_YMD are returned under the sales column names HIN_CD and KIKAKU so the
        ' UNION lines them up.
        strSql.AppendLine(" NB.TEG_NO AS HIN_CD, ")
        strSql.AppendLine(" NB.TEG_YMD AS KIKAKU, ")
        ' For DENKU_CD '618', HIN_NM1 holds SIRSK_RM from M42_SIRSK. Otherwise it holds KOZA_NM, a
        ' space, and a label for KOZA_SYU 1 or 2. A missing account has a NULL KOZA_SYU, which is
        ' mapped to 255, falls to ELSE and adds no label.
        strSql.AppendLine(" (CASE NB.DENKU_CD WHEN '618' THEN IsNull(SK.SIRSK_RM, '') ")
        strSql.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
        strSql.AppendLine("END) AS HIN_NM1, ")
        strSql.AppendLine(" 0 AS LOT_RENBAN, '' AS LOT_NO, ")
        strSql.AppendLine(" 0 AS JUR, '' AS JUR_TANI_NM, ")
        strSql.AppendLine(" '' AS TANKA_FL, ")
        strSql.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
        strSql.AppendLine(" 0 AS TANKA,")
        strSql.AppendLine(" 0 AS URI_KIN, ")
        strSql.AppendLine(" 0 AS URI_ZEIOFF, ")
        strSql.AppendLine(" 0 AS URI_ZEI, ")
        strSql.AppendLine(" 0 AS URI_IKKATUZEI, ")
        strSql.AppendLine(" 0 AS URI_ZEIRIT, ")
        strSql.AppendLine(" '' AS URI_KAZEI_RM, ")
        strSql.AppendLine(" '' AS MIN_KESI_YMD, ")
        strSql.AppendLine(" '' AS MAX_KESI_YMD, ")
        ' Clearing figures are 0 or '' on payment lines; the payment amount appears only in
        ' NYK_KIN.
        strSql.AppendLine(" 0 AS KESI_KIN, ")
        strSql.AppendLine(" 0 AS KESI_TAISYO, ")
        strSql.AppendLine(" NB.KIN AS NYK_KIN, ")
        strSql.AppendLine(" NB.BIKOU, NB.CHECK_MK,")
        strSql.AppendLine(" TK.TOKSK_RM,")
        strSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ")
        strSql.AppendLine(" NH.NYUDEN_SYU_FL,")
        strSql.AppendLine(" '' AS HIN_SYU_RM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D71_NYUKN_HD AS NH ")
        ' As in the sales half, M32_TOKSK and C06_DENKU are inner joins, so payment lines without
        ' master rows drop out. The account and SIRSK_CD lookups are outer joins.
        strSql.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
        strSql.AppendLine(" NB.DATA_NO = NH.DATA_NO AND NB.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine(" TK.TOKSK_CD = NH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.DENKU_CD = NB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        strSql.AppendLine(" KZ.KOZA_CD = NB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        strSql.AppendLine(" SK.SIRSK_CD = NB.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine("WHERE")

        With MDL_LU31_Main.m_Joken

            ' Payments have no KEIJO_FL, payment-state, Gyo_Tekiyo or Gyo_Memo filter. The date,
            ' code-range, customer-attribute, Jisya and Taisyo filters repeat the sales half, so
            ' both halves select the same customers.
            strSql.AppendLine(" (NH.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")
            If .SeqskCdFr <> "" Then
                strSql.AppendLine(" NH.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                strSql.AppendLine(" NH.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If
            If .TokskCdFr <> "" Then
                strSql.AppendLine(" NH.TOKSK_CD >= '" & Com06_ForSql(.TokskCdFr, False) & "' AND")
            End If
            If .TokskCdTo <> "" Then
                strSql.AppendLine(" NH.TOKSK_CD <= '" & Com06_ForSql(.TokskCdTo, False) & "' AND")
            End If
            If .TokTanCd <> "" Then
                strSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            If .TokJigyouCd <> "" Then
                strSql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            '-----------------------------------------------
            ' 自社伝票
            '-----------------------------------------------
            If .Jisya = JisyaSyuturyoku.Nasi Then
                ' 自社伝票を出力しない
                strSql.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                ' 自社伝票のみ出力
                strSql.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
            End If


            '-----------------------------------------------
            '対象勘定
            '-----------------------------------------------
            If .Taisyo = Taisyo.Mae Then
                ' This GENKAKE_FL choice copies the sales builder's logic and applies it to the
                ' payment line's C06_DENKU row. If one copy changes, the other must change with
                ' it, or the two halves will select different account types.
                If MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
            ElseIf .Taisyo = Taisyo.Uri Then
                If MDL_LU31_Main.m_Joken.UrikakeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2') AND")
                End If
            Else
                If (Not MDL_LU31_Main.m_Joken.UrikakeUri) AndAlso (Not MDL_LU31_Main.m_Joken.MaeukeUri) AndAlso MDL_LU31_Main.m_Joken.GenkinUri Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' AND")
                ElseIf MDL_LU31_Main.m_Joken.UrikakeUri AndAlso MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='3') AND")
                End If
            End If

            ' Payment headers must carry the same SEQSK_CD as the customer master, the same rule
            ' the sales half applies.
            strSql.AppendLine(" NH.SEQSK_CD = TK.SEQSK_CD AND")
        End With

        ' 会社コード
        strSql.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return strSql.ToString

    End Function
#End Region

#End Region

#Region "GetToksk 得意先テーブル(M32_TOKSK)の取得(出力順)"
    '********************************************************************************
    '処理名　：M32_TOKSK（得意先）テーブルより取得
    '関数名  ：Function GetToksk(ByRef PO_ds As DataSet,ByRef PO_ErrMsg As String ) As Integer
    '処理内容：
    '戻り値　：0:正常終了、0>:異常終了
    '引数    ： PO_ds      - データセット
    '         ：PO_ErrMsg  - エラーメッセージ返却
    '********************************************************************************
    Public Function GetToksk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Lists the customers that pass the customer-side filters and Jisya, with no date or
        ' Taisyo test, so a customer appears even when it has no lines in the period.
        Dim strSQL As New StringBuilder
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.Length = 0
            '得意先
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" TK.TOKSK_CD, ")
            strSQL.AppendLine(" TK.SEQSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_NM1, TK.TOKSK_NM2, TK.TOKSK_RM, TK.TAX_PROC_FL ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M32_TOKSK AS TK  ")
            ' Each optional condition below ends in AND, so the WHERE stays valid whichever are
            ' present. The company test closes it.
            strSQL.AppendLine("WHERE ")

            With MDL_LU31_Main.m_Joken
                If .SeqskCdFr <> "" Then
                    ' Billing code bounds test TK.SEQSK_CD, the master's value, because there is
                    ' no slip header in this query.
                    strSQL.AppendLine(" TK.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND ")
                End If
                If .SeqskCdTo <> "" Then
                    strSQL.AppendLine(" TK.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND ")
                End If
                If .TokskCdFr <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_CD >= '" & Com06_ForSql(.TokskCdFr, False) & "' AND ")
                End If
                If .TokskCdTo <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_CD <= '" & Com06_ForSql(.TokskCdTo, False) & "' AND ")
                End If
                If .TokTanCd <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND ")
                End If
                If .TokskKbn1 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
                End If
                If .TokskKbn2 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
                End If
                If .TokskKbn3 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
                End If
                If .TokskKbn4 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
                End If
                If .TokskKbn5 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
                End If
                If .TokJigyouCd <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND ")
                End If

                '-----------------------------------------------
                ' 自社伝票
                '-----------------------------------------------
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    ' 自社伝票を出力しない
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND ")

                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    ' 自社伝票のみ出力
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU = '1' AND ")

                End If
            End With

            ' 会社コード
            strSQL.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Sorting by TOKSK_CD matches GetData_T's first sort key, so the customer list and the
            ' detail rows come in the same customer order.
            strSQL.AppendLine("ORDER BY TK.TOKSK_CD ")

            ' Same convention as the other Get* functions: a negative adapter result or an
            ' exception leaves -255 and sets PO_ErrMsg.
            If gcnnMain.ExecuteAdapter(strSQL.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "得意先の取得に失敗しました"
                Exit Try
            End If

            lngRtn = 0

        Catch ex As Exception

            Dim Trace As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Trace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & Trace.GetFrame(0).GetMethod.Name()

        End Try

        Return lngRtn

    End Function
#End Region

#Region "GetData_S 売上データ、入金データの読み込み(集計)"
    ' 売上データ、入金データの読み込み
    ''' <param name="PO_ds">読み込んだデータセットが返る</param>
    ''' <returns>0=正常、0<>異常</returns>
    Public Function GetData_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSql As New StringBuilder
        Dim lngRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            strSql.Length = 0

            ' Same shape as GetData_T, but built from the _S builders, which apply no TokskCd
            ' range.
            strSql.AppendLine("SELECT A.* FROM (")
            strSql.AppendLine("(")
            strSql.AppendLine(SubMakeSql_GetUri_S())
            strSql.AppendLine(")")
            strSql.AppendLine(" UNION ")
            strSql.AppendLine("(")
            strSql.AppendLine(SubMakeSql_GetNyk_S())
            strSql.AppendLine(")")
            strSql.AppendLine(") AS A ")
            strSql.AppendLine("ORDER BY")
            ' SEQSK_CD comes first, so rows group by billing code. Within one code, lines of
            ' different customers sharing that billing code are interleaved by date, with sales
            ' before payments on the same day.
            strSql.AppendLine(" A.SEQSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")

            If gcnnMain.ExecuteAdapter(strSql.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データ、入金データの読み込みに失敗しました"
                Exit Try
            End If

            lngRtn = 0

        Catch ex As Exception

            Dim Trace As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Trace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & Trace.GetFrame(0).GetMethod.Name()

        End Try

        Return lngRtn

    End Function
#End Region

#Region "SQL作成(売上データ)"
    ''' <summary>
    ''' SQL作成(売上データ)
    ''' </summary>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_GetUri_S() As String

        ' Differs from SubMakeSql_GetUri_T in two conditions: there is no TokskCd range and no
        ' test that UH.SEQSK_CD equals TK.SEQSK_CD. Its column list must still match
        ' SubMakeSql_GetNyk_S position for position.
        Dim strSql As New StringBuilder        ' 作成用変数

        strSql.Length = 0

        strSql.AppendLine("SELECT")
        strSql.AppendLine(" 1 AS SORT_KEY,")
        strSql.AppendLine(" '5' AS DATA_TYPE,")
        strSql.AppendLine(" UH.TOKSK_CD, UH.TAX_PROC_FL, ")
        strSql.AppendLine(" UH.SEQSK_CD, ")
        strSql.AppendLine(" UH.DATA_NO, UH.DEN_NO, ")
        strSql.AppendLine(" UH.DEN_YMD, ")
        strSql.AppendLine(" UH.NOUNYU_NM1,")
        strSql.AppendLine(" UB.LINE_NO, ")
        strSql.AppendLine(" UB.DENKU_CD, ")
        strSql.AppendLine(" UB.HIN_CD, ")
        strSql.AppendLine(" UB.KIKAKU, ")
        strSql.AppendLine(" UB.HIN_NM1, ")
        strSql.AppendLine(" UB.LOT_RENBAN, UB.LOT_NO, ")
        strSql.AppendLine(" UB.JUR, IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
        strSql.AppendLine(" UB.TANKA_FL AS TANKA_FL, ")
        strSql.AppendLine(" UB.IRI_SUR, UB.CASE_SUR, UB.SUR, UB.TANI_NM, ")
        strSql.AppendLine(" UB.TANKA,")
        strSql.AppendLine(" UB.KIN AS URI_KIN, ")
        strSql.AppendLine(" UB.ZEIOFF AS URI_ZEIOFF, ")
        strSql.AppendLine(" UB.ZEI AS URI_ZEI, ")
        strSql.AppendLine(" UB.IKKATUZEI AS URI_IKKATUZEI, ")
        strSql.AppendLine(" UB.ZEIRIT AS URI_ZEIRIT, ")
        strSql.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS URI_KAZEI_RM, ")
        strSql.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        strSql.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        strSql.AppendLine(" IsNull(KESI.KESI_KIN, 0 ) AS KESI_KIN, ")
        ' As in SubMakeSql_GetUri_T, TAX_PROC_FL 2 gives KIN alone, 0 gives KIN + ZEI, and anything
        ' else gives KIN + IKKATUZEI.
        strSql.AppendLine(" CASE UH.TAX_PROC_FL " &
                          " WHEN 2 THEN UB.KIN " &
                          " WHEN 0 THEN (UB.KIN + UB.ZEI) " &
                          " ELSE (UB.KIN + UB.IKKATUZEI) END AS KESI_TAISYO, ")
        strSql.AppendLine(" 0 AS NYK_KIN,")
        strSql.AppendLine(" UB.BIKOU, UB.CHECK_MK,")
        strSql.AppendLine(" TK.TOKSK_RM,")
        strSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ")
        strSql.AppendLine(" '' AS NYUDEN_SYU_FL,")
        strSql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D11_URI_HD AS UH ")
        strSql.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        strSql.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN (")
        strSql.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
        strSql.AppendLine(" MIN(NH.DEN_YMD) AS MIN_KESI_YMD, MAX(NH.DEN_YMD) AS MAX_KESI_YMD, ")
        strSql.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN ")
        strSql.AppendLine(" FROM D16_URI_KESI AS KESI ")
        strSql.AppendLine(" INNER JOIN D71_NYUKN_HD AS NH ON ")
        strSql.AppendLine(" NH.DATA_NO = KESI.NYUKN_DATA_NO AND NH.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
        strSql.AppendLine(" ) AS KESI ON ")
        strSql.AppendLine(" KESI.DATA_NO = UB.DATA_NO AND KESI.MEI_SEQ = UB.MEI_SEQ ")
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        strSql.AppendLine(" HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT OUTER JOIN M63_SEQSK_ZAN AS ZAN ON ")
        strSql.AppendLine(" ZAN.SEQSK_CD = UH.SEQSK_CD AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
        strSql.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        strSql.AppendLine(" KZ.KAZEI = UB.KAZEI_CD ")
        strSql.AppendLine("WHERE")
        ' As in the _T builder, only KEIJO_FL = 1 headers are read, and each appended condition
        ' ends in AND.
        strSql.AppendLine(" UH.KEIJO_FL = 1 AND ")

        With MDL_LU31_Main.m_Joken
            strSql.AppendLine(" (UH.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")
            If .SeqskCdFr <> "" Then
                ' These billing code bounds are the only code range in this path, and they test
                ' the sales header's SEQSK_CD.
                strSql.AppendLine(" UH.SEQSK_CD >= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                strSql.AppendLine(" UH.SEQSK_CD <= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.SeqskCdTo, False) & "' AND")
            End If

            If .TokTanCd <> "" Then
                strSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            If .TokJigyouCd <> "" Then
                strSql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If
            '2017/04/12　入金額（未）（一部）（全額）追加
            If Not (.NykMi And .NykItibu And .NykAll) Then
                ' Builds the same unpaid, partly paid and fully paid groups as
                ' SubMakeSql_GetUri_T. Keep the two copies identical so both paths select the same
                ' lines for a given set of flags.
                Dim strbuf As New StringBuilder
                If .NykMi Then  '入金額（未）
                    With strbuf
                        .Append(" (")
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> 0) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> 0) OR ")
                        .Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> 0) ")
                        .Append(" ) AND ")
                        .Append(" KESI.KESI_KIN Is Null ")
                        .Append(" )")
                    End With
                End If
                If .NykItibu Then   '入金額（一部）
                    With strbuf
                        If strbuf.Length <> 0 Then

                            strbuf.Append(" OR ")
                        End If
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI <> KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD <> '991' AND  UB.DENKU_CD <> '961' AND  UB.KIN <> KESI.KESI_KIN) ")
                        .Append(" )")
                    End With
                End If
                If .NykAll Then   '入金額（全額）
                    With strbuf
                        If strbuf.Length <> 0 Then

                            strbuf.Append(" OR ")
                        End If
                        .Append(" (")
                        .Append("(UB.DENKU_CD = '991' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                        .Append("(UB.DENKU_CD = '961' AND  UB.IKKATUZEI = KESI.KESI_KIN) OR ")
                        '（現基準の時）
                        .Append("((UB.DENKU_CD <> '991' AND   UB.DENKU_CD <> '961') AND  (UB.KIN = 0 or UB.KIN = KESI.KESI_KIN) ) ")
                        .Append(" )")
                    End With
                End If
                If strbuf.Length <> 0 Then
                    ' 条件により（入金額設定）の入金額行全体を括弧で囲む
                    strSql.AppendLine("(" & strbuf.ToString() & ") AND ")
                End If
            End If

            '-----------------------------------------------
            ' 自社伝票
            '-----------------------------------------------
            If .Jisya = JisyaSyuturyoku.Nasi Then
                ' 自社伝票を出力しない
                strSql.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                ' 自社伝票のみ出力
                strSql.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
            End If


            '-----------------------------------------------
            ' 行摘要
            '-----------------------------------------------
            If Not .Gyo_Tekiyo Then
                strSql.AppendLine(" UB.DENKU_CD <> '590' AND")
            End If

            '-----------------------------------------------
            ' 行メモ
            '-----------------------------------------------
            If Not .Gyo_Memo Then
                strSql.AppendLine(" UB.DENKU_CD <> '591' AND")
            End If

            '-----------------------------------------------
            '対象勘定
            '-----------------------------------------------
            If .Taisyo = Taisyo.Mae Then
                ' The Taisyo logic is the fourth copy of the same rules; all four detail builders
                ' must agree so sales and payments use the same GENKAKE_FL set.
                If MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
            ElseIf .Taisyo = Taisyo.Uri Then
                If MDL_LU31_Main.m_Joken.UrikakeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2') AND")
                End If
            Else
                If (Not MDL_LU31_Main.m_Joken.UrikakeUri) AndAlso (Not MDL_LU31_Main.m_Joken.MaeukeUri) AndAlso MDL_LU31_Main.m_Joken.GenkinUri Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' AND")
                ElseIf MDL_LU31_Main.m_Joken.UrikakeUri AndAlso MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='3') AND")
                End If
            End If

        End With

        '-----------------------------------------------
        ' 会社コード
        '-----------------------------------------------
        strSql.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Here the chain is closed directly by the company test after the Taisyo block, with no
        ' billing-code match against the customer master.
        Return strSql.ToString

    End Function
#End Region

#Region "SQL作成(入金データ)"
    ''' <summary>
    ''' SQL作成(入金データ)
    ''' </summary>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_GetNyk_S() As String

        ' Payment half of GetData_S. It has the same column list as SubMakeSql_GetNyk_T but leaves
        ' out the TokskCd range and the NH.SEQSK_CD = TK.SEQSK_CD test.
        Dim strSql As New StringBuilder        ' 作成用変数

        strSql.Length = 0

        strSql.AppendLine("SELECT")
        strSql.AppendLine(" 2 AS SORT_KEY,")
        strSql.AppendLine(" '6' AS DATA_TYPE,")
        strSql.AppendLine(" NH.TOKSK_CD, 9 AS TAX_PROC_FL, ")
        strSql.AppendLine(" NH.SEQSK_CD, ")
        strSql.AppendLine(" NH.DATA_NO, NH.DEN_NO, ")
        strSql.AppendLine(" NH.DEN_YMD, ")
        strSql.AppendLine(" '' AS NOUNYU_NM1,")
        strSql.AppendLine(" NB.LINE_NO, ")
        strSql.AppendLine(" NB.DENKU_CD, ")
        strSql.AppendLine(" NB.TEG_NO AS HIN_CD, ")
        strSql.AppendLine(" NB.TEG_YMD AS KIKAKU, ")
        strSql.AppendLine(" (CASE NB.DENKU_CD WHEN '618' THEN IsNull(SK.SIRSK_RM, '') ")
        strSql.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
        strSql.AppendLine("END) AS HIN_NM1, ")
        strSql.AppendLine(" 0 AS LOT_RENBAN, '' AS LOT_NO, ")
        strSql.AppendLine(" 0 AS JUR, '' AS JUR_TANI_NM, ")
        strSql.AppendLine(" '' AS TANKA_FL, ")
        strSql.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
        strSql.AppendLine(" 0 AS TANKA,")
        strSql.AppendLine(" 0 AS URI_KIN, ")
        strSql.AppendLine(" 0 AS URI_ZEIOFF, ")
        strSql.AppendLine(" 0 AS URI_ZEI, ")
        strSql.AppendLine(" 0 AS URI_IKKATUZEI, ")
        strSql.AppendLine(" 0 AS URI_ZEIRIT, ")
        strSql.AppendLine(" '' AS URI_KAZEI_RM, ")
        strSql.AppendLine(" '' AS MIN_KESI_YMD, ")
        strSql.AppendLine(" '' AS MAX_KESI_YMD, ")
        strSql.AppendLine(" 0 AS KESI_KIN, ")
        strSql.AppendLine(" 0 AS KESI_TAISYO, ")
        strSql.AppendLine(" NB.KIN AS NYK_KIN, ")
        strSql.AppendLine(" NB.BIKOU, NB.CHECK_MK,")
        strSql.AppendLine(" TK.TOKSK_RM,")
        strSql.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.URIK_FUGO, DN.MUKE_FUGO, ")
        strSql.AppendLine(" NH.NYUDEN_SYU_FL,")
        strSql.AppendLine(" '' AS HIN_SYU_RM ")
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" D71_NYUKN_HD AS NH ")
        strSql.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
        strSql.AppendLine(" NB.DATA_NO = NH.DATA_NO AND NB.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        strSql.AppendLine(" TK.TOKSK_CD = NH.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.DENKU_CD = NB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        strSql.AppendLine(" KZ.KOZA_CD = NB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
        strSql.AppendLine(" SK.SIRSK_CD = NB.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")
        strSql.AppendLine("WHERE")

        With MDL_LU31_Main.m_Joken
            ' The date range and billing code bounds test the payment header, so a payment is
            ' selected by its own DEN_YMD, whatever the dates of the sales it clears.
            strSql.AppendLine(" (NH.DEN_YMD BETWEEN '" & Com06_ForSql(.KikanFr, False) & "' AND '" & Com06_ForSql(.KikanTo, False) & "') AND")
            If .SeqskCdFr <> "" Then
                strSql.AppendLine(" NH.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                strSql.AppendLine(" NH.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If
            If .TokTanCd <> "" Then
                strSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                strSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            If .TokJigyouCd <> "" Then
                strSql.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If

            '-----------------------------------------------
            ' 自社伝票
            '-----------------------------------------------
            If .Jisya = JisyaSyuturyoku.Nasi Then
                ' 自社伝票を出力しない
                strSql.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                ' 自社伝票のみ出力
                strSql.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
            End If

            '-----------------------------------------------
            '対象勘定
            '-----------------------------------------------
            If .Taisyo = Taisyo.Mae Then
                ' Same GENKAKE_FL selection as SubMakeSql_GetUri_S, applied to the payment line's
                ' DENKU_CD.
                If MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
            ElseIf .Taisyo = Taisyo.Uri Then
                If MDL_LU31_Main.m_Joken.UrikakeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='2') AND")
                End If
            Else
                If (Not MDL_LU31_Main.m_Joken.UrikakeUri) AndAlso (Not MDL_LU31_Main.m_Joken.MaeukeUri) AndAlso MDL_LU31_Main.m_Joken.GenkinUri Then
                    strSql.AppendLine(" DN.GENKAKE_FL ='2' AND")
                ElseIf MDL_LU31_Main.m_Joken.UrikakeUri AndAlso MDL_LU31_Main.m_Joken.MaeukeUri AndAlso (Not MDL_LU31_Main.m_Joken.GenkinUri) Then
                    strSql.AppendLine(" (DN.GENKAKE_FL ='1' OR")
                    strSql.AppendLine(" DN.DENKU_CD ='689' OR")
                    strSql.AppendLine(" DN.GENKAKE_FL ='3') AND")
                End If
            End If

        End With


        ' 会社コード
        strSql.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return strSql.ToString

    End Function
#End Region

#Region "GetZandaka_S 残高金額(集計)"
    ''' <summary>
    ''' 残高金額(集計)
    ''' </summary>
    ''' <param name="PO_ds">読み込んだデータセットが返る</param>
    ''' <param name="PO_ErrMsg">エラーメッセージを返す</param>
    ''' <returns>0=正常、0<>異常</returns>
    Public Function GetZandaka_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Returns one row per M63_SEQSK_ZAN billing code, paired with the customer row whose
        ' TOKSK_CD equals that code. Each row carries the stored starting balances and the
        ' balances carried to the start and end of the period, found by adding running totals from
        ' the Rui subqueries.
        Dim strSQL As New StringBuilder
        Dim lngRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.Length = 0
            '残高金額
            strSQL.AppendLine("SELECT ")
            ' ZN.SEQSK_CD is the billing code being totalled. The customer master's own SEQSK_CD
            ' is returned as well, under the name T_SEQSK_CD.
            strSQL.AppendLine(" TK.TOKSK_CD, ")
            strSQL.AppendLine(" ZN.SEQSK_CD, ")
            strSQL.AppendLine(" TK.SEQSK_CD AS T_SEQSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_NM1, TK.TOKSK_NM2, TK.TOKSK_RM, TK.TAX_PROC_FL, ")

            '20080107
            If MDL_LU31_Main.m_Joken.Taisyo = Taisyo.All Then
                ' The column set depends on Taisyo and must match the joins added below. START_ZAN
                ' and END_ZAN need B_Uri, B_Nyk, C_Uri and C_Nyk; the MAE columns need the four
                ' MAE joins. For example, ST_URZN_KIN 10000 with B_Uri.KIN 3000 and no B_Nyk row
                ' gives START_ZAN 13000, because IsNull turns the missing join into 0.
                strSQL.AppendLine(" ZN.ST_URZN_KIN, ")
                strSQL.AppendLine(" ZN.ST_MAZN_KIN,")
                ' B_ totals cover dates before KikanFr and C_ totals cover dates up to and
                ' including KikanTo, both after the stored start date. START_ZAN is therefore the
                ' balance entering the period and END_ZAN the balance at its end.
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_MAE_URI.KIN, 0) + IsNull(B_MAE_Nyk.KIN, 0)) AS MAE_START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_MAE_Uri.KIN, 0) + IsNull(C_MAE_Nyk.KIN, 0)) AS MAE_END_ZAN ")
            ElseIf MDL_LU31_Main.m_Joken.Taisyo = Taisyo.Mae Then
                strSQL.AppendLine(" ZN.ST_MAZN_KIN,")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_MAE_URI.KIN, 0) + IsNull(B_MAE_Nyk.KIN, 0)) AS MAE_START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_MAE_Uri.KIN, 0) + IsNull(C_MAE_Nyk.KIN, 0)) AS MAE_END_ZAN ")
            ElseIf MDL_LU31_Main.m_Joken.Taisyo = Taisyo.Uri Then
                strSQL.AppendLine(" ZN.ST_URZN_KIN, ")
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")
            End If
            '20080107

            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M63_SEQSK_ZAN AS ZN ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            ' The m_Joken filters are written into this ON clause, each ending in AND, and the
            ' company test closes it. Because this is an inner join, a balance row whose customer
            ' fails any filter is dropped.
            strSQL.AppendLine(" TK.TOKSK_CD = ZN.SEQSK_CD AND ")

            '-----------------------------------------------
            '条件
            '-----------------------------------------------
            With MDL_LU31_Main.m_Joken
                If .SeqskCdFr <> "" Then
                    ' Billing code bounds test ZN.SEQSK_CD. There is no date filter here because
                    ' dates enter only through the running-total subqueries.
                    strSQL.AppendLine(" ZN.SEQSK_CD >= '" & Com06_ForSql(.SeqskCdFr, False) & "' AND ")
                End If
                If .SeqskCdTo <> "" Then
                    strSQL.AppendLine(" ZN.SEQSK_CD <= '" & Com06_ForSql(.SeqskCdTo, False) & "' AND ")
                End If
                If .TokTanCd <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & Com06_ForSql(.TokTanCd, False) & "' AND ")
                End If
                If .TokskKbn1 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.TokskKbn1, False) & "' AND ")
                End If
                If .TokskKbn2 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.TokskKbn2, False) & "' AND ")
                End If
                If .TokskKbn3 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.TokskKbn3, False) & "' AND ")
                End If
                If .TokskKbn4 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.TokskKbn4, False) & "' AND ")
                End If
                If .TokskKbn5 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.TokskKbn5, False) & "' AND ")
                End If

                If .TokJigyouCd <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & Com06_ForSql(.TokJigyouCd, False) & "' AND ")
                End If

                '-----------------------------------------------
                ' 自社伝票
                '-----------------------------------------------
                If .Jisya = JisyaSyuturyoku.Nasi Then
                    ' 自社伝票を出力しない
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND ")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    ' 自社伝票のみ出力
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU = '1' AND ")
                End If
            End With
            '会社コード
            strSQL.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' サブクエリ作成【対象勘定により使用】'20080107
            If MDL_LU31_Main.m_Joken.Taisyo = Taisyo.All Then
                ' 売掛金機能より抽出(請求先毎)
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                ' Each Rui subquery groups by SEQSK_CD, so every left join adds at most one row
                ' per billing code and never multiplies balance rows. A code with no movements
                ' gets NULL, which the select list maps to 0.
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                ' 'From' and 'To' choose the period bound inside the builder; any string other
                ' than 'From' produces the 'To' form.
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")

                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri_S("From") & ") AS B_MAE_URI ON B_MAE_URI.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk_S("From") & ") AS B_MAE_Nyk ON B_MAE_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri_S("To") & ") AS C_MAE_Uri ON C_MAE_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk_S("To") & ") AS C_MAE_Nyk ON C_MAE_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            ElseIf MDL_LU31_Main.m_Joken.Taisyo = Taisyo.Mae Then
                ' 前受金機能より抽出(請求先毎)
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri_S("From") & ") AS B_MAE_URI ON B_MAE_URI.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk_S("From") & ") AS B_MAE_Nyk ON B_MAE_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri_S("To") & ") AS C_MAE_Uri ON C_MAE_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk_S("To") & ") AS C_MAE_Nyk ON C_MAE_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            Else
                ' 売掛金機能より抽出(請求先毎)
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                ' Taisyo Uri falls into this Else branch, and its four joins match the Uri column
                ' set chosen above.
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri_S("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk_S("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
            End If

            ' The WHERE holds only the company test on ZN; all other filters were applied in the
            ' inner join's ON clause.
            strSQL.AppendLine("WHERE ")

            '会社コード
            strSQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Ordering by ZN.SEQSK_CD matches GetData_S's first sort key, so balances and detail
            ' rows come in the same billing-code order.
            strSQL.AppendLine("ORDER BY ZN.SEQSK_CD ")


            If gcnnMain.ExecuteAdapter(strSQL.ToString(), PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Try
            End If

            lngRtn = 0

        Catch ex As Exception

            Dim Trace As New StackTrace
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & Trace.GetFrame(0).GetMethod.ReflectedType.ToString() & vbCrLf & Trace.GetFrame(0).GetMethod.Name()

        End Try

        Return lngRtn

    End Function
#End Region

#Region "SQL作成(請求先毎売掛金)"
    ''' <summary>
    ''' SQL作成(請求先毎売掛金) 
    ''' </summary>
    ''' <param name="PI_Kikan">期間Fromか期間Toか判定[From or To]</param>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_RuiUri_S(ByVal PI_Kikan As String) As String

        ' Builds a derived table of (SEQSK_CD, KIN). Each qualifying R11_URINYUKN row dated after
        ' the starting-balance date and within the period bound contributes one amount, and the
        ' outer SELECT sums them per billing code.
        Dim strSql As New StringBuilder        '作成用変数

        strSql.Length = 0
        strSql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSql.AppendLine(" SELECT ")
        strSql.AppendLine(" TUR.SEQSK_CD, ")
        '20071018
        If MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            ' With ZeiSyutuHou Gyou, a row with ZEIOFF 1000, ZEI 100 and IKKATUZEI 0 adds 1100.
            ' With any other setting it adds ZEIOFF + IKKATUZEI, which is 1000 for that row.
            strSql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        Else
            strSql.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
        End If
        '20071018
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ' A row counts when DEN_BNR_CD is '5' or the trimmed DENKU_CD is '961' or '991'. RTRIM
        ' lets codes stored with trailing spaces still match.
        strSql.AppendLine(" (TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) = '961' OR RTRIM(TUR.DENKU_CD) = '991' ) AND ")
        If PI_Kikan = "From" Then
            ' 'From' counts rows strictly after ST_URZN_YMD and strictly before KikanFr. The 'To'
            ' form keeps the same lower bound but includes KikanTo itself. So a row dated exactly
            ' KikanFr counts only toward the To total, and one dated exactly ST_URZN_YMD counts
            ' toward neither.
            strSql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanFr, False) & "' AND ")
            strSql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanTo, False) & "' AND ")
            strSql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If

        ' Only KEIJO_FL = 1 rows count, the same restriction the sales detail queries place on
        ' headers.
        strSql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

        ' 会社コード
        strSql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' The C06_DENKU join keeps only codes with a non-zero URIK_FUGO and GENKAKE_FL 1, and it
        ' also carries the ZAN company test. A row whose DENKU_CD fails these conditions adds
        ' nothing.
        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.URIK_FUGO <> 0 AND ")
        strSql.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        ' The outer GROUP BY collapses the qualifying rows to one total per billing code.
        strSql.AppendLine(") AS RUI ")
        strSql.AppendLine("GROUP BY SEQSK_CD ")

        Return strSql.ToString

    End Function
#End Region

#Region "SQL作成(請求先毎前受金)"
    ''' <summary>
    ''' SQL作成(請求先毎前受金) 
    ''' </summary>
    ''' <param name="PI_Kikan">期間Fromか期間Toか判定[From or To]</param>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_RuiMaeUri_S(ByVal PI_Kikan As String) As String

        ' Same structure as SubMakeSql_RuiUri_S, but it reads R14_URINYUKNMAE and accepts
        ' DEN_BNR_CD '5' or DENKU_CD '981' or '992'. It keeps C06_DENKU rows with a non-zero
        ' MUKE_FUGO and GENKAKE_FL 3.
        Dim strSql As New StringBuilder        '作成用変数

        strSql.Length = 0
        strSql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSql.AppendLine(" SELECT ")
        strSql.AppendLine(" TMA.SEQSK_CD,")
        '20071018
        If MDL_LU31_Main.m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            ' The tax term is chosen by ZeiSyutuHou exactly as in SubMakeSql_RuiUri_S.
            strSql.AppendLine("TMA.ZEIOFF + TMA.ZEI AS KIN ")
        Else
            strSql.AppendLine("TMA.ZEIOFF + TMA.IKKATUZEI AS KIN ")
        End If
        '20071018
        strSql.AppendLine("FROM ")
        strSql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        strSql.AppendLine(" (TMA.DEN_BNR_CD = '5' OR RTRIM(TMA.DENKU_CD) = '981' OR RTRIM(TMA.DENKU_CD) = '992' ) AND ")

        If PI_Kikan = "From" Then
            ' The lower bound is ST_URZN_YMD, the same start date the sales running totals use.
            ' The From and To forms differ only in the upper bound.
            strSql.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TMA.DEN_YMD < '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanFr, False) & "' AND ")
            strSql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSql.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TMA.DEN_YMD <= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanTo, False) & "' AND ")
            strSql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If

        strSql.AppendLine(" TMA.KEIJO_FL = 1 AND ")

        ' 会社コード
        strSql.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.MUKE_FUGO <> 0 AND ")
        strSql.AppendLine(" DN.GENKAKE_FL =3 AND ")
        strSql.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        strSql.AppendLine(") AS RUI ")
        strSql.AppendLine("GROUP BY SEQSK_CD ")

        Return strSql.ToString

    End Function
#End Region


#Region "SQL作成(請求先毎売掛金)"
    ''' <summary>
    ''' SQL作成(請求先毎売掛金) 
    ''' </summary>
    ''' <param name="PI_Kikan">期間Fromか期間Toか判定[From or To]</param>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_RuiNyk_S(ByVal PI_Kikan As String) As String

        ' Payment-side running total for the sales balance. It takes R11_URINYUKN rows with
        ' DEN_BNR_CD '6' and uses the same date window and C06_DENKU conditions as
        ' SubMakeSql_RuiUri_S. The amount is always ZEIOFF + ZEI, whatever ZeiSyutuHou holds.
        Dim strSql As New StringBuilder        '作成用変数

        strSql.Length = 0
        strSql.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSql.AppendLine(" SELECT ")
        strSql.AppendLine(" TUR.SEQSK_CD, ")
        '20071018
        strSql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")

        '20071018
        strSql.AppendLine("FROM")
        strSql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        ' These amounts are added as stored into START_ZAN and END_ZAN, so how they move the
        ' balance depends on the sign the rows themselves carry.
        strSql.AppendLine(" (TUR.DEN_BNR_CD = '6') AND ")
        If PI_Kikan = "From" Then
            ' The window matches SubMakeSql_RuiUri_S, so sales and payments for one bound are cut
            ' at the same dates.
            strSql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanFr, False) & "' AND ")
            strSql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSql.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanTo, False) & "' AND ")
            strSql.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If

        strSql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

        ' 会社コード
        strSql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.URIK_FUGO <> 0 AND ")
        strSql.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        strSql.AppendLine(") AS RUI ")
        strSql.AppendLine("GROUP BY SEQSK_CD ")

        Return strSql.ToString

    End Function
#End Region

#Region "SQL作成(請求先毎前受金)"
    ''' <summary>
    ''' SQL作成(請求先毎前受金) 
    ''' </summary>
    ''' <param name="PI_Kikan">期間Fromか期間Toか判定[From or To]</param>
    ''' <returns>作成したSQL文を返す</returns>
    Public Function SubMakeSql_RuiMaeNyk_S(ByVal PI_Kikan As String) As String

        ' Payment-side running total for the MAE balance columns. It takes R14_URINYUKNMAE rows
        ' with DEN_BNR_CD '6', uses the amount ZEIOFF + ZEI, and applies the same date window as
        ' the other Rui builders.
        Dim strSql As New StringBuilder        '作成用変数

        strSql.Length = 0
        strSql.AppendLine(" SELECT SEQSK_CD,SUM(KIN) AS KIN FROM (")
        strSql.AppendLine(" SELECT ")
        strSql.AppendLine(" TMA.SEQSK_CD,")
        '20071018
        strSql.AppendLine(" (TMA.ZEIOFF + TMA.ZEI) AS KIN ")
        '20071018
        strSql.AppendLine("FROM")
        strSql.AppendLine(" M63_SEQSK_ZAN AS ZAN ")
        strSql.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        strSql.AppendLine(" (TMA.DEN_BNR_CD = '6') AND ")
        If PI_Kikan = "From" Then
            strSql.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TMA.DEN_YMD < '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanFr, False) & "' AND ")
            strSql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSql.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSql.AppendLine("TMA.DEN_YMD <= '" & Com06_ForSql(MDL_LU31_Main.m_Joken.KikanTo, False) & "' AND ")
            strSql.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If

        strSql.AppendLine(" TMA.KEIJO_FL = 1 AND ")

        ' 会社コード
        strSql.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSql.AppendLine(" DN.MUKE_FUGO <> 0 AND ")
        ' Unlike SubMakeSql_RuiMaeUri_S, this join also admits DENKU_CD 689 whatever its
        ' GENKAKE_FL, in line with the '689' case in the detail Taisyo filters.
        strSql.AppendLine(" (DN.GENKAKE_FL =3 OR ")
        strSql.AppendLine(" DN.DENKU_CD =689) AND ")
        strSql.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
        strSql.AppendLine(") AS RUI ")
        strSql.AppendLine("GROUP BY SEQSK_CD ")

        Return strSql.ToString

    End Function
#End Region

End Module
