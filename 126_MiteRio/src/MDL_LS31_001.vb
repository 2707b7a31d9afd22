' Builds and runs the SQL for a purchase-and-payment ledger and returns the rows in DataSets.
' Every builder reads the shared m_Joken conditions, so m_Joken must be filled (for example
' through Joken.Initialize plus the screen's choices) before any Get function is called. GetData_T
' and GetData_S each UNION a purchase-line query with a payment-line query. The _T result is
' sorted by SIRSK_CD and the _S result by SIHSK_CD. GetSirsk reads the matching master rows.
' GetZandaka_S adds opening and closing balances per SIHSK_CD by joining the four SubMakeSql_Rui
' builders as grouped subqueries.
Imports System.Text

Module MDL_LS31_001
  Public m_JokenSql As New StringBuilder               '「条件」WHERE句保管用

  ' 情報分類
  Public Enum Taisyo
    ''' <summary>
    ''' Mae makes the builders keep rows with GENKAKE_FL '3' or DENKU_CD '389' and makes
    ''' GetZandaka_S return only the MAE_ balance columns. Kai keeps GENKAKE_FL '1' rows and returns
    ''' only the plain balance columns. All returns both column sets.
    ''' </summary>
    Mae = 0
    Kai = 1
    All = 2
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
  ''' Ari matches no Case in any builder, so it adds no SIRSK_SYUBETU condition. Nasi excludes
  ''' SIRSK_SYUBETU '1', and Nomi keeps only rows where SIRSK_SYUBETU is '1'.
  ''' </summary>
  Public Enum JisyaSyuturyoku
    Ari = 0
    Nasi = 1
    Nomi = 2
  End Enum


  ''' <summary>
  ''' The builders read this selection state through m_Joken. An empty code field adds no condition
  ''' for that field. KikanFr and KikanTo are always written into the SQL as quoted string literals
  ''' and compared to DEN_YMD as strings, so they must be set and use the same format as the stored
  ''' dates.
  ''' </summary>
  Public Structure Joken
    Public KikanFr As String
    Public KikanTo As String
    Public SirskCdFr As String
    Public SirskCdTo As String
    Public SihskCdFr As String
    Public SihskCdTo As String
    Public chkSirsk_Out As Boolean
    Public Taisyo As Taisyo
    Public ShaMi As Boolean
    Public ShaItibu As Boolean
    Public ShaAll As Boolean
    Public SirTanCd As String
    Public SirskKbn1 As String
    Public SirskKbn2 As String
    Public SirskKbn3 As String
    Public SirskKbn4 As String
    Public SirskKbn5 As String
    Public SirJigyouCd As String
    Public ZeiSyutuHou As FKDef.genmZeiSansyutu
    Public Jogai_Hassei0 As Boolean
    Public Jogai_StartZan0 As Boolean
    Public Jogai_EndZan0 As Boolean
    Public Jogai_All0 As Boolean
    Public DenKei As DenpyoKei
    Public Bikou_Up As Bikou_Up_Hyo
    Public GenkinSir As Boolean
    Public KaikakeSir As Boolean
    Public MaeHaraiSir As Boolean
    Public Jisya As JisyaSyuturyoku
    Public Gyo_Tekiyo As Boolean
    Public Gyo_Memo As Boolean


    ''' <summary>
    ''' Visual Basic structures cannot run logic in a parameterless constructor, so the defaults are
    ''' set here. With these values the builders add no code-range filters and skip the settlement
    ''' block, because all three Sha flags are True. They take the All branch of the GENKAKE_FL
    ''' filter, which gives GENKAKE_FL '1' or '3', and keep only SIRSK_SYUBETU '1' rows because
    ''' Jisya is Nomi.
    ''' </summary>
    Public Sub Initialize()
      KikanFr = ""
      KikanTo = ""
      SirskCdFr = ""
      SirskCdTo = ""
      SihskCdFr = ""
      SihskCdTo = ""
      chkSirsk_Out = False
      Taisyo = Taisyo.All
      ShaMi = True
      ShaItibu = True
      ShaAll = True
      SirTanCd = ""
      SirskKbn1 = "" : SirskKbn2 = "" : SirskKbn3 = "" : SirskKbn4 = "" : SirskKbn5 = ""
      ' SirJigyouCd is preset to the login value only when the global setting asks for it.
      ' Otherwise it stays empty, and no JIGYOU_CD condition is added.
      If (gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou) Then
        SirJigyouCd = gstrInpJigyou
      Else
        SirJigyouCd = ""
      End If
      ' The value copied from the global setting later decides, in SubMakeSql_RuiSir_S and
      ' SubMakeSql_RuiMaeSir_S, whether per-line tax or lump-sum tax is added to the tax-excluded
      ' amount.
      ZeiSyutuHou = gunyZEI_SANSYUTU
      Jogai_Hassei0 = True
      Jogai_StartZan0 = False
      Jogai_EndZan0 = False
      Jogai_All0 = True
      DenKei = DenpyoKei.Both
      Bikou_Up = Bikou_Up_Hyo.Cyokusosaki
      GenkinSir = False
      KaikakeSir = True
      MaeHaraiSir = False
      ' With Nomi as the default, every builder adds SIRSK_SYUBETU = '1' unless the caller changes
      ' Jisya.
      Jisya = JisyaSyuturyoku.Nomi
      Gyo_Tekiyo = True
      Gyo_Memo = True

    End Sub
  End Structure
  '------------------------------------------------------------------------------
  '処理概要：データの読み込みを行う
  '   引数：PO_ds       -  データセット
  '         PO_ErrMsg   -  エラーメッセージ
  '------------------------------------------------------------------------------
  Public Function GetData_T(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
    ' The return value starts at -255, so both the Exit Function on a failed read and the Catch
    ' path return -255. Only a completed read reaches the assignment of 0.
    Dim OL_SQL As New StringBuilder
    GetData_T = -255

    Try
      PO_ErrMsg = ""
      OL_SQL.Length = 0

      ' Both branches of the UNION must yield the same number of columns in the same order, which
      ' is why the payment builder fills every purchase-only column with a constant. UNION, unlike
      ' UNION ALL, also collapses rows that are identical in every column.
      OL_SQL.AppendLine("SELECT A.* FROM (")
      OL_SQL.AppendLine("(")
      OL_SQL.AppendLine(SubMakeSql_GetSir_T)
      OL_SQL.AppendLine(")")
      OL_SQL.AppendLine(" UNION ")
      OL_SQL.AppendLine("(")
      OL_SQL.AppendLine(SubMakeSql_GetSha_T)
      OL_SQL.AppendLine(")")
      OL_SQL.AppendLine(") AS A ")
      OL_SQL.AppendLine("ORDER BY")
      ' SORT_KEY is 1 for purchase rows and 2 for payment rows. On the same SIRSK_CD and DEN_YMD,
      ' purchase lines therefore come before payment lines. DEN_NO, DATA_NO and LINE_NO then keep
      ' each slip's lines together and in order.
      OL_SQL.AppendLine(" A.SIRSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")
      ' A negative result from ExecuteAdapter is treated as failure. The message names both the
      ' purchase data and the payment data because one combined statement reads both.
      If (gcnnMain.ExecuteAdapter(OL_SQL.ToString(), PO_ds, "") < 0) Then
        PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
        Exit Function
      End If

      GetData_T = 0

    Catch ex As Exception
      ' Frame 0 of a new StackTrace is this method itself, so the message ends with this module's
      ' type name and the method name.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
    End Try
  End Function

  '------------------------------------------------------------------------------
  '処理概要：SQL（仕入計算用）文の作成
  '------------------------------------------------------------------------------
  Public Function SubMakeSql_GetSir_T() As String
    ' Produces the purchase-line half of GetData_T's UNION. The SQL joins slip headers, slip
    ' lines, per-line allocation totals and master tables, then appends WHERE conditions taken
    ' from m_Joken. Every optional condition ends in AND, so the fixed KAISYA_CD condition at the
    ' end is what closes the WHERE clause.
    Dim OL_SQL As New StringBuilder

    OL_SQL.Length = 0

    'ＳＥＬＥＣＴ部
    OL_SQL.AppendLine("SELECT")
    ' DATA_TYPE '1' marks purchase rows and '3' marks payment rows in the combined result.
    ' SORT_KEY orders them within a date.
    OL_SQL.AppendLine(" 1 AS SORT_KEY,")
    OL_SQL.AppendLine(" '1' AS DATA_TYPE,")
    OL_SQL.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
    OL_SQL.AppendLine(" SH.SIHSK_CD, ")
    OL_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
    OL_SQL.AppendLine(" SH.DEN_YMD, ")
    OL_SQL.AppendLine(" SH.CHOKUSO_NM1,")
    OL_SQL.AppendLine(" SH.SIR_DEN_TYPE_FL,")
    OL_SQL.AppendLine(" SB.LINE_NO, ")
    OL_SQL.AppendLine(" SB.DENKU_CD, ")
    OL_SQL.AppendLine(" SB.HIN_CD, ")
    OL_SQL.AppendLine(" SB.KIKAKU, ")
    OL_SQL.AppendLine(" SB.HIN_NM1, ")
    OL_SQL.AppendLine(" SB.LOT_RENBAN, SB.LOT_NO, ")
    OL_SQL.AppendLine(" SB.JUR, IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
    OL_SQL.AppendLine(" SB.G_TANKA_FL AS G_TANKA_FL, ")
    OL_SQL.AppendLine(" SB.IRI_SUR, SB.CASE_SUR, SB.SUR, SB.TANI_NM, ")
    OL_SQL.AppendLine(" SB.TANKA,")
    OL_SQL.AppendLine(" SB.KIN AS SIR_KIN, ")
    OL_SQL.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")
    OL_SQL.AppendLine(" SB.ZEI AS SIR_ZEI, ")
    OL_SQL.AppendLine(" SB.KAIK_IKKATUZEI AS SIR_IKKATUZEI, ")
    OL_SQL.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")
    OL_SQL.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
    OL_SQL.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
    OL_SQL.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" IsNull(KESI.KAIK_KESI_KIN, 0 ) AS KESI_KIN, ")
    ' For TAX_PROC_FL 2 the amount to allocate is the line amount alone. For any other flag the
    ' lump-sum tax is added. For example, KIN 1000 with KAIK_IKKATUZEI 100 gives 1000 when the
    ' flag is 2 and 1100 when it is 1.
    OL_SQL.AppendLine(" CASE SH.TAX_PROC_FL  WHEN 2 THEN SB.KIN  ELSE (SB.KIN + SB.KAIK_IKKATUZEI) END AS KESI_TAISYO, ")
    ' The payment amount column is 0 on purchase rows so the UNION column lists line up.
    OL_SQL.AppendLine(" 0 AS SHA_KIN,")
    OL_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")
    OL_SQL.AppendLine(" SK.SIRSK_RM,")
    OL_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
    OL_SQL.AppendLine(" '' AS SHADEN_SYU_FL,")
    OL_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")

    'ＦＲＯＭ部
    OL_SQL.AppendLine("FROM ")
    OL_SQL.AppendLine(" D31_SIR_HD AS SH ")

    OL_SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
    ' Lines with DENKU_CD 114 or 997 are dropped in the join itself. Lines with DENKU_CD 965 are
    ' dropped only when their lump-sum tax is zero.
    OL_SQL.AppendLine(" SB.DENKU_CD <> '114' AND ")
    OL_SQL.AppendLine(" SB.DENKU_CD <> '997' AND ")
    OL_SQL.AppendLine(" NOT (SB.DENKU_CD = '965' AND SB.KAIK_IKKATUZEI = 0)  AND ")
    OL_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "'")

    ' Allocation rows are grouped per purchase line (DATA_NO, MEI_SEQ). Each group gives the
    ' earliest and latest date of the payment slips allocated to it and the sum of allocated
    ' amounts. Because the join is a LEFT JOIN, a line with no allocation gets NULLs, which the
    ' SELECT turns into '' and 0.
    OL_SQL.AppendLine(" LEFT JOIN (")
    OL_SQL.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
    OL_SQL.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" SUM(KESI.KAIK_KESI_KIN) AS KAIK_KESI_KIN ")
    OL_SQL.AppendLine(" FROM D36_SIR_KESI AS KESI ")
    OL_SQL.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
    OL_SQL.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & gstrKaiCd & "' ")
    OL_SQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
    OL_SQL.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
    OL_SQL.AppendLine(" ) AS KESI ON ")
    OL_SQL.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ ")

    ' This inner join drops purchase slips whose SIRSK_CD has no master row for the current
    ' company. The SK.* filters below also depend on it.
    OL_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
    OL_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    OL_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
    OL_SQL.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
    OL_SQL.AppendLine(" HN.HIN_CD = SB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
    ' The tax-category name is matched on the KAZEI code alone, without a KAISYA_CD condition.
    OL_SQL.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")

    'ＷＨＥＲＥ部
    OL_SQL.AppendLine("WHERE")
    ' Only purchase slips with KEIJO_FL = 1 are read. The payment builders have no such condition.
    OL_SQL.AppendLine(" SH.KEIJO_FL = 1 AND ")

    With m_Joken
      ' The date range is always added. BETWEEN is inclusive at both ends, so a slip dated exactly
      ' KikanTo is included.
      OL_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

      ' Each optional filter is added only for a non-empty value and ends in AND. This lets any
      ' subset of filters be chained before the final fixed condition.
      If (.SihskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
      End If
      If (.SihskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
      End If
      If (.SirskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIRSK_CD >= '" & Com06_ForSql(.SirskCdFr, False) & "' AND")
      End If
      If (.SirskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIRSK_CD <= '" & Com06_ForSql(.SirskCdTo, False) & "' AND")
      End If
      If (.SirTanCd <> "") Then
        OL_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
      End If
      If (.SirskKbn1 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
      End If
      If (.SirskKbn2 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
      End If
      If (.SirskKbn3 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
      End If
      If (.SirskKbn4 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
      End If
      If (.SirskKbn5 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
      End If
      If (.SirJigyouCd <> "") Then
        OL_SQL.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
      End If

      ' The settlement-state block is added only when at least one of ShaMi, ShaItibu and ShaAll
      ' is False. When all three are True, no condition is written and every allocation state
      ' passes. When all three are False, OL_SQLWORK stays empty and again nothing is added.
      If Not ((.ShaMi = True) And (.ShaItibu = True) And (.ShaAll = True)) Then
        Dim OL_SQLWORK As New StringBuilder
        If (.ShaMi = True) Then
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine(" (")
          ' The unsettled case counts a line only if it has an amount (lump-sum tax for codes 995
          ' and 965, KIN for other codes) and its allocation total is zero or missing.
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 買掛一括税行　買掛一括税<>0 */ ")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 伝票毎外税行　買掛一括税<>0 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> 0) /* 通常仕入行　仕入金額あり */")
          OL_SQLWORK.AppendLine(" ) AND ")
          OL_SQLWORK.AppendLine(" IsNull(KESI.KAIK_KESI_KIN ,0) =0 ")
          OL_SQLWORK.AppendLine(" )")
        End If
        If (.ShaItibu = True) Then
          If (OL_SQLWORK.Length <> 0) Then OL_SQLWORK.Append(" OR ")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine(" (")
          ' The partly settled case requires a non-zero allocation total that differs from the
          ' line's amount. For example, KIN 1000 with 400 allocated matches here, while KIN 1000
          ' with 1000 allocated falls to the fully settled case. With no allocation row,
          ' KESI.KAIK_KESI_KIN is NULL, the comparisons are unknown, and the line does not match.
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税<>買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税<>買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> KESI.KAIK_KESI_KIN) /* 通常仕入行　仕入金額<>買掛消込金額 */")
          OL_SQLWORK.AppendLine(" ) AND ")
          OL_SQLWORK.AppendLine(" IsNull(KESI.KAIK_KESI_KIN,0) <>0 ")
          OL_SQLWORK.AppendLine(" )")
        End If
        If (.ShaAll = True) Then
          If (OL_SQLWORK.Length <> 0) Then OL_SQLWORK.AppendLine(" OR ")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税＝買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税＝買掛消込金額 */")
          ' A normal line with KIN 0 counts as fully settled even without any allocation. Lines
          ' with codes 995 and 965 need an allocation total equal to their lump-sum tax, so a NULL
          ' total never matches for them.
          OL_SQLWORK.AppendLine("((SB.DENKU_CD <> '995' AND   SB.DENKU_CD <> '965') AND  (SB.KIN = 0 or SB.KIN = KESI.KAIK_KESI_KIN) ) /* 通常仕入行　仕入金額あり、仕入金額=買掛消込金額 */ ")
          OL_SQLWORK.AppendLine(" )")
        End If
        ' The OR-joined cases are wrapped in one pair of parentheses so they do not bind with the
        ' surrounding AND conditions.
        If (OL_SQLWORK.Length <> 0) Then
          OL_SQL.AppendLine("(" & OL_SQLWORK.ToString & ") AND ")
        End If
      End If
      Select Case (.Jisya)
        Case JisyaSyuturyoku.Nasi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
        Case JisyaSyuturyoku.Nomi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
        Case Else
      End Select

      ' Lines with DENKU_CD 190 or 191 are excluded only when the matching display flag is turned
      ' off.
      If (.Gyo_Tekiyo = False) Then
        OL_SQL.AppendLine(" SB.DENKU_CD <> '190' AND")
      End If
      If (.Gyo_Memo = False) Then
        OL_SQL.AppendLine(" SB.DENKU_CD <> '191' AND")
      End If

      ' When Taisyo is Mae, GENKAKE_FL '3' and DENKU_CD '389' rows are always kept. GENKAKE_FL '2'
      ' rows are added unless MaeHaraiSir is True and GenkinSir is False. When Taisyo is Kai,
      ' GENKAKE_FL '1' rows are kept, and '2' rows are added unless KaikakeSir is True and
      ' GenkinSir is False.
      If (.Taisyo = Taisyo.Mae) Then
        If ((.MaeHaraiSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine("  DN.GENKAKE_FL ='2' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        End If
      ElseIf (.Taisyo = Taisyo.Kai) Then
        If ((.KaikakeSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2') AND")
        End If
      Else
        'ALL
        If ((.KaikakeSir = False) And (.MaeHaraiSir = False) And (.GenkinSir = True)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2' AND")
        Else
          ' In the All branch, GenkinSir True with KaikakeSir False and MaeHaraiSir False keeps
          ' only GENKAKE_FL '2'. GenkinSir False keeps '1' or '3'. Any other mix with GenkinSir
          ' True adds no GENKAKE_FL condition at all. For example, the Initialize defaults take
          ' this path and get '1' or '3'.
          If (.GenkinSir = False) Then
            OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
            OL_SQL.AppendLine(" DN.GENKAKE_FL ='3') AND")
          End If
        End If
      End If

      ' A purchase slip is kept only when its SIHSK_CD equals the one on its SIRSK_CD master row.
      ' The KAISYA_CD condition has no trailing AND and closes the chain started by the optional
      ' filters.
      OL_SQL.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
      OL_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

    End With

    Return OL_SQL.ToString()

  End Function

  '------------------------------------------------------------------------------
  '処理概要：SQL（支払計算用）文の作成
  '------------------------------------------------------------------------------
  Public Function SubMakeSql_GetSha_T() As String
    ' Produces the payment-line half of GetData_T's UNION. It must return exactly the columns of
    ' SubMakeSql_GetSir_T, in the same order and with compatible types. Purchase-only columns are
    ' filled with constants, and the WHERE filters repeat the purchase side's except for the
    ' settlement block and the line-type flags.
    Dim OL_SQL As New StringBuilder

    OL_SQL.Length = 0

    'ＳＥＬＥＣＴ部
    OL_SQL.AppendLine("SELECT")
    OL_SQL.AppendLine(" 2 AS SORT_KEY,")
    OL_SQL.AppendLine(" '3' AS DATA_TYPE,")
    ' TAX_PROC_FL is fixed at 9 on payment rows, so the purchase side's KESI_TAISYO rule never
    ' applies to them.
    OL_SQL.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
    OL_SQL.AppendLine(" SH.SIHSK_CD, ")
    OL_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
    OL_SQL.AppendLine(" SH.DEN_YMD, ")
    OL_SQL.AppendLine(" '' AS CHOKUSO_NM1,")
    OL_SQL.AppendLine(" 0 AS SIR_DEN_TYPE_FL,")
    OL_SQL.AppendLine(" SB.LINE_NO, ")
    OL_SQL.AppendLine(" SB.DENKU_CD, ")
    ' The payment lines' TEG_NO and TEG_YMD are carried in the HIN_CD and KIKAKU positions of the
    ' shared column list.
    OL_SQL.AppendLine(" SB.TEG_NO AS HIN_CD, ")
    OL_SQL.AppendLine(" SB.TEG_YMD AS KIKAKU, ")
    ' For DENKU_CD '318' the name column shows the TOKSK_RM of the linked M32_TOKSK row. Other
    ' codes show the account name, a space, and a label for account type 1 or 2. A missing
    ' KOZA_SYU becomes 255 and gives no label.
    OL_SQL.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
    OL_SQL.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
    OL_SQL.AppendLine("END) AS HIN_NM1, ")
    OL_SQL.AppendLine(" 0 AS LOT_RENBAN, '' AS LOT_NO, ")
    OL_SQL.AppendLine(" 0 AS JUR, '' AS JUR_TANI_NM, ")
    OL_SQL.AppendLine(" '' AS G_TANKA_FL, ")
    OL_SQL.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
    OL_SQL.AppendLine(" 0 AS TANKA,")
    OL_SQL.AppendLine(" 0 AS SIR_KIN, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEIOFF, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEI, ")
    OL_SQL.AppendLine(" 0 AS SIR_IKKATUZEI, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEIRIT, ")
    OL_SQL.AppendLine(" '' AS SIR_KAZEI_RM, ")
    OL_SQL.AppendLine(" '' AS MIN_KESI_YMD, ")
    OL_SQL.AppendLine(" '' AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" 0  AS KESI_KIN, ")
    OL_SQL.AppendLine(" 0 AS KESI_TAISYO, ")

    ' The shown payment amount is the line amount minus MIHA_KIN. For example, KIN 5000 with
    ' MIHA_KIN 2000 gives 3000.
    OL_SQL.AppendLine(" (SB.KIN - SB.MIHA_KIN) AS SHA_KIN, ")


    OL_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")
    OL_SQL.AppendLine(" SK.SIRSK_RM,")
    OL_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
    OL_SQL.AppendLine(" SH.SHADEN_SYU_FL,")
    OL_SQL.AppendLine(" '' AS HIN_SYU_RM ")

    'ＦＲＯＭ部
    OL_SQL.AppendLine("FROM ")
    OL_SQL.AppendLine(" D81_SHA_HD AS SH ")

    OL_SQL.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
    ' Lines where KIN equals MIHA_KIN are dropped in the join, so no payment row with a zero
    ' SHA_KIN is produced.
    OL_SQL.AppendLine(" SB.KIN <> SB.MIHA_KIN AND ")
    OL_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
    OL_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    OL_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")

    ' Both name lookups are LEFT JOINs, so a payment line without an account or TOKSK row is still
    ' returned, with IsNull supplying empty text.
    OL_SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
    OL_SQL.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
    OL_SQL.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")

    'ＷＨＥＲＥ部
    OL_SQL.AppendLine("WHERE")

    With m_Joken
      ' As on the purchase side, the inclusive date range is always present and the optional
      ' filters follow, each ending in AND.
      OL_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

      If (.SihskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
      End If
      If (.SihskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
      End If
      If (.SirskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIRSK_CD >= '" & Com06_ForSql(.SirskCdFr, False) & "' AND")
      End If
      If (.SirskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIRSK_CD <= '" & Com06_ForSql(.SirskCdTo, False) & "' AND")
      End If
      If (.SirTanCd <> "") Then
        OL_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
      End If
      If (.SirskKbn1 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
      End If
      If (.SirskKbn2 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
      End If
      If (.SirskKbn3 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
      End If
      If (.SirskKbn4 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
      End If
      If (.SirskKbn5 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
      End If
      If (.SirJigyouCd <> "") Then
        OL_SQL.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
      End If
      Select Case (.Jisya)
        Case JisyaSyuturyoku.Nasi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
        Case JisyaSyuturyoku.Nomi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
        Case Else
      End Select

      If (.Taisyo = Taisyo.Mae) Then
        If ((.MaeHaraiSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine("  DN.GENKAKE_FL ='2' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        End If
      ElseIf (.Taisyo = Taisyo.Kai) Then
        If ((.KaikakeSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2') AND")
        End If
      Else
        'ALL
        If ((.KaikakeSir = False) And (.MaeHaraiSir = False) And (.GenkinSir = True)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2' AND")
        Else
          If (.GenkinSir = False) Then
            OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
            OL_SQL.AppendLine(" DN.GENKAKE_FL ='3') AND")
          End If
        End If
      End If

      ' Besides matching the header's SIHSK_CD to the master, payment lines with DENKU_CD '311'
      ' are excluded. The KAISYA_CD condition closes the WHERE chain.
      OL_SQL.AppendLine(" SH.SIHSK_CD = SK.SIHSK_CD AND")
      OL_SQL.AppendLine(" SB.DENKU_CD <>'311' AND")
      OL_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

    End With

    Return OL_SQL.ToString()

  End Function

  '------------------------------------------------------------------------------
  '処理概要：データの読み込みを行う
  '   引数：PO_ds       -  データセット
  '         PO_ErrMsg   -  エラーメッセージ
  '------------------------------------------------------------------------------
  Public Function GetSirsk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
    ' Reads the M42_SIRSK master rows that pass the same code, class, jigyou and Jisya filters as
    ' the ledger queries. There is no date or GENKAKE_FL condition. It returns 0 on success and
    ' -255 on any failure, with the message in PO_ErrMsg.
    Dim OL_SQL As New StringBuilder
    GetSirsk = -255

    Try
      PO_ErrMsg = ""
      OL_SQL.Length = 0

      OL_SQL.Length = 0
      OL_SQL.AppendLine("SELECT ")
      OL_SQL.AppendLine(" SIRSK_CD, ")
      OL_SQL.AppendLine(" SIHSK_CD, ")
      OL_SQL.AppendLine(" SIRSK_NM1, SIRSK_NM2, SIRSK_RM, TAX_PROC_FL ")
      OL_SQL.AppendLine("FROM")
      OL_SQL.AppendLine(" M42_SIRSK  ")

      ' The WHERE keyword is always written because the KAISYA_CD condition at the end is always
      ' present. The optional filters in between each end in AND.
      OL_SQL.AppendLine(" WHERE ")
      With m_Joken
        If (.SihskCdFr <> "") Then
          OL_SQL.AppendLine(" SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
        End If
        If (.SihskCdTo <> "") Then
          OL_SQL.AppendLine(" SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
        End If
        If (.SirskCdFr <> "") Then
          OL_SQL.AppendLine(" SIRSK_CD >= '" & Com06_ForSql(.SirskCdFr, False) & "' AND")
        End If
        If (.SirskCdTo <> "") Then
          OL_SQL.AppendLine(" SIRSK_CD <= '" & Com06_ForSql(.SirskCdTo, False) & "' AND")
        End If
        If (.SirTanCd <> "") Then
          OL_SQL.AppendLine(" EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
        End If
        If (.SirskKbn1 <> "") Then
          OL_SQL.AppendLine(" SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
        End If
        If (.SirskKbn2 <> "") Then
          OL_SQL.AppendLine(" SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
        End If
        If (.SirskKbn3 <> "") Then
          OL_SQL.AppendLine(" SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
        End If
        If (.SirskKbn4 <> "") Then
          OL_SQL.AppendLine(" SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
        End If
        If (.SirskKbn5 <> "") Then
          OL_SQL.AppendLine(" SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
        End If
        If (.SirJigyouCd <> "") Then
          OL_SQL.AppendLine(" JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
        End If
        Select Case (.Jisya)
          Case JisyaSyuturyoku.Nasi
            OL_SQL.AppendLine(" SIRSK_SYUBETU <> '1' AND")
          Case JisyaSyuturyoku.Nomi
            OL_SQL.AppendLine(" SIRSK_SYUBETU = '1' AND")
          Case Else

        End Select
      End With
      OL_SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

      ' A negative result means the read failed. The message names the master read, and the
      ' function leaves with the preset -255.
      If (gcnnMain.ExecuteAdapter(OL_SQL.ToString(), PO_ds, "") < 0) Then
        PO_ErrMsg = "仕入先の取得に失敗しました"
        Exit Function
      End If

      GetSirsk = 0

    Catch ex As Exception
      ' Frame 0 is this method, so the message names this module and GetSirsk.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
    End Try
  End Function

  '------------------------------------------------------------------------------
  '処理概要：データの読み込みを行う
  '   引数：PO_ds       -  データセット
  '         PO_ErrMsg   -  エラーメッセージ
  '------------------------------------------------------------------------------
  Public Function GetData_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
    ' Works like GetData_T but unions the _S builders. Neither _S builder filters on the SIRSK_CD
    ' range.
    Dim OL_SQL As New StringBuilder
    GetData_S = -255

    Try
      PO_ErrMsg = ""
      OL_SQL.Length = 0

      OL_SQL.AppendLine("SELECT A.* FROM (")
      OL_SQL.AppendLine("(")
      OL_SQL.AppendLine(SubMakeSql_GetSir_S)
      OL_SQL.AppendLine(")")
      OL_SQL.AppendLine(" UNION ")
      OL_SQL.AppendLine("(")
      OL_SQL.AppendLine(SubMakeSql_GetSha_S)
      OL_SQL.AppendLine(")")
      OL_SQL.AppendLine(") AS A ")
      OL_SQL.AppendLine("ORDER BY")
      ' Rows are grouped by SIHSK_CD rather than SIRSK_CD. Within a code and date, SORT_KEY still
      ' puts purchase rows before payment rows.
      OL_SQL.AppendLine(" A.SIHSK_CD, A.DEN_YMD, A.SORT_KEY, A.DEN_NO, A.DATA_NO, A.LINE_NO")
      ' A negative result leaves the preset -255 as the return value.
      If (gcnnMain.ExecuteAdapter(OL_SQL.ToString(), PO_ds, "") < 0) Then
        PO_ErrMsg = "仕入データ、支払データの読み込みに失敗しました"
        Exit Function
      End If

      GetData_S = 0

    Catch ex As Exception
      ' Frame 0 is this method, so the message names this module and GetData_S.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
    End Try
  End Function

  '------------------------------------------------------------------------------
  '処理概要：SQL（仕入計算用）文の作成
  '------------------------------------------------------------------------------
  Public Function SubMakeSql_GetSir_S() As String
    ' Produces the same columns, joins and settlement logic as SubMakeSql_GetSir_T. Its WHERE
    ' clause differs in two ways: it has no SIRSK_CD range condition, and it does not require the
    ' header's SIHSK_CD to equal the master's.
    Dim OL_SQL As New StringBuilder

    OL_SQL.Length = 0

    'ＳＥＬＥＣＴ部
    OL_SQL.AppendLine("SELECT")
    OL_SQL.AppendLine(" 1 AS SORT_KEY,")
    OL_SQL.AppendLine(" '1' AS DATA_TYPE,")
    OL_SQL.AppendLine(" SH.SIRSK_CD, SH.TAX_PROC_FL, ")
    OL_SQL.AppendLine(" SH.SIHSK_CD, ")
    OL_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
    OL_SQL.AppendLine(" SH.DEN_YMD, ")
    OL_SQL.AppendLine(" SH.CHOKUSO_NM1,")
    OL_SQL.AppendLine(" SH.SIR_DEN_TYPE_FL,")
    OL_SQL.AppendLine(" SB.LINE_NO, ")
    OL_SQL.AppendLine(" SB.DENKU_CD, ")
    OL_SQL.AppendLine(" SB.HIN_CD, ")
    OL_SQL.AppendLine(" SB.KIKAKU, ")
    OL_SQL.AppendLine(" SB.HIN_NM1, ")
    OL_SQL.AppendLine(" SB.LOT_RENBAN, SB.LOT_NO, ")
    OL_SQL.AppendLine(" SB.JUR, IsNull(HN.JUR_TANI_NM, '') AS JUR_TANI_NM, ")
    OL_SQL.AppendLine(" SB.G_TANKA_FL, ")
    OL_SQL.AppendLine(" SB.IRI_SUR, SB.CASE_SUR, SB.SUR, SB.TANI_NM, ")
    OL_SQL.AppendLine(" SB.TANKA,")
    OL_SQL.AppendLine(" SB.KIN AS SIR_KIN, ")
    OL_SQL.AppendLine(" SB.ZEIOFF AS SIR_ZEIOFF, ")
    OL_SQL.AppendLine(" SB.ZEI AS SIR_ZEI, ")
    OL_SQL.AppendLine(" SB.KAIK_IKKATUZEI AS SIR_IKKATUZEI, ")
    OL_SQL.AppendLine(" SB.ZEIRIT AS SIR_ZEIRIT, ")
    OL_SQL.AppendLine(" IsNull(KZ.KAZEI_RM, '') AS SIR_KAZEI_RM, ")
    OL_SQL.AppendLine(" IsNull(KESI.MIN_KESI_YMD, '') AS MIN_KESI_YMD, ")
    OL_SQL.AppendLine(" IsNull(KESI.MAX_KESI_YMD, '') AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" IsNull(KESI.KAIK_KESI_KIN, 0 ) AS KESI_KIN, ")
    ' Same rule as the _T builder. TAX_PROC_FL 2 allocates KIN alone, and any other flag allocates
    ' KIN plus the lump-sum tax.
    OL_SQL.AppendLine(" CASE SH.TAX_PROC_FL  WHEN 2 THEN SB.KIN  ELSE (SB.KIN + SB.KAIK_IKKATUZEI) END AS KESI_TAISYO, ")
    OL_SQL.AppendLine(" 0 AS SHA_KIN,")
    OL_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")
    OL_SQL.AppendLine(" SK.SIRSK_RM,")
    OL_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
    OL_SQL.AppendLine(" '' AS SHADEN_SYU_FL,")
    OL_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_RM, ' ') AS HIN_SYU_RM ")

    'ＦＲＯＭ部
    OL_SQL.AppendLine("FROM ")
    OL_SQL.AppendLine(" D31_SIR_HD AS SH ")

    OL_SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
    OL_SQL.AppendLine(" SB.DENKU_CD <> '114' AND ")
    OL_SQL.AppendLine(" SB.DENKU_CD <> '997' AND ")
    OL_SQL.AppendLine(" NOT (SB.DENKU_CD = '965' AND SB.KAIK_IKKATUZEI = 0)  AND ")
    OL_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "'")

    ' These are per-line allocation totals and dates. A LEFT JOIN keeps unallocated lines, whose
    ' values arrive as NULL.
    OL_SQL.AppendLine(" LEFT JOIN (")
    OL_SQL.AppendLine(" SELECT KESI.DATA_NO, KESI.MEI_SEQ, ")
    OL_SQL.AppendLine(" MIN(SIH.DEN_YMD) AS MIN_KESI_YMD, MAX(SIH.DEN_YMD) AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" SUM(KESI.KAIK_KESI_KIN) AS KAIK_KESI_KIN ")
    OL_SQL.AppendLine(" FROM D36_SIR_KESI AS KESI ")
    OL_SQL.AppendLine(" INNER JOIN D81_SHA_HD AS SIH ON ")
    OL_SQL.AppendLine(" SIH.DATA_NO = KESI.SHA_DATA_NO AND SIH.KAISYA_CD = '" & gstrKaiCd & "' ")
    OL_SQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
    OL_SQL.AppendLine(" GROUP BY KESI.DATA_NO, KESI.MEI_SEQ ")
    OL_SQL.AppendLine(" ) AS KESI ON ")
    OL_SQL.AppendLine(" KESI.DATA_NO = SB.DATA_NO AND KESI.MEI_SEQ = SB.MEI_SEQ ")

    OL_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
    OL_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    OL_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT OUTER JOIN M62_HIN_SYU AS HNS ON ")
    OL_SQL.AppendLine(" HNS.HIN_SYU_CD = SB.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
    OL_SQL.AppendLine(" HN.HIN_CD = SB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZ ON ")
    OL_SQL.AppendLine(" KZ.KAZEI = SB.KAZEI_CD ")

    'ＷＨＥＲＥ部
    OL_SQL.AppendLine("WHERE")
    ' Only purchase slips with KEIJO_FL = 1 are read. The payment half has no such condition.
    OL_SQL.AppendLine(" SH.KEIJO_FL = 1 AND ")

    With m_Joken
      OL_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

      ' Only the SIHSK_CD range is applied here. The SIRSK_CD range fields in m_Joken are ignored
      ' by this builder.
      If (.SihskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
      End If
      If (.SihskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
      End If
      If (.SirTanCd <> "") Then
        OL_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
      End If
      If (.SirskKbn1 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
      End If
      If (.SirskKbn2 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
      End If
      If (.SirskKbn3 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
      End If
      If (.SirskKbn4 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
      End If
      If (.SirskKbn5 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
      End If
      If (.SirJigyouCd <> "") Then
        OL_SQL.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
      End If

      ' Built exactly as in SubMakeSql_GetSir_T. It is added only when at least one Sha flag is
      ' False and at least one is True.
      If Not ((.ShaMi = True) And (.ShaItibu = True) And (.ShaAll = True)) Then
        Dim OL_SQLWORK As New StringBuilder
        If (.ShaMi = True) Then
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 買掛一括税行　買掛一括税<>0 */ ")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> 0) OR /* 伝票毎外税行　買掛一括税<>0 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> 0) /* 通常仕入行　仕入金額あり */")
          OL_SQLWORK.AppendLine(" ) AND ")
          OL_SQLWORK.AppendLine("IsNull(KESI.KAIK_KESI_KIN ,0) =0 ")
          OL_SQLWORK.AppendLine(" )")
        End If
        If (.ShaItibu = True) Then
          If (OL_SQLWORK.Length <> 0) Then OL_SQLWORK.AppendLine(" OR ")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税<>買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI <> KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税<>買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD <> '995' AND  SB.DENKU_CD <> '965' AND  SB.KIN <> KESI.KAIK_KESI_KIN) /* 通常仕入行　仕入金額<>買掛消込金額 */")
          OL_SQLWORK.AppendLine(" ) AND ")
          OL_SQLWORK.AppendLine(" IsNull(KESI.KAIK_KESI_KIN,0) <>0 ")
          OL_SQLWORK.AppendLine(" )")
        End If
        If (.ShaAll = True) Then
          If (OL_SQLWORK.Length <> 0) Then OL_SQLWORK.AppendLine(" OR ")
          OL_SQLWORK.AppendLine(" (")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '995' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 買掛一括税行　買掛一括税＝買掛消込金額 */")
          OL_SQLWORK.AppendLine("(SB.DENKU_CD = '965' AND  SB.KAIK_IKKATUZEI = KESI.KAIK_KESI_KIN) OR /* 伝票毎外税行　買掛一括税＝買掛消込金額 */")
          OL_SQLWORK.AppendLine("((SB.DENKU_CD <> '995' AND   SB.DENKU_CD <> '965') AND  (SB.KIN = 0 or SB.KIN = KESI.KAIK_KESI_KIN) ) /* 通常仕入行　仕入金額あり、仕入金額=買掛消込金額 */ ")
          OL_SQLWORK.AppendLine(" )")
        End If
        If (OL_SQLWORK.Length <> 0) Then
          OL_SQL.AppendLine("(" & OL_SQLWORK.ToString & ") AND ")
        End If
      End If
      ' Ari falls into Case Else and adds nothing. Nasi and Nomi exclude or require SIRSK_SYUBETU
      ' '1'.
      Select Case (.Jisya)
        Case JisyaSyuturyoku.Nasi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
        Case JisyaSyuturyoku.Nomi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
        Case Else

      End Select

      If (.Gyo_Tekiyo = False) Then
        OL_SQL.AppendLine(" SB.DENKU_CD <> '190' AND")
      End If
      If (.Gyo_Memo = False) Then
        OL_SQL.AppendLine(" SB.DENKU_CD <> '191' AND")
      End If

      ' The GENKAKE_FL branches are identical to SubMakeSql_GetSir_T, so a change to one copy must
      ' be made in every builder to keep the two UNION halves selecting the same kinds of slip.
      If (.Taisyo = Taisyo.Mae) Then
        If ((.MaeHaraiSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine("  DN.GENKAKE_FL ='2' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        End If
      ElseIf (.Taisyo = Taisyo.Kai) Then
        If ((.KaikakeSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2') AND")
        End If
      Else
        'ALL
        If ((.KaikakeSir = False) And (.MaeHaraiSir = False) And (.GenkinSir = True)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2' AND")
        Else
          If (.GenkinSir = False) Then
            OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
            OL_SQL.AppendLine(" DN.GENKAKE_FL ='3') AND")
          End If
        End If
      End If

      ' This closes the WHERE chain directly after the optional filters. There is no condition
      ' matching the header's SIHSK_CD to the master here.
      OL_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

    End With

    Return OL_SQL.ToString()

  End Function

  '------------------------------------------------------------------------------
  '処理概要：SQL（支払計算用）文の作成
  '------------------------------------------------------------------------------
  Public Function SubMakeSql_GetSha_S() As String
    ' Produces the payment half of GetData_S, with the same column list as SubMakeSql_GetSha_T.
    ' Its WHERE clause has no SIRSK_CD range and no header-to-master SIHSK_CD match.
    Dim OL_SQL As New StringBuilder

    OL_SQL.Length = 0

    'ＳＥＬＥＣＴ部
    OL_SQL.AppendLine("SELECT")
    OL_SQL.AppendLine(" 2 AS SORT_KEY,")
    OL_SQL.AppendLine(" '3' AS DATA_TYPE,")
    OL_SQL.AppendLine(" SH.SIRSK_CD, 9 AS TAX_PROC_FL, ")
    OL_SQL.AppendLine(" SH.SIHSK_CD, ")
    OL_SQL.AppendLine(" SH.DATA_NO, SH.DEN_NO, ")
    OL_SQL.AppendLine(" SH.DEN_YMD, ")
    OL_SQL.AppendLine(" '' AS CHOKUSO_NM1,")
    OL_SQL.AppendLine(" 0 AS SIR_DEN_TYPE_FL,")
    OL_SQL.AppendLine(" SB.LINE_NO, ")
    OL_SQL.AppendLine(" SB.DENKU_CD, ")
    OL_SQL.AppendLine(" SB.TEG_NO AS HIN_CD, ")
    OL_SQL.AppendLine(" SB.TEG_YMD AS KIKAKU, ")
    OL_SQL.AppendLine(" (CASE SB.DENKU_CD WHEN '318' THEN IsNull(TK.TOKSK_RM, '') ")
    OL_SQL.AppendLine(" ELSE (IsNull(KZ.KOZA_NM,'') + ' ' + (CASE IsNull(KZ.KOZA_SYU,255) WHEN 1 THEN '普通' WHEN 2 THEN '当座' ELSE '' END)) ")
    OL_SQL.AppendLine("END) AS HIN_NM1, ")
    OL_SQL.AppendLine(" 0 AS LOT_RENBAN, '' AS LOT_NO, ")
    OL_SQL.AppendLine(" 0 AS JUR, '' AS JUR_TANI_NM, ")
    OL_SQL.AppendLine(" '' AS G_TANKA_FL, ")
    OL_SQL.AppendLine(" 0 AS IRI_SUR, 0 AS CASE_SUR, 0 AS SUR, '' AS TANI_NM, ")
    OL_SQL.AppendLine(" 0 AS TANKA,")
    OL_SQL.AppendLine(" 0 AS SIR_KIN, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEIOFF, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEI, ")
    OL_SQL.AppendLine(" 0 AS SIR_IKKATUZEI, ")
    OL_SQL.AppendLine(" 0 AS SIR_ZEIRIT, ")
    OL_SQL.AppendLine(" '' AS SIR_KAZEI_RM, ")
    OL_SQL.AppendLine(" '' AS MIN_KESI_YMD, ")
    OL_SQL.AppendLine(" '' AS MAX_KESI_YMD, ")
    OL_SQL.AppendLine(" 0  AS KESI_KIN, ")
    OL_SQL.AppendLine(" 0 AS KESI_TAISYO, ")

    ' The amount is KIN minus MIHA_KIN. It is never zero, because the join drops lines where the
    ' two are equal.
    OL_SQL.AppendLine(" (SB.KIN - SB.MIHA_KIN) AS SHA_KIN, ")

    OL_SQL.AppendLine(" SB.BIKOU, SB.CHECK_MK,")
    OL_SQL.AppendLine(" SK.SIRSK_RM,")
    OL_SQL.AppendLine(" DN.DENKU_RM, DN.GENKAKE_FL, DN.ZEIDEN_FL, DN.KAIK_FUGO, DN.MHAR_FUGO, ")
    OL_SQL.AppendLine(" SH.SHADEN_SYU_FL,")
    OL_SQL.AppendLine(" '' AS HIN_SYU_RM ")

    'ＦＲＯＭ部
    OL_SQL.AppendLine("FROM ")
    OL_SQL.AppendLine(" D81_SHA_HD AS SH ")

    OL_SQL.AppendLine(" INNER JOIN D82_SHA_BD AS SB ON ")
    OL_SQL.AppendLine(" SB.KIN <> SB.MIHA_KIN AND ")
    OL_SQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
    OL_SQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    OL_SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
    OL_SQL.AppendLine(" KZ.KOZA_CD = SB.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "'")

    OL_SQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
    OL_SQL.AppendLine(" TK.TOKSK_CD = SB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "'")

    'ＷＨＥＲＥ部
    OL_SQL.AppendLine("WHERE")

    ' The date range is always applied and is inclusive at both ends. The optional filters follow,
    ' each ending in AND.
    With m_Joken
      OL_SQL.AppendLine(" (SH.DEN_YMD BETWEEN '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06_ForSql(m_Joken.KikanTo, False) & "') AND")

      If (.SihskCdFr <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
      End If
      If (.SihskCdTo <> "") Then
        OL_SQL.AppendLine(" SH.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
      End If
      If (.SirTanCd <> "") Then
        OL_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
      End If
      If (.SirskKbn1 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
      End If
      If (.SirskKbn2 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
      End If
      If (.SirskKbn3 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
      End If
      If (.SirskKbn4 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
      End If
      If (.SirskKbn5 <> "") Then
        OL_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
      End If
      If (.SirJigyouCd <> "") Then
        OL_SQL.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
      End If
      Select Case (.Jisya)
        Case JisyaSyuturyoku.Nasi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
        Case JisyaSyuturyoku.Nomi
          OL_SQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
        Case Else

      End Select

      ' Same GENKAKE_FL selection as every other ledger builder, driven by Taisyo and the three
      ' kind flags.
      If (.Taisyo = Taisyo.Mae) Then
        If ((.MaeHaraiSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
          OL_SQL.AppendLine("  DN.GENKAKE_FL ='2' OR")
          OL_SQL.AppendLine(" DN.DENKU_CD ='389') AND")
        End If
      ElseIf (.Taisyo = Taisyo.Kai) Then
        If ((.KaikakeSir = True) And (.GenkinSir = False)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
        Else
          OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2') AND")
        End If
      Else
        'ALL
        If ((.KaikakeSir = False) And (.MaeHaraiSir = False) And (.GenkinSir = True)) Then
          OL_SQL.AppendLine(" DN.GENKAKE_FL ='2' AND")
        Else
          If (.GenkinSir = False) Then
            OL_SQL.AppendLine(" (DN.GENKAKE_FL ='1' OR")
            OL_SQL.AppendLine(" DN.GENKAKE_FL ='3') AND")
          End If
        End If
      End If

      ' Payment lines with DENKU_CD '311' are excluded. The KAISYA_CD condition closes the chain.
      OL_SQL.AppendLine(" SB.DENKU_CD <>'311' AND")
      OL_SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")

    End With

    Return OL_SQL.ToString()

  End Function

  '------------------------------------------------------------------------------
  '処理概要：データの読み込みを行う
  '   引数：PO_ds       -  データセット
  '         PO_ErrMsg   -  エラーメッセージ
  '------------------------------------------------------------------------------
  Public Function GetZandaka_S(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
    ' Returns one row per M64_SIHSK_ZAN entry that joins to a master row. Each row has the stored
    ' opening balance plus running totals up to the start and up to the end of the period. The
    ' totals come from LEFT JOINed subqueries, so a code with no movements still appears, its sums
    ' treated as 0 by IsNull. It returns 0 on success and -255 otherwise.
    Dim OL_SQL As New StringBuilder
    GetZandaka_S = -255

    Try
      PO_ErrMsg = ""
      OL_SQL.Length = 0

      OL_SQL.Length = 0
      OL_SQL.AppendLine("SELECT ")
      OL_SQL.AppendLine(" SK.SIRSK_CD, ")
      OL_SQL.AppendLine(" ZN.SIHSK_CD, ")
      OL_SQL.AppendLine(" SK.SIHSK_CD AS T_SIHSK_CD, ")
      OL_SQL.AppendLine(" SK.SIRSK_NM1, SK.SIRSK_NM2, SK.SIRSK_RM, SK.TAX_PROC_FL, ")
      ' Taisyo picks which balance columns are selected. The LEFT JOIN block further down must add
      ' exactly the subquery aliases these expressions use, or the statement will refer to
      ' undefined aliases.
      If (m_Joken.Taisyo = Taisyo.All) Then
        OL_SQL.AppendLine(" ZN.ST_KAZN_KIN, ")
        OL_SQL.AppendLine(" ZN.ST_MAZN_KIN,")
        ' The start balance is the stored opening plus purchase and payment sums dated after the
        ' opening date and before KikanFr. The end balance uses sums up to and including KikanTo.
        ' For example, an opening of 10000 with 3000 in B_Sir and no B_Sha row gives a START_ZAN
        ' of 13000.
        OL_SQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
        OL_SQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN, ")
        ' The MAE_ columns work the same way, starting from ST_MAZN_KIN and using the sums from
        ' the R24 subqueries.
        OL_SQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_MAE_Sir.KIN, 0) + IsNull(B_MAE_Sha.KIN, 0)) AS MAE_START_ZAN, ")
        OL_SQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_MAE_Sir.KIN, 0) + IsNull(C_MAE_Sha.KIN, 0)) AS MAE_END_ZAN ")
      ElseIf (m_Joken.Taisyo = Taisyo.Mae) Then
        OL_SQL.AppendLine(" ZN.ST_MAZN_KIN,")
        OL_SQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_MAE_Sir.KIN, 0) + IsNull(B_MAE_Sha.KIN, 0)) AS MAE_START_ZAN, ")
        OL_SQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_MAE_Sir.KIN, 0) + IsNull(C_MAE_Sha.KIN, 0)) AS MAE_END_ZAN ")
      ElseIf (m_Joken.Taisyo = Taisyo.Kai) Then
        OL_SQL.AppendLine(" ZN.ST_KAZN_KIN, ")
        OL_SQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
        OL_SQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
      End If
      OL_SQL.AppendLine("FROM")
      ' The balance table is the driving table, so a code appears only if it has a stored balance
      ' row. The optional filters are placed in the INNER JOIN's ON clause, where for an inner
      ' join they drop rows just as a WHERE condition would.
      OL_SQL.AppendLine(" M64_SIHSK_ZAN AS ZN ")
      OL_SQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
      ' The master row is matched by comparing SK.SIRSK_CD with the balance row's SIHSK_CD.
      OL_SQL.AppendLine(" SK.SIRSK_CD = ZN.SIHSK_CD AND ")
      With m_Joken
        If (.SihskCdFr <> "") Then
          OL_SQL.AppendLine(" ZN.SIHSK_CD >= '" & Com06_ForSql(.SihskCdFr, False) & "' AND")
        End If
        If (.SihskCdTo <> "") Then
          OL_SQL.AppendLine(" ZN.SIHSK_CD <= '" & Com06_ForSql(.SihskCdTo, False) & "' AND")
        End If
        If (.SirTanCd <> "") Then
          OL_SQL.AppendLine(" SK.EIG_TNT_CD = '" & Com06_ForSql(.SirTanCd, False) & "' AND")
        End If
        If (.SirskKbn1 <> "") Then
          OL_SQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.SirskKbn1, False) & "' AND")
        End If
        If (.SirskKbn2 <> "") Then
          OL_SQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.SirskKbn2, False) & "' AND")
        End If
        If (.SirskKbn3 <> "") Then
          OL_SQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.SirskKbn3, False) & "' AND")
        End If
        If (.SirskKbn4 <> "") Then
          OL_SQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.SirskKbn4, False) & "' AND")
        End If
        If (.SirskKbn5 <> "") Then
          OL_SQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.SirskKbn5, False) & "' AND")
        End If
        If (.SirJigyouCd <> "") Then
          OL_SQL.AppendLine(" SK.JIGYOU_CD = '" & Com06_ForSql(.SirJigyouCd, False) & "' AND")
        End If
        Select Case (.Jisya)
          Case JisyaSyuturyoku.Nasi
            OL_SQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
          Case JisyaSyuturyoku.Nomi
            OL_SQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
          Case Else
        End Select
      End With
      ' The KAISYA_CD condition has no trailing AND and closes the ON clause before the LEFT JOINs
      ' are appended.
      OL_SQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

      ' All joins the four plain and the four MAE_ subqueries. Mae joins only the MAE_ ones, and
      ' Kai (the remaining case) joins only the plain ones, matching the columns chosen above.
      ' Each subquery is grouped by SIHSK_CD, so each join adds at most one row per code.
      If (m_Joken.Taisyo = Taisyo.All) Then
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir_S("From") & ") AS B_MAE_Sir ON B_MAE_Sir.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha_S("From") & ") AS B_MAE_Sha ON B_MAE_Sha.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir_S("To") & ") AS C_MAE_Sir ON C_MAE_Sir.SIHSK_CD = ZN.SIHSK_CD ")
        OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha_S("To") & ") AS C_MAE_Sha ON C_MAE_Sha.SIHSK_CD = ZN.SIHSK_CD ")
      Else
        If (m_Joken.Taisyo = Taisyo.Mae) Then
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir_S("From") & ") AS B_MAE_Sir ON B_MAE_Sir.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha_S("From") & ") AS B_MAE_Sha ON B_MAE_Sha.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir_S("To") & ") AS C_MAE_Sir ON C_MAE_Sir.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha_S("To") & ") AS C_MAE_Sha ON C_MAE_Sha.SIHSK_CD = ZN.SIHSK_CD ")
        Else
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir_S("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
          OL_SQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha_S("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
        End If
      End If

      ' The KAISYA_CD condition is repeated on the balance table itself, since the ON-clause
      ' conditions apply to the master row.
      OL_SQL.AppendLine("WHERE ")
      OL_SQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")

      ' Sorted by SIHSK_CD, the same leading key GetData_S uses.
      OL_SQL.AppendLine("ORDER BY ZN.SIHSK_CD ")

      ' A negative result leaves the preset -255 and reports a balance read failure.
      If (gcnnMain.ExecuteAdapter(OL_SQL.ToString(), PO_ds, "") < 0) Then
        PO_ErrMsg = "残高金額の取得に失敗しました"
        Exit Function
      End If

      GetZandaka_S = 0

    Catch ex As Exception
      ' Frame 0 is this method, so the message names this module and GetZandaka_S.
      Dim st As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
    End Try
  End Function

  ''' <summary>
  ''' Returns a grouped subquery with one summed KIN per SIHSK_CD, built from R21_SIRSHA rows. A row
  ''' counts if it has DEN_BNR_CD '1', or its DENKU_CD, right-trimmed, is '965' or '995'. Its slip
  ''' kind must have a non-zero KAIK_FUGO and GENKAKE_FL 1. GetZandaka_S joins the result on
  ''' SIHSK_CD and adds it to ST_KAZN_KIN.
  ''' </summary>
  Public Function SubMakeSql_RuiSir_S(ByVal PI_Kikan As String) As String
    Dim Ol_Sql As New StringBuilder

    Ol_Sql.Length = 0
    Ol_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
    Ol_Sql.AppendLine(" SELECT ")
    Ol_Sql.AppendLine(" TUR.SIHSK_CD, ")
    ' With the Gyou setting, the per-line tax KAIK_ZEI is added to the tax-excluded amount. Any
    ' other setting adds the lump-sum tax KAIK_IKKATUZEI instead. For example, 1000 excluded with
    ' 80 per-line tax and 0 lump-sum tax gives 1080 or 1000.
    If (m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou) Then
      Ol_Sql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI AS KIN ")
    Else
      Ol_Sql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_IKKATUZEI AS KIN ")
    End If

    Ol_Sql.AppendLine("FROM")
    Ol_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
    Ol_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
    ' RTRIM lets the 965 and 995 codes match even when the stored value has trailing spaces.
    Ol_Sql.AppendLine(" (TUR.DEN_BNR_CD = '1' OR RTRIM(TUR.DENKU_CD) = '965' OR RTRIM(TUR.DENKU_CD) = '995' ) AND ")
    ' "From" counts dates strictly after the opening date and strictly before KikanFr, for the
    ' start balance. Any other argument counts dates up to and including KikanTo, for the end
    ' balance. Only the exact text "From" selects the first case.
    If (PI_Kikan = "From") Then
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    Else
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    End If
    ' Only rows with KEIJO_FL = 1 are counted.
    Ol_Sql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

    Ol_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

    ' The slip-kind join also filters. Rows whose kind has a zero KAIK_FUGO or a GENKAKE_FL other
    ' than 1 add nothing to the sum.
    Ol_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    Ol_Sql.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
    Ol_Sql.AppendLine(" DN.GENKAKE_FL =1 AND ")
    Ol_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

    ' This company condition sits on the end of the C06_DENKU ON clause, but it still restricts
    ' the balance rows that feed the sum.
    Ol_Sql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
    Ol_Sql.AppendLine(") AS RUI ")
    Ol_Sql.AppendLine("GROUP BY SIHSK_CD ")

    Return Ol_Sql.ToString
  End Function


  ''' <summary>
  ''' Returns one summed KIN per SIHSK_CD from the payment rows of R21_SIRSHA, which have DEN_BNR_CD
  ''' '3'. It uses the same date windows and the same KAIK_FUGO and GENKAKE_FL 1 conditions as
  ''' SubMakeSql_RuiSir_S.
  ''' </summary>
  Public Function SubMakeSql_RuiSha_S(ByVal PI_Kikan As String) As String
    Dim Ol_Sql As New StringBuilder

    Ol_Sql.Length = 0
    Ol_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
    Ol_Sql.AppendLine(" SELECT ")
    Ol_Sql.AppendLine(" TUR.SIHSK_CD, ")
    ' Payment rows always add KAIK_ZEI, whatever the tax setting in m_Joken.
    Ol_Sql.AppendLine("TUR.KAIK_ZEIOFF + TUR.KAIK_ZEI AS KIN ")

    Ol_Sql.AppendLine("FROM")
    Ol_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
    Ol_Sql.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
    Ol_Sql.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
    ' "From" gives the window before KikanFr and anything else gives the window up to KikanTo.
    ' Both start after the stored opening date.
    If (PI_Kikan = "From") Then
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    Else
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    End If
    Ol_Sql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

    Ol_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

    ' Only slip kinds with a non-zero KAIK_FUGO and GENKAKE_FL 1 are counted.
    Ol_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    Ol_Sql.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
    Ol_Sql.AppendLine(" DN.GENKAKE_FL =1 AND ")
    Ol_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")


    Ol_Sql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
    Ol_Sql.AppendLine(") AS RUI ")
    Ol_Sql.AppendLine("GROUP BY SIHSK_CD ")

    Return Ol_Sql.ToString
  End Function


  ''' <summary>
  ''' Returns one summed KIN per SIHSK_CD from R24_SIRSHAMAE purchase rows. These have DEN_BNR_CD
  ''' '1', or a trimmed DENKU_CD of '985' or '996'. GetZandaka_S adds the result to ST_MAZN_KIN for
  ''' the MAE_ balances.
  ''' </summary>
  Public Function SubMakeSql_RuiMaeSir_S(ByVal PI_Kikan As String) As String
    Dim Ol_Sql As New StringBuilder

    Ol_Sql.Length = 0
    Ol_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
    Ol_Sql.AppendLine(" SELECT ")
    Ol_Sql.AppendLine(" TUR.SIHSK_CD, ")
    ' With the Gyou setting the per-line ZEI is added. Otherwise the lump-sum IKKATUZEI is added,
    ' mirroring SubMakeSql_RuiSir_S.
    If (m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou) Then
      Ol_Sql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
    Else
      Ol_Sql.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
    End If
    Ol_Sql.AppendLine("FROM")
    Ol_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
    Ol_Sql.AppendLine(" INNER JOIN R24_SIRSHAMAE AS TUR ON ")
    Ol_Sql.AppendLine(" (TUR.DEN_BNR_CD = '1' OR RTRIM(TUR.DENKU_CD) = '985' OR RTRIM(TUR.DENKU_CD) = '996' ) AND ")
    If (PI_Kikan = "From") Then
      ' This window also starts after ST_KAZN_YMD. No separate opening date is used for the MAE_
      ' balances.
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    Else
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    End If
    Ol_Sql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

    Ol_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

    Ol_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    ' Only slip kinds with a non-zero MHAR_FUGO and GENKAKE_FL 3 are counted.
    Ol_Sql.AppendLine(" DN.MHAR_FUGO <> 0 AND ")
    Ol_Sql.AppendLine(" DN.GENKAKE_FL =3 AND ")
    Ol_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

    Ol_Sql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
    Ol_Sql.AppendLine(") AS RUI ")
    Ol_Sql.AppendLine("GROUP BY SIHSK_CD ")
    Return Ol_Sql.ToString
  End Function


  ''' <summary>
  ''' Returns one summed KIN per SIHSK_CD from R24_SIRSHAMAE payment rows (DEN_BNR_CD '3'). The
  ''' per-line ZEI is always used, whatever the tax setting.
  ''' </summary>
  Public Function SubMakeSql_RuiMaeSha_S(ByVal PI_Kikan As String) As String
    Dim Ol_Sql As New StringBuilder

    Ol_Sql.Length = 0
    Ol_Sql.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
    Ol_Sql.AppendLine(" SELECT ")
    Ol_Sql.AppendLine(" TUR.SIHSK_CD, ")
    Ol_Sql.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")

    Ol_Sql.AppendLine("FROM")
    Ol_Sql.AppendLine(" M64_SIHSK_ZAN AS ZAN ")
    Ol_Sql.AppendLine(" INNER JOIN R24_SIRSHAMAE AS TUR ON ")
    Ol_Sql.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
    ' The date windows work as in the other Rui builders. "From" ends before KikanFr, anything
    ' else ends at KikanTo inclusive, and both begin after ST_KAZN_YMD.
    If (PI_Kikan = "From") Then
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD < '" & Com06_ForSql(m_Joken.KikanFr, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    Else
      Ol_Sql.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
      Ol_Sql.AppendLine("TUR.DEN_YMD <= '" & Com06_ForSql(m_Joken.KikanTo, False) & "' AND ")
      Ol_Sql.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
    End If
    Ol_Sql.AppendLine(" TUR.KEIJO_FL = 1 AND ")

    Ol_Sql.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

    Ol_Sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
    Ol_Sql.AppendLine(" DN.MHAR_FUGO <> 0 AND ")
    ' Unlike SubMakeSql_RuiMaeSir_S, this condition also admits DENKU_CD '389' whatever its
    ' GENKAKE_FL. That matches the '389' row that the ledger builders add for Mae, but the
    ' MHAR_FUGO condition must still hold.
    Ol_Sql.AppendLine(" ( DN.GENKAKE_FL =3 OR DN.DENKU_CD ='389' ) AND ")
    Ol_Sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")


    Ol_Sql.AppendLine(" AND ZAN.KAISYA_CD = '" & gstrKaiCd & "'  ")
    Ol_Sql.AppendLine(") AS RUI ")
    Ol_Sql.AppendLine("GROUP BY SIHSK_CD ")

    Return Ol_Sql.ToString
  End Function

End Module
