''' <summary>
''' Builds and runs the SQL for a payables listing. It reads purchase lines that carry an amount to
''' be paid, payment lines within a date range, the matching supplier master rows, and opening and
''' closing unpaid balances per payee. Every query takes its filters from m_Joken, so m_Joken must
''' be filled, normally after Joken.Initialize, before any public function runs. Every query is also
''' limited to company gstrKaiCd. GetData_T merges the _T builders and orders by supplier, GetData_S
''' merges the _S builders and orders by payee, and GetZandaka_S joins the four cumulative
''' subqueries to the balance table. Each public function fills the caller's DataSet and returns 0
''' on success or -255 with PO_ErrMsg set on failure.
''' </summary>
Module MDL_LS34_001
    ''' <summary>
    ''' Holds the filter settings that every query builder here reads through m_Joken. An empty
    ''' string in a code or category field means no condition is added for it.
    ''' </summary>
    Structure Joken
        Dim KikanFr As String
        Dim KikanTo As String
        Dim SirskCdFr As String
        Dim SirskCdTo As String
        Dim SihskCdFr As String
        Dim SihskCdTo As String
        Dim chkSirsk_Out As Boolean
        Dim ShaMi As Boolean
        Dim ShaItibu As Boolean
        Dim ShaAll As Boolean
        Dim SirTanCd As String
        Dim SirskKbn1 As String
        Dim SirskKbn2 As String
        Dim SirskKbn3 As String
        Dim SirskKbn4 As String
        Dim SirskKbn5 As String
        Dim SirJigyouCd As String
        Dim ZeiSyutuHou As genmZeiSansyutu
        Dim Jogai_Hassei0 As Boolean
        Dim Jogai_StartZan0 As Boolean
        Dim Jogai_EndZan0 As Boolean
        Dim Jogai_All0 As Boolean
        Dim DenKei As DenpyoKei
        Dim Bikou_Up As Bikou_Up_Hyo
        Dim Jisya As JisyaSyuturyoku
        ''' <summary>
        ''' Call this before setting individual fields. A fresh structure has all Boolean flags
        ''' False and every enum at 0, and the queries read those values very differently. For
        ''' example, Jisya would be Ari (no supplier-type filter) instead of Nomi.
        ''' </summary>
        Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            SirskCdFr = ""
            SirskCdTo = ""
            SihskCdFr = ""
            SihskCdTo = ""
            chkSirsk_Out = False
            ' With all three payment-status flags True, the purchase builders add no status
            ' condition, so every qualifying purchase line is listed.
            ShaMi = True
            ShaItibu = True
            ShaAll = True
            SirTanCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            ' The business-unit filter starts as the login business unit only when the global
            ' setting asks for it. Otherwise it starts empty, which adds no JIGYOU_CD condition.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                SirJigyouCd = gstrInpJigyou
            Else
                SirJigyouCd = ""
            End If

            ' Copied from the global setting. SubMakeSql_RuiSir_S reads it to decide which tax
            ' column goes into the cumulative purchase amount, so changing it changes both
            ' balances from GetZandaka_S.
            ZeiSyutuHou = gunyZEI_SANSYUTU

            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            DenKei = DenpyoKei.Both
            Bikou_Up = Bikou_Up_Hyo.Cyokusosaki
            ' The default is Nomi, so unless the caller changes it, every query keeps only
            ' suppliers whose SIRSK_SYUBETU equals genmSirskSyubetu.Jisya.
            Jisya = JisyaSyuturyoku.Nomi
        End Sub
    End Structure

    Public m_JokenSql As New System.Text.StringBuilder

    ''' <summary>
    ''' Selects how SIRSK_SYUBETU = genmSirskSyubetu.Jisya suppliers are handled: Ari adds no
    ''' condition, Nasi excludes them, Nomi keeps only them.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    Public Enum DenpyoKei
        Both = 0
        Meisai = 1
        Denpyo = 2
    End Enum

    Public Enum Bikou_Up_Hyo
        Cyokusosaki = 0
        Sirsk = 1
    End Enum

    ''' <summary>
    ''' Reads purchase and payment lines for the report grouped by supplier code into PO_ds. It
    ''' wraps the two _T builders in one derived table so that a single ORDER BY covers both row
    ''' kinds.
    ''' </summary>
    Public Function GetData_T(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim T_SQL As New System.Text.StringBuilder

        ' The failure code is set first. Only reaching the end of the Try changes it to 0, so both
        ' the adapter-failure exit and an exception return -255.
        GetData_T = -255
        Try
            PO_ErrMsg = ""

            T_SQL.Length = 0
            ' The outer SELECT A.* exists so the ORDER BY can sort the combined rows by the shared
            ' column names of the derived table A.
            T_SQL.AppendLine("SELECT A.* FROM (")
            T_SQL.AppendLine("(")
            T_SQL.AppendLine(SubMakeSql_GetSir_T())
            T_SQL.AppendLine(")")
            ' Both SELECTs must list the same number of columns in the same order with compatible
            ' types. Adding a column to one builder means adding a constant in the same position
            ' to the other. Because this is UNION rather than UNION ALL, rows identical in every
            ' column appear only once.
            T_SQL.AppendLine(" UNION ")
            T_SQL.AppendLine("(")
            T_SQL.AppendLine(SubMakeSql_GetSha_T())
            T_SQL.AppendLine(")")
            T_SQL.AppendLine(") AS A ")
            T_SQL.AppendLine("ORDER BY")
            ' SORT_KEY is 1 for purchase rows and 2 for payment rows. Within the same supplier and
            ' date, purchases therefore come before payments, and DEN_NO, DATA_NO and LINE_NO then
            ' fix the order inside each slip.
            T_SQL.AppendLine(" A.SIRSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")

            ' A negative result from ExecuteAdapter is treated as failure, and PO_ds is left in
            ' whatever state the adapter left it.
            If gcnnMain.ExecuteAdapter(T_SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
                Exit Try
            End If

            GetData_T = 0

        Catch oExcept As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this module and
            ' function after the exception text.
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbNewLine & vbNewLine & _
                        objStackTrace.GetMethod().ReflectedType.ToString & vbNewLine & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the purchase half of the GetData_T union from slip headers, slip lines, settlement
    ''' totals and master lookups. It filters by the payee range, the supplier range, the master
    ''' categories, the payment status and the supplier type taken from m_Joken.
    ''' </summary>
    Function SubMakeSql_GetSir_T() As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0
        T_SQL.AppendLine("SELECT")

        '伝票区分
        T_SQL.AppendLine(" 1 AS SORT_KEY,")
        ' DATA_TYPE '1' marks purchase rows and '3' marks payment rows. It lets the consumer tell
        ' the two halves apart after the union, since both share every column.
        T_SQL.AppendLine(" '1' AS DATA_TYPE,")

        ' TAX_PROC_FL is both returned and used below to choose the KESI_TAISYO formula for each
        ' header.
        T_SQL.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
        T_SQL.AppendLine(" SH.SIHSK_CD, ")					'仕入先コード

        T_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")		'データNo、伝票No
        T_SQL.AppendLine(" SH.DEN_YMD, ")					'伝票日付
        '直送名1・・・
        T_SQL.AppendLine(" SH.CHOKUSO_NM1,")

        T_SQL.AppendLine(" SB.LINE_NO, ")					'行番号

        T_SQL.AppendLine(" SB.DENKU_CD, ")					'伝票区分コード->伝区分文字列
        T_SQL.AppendLine(" SB.HIN_CD, ")					'品名コード
        T_SQL.AppendLine(" SB.KIKAKU, ")					'規格
        T_SQL.AppendLine(" SB.HIN_NM1, ")				    '品名
        T_SQL.AppendLine(" SB.IRI_SUR, SB.CASE_SUR, SB.SUR, SB.TANI_NM, ")
        T_SQL.AppendLine(" SB.TANKA,")

        T_SQL.AppendLine(" SB.KIN AS SIR_KIN, ")			'金額（仕入）
        T_SQL.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")		'税抜（仕入）
        T_SQL.AppendLine(" SB.ZEI AS SIR_ZEI, ")			'消費税（仕入）
        T_SQL.AppendLine(" SB.MIHA_IKKATUZEI AS SIR_IKKATUZEI, ")	'一括税（仕入）
        T_SQL.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")		'税率（仕入）
        '課税区分
        T_SQL.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
        '消込
        T_SQL.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        T_SQL.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        ' KESI_KIN is the total already settled against the line. It is 0 when no settlement row
        ' exists, because the LEFT JOIN yields NULL and IsNull replaces it.
        T_SQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN, 0 ) AS KESI_KIN, ")
        ' KESI_TAISYO is the amount the line can be settled against. When TAX_PROC_FL equals
        ' FKDef.genmTaxProcFl.DenUti it is KIN alone; otherwise the lump tax is added. For example, KIN
        ' 1000 with MIHA_IKKATUZEI 80 gives 1000 under ZeiKmk and 1080 otherwise.
        T_SQL.AppendLine(" CASE SH.TAX_PROC_FL  WHEN " & CInt(FKDef.genmTaxProcFl.DenUti) & " THEN SB.KIN  ELSE (SB.KIN + SB.MIHA_IKKATUZEI) END AS KESI_TAISYO, ")
        ' Payment-only column, filled with 0 so the column list lines up with the payment half of
        ' the union.
        T_SQL.AppendLine(" 0 AS SHA_KIN,")

        T_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")

        T_SQL.AppendLine(" SK.SIRSK_RM,")
        T_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        ' Payment slips fill this column from their header. Purchase rows get an empty string to
        ' keep the union shape.
        T_SQL.AppendLine(" '' AS SHADEN_SYU_FL,")
        '品種略称
        T_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        T_SQL.AppendLine("FROM ")
        T_SQL.AppendLine(" D31_SIR_HD AS SH ")
        ' The join itself narrows lines to three slip types: 114 lines regardless of amount, 965
        ' lines only when MIHA_IKKATUZEI is non-zero, and 997 lines regardless of amount. Other
        ' lines never reach the WHERE clause.
        T_SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        '未払一括税がある場合又は諸経費の場合
        T_SQL.AppendLine(" (SB.DENKU_CD = '114' OR ")
        T_SQL.AppendLine("  (SB.DENKU_CD = '965' AND SB.MIHA_IKKATUZEI <> 0) OR ")
        T_SQL.AppendLine("  SB.DENKU_CD = '997') AND ")
        T_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The subquery sums settlements per purchase line (DATA_NO, MEI_SEQ) and takes the
        ' earliest and latest payment-slip dates among them. Grouping keeps at most one KESI row
        ' per line, so a line settled by several payments is still listed once.
        T_SQL.AppendLine(" LEFT JOIN (")
        T_SQL.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
        T_SQL.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
        T_SQL.AppendLine(" SUM(KESI.MIHA_KESI_KIN) AS MIHA_KESI_KIN ")
        T_SQL.AppendLine(" FROM D36_SIR_KESI AS KESI ")
        T_SQL.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
        T_SQL.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
        T_SQL.AppendLine(" ) AS KESI ON ")
        ' MEI_SEQ is part of the key, so settlement totals attach to individual lines, not to the
        ' whole slip.
        T_SQL.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ ")
        '仕入先得意先
        T_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        T_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        T_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '品種マスタ
        T_SQL.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        T_SQL.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        '課税マスタ
        T_SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        ' The tax master is joined only on KAZEI, with no company code. When no row matches,
        ' SIR_KAZEI_RM becomes an empty string.
        T_SQL.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")
        ' Every condition appended from here on ends in AND. The company-code condition at the end
        ' closes the chain, so any new condition must also end in AND and be placed before it.
        T_SQL.AppendLine("WHERE")
        ' Only slips whose KEIJO_FL equals FKDef.genmKeijoFl.Sumi are read. The cumulative queries
        ' apply the same condition, so the listed rows and the balances cover the same slips.
        T_SQL.AppendLine(" SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")

        ' KikanFr and KikanTo are always applied and are compared as quoted text with BETWEEN, so
        ' both ends are inclusive. They must be in the same text format as DEN_YMD for the range
        ' to select the intended dates.
        With m_Joken
            ' 納品日－自
            T_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

            ' 仕入先　指定がある場合
            If .SihskCdFr <> "" Then
                ' Either end of the payee-code range may be left empty, which leaves that side
                ' open. For example, only SihskCdFr set to 100 keeps payees from 100 upward.
                T_SQL.AppendLine(" SH.SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
            End If
            If .SihskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
            End If

            ' 仕入先　指定がある場合
            If .SirskCdFr <> "" Then
                ' The _T builders also filter on the supplier-code range. The _S builders skip it
                ' and rely on the payee range only.
                T_SQL.AppendLine(" SH.SIRSK_CD >= '" & Replace(.SirskCdFr, "'", "''") & "' AND")
            End If
            If .SirskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIRSK_CD <= '" & Replace(.SirskCdTo, "'", "''") & "' AND")
            End If

            '営業担当者コード
            If .SirTanCd <> "" Then
                T_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
            End If

            '仕入先区分１
            If .SirskKbn1 <> "" Then
                ' Category values go through Com06_ForSql, while code values use a plain quote
                ' doubling with Replace. Keep the same helper if a category condition is copied
                ' elsewhere.
                T_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            '仕入先区分2
            If .SirskKbn2 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            '仕入先区分3
            If .SirskKbn3 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            '仕入先区分4
            If .SirskKbn4 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            '仕入先区分5
            If .SirskKbn5 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            '事業コード
            If .SirJigyouCd <> "" Then
                T_SQL.AppendLine(" SK.JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
            End If

            ' 未払い・一部・全額
            If .ShaMi And .ShaItibu And .ShaAll Then
            Else
                ' Collects one bracketed group per selected status and joins the groups with OR.
                ' If all three flags are False, nothing is collected and no status condition is
                ' added, so every line is listed, just as when all three are True.
                Dim arySQL As New System.Text.StringBuilder

                ' Unpaid status. The line carries an amount (MIHA_IKKATUZEI for 997 and 965, KIN
                ' for 114) and nothing has been settled. For example, a 114 line with KIN 5000 and
                ' no settlement rows is listed here.
                If .ShaMi Then
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI <> 0 ) OR /* 未払一括税行　未払一括税<>0 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI <> 0) OR /* 伝票毎外税行　未払一括税<>0 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  SB.KIN <> 0) /* 諸経費　仕入金額あり、仕入金額<>0 */ ")
                    arySQL.AppendLine(" ) AND ")
                    arySQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN ,0) =0 ")
                    arySQL.AppendLine(" )")
                End If
                ' Partly paid status. Some amount has been settled but it differs from the line
                ' amount. A 114 line with KIN 5000 and 3000 settled qualifies. The comparisons use
                ' KESI.MIHA_KESI_KIN without IsNull, so lines without settlement rows never match
                ' this group.
                If .ShaItibu Then
                    If arySQL.Length <> 0 Then
                        arySQL.AppendLine(" OR ")
                    End If
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI <> KESI.MIHA_KESI_KIN) OR  /* 未払一括税行　未払一括税<>未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI <> KESI.MIHA_KESI_KIN) OR /* 伝票毎外税行　未払一括税<>未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  SB.KIN <> KESI.MIHA_KESI_KIN) /* 諸経費　仕入金額<>未払消込金額 */ ")
                    arySQL.AppendLine(" ) AND ")
                    arySQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN,0) <>0 ")
                    arySQL.AppendLine(" )")
                End If
                ' Fully paid status. The settled total equals the line amount, so a 114 line with
                ' KIN 5000 and 5000 settled is listed. A 114 line with KIN 0 qualifies even with
                ' no settlement rows, because that branch does not depend on KESI.
                If .ShaAll Then
                    If arySQL.Length <> 0 Then
                        arySQL.AppendLine(" OR ")
                    End If
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI = KESI.MIHA_KESI_KIN) OR /* 未払一括税行　未払一括税＝未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI = KESI.MIHA_KESI_KIN) OR  /* 伝票毎外税行　未払一括税＝未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  (SB.KIN = 0 or SB.KIN = KESI.MIHA_KESI_KIN)) /* 諸経費　仕入金額あり、仕入金額＝未払消込金額 */ ")
                    arySQL.AppendLine(" )")
                End If
                ' The OR-ed groups are wrapped in one more pair of brackets so that the following
                ' AND conditions apply to the whole status test.
                If arySQL.Length <> 0 Then
                    T_SQL.AppendLine("(" & arySQL.ToString & ") AND ")
                End If
            End If


            ' Nasi excludes suppliers whose SIRSK_SYUBETU equals genmSirskSyubetu.Jisya. Nomi
            ' keeps only those suppliers. Ari adds no condition.
            If .Jisya = JisyaSyuturyoku.Nasi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            End If

        End With

        T_SQL.AppendLine(" SB.DENKU_CD <> '190' AND")    '自社注意
        T_SQL.AppendLine(" SB.DENKU_CD <> '191' AND")    '自社一般
        ' Keeps only slips whose payee code matches the payee held on the supplier master. The _S
        ' purchase builder does not add this condition.
        T_SQL.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
        ' The last condition carries no trailing AND and closes the WHERE chain opened above.
        T_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return T_SQL.ToString
    End Function

    ''' <summary>
    ''' Builds the payment half of the GetData_T union. It returns one row per payment line with a
    ''' non-zero amount, and purchase-only columns are filled with constants so the shape matches
    ''' SubMakeSql_GetSir_T.
    ''' </summary>
    Function SubMakeSql_GetSha_T() As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0
        T_SQL.AppendLine("SELECT")

        '伝票区分
        T_SQL.AppendLine(" 2 AS SORT_KEY,")
        ' SORT_KEY 2 places payment rows after purchase rows of the same supplier and date in the
        ' outer ORDER BY.
        T_SQL.AppendLine(" '3' AS DATA_TYPE,")

        ' Payment rows carry a fixed TAX_PROC_FL value rather than a header value, because payment
        ' headers supply none here.
        T_SQL.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
        T_SQL.AppendLine(" SH.SIHSK_CD, ")					'仕入先コード

        T_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")		'データNo、伝票No
        T_SQL.AppendLine(" SH.DEN_YMD, ")					'伝票日付
        '直送名1・・・""にする
        T_SQL.AppendLine(" '' AS CHOKUSO_NM1,")

        T_SQL.AppendLine(" SB.LINE_NO, ")					'行番号

        T_SQL.AppendLine(" SB.DENKU_CD, ")					'伝票区分コード->伝区分文字列
        ' The bill number and bill date are placed in the product code and specification columns
        ' so they show in the same report columns without extra fields.
        T_SQL.AppendLine(" SB.TEG_NO AS HIN_CD, ")			'品名コード
        T_SQL.AppendLine(" SB.TEG_YMD AS KIKAKU, ")		    '規格
        '品名
        T_SQL.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
        ' Slip type 318 shows the short name of the billing party. Any other type shows the
        ' account name followed by a space and an account-type label. IsNull replaces missing
        ' account values before the comparison, so a line with no account row gets an empty name.
        T_SQL.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN " & CInt(FKDef.genmKozaSyu.Futu) & " THEN '普通' WHEN " & CInt(FKDef.genmKozaSyu.Toza) & " THEN '当座' ELSE '' END)) ")
        T_SQL.AppendLine("END) AS HIN_NM1, ")
        ' Quantities, unit and price do not apply to payment lines. Zeros and empty strings keep
        ' every union column populated.
        T_SQL.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
        T_SQL.AppendLine(" 0 AS TANKA,")

        T_SQL.AppendLine(" 0 AS SIR_KIN, ")           '金額（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEIOFF, ")        '税抜（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEI, ")           '消費税（仕入）
        T_SQL.AppendLine(" 0 AS SIR_IKKATUZEI, ")     '一括税（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEIRIT, ")        '税率（仕入）

        T_SQL.AppendLine(" '' AS SIR_KAZEI_RM, ")

        '消込
        T_SQL.AppendLine(" '' AS MIN_KESI_YMD, ")
        T_SQL.AppendLine(" '' AS MAX_KESI_YMD, ")
        T_SQL.AppendLine(" 0  AS KESI_KIN, ")
        T_SQL.AppendLine(" 0 AS KESI_TAISYO, ")

        ' SHA_KIN holds the payment amount. The purchase half puts 0 here, so summing this column
        ' over the result gives payments only.
        T_SQL.AppendLine(" SB.MIHA_KIN AS SHA_KIN, ")           '金額（支払）

        T_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")

        T_SQL.AppendLine(" SK.SIRSK_RM,")
        T_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        ' The payment header's own SHADEN_SYU_FL is passed through. The purchase half supplies an
        ' empty string in this position.
        T_SQL.AppendLine(" SH.SHADEN_SYU_FL,")
        '品種略称
        T_SQL.AppendLine(" '' AS HIN_SYU_RM ")
        T_SQL.AppendLine("FROM ")
        T_SQL.AppendLine(" D81_SHA_HD AS SH ")
        ' Lines with MIHA_KIN of 0 are dropped in the join, so a payment slip whose lines are all
        ' zero does not appear.
        T_SQL.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
        '支払ありの行のみ
        T_SQL.AppendLine(" SB.MIHA_KIN <> 0 AND ")
        T_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        '仕入先得意先
        T_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        T_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        T_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Both lookups are LEFT JOINs, so a payment line with no account or billing-party row is
        ' still listed, only with a shorter HIN_NM1.
        T_SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        '口座マスタ
        T_SQL.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        '支払徴求先
        T_SQL.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine("WHERE")

        ' The payment half applies the same master filters as the purchase half but no
        ' payment-status filter and no KEIJO_FL condition. The status flags in m_Joken therefore
        ' affect purchase rows only.
        With m_Joken
            ' 納品日－自
            T_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

            ' 仕入先　指定がある場合
            If .SihskCdFr <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
            End If
            If .SihskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
            End If

            ' 仕入先　指定がある場合
            If .SirskCdFr <> "" Then
                T_SQL.AppendLine(" SH.SIRSK_CD >= '" & Replace(.SirskCdFr, "'", "''") & "' AND")
            End If
            If .SirskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIRSK_CD <= '" & Replace(.SirskCdTo, "'", "''") & "' AND")
            End If

            '営業担当者コード
            If .SirTanCd <> "" Then
                T_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
            End If

            '仕入先区分１
            If .SirskKbn1 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            '仕入先区分2
            If .SirskKbn2 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            '仕入先区分3
            If .SirskKbn3 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            '仕入先区分4
            If .SirskKbn4 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            '仕入先区分5
            If .SirskKbn5 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            '事業コード
            If .SirJigyouCd <> "" Then
                T_SQL.AppendLine(" SK.JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
            End If

            If .Jisya = JisyaSyuturyoku.Nasi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            End If

        End With

        ' Same payee-match and company closing conditions as the purchase half, so both halves of
        ' the union cover the same supplier set.
        T_SQL.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
        T_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return T_SQL.ToString
    End Function

    ''' <summary>
    ''' Reads supplier master rows that pass the same filters as the detail queries into PO_ds, with
    ''' names, payee code and tax-processing flag.
    ''' </summary>
    Public Function GetSirsk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim T_SQL As New System.Text.StringBuilder

        GetSirsk = -255
        Try
            PO_ErrMsg = ""

            T_SQL.Length = 0
            T_SQL.Length = 0
            ' The WHERE keyword comes first and each optional condition ends in AND. The
            ' company-code condition closes the clause, so the SQL stays valid even when no
            ' optional filter is set.
            T_SQL.AppendLine("SELECT ")
            T_SQL.AppendLine(" SIRSK_CD, ")
            T_SQL.AppendLine(" SIHSK_CD, ")								 '仕入先ｺｰﾄﾞ
            T_SQL.AppendLine(" SIRSK_NM1, SIRSK_NM2, SIRSK_RM, TAX_PROC_FL ")
            T_SQL.AppendLine("FROM")
            T_SQL.AppendLine(" M42_SIRSK  ")
            T_SQL.AppendLine(" WHERE ")

            ' There is no date filter here, so suppliers without activity in the period are still
            ' returned when they pass the master filters.
            With m_Joken
                ' 仕入先所属・・・""でなければ
                If .SihskCdFr <> "" Then
                    T_SQL.AppendLine(" SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
                End If
                If .SihskCdTo <> "" Then
                    T_SQL.AppendLine(" SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
                End If

                ' 仕入先コード・・・""でなければ
                If .SirskCdFr <> "" Then
                    T_SQL.AppendLine(" SIRSK_CD >= '" & Replace(.SirskCdFr, "'", "''") & "' AND")
                End If
                If .SirskCdTo <> "" Then
                    T_SQL.AppendLine(" SIRSK_CD <= '" & Replace(.SirskCdTo, "'", "''") & "' AND")
                End If

                '営業担当者コード
                If .SirTanCd <> "" Then
                    T_SQL.AppendLine(" EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
                End If

                '仕入先区分１
                If .SirskKbn1 <> "" Then
                    T_SQL.AppendLine(" SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
                End If

                '仕入先区分2
                If .SirskKbn2 <> "" Then
                    T_SQL.AppendLine(" SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
                End If

                '仕入先区分3
                If .SirskKbn3 <> "" Then
                    T_SQL.AppendLine(" SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
                End If

                '仕入先区分4
                If .SirskKbn4 <> "" Then
                    T_SQL.AppendLine(" SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
                End If

                '仕入先区分5
                If .SirskKbn5 <> "" Then
                    T_SQL.AppendLine(" SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
                End If

                '事業コード
                If .SirJigyouCd <> "" Then
                    T_SQL.AppendLine(" JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
                End If

                If .Jisya = JisyaSyuturyoku.Nasi Then
                    T_SQL.AppendLine(" SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    T_SQL.AppendLine(" SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
                End If

            End With

            ' 会社コード
            T_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' On success PO_ds holds one table of supplier rows in the order the database returns
            ' them, since no ORDER BY is added.
            If gcnnMain.ExecuteAdapter(T_SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入先の取得に失敗しました"
                Exit Try
            End If

            GetSirsk = 0

        Catch oExcept As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbNewLine & vbNewLine & _
                        objStackTrace.GetMethod().ReflectedType.ToString & vbNewLine & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Same flow as GetData_T but built from the _S builders and sorted by payee code. Rows
    ''' therefore group by the party being paid rather than by supplier.
    ''' </summary>
    Public Function GetData_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim T_SQL As New System.Text.StringBuilder

        GetData_S = -255
        Try
            PO_ErrMsg = ""

            T_SQL.Length = 0
            T_SQL.AppendLine("SELECT A.* FROM (")
            T_SQL.AppendLine("(")
            T_SQL.AppendLine(SubMakeSql_GetSir_S())
            T_SQL.AppendLine(")")
            T_SQL.AppendLine(" UNION ")
            T_SQL.AppendLine("(")
            T_SQL.AppendLine(SubMakeSql_GetSha_S())
            T_SQL.AppendLine(")")
            T_SQL.AppendLine(") AS A ")
            ' SIHSK_CD leads the sort, so lines from different suppliers sharing one payee
            ' interleave by date, with purchases before payments on the same day.
            T_SQL.AppendLine("ORDER BY")
            '一覧表示に合わせる
            T_SQL.AppendLine(" A.SIHSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")

            If gcnnMain.ExecuteAdapter(T_SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
                Exit Try
            End If

            GetData_S = 0

        Catch oExcept As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbNewLine & vbNewLine & _
                        objStackTrace.GetMethod().ReflectedType.ToString & vbNewLine & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function


    ''' <summary>
    ''' Purchase half of the GetData_S union. It matches SubMakeSql_GetSir_T column for column but
    ''' filters by the payee range only and does not require the slip's payee to match the supplier
    ''' master's payee.
    ''' </summary>
    Function SubMakeSql_GetSir_S() As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0
        T_SQL.AppendLine("SELECT")

        '伝票区分
        T_SQL.AppendLine(" 1 AS SORT_KEY,")
        T_SQL.AppendLine(" '1' AS DATA_TYPE,")

        T_SQL.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
        T_SQL.AppendLine(" SH.SIHSK_CD, ")					'仕入先コード

        T_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")		'データNo、伝票No
        T_SQL.AppendLine(" SH.DEN_YMD, ")					'伝票日付
        '直送名1・・・
        T_SQL.AppendLine(" SH.CHOKUSO_NM1,")

        T_SQL.AppendLine(" SB.LINE_NO, ")					'行番号

        T_SQL.AppendLine(" SB.DENKU_CD, ")					'伝票区分コード->伝区分文字列
        T_SQL.AppendLine(" SB.HIN_CD, ")					'品名コード
        T_SQL.AppendLine(" SB.KIKAKU, ")					'規格
        T_SQL.AppendLine(" SB.HIN_NM1, ")				    '品名
        T_SQL.AppendLine(" SB.IRI_SUR, SB.CASE_SUR, SB.SUR, SB.TANI_NM, ")
        T_SQL.AppendLine(" SB.TANKA,")

        T_SQL.AppendLine(" SB.KIN AS SIR_KIN, ")			'金額（仕入）
        T_SQL.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")		'税抜（仕入）
        T_SQL.AppendLine(" SB.ZEI AS SIR_ZEI, ")			'消費税（仕入）
        T_SQL.AppendLine(" SB.MIHA_IKKATUZEI AS SIR_IKKATUZEI, ")	'一括税（仕入）
        T_SQL.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")		'税率（仕入）
        '課税区分
        T_SQL.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
        '消込
        T_SQL.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
        T_SQL.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
        T_SQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN, 0 ) AS KESI_KIN, ")
        T_SQL.AppendLine(" CASE SH.TAX_PROC_FL  WHEN " & CInt(FKDef.genmTaxProcFl.DenUti) & " THEN SB.KIN  ELSE (SB.KIN + SB.MIHA_IKKATUZEI) END AS KESI_TAISYO, ")
        T_SQL.AppendLine(" 0 AS SHA_KIN,")

        T_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")

        T_SQL.AppendLine(" SK.SIRSK_RM,")
        T_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        T_SQL.AppendLine(" '' AS SHADEN_SYU_FL,")
        '品種略称
        T_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")
        T_SQL.AppendLine("FROM ")
        T_SQL.AppendLine(" D31_SIR_HD AS SH ")
        T_SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        '未払一括税がある場合又は諸経費の場合
        T_SQL.AppendLine(" (SB.DENKU_CD = '114' OR ")
        T_SQL.AppendLine("  (SB.DENKU_CD = '965' AND SB.MIHA_IKKATUZEI <> 0) OR ")
        T_SQL.AppendLine("  SB.DENKU_CD = '997') AND ")
        T_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" LEFT JOIN (")
        T_SQL.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
        T_SQL.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
        T_SQL.AppendLine(" SUM(KESI.MIHA_KESI_KIN) AS MIHA_KESI_KIN ")
        T_SQL.AppendLine(" FROM D36_SIR_KESI AS KESI ")
        T_SQL.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
        T_SQL.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
        T_SQL.AppendLine(" ) AS KESI ON ")
        T_SQL.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ ")
        '仕入先得意先
        T_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        T_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        T_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        '品種マスタ
        T_SQL.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
        T_SQL.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
        '課税マスタ
        T_SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
        T_SQL.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")
        T_SQL.AppendLine("WHERE")
        ' Only posted slips are read, the same condition the cumulative subqueries use for the
        ' balances.
        T_SQL.AppendLine(" SH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")

        With m_Joken
            ' 納品日－自
            T_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

            ' 仕入先　指定がある場合
            If .SihskCdFr <> "" Then
                ' The supplier-code range in m_Joken is ignored by this builder. Only the payee
                ' range and the master conditions narrow the rows.
                T_SQL.AppendLine(" SH.SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
            End If
            If .SihskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
            End If

            '営業担当者コード
            If .SirTanCd <> "" Then
                T_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
            End If

            '仕入先区分１
            If .SirskKbn1 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            '仕入先区分2
            If .SirskKbn2 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            '仕入先区分3
            If .SirskKbn3 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            '仕入先区分4
            If .SirskKbn4 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            '仕入先区分5
            If .SirskKbn5 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            '事業コード
            If .SirJigyouCd <> "" Then
                T_SQL.AppendLine(" SK.JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
            End If

            ' 未払い・一部・全額
            If .ShaMi And .ShaItibu And .ShaAll Then
            Else
                ' Same status grouping as in SubMakeSql_GetSir_T. With all three flags True or all
                ' three False, no status condition is written.
                Dim arySQL As New System.Text.StringBuilder

                If .ShaMi Then
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI <> 0 ) OR /* 未払一括税行　未払一括税<>0 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI <> 0) OR /* 伝票毎外税行　未払一括税<>0 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  SB.KIN <> 0) /* 諸経費　仕入金額あり、仕入金額<>0 */ ")
                    arySQL.AppendLine(" ) AND ")
                    arySQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN ,0) =0 ")
                    arySQL.AppendLine(" )")
                End If
                If .ShaItibu Then
                    If arySQL.Length <> 0 Then
                        arySQL.AppendLine(" OR ")
                    End If
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI <> KESI.MIHA_KESI_KIN) OR  /* 未払一括税行　未払一括税<>未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI <> KESI.MIHA_KESI_KIN) OR /* 伝票毎外税行　未払一括税<>未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  SB.KIN <> KESI.MIHA_KESI_KIN) /* 諸経費　仕入金額<>未払消込金額 */ ")
                    arySQL.AppendLine(" ) AND ")
                    arySQL.AppendLine(" IsNull(KESI.MIHA_KESI_KIN,0) <>0 ")
                    arySQL.AppendLine(" )")
                End If
                If .ShaAll Then
                    If arySQL.Length <> 0 Then
                        arySQL.AppendLine(" OR ")
                    End If
                    arySQL.AppendLine(" (")
                    arySQL.AppendLine("(SB.DENKU_CD = '997' AND  SB.MIHA_IKKATUZEI = KESI.MIHA_KESI_KIN) OR /* 未払一括税行　未払一括税＝未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '965' AND  SB.MIHA_IKKATUZEI = KESI.MIHA_KESI_KIN) OR /* 伝票毎外税行　未払一括税＝未払消込金額 */ ")
                    arySQL.AppendLine("(SB.DENKU_CD = '114' AND  (SB.KIN = 0 or SB.KIN = KESI.MIHA_KESI_KIN)) /* 諸経費　仕入金額あり、仕入金額＝未払消込金額 */ ")
                    arySQL.AppendLine(" )")
                End If
                If arySQL.Length <> 0 Then
                    T_SQL.AppendLine("(" & arySQL.ToString & ") AND ")
                End If
            End If

            If .Jisya = JisyaSyuturyoku.Nasi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            End If

        End With

        T_SQL.AppendLine(" SB.DENKU_CD <> '190' AND")    '自社注意
        T_SQL.AppendLine(" SB.DENKU_CD <> '191' AND")    '自社一般
        ' Unlike the _T builder, there is no SH.SIHSK_CD = SK.SIHSK_CD condition, so a slip whose
        ' payee differs from the supplier master's payee is still listed under the slip's own
        ' payee.
        T_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return T_SQL.ToString
    End Function

    ''' <summary>
    ''' Payment half of the GetData_S union. Its columns match SubMakeSql_GetSha_T exactly, and its
    ''' filters differ only by dropping the supplier-code range and the payee-match condition.
    ''' </summary>
    Function SubMakeSql_GetSha_S() As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0
        T_SQL.AppendLine("SELECT")

        '伝票区分
        T_SQL.AppendLine(" 2 AS SORT_KEY,")
        T_SQL.AppendLine(" '3' AS DATA_TYPE,")

        T_SQL.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
        T_SQL.AppendLine(" SH.SIHSK_CD, ")					'仕入先コード

        T_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")		'データNo、伝票No
        T_SQL.AppendLine(" SH.DEN_YMD, ")					'伝票日付
        '直送名1・・・""にする
        T_SQL.AppendLine(" '' AS CHOKUSO_NM1,")

        T_SQL.AppendLine(" SB.LINE_NO, ")					'行番号

        T_SQL.AppendLine(" SB.DENKU_CD, ")					'伝票区分コード->伝区分文字列
        T_SQL.AppendLine(" SB.TEG_NO AS HIN_CD, ")			'品名コード
        T_SQL.AppendLine(" SB.TEG_YMD AS KIKAKU, ")		    '規格
        '品名
        T_SQL.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
        T_SQL.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN " & CInt(FKDef.genmKozaSyu.Futu) & " THEN '普通' WHEN " & CInt(FKDef.genmKozaSyu.Toza) & " THEN '当座' ELSE '' END)) ")
        T_SQL.AppendLine("END) AS HIN_NM1, ")
        T_SQL.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
        T_SQL.AppendLine(" 0 AS TANKA,")

        T_SQL.AppendLine(" 0 AS SIR_KIN, ")           '金額（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEIOFF, ")        '税抜（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEI, ")           '消費税（仕入）
        T_SQL.AppendLine(" 0 AS SIR_IKKATUZEI, ")     '一括税（仕入）
        T_SQL.AppendLine(" 0 AS SIR_ZEIRIT, ")        '税率（仕入）

        T_SQL.AppendLine(" '' AS SIR_KAZEI_RM, ")

        '消込
        T_SQL.AppendLine(" '' AS MIN_KESI_YMD, ")
        T_SQL.AppendLine(" '' AS MAX_KESI_YMD, ")
        T_SQL.AppendLine(" 0  AS KESI_KIN, ")
        T_SQL.AppendLine(" 0 AS KESI_TAISYO, ")

        T_SQL.AppendLine(" SB.MIHA_KIN AS SHA_KIN, ")           '金額（支払）

        T_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")

        T_SQL.AppendLine(" SK.SIRSK_RM,")
        T_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
        T_SQL.AppendLine(" SH.SHADEN_SYU_FL,")
        '品種略称
        T_SQL.AppendLine(" '' AS HIN_SYU_RM ")
        T_SQL.AppendLine("FROM ")
        T_SQL.AppendLine(" D81_SHA_HD AS SH ")
        T_SQL.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
        '支払ありの行のみ
        T_SQL.AppendLine(" SB.MIHA_KIN <> 0 AND ")
        T_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "' ")
        '仕入先得意先
        T_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        T_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        T_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
        '口座マスタ
        T_SQL.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        '支払徴求先
        T_SQL.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine("WHERE")

        With m_Joken
            ' 納品日－自
            T_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND '" & Replace(m_Joken.KikanTo, "'", "''") & "') AND")

            ' 仕入先　指定がある場合
            If .SihskCdFr <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
            End If
            If .SihskCdTo <> "" Then
                T_SQL.AppendLine(" SH.SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
            End If

            '営業担当者コード
            If .SirTanCd <> "" Then
                T_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
            End If

            '仕入先区分１
            If .SirskKbn1 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
            End If

            '仕入先区分2
            If .SirskKbn2 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
            End If

            '仕入先区分3
            If .SirskKbn3 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
            End If

            '仕入先区分4
            If .SirskKbn4 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
            End If

            '仕入先区分5
            If .SirskKbn5 <> "" Then
                T_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
            End If

            '事業コード
            If .SirJigyouCd <> "" Then
                T_SQL.AppendLine(" SK.JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
            End If

            If .Jisya = JisyaSyuturyoku.Nasi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                T_SQL.AppendLine(" SK.SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
            End If

        End With

        ' Closes the WHERE chain. Every optional condition above must end in AND for this line to
        ' produce valid SQL.
        T_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return T_SQL.ToString
    End Function

    ''' <summary>
    ''' Reads one row per payee balance record with its opening amount and the balances at the start
    ''' and end of the period. The start and end values are computed by adding cumulative purchase
    ''' and payment sums to ST_MIZN_KIN.
    ''' </summary>
    Function GetZandaka_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim T_SQL As New System.Text.StringBuilder

        GetZandaka_S = -255
        Try
            PO_ErrMsg = ""

            T_SQL.Length = 0
            T_SQL.Length = 0
            T_SQL.AppendLine("SELECT ")
            T_SQL.AppendLine(" SK.SIRSK_CD, ")
            T_SQL.AppendLine(" ZN.SIHSK_CD, ")								 '仕入先ｺｰﾄﾞ
            ' The balance row's payee code and the supplier master's own payee code are both
            ' returned, as SIHSK_CD and T_SIHSK_CD, so the caller can compare them.
            T_SQL.AppendLine(" SK.SIHSK_CD AS T_SIHSK_CD, ")								 '仕入先ｺｰﾄﾞ
            T_SQL.AppendLine(" SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, SK.TAX_PROC_FL, ")
            T_SQL.AppendLine(" ZN.ST_MIZN_KIN, ")
            ' Start balance is ST_MIZN_KIN plus purchases and payments dated after ST_KAZN_YMD and
            ' before KikanFr. For example, ST_MIZN_KIN 10000 with B_Sir.KIN 3000 and B_Sha.KIN
            ' -2000 gives 11000, and a payee with no movement gets ST_MIZN_KIN alone through
            ' IsNull.
            T_SQL.AppendLine(" (ZN.ST_MIZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS MIHA_START_ZAN, ")
            ' End balance uses the same formula with sums up to and including KikanTo, so the
            ' difference between the two balances is the net movement from KikanFr to KikanTo.
            T_SQL.AppendLine(" (ZN.ST_MIZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS MIHA_END_ZAN ")
            T_SQL.AppendLine("FROM")
            T_SQL.AppendLine(" M64_SIHSK_ZAN AS ZN ")
            T_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            ' The supplier master row is found by matching its SIRSK_CD to the balance row's payee
            ' code. A balance row with no such master row is dropped by the INNER JOIN.
            T_SQL.AppendLine(" SK.SIRSK_CD = ZN.SIHSK_CD AND ")


            ' The optional filters are written into the ON clause of this INNER JOIN. For an inner
            ' join that removes balance rows just as a WHERE would, and the ON clause must close
            ' with the company code before the next LEFT JOIN starts.
            With m_Joken
                ' 仕入先所属・・・""でなければ
                If .SihskCdFr <> "" Then
                    T_SQL.AppendLine(" ZN.SIHSK_CD >= '" & Replace(.SihskCdFr, "'", "''") & "' AND")
                End If
                If .SihskCdTo <> "" Then
                    T_SQL.AppendLine(" ZN.SIHSK_CD <= '" & Replace(.SihskCdTo, "'", "''") & "' AND")
                End If


                '営業担当者コード
                If .SirTanCd <> "" Then
                    T_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Replace(.SirTanCd, "'", "''") & "' AND")
                End If

                '仕入先区分１
                If .SirskKbn1 <> "" Then
                    T_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
                End If

                '仕入先区分2
                If .SirskKbn2 <> "" Then
                    T_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
                End If

                '仕入先区分3
                If .SirskKbn3 <> "" Then
                    T_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
                End If

                '仕入先区分4
                If .SirskKbn4 <> "" Then
                    T_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
                End If

                '仕入先区分5
                If .SirskKbn5 <> "" Then
                    T_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
                End If

                '事業コード
                If .SirJigyouCd <> "" Then
                    T_SQL.AppendLine(" SK.JIGYOU_CD = '" & Replace(.SirJigyouCd, "'", "''") & "' AND")
                End If

                If .Jisya = JisyaSyuturyoku.Nasi Then
                    T_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
                ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                    T_SQL.AppendLine(" SK.SIRSK_SYUBETU = '" & CInt(genmSirskSyubetu.Jisya) & "' AND")
                End If

            End With

            ' 会社コード
            T_SQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

            '開始時残高計算
            T_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
            ' Each cumulative subquery is grouped by SIHSK_CD and returns at most one row per
            ' payee. Joining four of them therefore never multiplies the balance rows.
            T_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")

            ' The To subqueries repeat the From sums over the longer date range instead of adding
            ' only the period's movement to the start balance.
            T_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
            T_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")

            ' The company condition on ZN is the only WHERE term. All supplier filters were
            ' applied in the join above.
            T_SQL.AppendLine("WHERE ")
            T_SQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Sorted by payee code, matching the leading sort key of GetData_S so balances and
            ' detail rows can be walked together.
            T_SQL.AppendLine("ORDER BY ZN.SIHSK_CD ")

            If gcnnMain.ExecuteAdapter(T_SQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Try
            End If

            GetZandaka_S = 0

        Catch oExcept As Exception
            Dim objStackTrace As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = oExcept.Message & vbNewLine & vbNewLine & _
                        objStackTrace.GetMethod().ReflectedType.ToString & vbNewLine & _
                        objStackTrace.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Builds the cumulative purchase sum per payee for GetZandaka_S. "From" sums posted lines
    ''' before KikanFr, and any other value sums through KikanTo, both starting after the balance's
    ''' ST_KAZN_YMD.
    ''' </summary>
    Function SubMakeSql_RuiSir_S(ByVal PI_Kikan As String) As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0

        ' The inner SELECT yields one amount per qualifying line, and the outer SUM groups by
        ' payee, giving the single row per payee that GetZandaka_S relies on.
        T_SQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        T_SQL.AppendLine(" SELECT ")
        T_SQL.AppendLine(" TUR.SIHSK_CD, ")
        ' When the tax setting is Gyou the line amount includes MIHA_ZEI. Otherwise it includes
        ' MIHA_IKKATUZEI. For example, ZEIOFF 1000, ZEI 80 and IKKATUZEI 0 give 1080 under Gyou
        ' and 1000 otherwise.
        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
            T_SQL.AppendLine("TUR.MIHA_ZEIOFF + TUR.MIHA_ZEI AS KIN ")
        Else
            T_SQL.AppendLine("TUR.MIHA_ZEIOFF + TUR.MIHA_IKKATUZEI AS KIN ")
        End If
        T_SQL.AppendLine("FROM")
        T_SQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        T_SQL.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        ' Purchase movement is taken from rows with DEN_BNR_CD '1' and from 965 and 997 lines of
        ' any category.
        T_SQL.AppendLine(" (TUR.DEN_BNR_CD = '1' OR ")
        T_SQL.AppendLine("  TUR.DENKU_CD = '965' OR ")
        T_SQL.AppendLine("  TUR.DENKU_CD = '997') AND ")

        ' The comparison is on the exact text "From". Any other argument, including a misspelling,
        ' takes the through-KikanTo branch.
        If PI_Kikan = "From" Then
            T_SQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            ' The upper bound is strict here, so lines dated KikanFr itself fall in the period and
            ' are not part of the start balance.
            T_SQL.AppendLine("TUR.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
            T_SQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            T_SQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            ' The upper bound includes KikanTo, matching the inclusive BETWEEN used by the detail
            ' queries. The lower bound stays strictly after ST_KAZN_YMD, so movement on the
            ' balance date itself is never added.
            T_SQL.AppendLine("TUR.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
            T_SQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If

        ' Only posted rows count, the same condition the purchase detail builders use.
        T_SQL.AppendLine(" TUR.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
        T_SQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Only slip types whose KAIK_FUGO is not Nasi and whose GENKAKE_FL equals Kake
        ' move the balance.
        T_SQL.AppendLine(" DN.KAIK_FUGO <> " & CInt(FKDef.genmKasanFugo.Nasi) & " AND ")
        T_SQL.AppendLine(" DN.GENKAKE_FL =" & CInt(FKDef.genmGenKakeFl.Kake) & " AND ")
        T_SQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        T_SQL.AppendLine(" WHERE ")
        T_SQL.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        T_SQL.AppendLine(") AS RUI ")
        ' Grouping by payee gives one row per payee. A payee with no qualifying rows has no row at
        ' all, which GetZandaka_S turns into 0 through IsNull.
        T_SQL.AppendLine("GROUP BY SIHSK_CD ")

        Return T_SQL.ToString
    End Function

    ''' <summary>
    ''' Builds the cumulative payment sum per payee for GetZandaka_S, with the same From/To date
    ''' rules and slip-type conditions as SubMakeSql_RuiSir_S.
    ''' </summary>
    Function SubMakeSql_RuiSha_S(ByVal PI_Kikan As String) As String
        Dim T_SQL As New System.Text.StringBuilder

        T_SQL.Length = 0

        T_SQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        T_SQL.AppendLine(" SELECT ")
        T_SQL.AppendLine(" TUR.SIHSK_CD, ")
        ' Payment amounts always use MIHA_ZEI, whatever the tax setting in m_Joken, and the sum is
        ' added to the balance as stored, sign included.
        T_SQL.AppendLine("TUR.MIHA_ZEIOFF + TUR.MIHA_ZEI AS KIN ")
        T_SQL.AppendLine("FROM")
        T_SQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
        T_SQL.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        ' Only rows with DEN_BNR_CD '3' count as payments. Purchase categories are left to
        ' SubMakeSql_RuiSir_S, so no row is counted by both.
        T_SQL.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
        ' Same branch rule as in SubMakeSql_RuiSir_S: only "From" uses the strict bound before
        ' KikanFr.
        If PI_Kikan = "From" Then
            T_SQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            T_SQL.AppendLine("TUR.DEN_YMD < '" & Replace(m_Joken.KikanFr, "'", "''") & "' AND ")
            T_SQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            T_SQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            T_SQL.AppendLine("TUR.DEN_YMD <= '" & Replace(m_Joken.KikanTo, "'", "''") & "' AND ")
            T_SQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        T_SQL.AppendLine(" TUR.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
        T_SQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        T_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' The same slip-type conditions as the purchase sum apply, so only slip types whose
        ' KAIK_FUGO is not Nasi and whose GENKAKE_FL equals Kake move the payment total.
        T_SQL.AppendLine(" DN.KAIK_FUGO <> " & CInt(FKDef.genmKasanFugo.Nasi) & " AND ")
        T_SQL.AppendLine(" DN.GENKAKE_FL =" & CInt(FKDef.genmGenKakeFl.Kake) & " AND ")
        T_SQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        T_SQL.AppendLine(" WHERE ")
        T_SQL.AppendLine(" ZAN.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' The derived table is aliased RUI and regrouped by payee, producing the one row per payee
        ' that the B_Sha and C_Sha joins expect.
        T_SQL.AppendLine(") AS RUI ")
        T_SQL.AppendLine("GROUP BY SIHSK_CD ")

        Return T_SQL.ToString
    End Function

End Module
