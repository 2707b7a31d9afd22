''' <summary>
''' Builds SQL text for ledger-style figures on two sides, purchases (R21_SIRSHA or R24_SIRSHAMAE
''' against the M42_SIRSK master) and sales (R11_URINYUKN or R14_URINYUKNMAE against M32_TOKSK),
''' runs it through gcnnMain.ExecuteAdapter and fills the caller's DataSet. Every query reads the
''' shared m_Joken, so a caller fills its fields, usually after Initialize, before calling any
''' GetData_* or Get*Zandaka function. The GetData_* functions return per-code, per-month totals for
''' the period KikanFr to KikanTo. GetSirZandaka and GetUriZandaka return each code's balance at the
''' start and end of that period by joining the stored opening amount to the SubMakeSql_Rui* derived
''' tables. Each public fetch returns 0 on success or -255 with the reason in PO_ErrMsg.
''' </summary>
Module LedgerQueries
    Public m_intMonthSur As Integer

    '共通の出力条件
    Public m_Joken As Joken
    ''' <summary>
    ''' Text filters that are empty add no condition. VoucherKind, ZeiSyutuHou and SelfIssue do not
    ''' add values; they choose between alternative SQL fragments.
    ''' </summary>
    Public Structure Joken
        Public VoucherKind As VoucherKind
        ''' <summary>
        ''' The period bounds are inserted into every query unconditionally, unlike the other text
        ''' filters, and compared as strings against DEN_YMD, so they need the same character layout
        ''' as that column; BETWEEN includes both ends.
        ''' </summary>
        Public KikanFr As String
        Public KikanTo As String
        ''' <summary>
        ''' Bounds on the code column (SIHSK_CD, SEQSK_CD or the balance table's copy) are applied
        ''' independently, so setting only CodeFrom gives an open-ended range from that code upward.
        ''' </summary>
        Public CodeFrom As String
        Public CodeTo As String
        Public TanCd As String
        Public AreaCode As String
        Public Category1 As String
        Public Category2 As String
        Public Category3 As String
        Public Category4 As String
        Public Category5 As String
        Public BusinessCode As String
        ''' <summary>
        ''' Gyou makes sales and purchase amounts ZEIOFF + ZEI and any other value makes them ZEIOFF
        ''' + IKKATUZEI; payment and receipt amounts use ZEI whatever this holds.
        ''' </summary>
        Public ZeiSyutuHou As FKDef.genmZeiSansyutu
        Public Jogai_Hassei0 As Boolean
        Public Jogai_StartZan0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        Public SelfIssue As JisyaSyuturyoku
        Public KaiPage As Boolean

        ''' <summary>
        ''' Overwrites every field, so it has to run before the caller sets individual filters. Text
        ''' filters become empty (no condition), the kind becomes SeqKake, the tax method comes from
        ''' the global gunyZEI_SANSYUTU, and the flags get fixed defaults.
        ''' </summary>
        Public Sub Initialize()
            Me.VoucherKind = LedgerQueries.VoucherKind.SeqKake
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.CodeFrom = ""
            Me.CodeTo = ""
            Me.TanCd = ""
            Me.AreaCode = ""
            Me.Category1 = ""
            Me.Category2 = ""
            Me.Category3 = ""
            Me.Category4 = ""
            Me.Category5 = ""
            ' BusinessCode starts as the global gstrInpJigyou only when the global setting asks
            ' for the login value. Otherwise it starts empty and no JIGYOU_CD condition is added.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.BusinessCode = gstrInpJigyou
            Else
                Me.BusinessCode = ""
            End If
            Me.ZeiSyutuHou = gunyZEI_SANSYUTU
            Me.Jogai_Hassei0 = True
            Me.Jogai_StartZan0 = False
            Me.Jogai_EndZan0 = False
            Me.Jogai_All0 = True
            ' The default Nomi limits every query to masters whose SYUBETU column equals '1', so a
            ' caller wanting all codes must set Include explicitly.
            Me.SelfIssue = JisyaSyuturyoku.Nomi
            Me.KaiPage = False
        End Sub
    End Structure
    ''' <summary>
    ''' Purchase queries test for ShaKake and sales queries test for SeqKake. The tested value
    ''' selects GENKAKE_FL '1' together with an extra DEN_BNR_CD/DENKU_CD filter; the other value
    ''' selects GENKAKE_FL '3' or one fixed DENKU_CD ('389' for purchases, '689' for sales) and the
    ''' Mae balance subqueries. The default SeqKake therefore takes the '1' branch on the sales side
    ''' but the '3' branch on the purchase side.
    ''' </summary>
    Public Enum VoucherKind
        SeqKake
        ShaKake
    End Enum
    ''' <summary>
    ''' Include adds no condition. Nasi keeps masters whose SYUBETU is not '1', and Nomi keeps only
    ''' those equal to '1'; the same three-way test is repeated in each public query.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Include
        Nasi
        Nomi
    End Enum

    ''' <summary>
    ''' Doubles each apostrophe so the value stays inside the single-quoted literal it is placed in;
    ''' a'b becomes a''b. Nothing becomes an empty string, so concatenating an unset field does not
    ''' fail.
    ''' </summary>
    Private Function ForSqlLiteral(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

#Region "仕入のデータ抽出"
    ''' <summary>
    ''' Returns one row per payee code (SIHSK_CD), name and month with the voucher total, the
    ''' matched amount from D36_SIR_KESI and their difference MIKESHI_KIN. Three nested levels do
    ''' this. The innermost picks vouchers with their month key and amount. The middle attaches each
    ''' voucher's summed KESI_KIN by DATA_NO and totals per supplier and month. The outer re-totals
    ''' per payee code and month.
    ''' </summary>
    Public Function GetData_SirKeshi(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        ' -255 is the failure result and stays for every early exit and for the Catch path; only
        ' the final assignment turns it into 0.
        GetData_SirKeshi = -255

        Try
            PO_ErrMsg = ""
            With m_Joken
                strSQL.Length = 0
                strSQL.AppendLine("SELECT")
                ' The outer level groups by SIHSK_CD, SIRSK_RM and DEN_YM only, so middle rows
                ' that differ in SIRSK_CD under one payee code and month collapse into a single
                ' row.
                strSQL.AppendLine(" S2.SIHSK_CD AS CD,")
                strSQL.AppendLine(" S2.SIRSK_RM AS RM,")
                strSQL.AppendLine(" S2.DEN_YM,")
                strSQL.AppendLine(" SUM(S2.URISIR_GOKEI) AS URISIR_GOKEI,")
                strSQL.AppendLine(" ISNULL(SUM(S2.KESI_KIN),0) AS KESI_KIN,")
                ' Worked example for one payee and month: voucher A of 500 with matches totalling
                ' 200 and voucher B of 300 with none give middle rows 500/200 and 300/NULL. SUM
                ' skips the NULL, giving URISIR_GOKEI 800, KESI_KIN 200 and MIKESHI_KIN 600. If no
                ' voucher in the month has a match, SUM yields NULL and ISNULL makes it 0, so
                ' MIKESHI_KIN equals the full total.
                strSQL.AppendLine(" SUM(S2.URISIR_GOKEI) - ISNULL(SUM(S2.KESI_KIN),0) AS MIKESHI_KIN")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")

                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" S.SIHSK_CD,")
                strSQL.AppendLine(" S.SIRSK_CD,")
                strSQL.AppendLine(" S.SIRSK_RM,")
                strSQL.AppendLine(" S.DEN_YM,")
                strSQL.AppendLine(" SUM(S.URISIR_GOKEI) AS URISIR_GOKEI,")
                strSQL.AppendLine(" KESI.KESI_KIN AS KESI_KIN")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" R21.SIHSK_CD,")
                strSQL.AppendLine(" R21.SIRSK_CD,")
                strSQL.AppendLine(" R21.DATA_NO,")
                ' LEFT keeps the first six characters of DEN_YMD; that prefix is the month key
                ' used in every GROUP BY and in the ORDER BY.
                strSQL.AppendLine(" LEFT(R21.DEN_YMD,6) AS DEN_YM,")
                ' The same tax-method test appears in the Rui subqueries for purchase rows, so
                ' period totals and balances are computed on one basis.
                If .ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    strSQL.AppendLine(" R21.ZEIOFF + R21.ZEI AS URISIR_GOKEI,")
                Else
                    strSQL.AppendLine(" R21.ZEIOFF + R21.IKKATUZEI AS URISIR_GOKEI,")
                End If
                strSQL.AppendLine(" SK.SIRSK_RM")
                strSQL.AppendLine("FROM")
                ' SK is joined on R21.SIHSK_CD, so the name, the master filters and the SYUBETU
                ' test all come from the master record of the payee code rather than of SIRSK_CD.
                strSQL.AppendLine(" R21_SIRSHA AS R21")
                strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON")
                strSQL.AppendLine(" SK.SIRSK_CD = R21.SIHSK_CD AND SK.KAISYA_CD = R21.KAISYA_CD")
                ' The inner join drops vouchers whose DENKU_CD has no C06_DENKU row for the same
                ' company; the join is needed for the GENKAKE_FL test at the end of the WHERE.
                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                strSQL.AppendLine(" DN.DENKU_CD = R21.DENKU_CD AND DN.KAISYA_CD = R21.KAISYA_CD")

                strSQL.AppendLine("WHERE")
                ' Only KEIJO_FL = 1 rows are read. Each optional condition ends with AND, and the
                ' mandatory KAISYA_CD test comes last without one, so any combination of optional
                ' fragments gives valid SQL. A new filter must follow this pattern and sit before
                ' the KAISYA_CD line.
                strSQL.AppendLine(" R21.KEIJO_FL = 1 AND ")
                ' For ShaKake, rows are narrowed to DEN_BNR_CD '1' or two fixed DENKU_CD values,
                ' and RTRIM lets codes stored with trailing blanks still match. The other kind
                ' relies only on the DN condition further down.
                If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                    strSQL.AppendLine(" (R21.DEN_BNR_CD = '1' OR RTRIM(R21.DENKU_CD) = '965' OR RTRIM(R21.DENKU_CD) = '995' ) AND ")
                End If
                strSQL.AppendLine(" (R21.DEN_YMD BETWEEN '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND '" & ForSqlLiteral(m_Joken.KikanTo) & "') AND")
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" R21.SIHSK_CD >= '" & ForSqlLiteral(m_Joken.CodeFrom) & "' AND")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" R21.SIHSK_CD <= '" & ForSqlLiteral(m_Joken.CodeTo) & "' AND")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" SK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" SK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND")
                End If
                If .Category1 <> "" Then
                    ' Category values pass through Com06_ForSql with False instead of
                    ' ForSqlLiteral; the result is still placed between single quotes.
                    strSQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" SK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND")
                End If
                ' Include passes both tests and adds nothing.
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
                End If
                ' This GENKAKE_FL choice separates the two kinds. The ShaKake branch pairs with
                ' the narrower DEN_BNR_CD filter added earlier, while the other branch takes
                ' GENKAKE_FL '3' rows plus those with DENKU_CD '389'.
                If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                    strSQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSQL.AppendLine(" DN.DENKU_CD ='389') AND")
                End If
                ' gstrKaiCd closes the WHERE; the KESI subquery below is restricted to the same
                ' company.
                strSQL.AppendLine(" R21.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(") AS S")
                ' Matches are summed per DATA_NO before the join, so a voucher with several match
                ' rows still joins once and its amount is not repeated. The LEFT JOIN keeps
                ' vouchers with no matches, with NULL KESI_KIN.
                strSQL.AppendLine("LEFT JOIN ( ")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" KESI.DATA_NO,")
                strSQL.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN")
                strSQL.AppendLine("FROM D36_SIR_KESI AS KESI")
                strSQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(" GROUP BY KESI.DATA_NO")
                strSQL.AppendLine(") AS KESI ON")
                strSQL.AppendLine(" KESI.DATA_NO = S.DATA_NO")
                ' KESI.KESI_KIN is selected without an aggregate at this level, so it has to
                ' appear in the GROUP BY.
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" S.SIHSK_CD,")
                strSQL.AppendLine(" S.SIRSK_CD,")
                strSQL.AppendLine(" S.SIRSK_RM,")
                strSQL.AppendLine(" S.DEN_YM,")
                strSQL.AppendLine(" KESI.KESI_KIN")
                strSQL.AppendLine(") AS S2")
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" S2.SIHSK_CD,")
                strSQL.AppendLine(" S2.SIRSK_RM,")
                strSQL.AppendLine(" S2.DEN_YM")
                strSQL.AppendLine("ORDER BY S2.SIHSK_CD,S2.DEN_YM")

            End With
            ' A negative result from ExecuteAdapter counts as failure; the function leaves -255 in
            ' place with a fixed message and does not inspect PO_ds.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データ、消込データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_SirKeshi = 0
        Catch ex As Exception
            ' A StackTrace created here has the current function as frame 0, so after the
            ' exception text the message shows this module's type name and the function name.
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns, per payee code, name and month, the total of R21_SIRSHA rows with DEN_BNR_CD '3'
    ''' inside the period, as NYKSHA_GOKEI. The master, company and VoucherKind filters match
    ''' GetData_SirKeshi, but KEIJO_FL is not tested and no match table is joined. The rows are
    ''' ordered by code and then month, like that function's.
    ''' </summary>
    Public Function GetData_Sha(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        GetData_Sha = -255

        Try
            PO_ErrMsg = ""

            With m_Joken
                strSQL.Length = 0
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" N.SIHSK_CD AS CD,")
                strSQL.AppendLine(" N.SIRSK_RM AS RM,")
                strSQL.AppendLine(" N.DEN_YM,")
                strSQL.AppendLine(" SUM(N.NYKSHA_GOKEI) AS NYKSHA_GOKEI")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" R21.SIHSK_CD,")
                strSQL.AppendLine(" R21.SIRSK_CD,")
                strSQL.AppendLine(" R21.DATA_NO,")
                ' Same six-character month key as in GetData_SirKeshi.
                strSQL.AppendLine(" LEFT(R21.DEN_YMD,6) AS DEN_YM,")
                ' Monthly payments are taken as ZEIOFF + ZEI, as in SubMakeSql_RuiSha.
                strSQL.AppendLine(" R21.ZEIOFF + R21.ZEI AS NYKSHA_GOKEI,")
                strSQL.AppendLine(" SK.SIRSK_RM")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" R21_SIRSHA AS R21")
                strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON")
                strSQL.AppendLine(" SK.SIRSK_CD = R21.SIHSK_CD AND SK.KAISYA_CD = R21.KAISYA_CD")
                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                strSQL.AppendLine(" DN.DENKU_CD = R21.DENKU_CD AND DN.KAISYA_CD = R21.KAISYA_CD")

                strSQL.AppendLine("WHERE")
                ' DEN_BNR_CD '3' is the only voucher-type selection; the GENKAKE_FL test near the
                ' end still depends on VoucherKind.
                strSQL.AppendLine(" R21.DEN_BNR_CD = '3' AND ")
                strSQL.AppendLine(" (R21.DEN_YMD BETWEEN '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND '" & ForSqlLiteral(m_Joken.KikanTo) & "') AND")
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" R21.SIHSK_CD >= '" & ForSqlLiteral(m_Joken.CodeFrom) & "' AND")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" R21.SIHSK_CD <= '" & ForSqlLiteral(m_Joken.CodeTo) & "' AND")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" SK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" SK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND")
                End If
                If .Category1 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" SK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND")
                End If
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND")
                End If
                If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                    strSQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSQL.AppendLine(" DN.DENKU_CD ='389') AND")

                End If
                strSQL.AppendLine(" R21.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(") AS N")
                ' SIRSK_CD is in the GROUP BY but not in the select list, so one payee code can
                ' give several rows for the same month when its rows carry different SIRSK_CD
                ' values.
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" N.SIHSK_CD,")
                strSQL.AppendLine(" N.SIRSK_CD,")
                strSQL.AppendLine(" N.SIRSK_RM,")
                strSQL.AppendLine(" N.DEN_YM")
                strSQL.AppendLine("ORDER BY N.SIHSK_CD, N.DEN_YM")
            End With
            ' On a negative result the fixed message is set and -255 is returned.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "支払データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Sha = 0
        Catch ex As Exception
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Returns one row per payee code in M64_SIHSK_ZAN with the stored opening amount and two
    ''' derived balances. START_ZAN adds the purchase and payment totals dated after the stored
    ''' opening date and before KikanFr; END_ZAN adds those up to and including KikanTo. ShaKake
    ''' uses ST_KAZN_KIN with the R21 subqueries, and the other kind uses ST_MAZN_KIN with the R24
    ''' subqueries.
    ''' </summary>
    Public Function GetSirZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        ' Stays -255 unless the query runs through to the end.
        GetSirZandaka = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" ZN.SIHSK_CD AS CD, ")
            strSQL.AppendLine(" SK.SIRSK_RM AS RM, ")
            If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                strSQL.AppendLine(" ZN.ST_KAZN_KIN, ")
                ' Worked example: ST_KAZN_KIN 1000, B_Sir 300 and B_Sha 50 give START_ZAN 1350. A
                ' code with no qualifying rows has no subquery row, the LEFT JOIN gives NULL, and
                ' IsNull turns it into 0, so the balance equals the opening amount. The three
                ' terms are added as stored, so any sign convention comes from the data.
                strSQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_KAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
            Else
                ' This branch returns the opening amount as ST_MAZN_KIN, so the third column's
                ' name depends on VoucherKind, while START_ZAN and END_ZAN keep their names.
                strSQL.AppendLine(" ZN.ST_MAZN_KIN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_Sir.KIN, 0) + IsNull(B_Sha.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_Sir.KIN, 0) + IsNull(C_Sha.KIN, 0)) AS END_ZAN ")
            End If
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M64_SIHSK_ZAN AS ZN ")
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
            ' The master filters go into the ON clause of this INNER JOIN, not into a WHERE, so
            ' they must be appended here, before the LEFT JOIN lines. A ZN row failing any of them
            ' has no SK partner and is dropped. The SK.KAISYA_CD test closes the ON clause and has
            ' no trailing AND.
            strSQL.AppendLine(" SK.SIRSK_CD = ZN.SIHSK_CD AND ")
            With m_Joken
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" ZN.SIHSK_CD >= '" & ForSqlLiteral(.CodeFrom) & "' AND ")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" ZN.SIHSK_CD <= '" & ForSqlLiteral(.CodeTo) & "' AND ")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" SK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND ")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" SK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND ")
                End If
                If .Category1 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND ")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND ")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND ")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND ")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" SK.SIRSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND ")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" SK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND ")
                End If
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND ")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" SK.SIRSK_SYUBETU = '1' AND ")
                End If
                strSQL.AppendLine(" SK.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' Each subquery is rebuilt from m_Joken and embedded as a derived table. It groups
                ' by SIHSK_CD, so a code matches at most one row of each; the From and To versions
                ' differ only in their date cut-off.
                If m_Joken.VoucherKind = VoucherKind.ShaKake Then
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSir("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiSha("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                Else
                    ' The non-ShaKake branch reads R24_SIRSHAMAE through the Mae subqueries, which
                    ' split From and To the same way.
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir("From") & ") AS B_Sir ON B_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha("From") & ") AS B_Sha ON B_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSir("To") & ") AS C_Sir ON C_Sir.SIHSK_CD = ZN.SIHSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeSha("To") & ") AS C_Sha ON C_Sha.SIHSK_CD = ZN.SIHSK_CD ")
                End If
            End With
            ' The WHERE follows all joins and limits the balance rows to the current company;
            ' output is ordered by code.
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ZN.SIHSK_CD ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Function
            End If

            GetSirZandaka = 0
        Catch ex As Exception
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Returns the text of a derived table with one row per SIHSK_CD and its summed purchase amount
    ''' KIN, for embedding in GetSirZandaka. An R21_SIRSHA row counts when it has KEIJO_FL = 1, is
    ''' dated after the code's ST_KAZN_YMD, and has DEN_BNR_CD '1' or one of two fixed DENKU_CD
    ''' values. Its C06_DENKU row must also have KAIK_FUGO non-zero and GENKAKE_FL 1.
    ''' </summary>
    Public Function SubMakeSql_RuiSir(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SIHSK_CD, ")
        ' Same tax-method choice as GetData_SirKeshi, so balances and period totals agree on the
        ' amount basis.
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        Else
            strSQL.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
        End If
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '1' OR RTRIM(TUR.DENKU_CD) = '965' OR RTRIM(TUR.DENKU_CD) = '995' ) AND ")
        ' "From" takes rows strictly before KikanFr, giving the movement before the period starts;
        ' any other value takes rows up to and including KikanTo. Example: a row dated exactly on
        ' KikanFr is left out of the From total but counted in the To total, so START_ZAN excludes
        ' it and END_ZAN includes it.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' A voucher whose DENKU_CD has no qualifying C06_DENKU row for the company is not summed
        ' at all.
        strSQL.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SIHSK_CD ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Same shape as SubMakeSql_RuiSir but over R24_SIRSHAMAE. It accepts a different pair of fixed
    ''' DENKU_CD values and requires MHAR_FUGO non-zero and GENKAKE_FL 3 on the DENKU row.
    ''' GetSirZandaka uses it for the non-ShaKake balances.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeSir(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SIHSK_CD, ")
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        Else
            strSQL.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
        End If
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R24_SIRSHAMAE AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '1' OR RTRIM(TUR.DENKU_CD) = '985' OR RTRIM(TUR.DENKU_CD) = '996' ) AND ")
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.MHAR_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =3 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SIHSK_CD ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Payment counterpart of SubMakeSql_RuiSir: sums ZEIOFF + ZEI of R21 rows with DEN_BNR_CD '3',
    ''' whatever the tax method, under the same date window, KEIJO_FL and DENKU conditions.
    ''' GetSirZandaka adds its KIN to the opening amount alongside the purchase total.
    ''' </summary>
    Public Function SubMakeSql_RuiSha(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SIHSK_CD, ")
        strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R21_SIRSHA AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
        ' Same From/To split as SubMakeSql_RuiSir: before KikanFr, or up to and including KikanTo.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.KAIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SIHSK_CD ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Payment counterpart of SubMakeSql_RuiMaeSir over R24 rows with DEN_BNR_CD '3'. Its DENKU
    ''' test also accepts DENKU_CD '389' whatever the GENKAKE_FL, matching the non-ShaKake branch of
    ''' GetData_SirKeshi and GetData_Sha.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeSha(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SIHSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SIHSK_CD, ")
        strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M64_SIHSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R24_SIRSHAMAE AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '3') AND ")
        ' Same From/To split as the other Rui builders.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_KAZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SIHSK_CD = ZAN.SIHSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.MHAR_FUGO <> 0 AND ")
        strSQL.AppendLine(" ( DN.GENKAKE_FL =3 OR DN.DENKU_CD ='389' ) AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SIHSK_CD ")

        Return strSQL.ToString
    End Function

#End Region


#Region "売上のデータ抽出"
    ''' <summary>
    ''' Sales counterpart of GetData_SirKeshi. It reads R11_URINYUKN with M32_TOKSK joined on
    ''' SEQSK_CD and matches from D16_URI_KESI, and returns per SEQSK_CD, name and month the voucher
    ''' total, matched amount and MIKESHI_KIN. Here SeqKake takes GENKAKE_FL '1' with the DEN_BNR_CD
    ''' '5' filter; the other kind takes GENKAKE_FL '3' or DENKU_CD '689'.
    ''' </summary>
    Public Function GetData_UriKeshi(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        ' Stays -255 for every failure path.
        GetData_UriKeshi = -255

        Try
            PO_ErrMsg = ""
            With m_Joken
                strSQL.Length = 0

                strSQL.AppendLine("SELECT")
                ' The middle level also groups by TOKSK_CD, but the outer level drops it, so each
                ' code and month yields one row.
                strSQL.AppendLine(" S2.SEQSK_CD AS CD,")
                strSQL.AppendLine(" S2.TOKSK_RM AS RM,")
                strSQL.AppendLine(" S2.DEN_YM,")
                strSQL.AppendLine(" SUM(S2.URISIR_GOKEI) AS URISIR_GOKEI,")
                strSQL.AppendLine(" ISNULL(SUM(S2.KESI_KIN),0) AS KESI_KIN,")
                ' Worked out as in GetData_SirKeshi: summed total minus summed matches, with
                ' ISNULL turning a month without any matches into 0.
                strSQL.AppendLine(" SUM(S2.URISIR_GOKEI) - ISNULL(SUM(S2.KESI_KIN),0) AS MIKESHI_KIN")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")

                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" S.SEQSK_CD,")
                strSQL.AppendLine(" S.TOKSK_CD,")
                strSQL.AppendLine(" S.TOKSK_RM,")
                strSQL.AppendLine(" S.DEN_YM,")
                strSQL.AppendLine(" SUM(S.URISIR_GOKEI) AS URISIR_GOKEI,")
                strSQL.AppendLine(" KESI.KESI_KIN AS KESI_KIN")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" R11.SEQSK_CD,")
                strSQL.AppendLine(" R11.TOKSK_CD,")
                strSQL.AppendLine(" R11.DATA_NO,")
                strSQL.AppendLine(" LEFT(R11.DEN_YMD,6) AS DEN_YM,")
                ' Same tax-method choice as the purchase side and SubMakeSql_RuiUri.
                If .ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
                    strSQL.AppendLine(" R11.ZEIOFF + R11.ZEI AS URISIR_GOKEI,")
                Else
                    strSQL.AppendLine(" R11.ZEIOFF + R11.IKKATUZEI AS URISIR_GOKEI,")
                End If

                strSQL.AppendLine(" TK.TOKSK_RM")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" R11_URINYUKN AS R11")
                strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON")
                ' TK is joined on SEQSK_CD, so TOKSK_RM and every master filter describe that
                ' code's master, not the master of R11.TOKSK_CD.
                strSQL.AppendLine(" TK.TOKSK_CD = R11.SEQSK_CD AND TK.KAISYA_CD = R11.KAISYA_CD")
                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                strSQL.AppendLine(" DN.DENKU_CD = R11.DENKU_CD AND DN.KAISYA_CD = R11.KAISYA_CD")

                strSQL.AppendLine("WHERE")
                strSQL.AppendLine(" R11.KEIJO_FL = 1 AND ")
                ' Only SeqKake narrows to DEN_BNR_CD '5' or the fixed DENKU_CD pair, with RTRIM
                ' applied before comparing.
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    strSQL.AppendLine(" (R11.DEN_BNR_CD = '5' OR RTRIM(R11.DENKU_CD) = '961' OR RTRIM(R11.DENKU_CD) = '991' ) AND ")
                End If
                strSQL.AppendLine(" (R11.DEN_YMD BETWEEN '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND '" & ForSqlLiteral(m_Joken.KikanTo) & "') AND")
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" R11.SEQSK_CD >= '" & ForSqlLiteral(m_Joken.CodeFrom) & "' AND")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" R11.SEQSK_CD <= '" & ForSqlLiteral(m_Joken.CodeTo) & "' AND")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" TK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND")
                End If
                If .Category1 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND")
                End If
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
                End If
                ' The sales side tests SeqKake, the opposite of the purchase functions, so the
                ' Initialize default reads GENKAKE_FL '1' sales rows.
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    strSQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSQL.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
                strSQL.AppendLine(" R11.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(") AS S")
                ' Matches are summed per DATA_NO before joining, so each voucher joins at most
                ' once, and the LEFT JOIN keeps unmatched vouchers with NULL.
                strSQL.AppendLine("LEFT JOIN ( ")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" KESI.DATA_NO,")
                strSQL.AppendLine(" SUM(KESI.KESI_KIN) AS KESI_KIN")
                strSQL.AppendLine("FROM D16_URI_KESI AS KESI")
                strSQL.AppendLine(" WHERE KESI.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(" GROUP BY KESI.DATA_NO")
                strSQL.AppendLine(") AS KESI ON")
                strSQL.AppendLine(" KESI.DATA_NO = S.DATA_NO")
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" S.SEQSK_CD,")
                strSQL.AppendLine(" S.TOKSK_CD,")
                strSQL.AppendLine(" S.TOKSK_RM,")
                strSQL.AppendLine(" S.DEN_YM,")
                strSQL.AppendLine(" KESI.KESI_KIN")
                strSQL.AppendLine(") AS S2")
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" S2.SEQSK_CD,")
                strSQL.AppendLine(" S2.TOKSK_RM,")
                strSQL.AppendLine(" S2.DEN_YM")
                strSQL.AppendLine("ORDER BY S2.SEQSK_CD,S2.DEN_YM")

            End With
            ' A negative result leaves -255 with a fixed message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データ、消込データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_UriKeshi = 0
        Catch ex As Exception
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' Sales counterpart of GetData_Sha. It totals ZEIOFF + ZEI of R11 rows with DEN_BNR_CD '6' per
    ''' SEQSK_CD and month inside the period, with the same master, company and VoucherKind filters
    ''' and no KEIJO_FL test.
    ''' </summary>
    Public Function GetData_Nyk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        GetData_Nyk = -255

        Try
            PO_ErrMsg = ""

            With m_Joken
                strSQL.Length = 0
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" N.SEQSK_CD AS CD,")
                strSQL.AppendLine(" N.TOKSK_RM AS RM,")
                strSQL.AppendLine(" N.DEN_YM,")
                strSQL.AppendLine(" SUM(N.NYKSHA_GOKEI) AS NYKSHA_GOKEI")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine(" (")
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" R11.SEQSK_CD,")
                strSQL.AppendLine(" R11.TOKSK_CD,")
                strSQL.AppendLine(" R11.DATA_NO,")
                strSQL.AppendLine(" LEFT(R11.DEN_YMD,6) AS DEN_YM,")
                ' ZEI is used whatever ZeiSyutuHou holds, as in SubMakeSql_RuiNyk.
                strSQL.AppendLine(" R11.ZEIOFF + R11.ZEI AS NYKSHA_GOKEI,")
                strSQL.AppendLine(" TK.TOKSK_RM")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine(" R11_URINYUKN AS R11")
                strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON")
                strSQL.AppendLine(" TK.TOKSK_CD = R11.SEQSK_CD AND TK.KAISYA_CD = R11.KAISYA_CD")
                strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON")
                strSQL.AppendLine(" DN.DENKU_CD = R11.DENKU_CD AND DN.KAISYA_CD = R11.KAISYA_CD")

                strSQL.AppendLine("WHERE")
                ' DEN_BNR_CD '6' is the only voucher-type selection; VoucherKind still decides the
                ' GENKAKE_FL test below.
                strSQL.AppendLine(" R11.DEN_BNR_CD = '6' AND ")
                strSQL.AppendLine(" (R11.DEN_YMD BETWEEN '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND '" & ForSqlLiteral(m_Joken.KikanTo) & "') AND")
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" R11.SEQSK_CD >= '" & ForSqlLiteral(m_Joken.CodeFrom) & "' AND")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" R11.SEQSK_CD <= '" & ForSqlLiteral(m_Joken.CodeTo) & "' AND")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" TK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND")
                End If
                If .Category1 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND")
                End If
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU = '1' AND")
                End If
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    strSQL.AppendLine(" DN.GENKAKE_FL ='1' AND")
                Else
                    strSQL.AppendLine(" (DN.GENKAKE_FL ='3' OR")
                    strSQL.AppendLine(" DN.DENKU_CD ='689') AND")
                End If
                strSQL.AppendLine(" R11.KAISYA_CD = '" & gstrKaiCd & "' ")
                strSQL.AppendLine(") AS N")
                ' TOKSK_CD is grouped but not selected, so rows for one SEQSK_CD and month are
                ' split when their TOKSK_CD values differ.
                strSQL.AppendLine("GROUP BY")
                strSQL.AppendLine(" N.SEQSK_CD,")
                strSQL.AppendLine(" N.TOKSK_CD,")
                strSQL.AppendLine(" N.TOKSK_RM,")
                strSQL.AppendLine(" N.DEN_YM")
                strSQL.AppendLine("ORDER BY N.SEQSK_CD, N.DEN_YM")
            End With
            ' A negative result leaves -255 with a fixed message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "入金データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_Nyk = 0
        Catch ex As Exception
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sales counterpart of GetSirZandaka over M63_SEQSK_ZAN. SeqKake uses ST_URZN_KIN with the R11
    ''' subqueries, and the other kind uses ST_MAZN_KIN with the R14 subqueries. START_ZAN and
    ''' END_ZAN are the opening amount plus the From and To totals.
    ''' </summary>
    Public Function GetUriZandaka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        GetUriZandaka = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" ZN.SEQSK_CD AS CD, ")
            strSQL.AppendLine(" TK.TOKSK_RM AS RM, ")
            If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                strSQL.AppendLine(" ZN.ST_URZN_KIN, ")
                ' Worked example: ST_URZN_KIN 2000, B_Uri 400 and B_Nyk 150 give START_ZAN 2550. A
                ' code whose rows all fall inside the period has NULL B terms and START_ZAN equal
                ' to the opening amount, while its C terms carry those rows into END_ZAN.
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_URZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")
            Else
                strSQL.AppendLine(" ZN.ST_MAZN_KIN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(B_Uri.KIN, 0) + IsNull(B_Nyk.KIN, 0)) AS START_ZAN, ")
                strSQL.AppendLine(" (ZN.ST_MAZN_KIN + IsNull(C_Uri.KIN, 0) + IsNull(C_Nyk.KIN, 0)) AS END_ZAN ")
            End If
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" M63_SEQSK_ZAN AS ZN ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            ' The master filters sit in this INNER JOIN's ON clause, so they must be appended
            ' before the LEFT JOINs; a ZN row failing one of them is dropped.
            strSQL.AppendLine(" TK.TOKSK_CD = ZN.SEQSK_CD AND ")
            With m_Joken
                If .CodeFrom <> "" Then
                    strSQL.AppendLine(" ZN.SEQSK_CD >= '" & ForSqlLiteral(.CodeFrom) & "' AND ")
                End If
                If .CodeTo <> "" Then
                    strSQL.AppendLine(" ZN.SEQSK_CD <= '" & ForSqlLiteral(.CodeTo) & "' AND ")
                End If
                If .TanCd <> "" Then
                    strSQL.AppendLine(" TK.EIG_TNT_CD = '" & ForSqlLiteral(.TanCd) & "' AND ")
                End If
                If .AreaCode <> "" Then
                    strSQL.AppendLine(" TK.TIKU_CD = '" & ForSqlLiteral(.AreaCode) & "' AND ")
                End If
                If .Category1 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN1 = '" & Com06_ForSql(.Category1, False) & "' AND ")
                End If
                If .Category2 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN2 = '" & Com06_ForSql(.Category2, False) & "' AND ")
                End If
                If .Category3 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN3 = '" & Com06_ForSql(.Category3, False) & "' AND ")
                End If
                If .Category4 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN4 = '" & Com06_ForSql(.Category4, False) & "' AND ")
                End If
                If .Category5 <> "" Then
                    strSQL.AppendLine(" TK.TOKSK_KBN5 = '" & Com06_ForSql(.Category5, False) & "' AND ")
                End If
                If .BusinessCode <> "" Then
                    strSQL.AppendLine(" TK.JIGYOU_CD = '" & ForSqlLiteral(.BusinessCode) & "' AND ")
                End If
                If .SelfIssue = JisyaSyuturyoku.Nasi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND ")
                ElseIf .SelfIssue = JisyaSyuturyoku.Nomi Then
                    strSQL.AppendLine(" TK.TOKSK_SYUBETU = '1' AND ")
                End If
                ' Closes the ON clause; the LEFT JOINs must follow it, and the WHERE must follow
                ' them.
                strSQL.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Each derived table groups by SEQSK_CD, so a code matches at most one row of
                ' each; the B pair uses the From cut-off and the C pair the To cut-off.
                If m_Joken.VoucherKind = VoucherKind.SeqKake Then
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiUri("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiNyk("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                Else
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri("From") & ") AS B_Uri ON B_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk("From") & ") AS B_Nyk ON B_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeUri("To") & ") AS C_Uri ON C_Uri.SEQSK_CD = ZN.SEQSK_CD ")
                    strSQL.AppendLine(" LEFT JOIN (" & SubMakeSql_RuiMaeNyk("To") & ") AS C_Nyk ON C_Nyk.SEQSK_CD = ZN.SEQSK_CD ")
                End If
            End With
            ' Limits balance rows to the current company and orders them by code.
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ZN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ZN.SEQSK_CD ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "残高金額の取得に失敗しました"
                Exit Function
            End If

            GetUriZandaka = 0
        Catch ex As Exception
            Dim stcTrace As New StackTrace
            Dim stcFrm As StackFrame
            stcFrm = stcTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stcFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                        & stcFrm.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Derived table of summed sales per SEQSK_CD from R11_URINYUKN rows with KEIJO_FL = 1, dated
    ''' after ZAN.ST_URZN_YMD, and with DEN_BNR_CD '5' or the fixed DENKU_CD pair. The DENKU row
    ''' must have URIK_FUGO non-zero and GENKAKE_FL 1.
    ''' </summary>
    Public Function SubMakeSql_RuiUri(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SEQSK_CD, ")
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        Else
            strSQL.AppendLine("TUR.ZEIOFF + TUR.IKKATUZEI AS KIN ")
        End If
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '5' OR RTRIM(TUR.DENKU_CD) = '961' OR RTRIM(TUR.DENKU_CD) = '991' ) AND ")
        ' "From" stops strictly before KikanFr, and any other value includes rows up to and
        ' including KikanTo.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.URIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Reads R14_URINYUKNMAE under alias TMA with its own fixed DENKU_CD pair, and requires a DENKU
    ''' row with MUKE_FUGO non-zero and GENKAKE_FL 3. GetUriZandaka uses it for the non-SeqKake
    ''' balances.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeUri(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TMA.SEQSK_CD,")
        If m_Joken.ZeiSyutuHou = FKDef.genmZeiSansyutu.Gyou Then
            strSQL.AppendLine("TMA.ZEIOFF + TMA.ZEI AS KIN ")
        Else
            strSQL.AppendLine("TMA.ZEIOFF + TMA.IKKATUZEI AS KIN ")
        End If
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        strSQL.AppendLine(" (TMA.DEN_BNR_CD = '5' OR RTRIM(TMA.DENKU_CD) = '981' OR RTRIM(TMA.DENKU_CD) = '992' ) AND ")
        ' From stops before KikanFr and To includes KikanTo, both counting only rows after
        ' ST_URZN_YMD.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TMA.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSQL.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TMA.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        strSQL.AppendLine(" TMA.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.MUKE_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =3 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        Return strSQL.ToString
    End Function


    ''' <summary>
    ''' Receipt counterpart of SubMakeSql_RuiUri: R11 rows with DEN_BNR_CD '6', amount always ZEIOFF
    ''' + ZEI, with the same date window, KEIJO_FL and DENKU test.
    ''' </summary>
    Public Function SubMakeSql_RuiNyk(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SEQSK_CD, SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TUR.SEQSK_CD, ")
        strSQL.AppendLine("TUR.ZEIOFF + TUR.ZEI AS KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
        strSQL.AppendLine(" (TUR.DEN_BNR_CD = '6') AND ")
        ' Same From/To split as SubMakeSql_RuiUri.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSQL.AppendLine("TUR.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TUR.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TUR.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        strSQL.AppendLine(" TUR.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TUR.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.URIK_FUGO <> 0 AND ")
        strSQL.AppendLine(" DN.GENKAKE_FL =1 AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        Return strSQL.ToString
    End Function

    ''' <summary>
    ''' Receipt counterpart of SubMakeSql_RuiMaeUri over R14 rows with DEN_BNR_CD '6'. Its DENKU
    ''' test also accepts DENKU_CD 689 whatever the GENKAKE_FL, in line with the non-SeqKake branch
    ''' of GetData_Nyk.
    ''' </summary>
    Public Function SubMakeSql_RuiMaeNyk(ByVal PI_Kikan As String) As String
        Dim strSQL As New Text.StringBuilder

        strSQL.Length = 0

        strSQL.AppendLine(" SELECT SEQSK_CD,SUM(KIN) AS KIN FROM (")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" TMA.SEQSK_CD,")
        strSQL.AppendLine(" (TMA.ZEIOFF + TMA.ZEI) AS KIN ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" M63_SEQSK_ZAN AS ZAN ")

        strSQL.AppendLine(" INNER JOIN R14_URINYUKNMAE AS TMA ON ")
        strSQL.AppendLine(" (TMA.DEN_BNR_CD = '6') AND ")
        ' Same From/To split as the other Rui builders.
        If PI_Kikan = "From" Then
            strSQL.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TMA.DEN_YMD < '" & ForSqlLiteral(m_Joken.KikanFr) & "' AND ")
            strSQL.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        Else
            strSQL.AppendLine("TMA.DEN_YMD > ZAN.ST_URZN_YMD AND ")
            strSQL.AppendLine("TMA.DEN_YMD <= '" & ForSqlLiteral(m_Joken.KikanTo) & "' AND ")
            strSQL.AppendLine("TMA.SEQSK_CD = ZAN.SEQSK_CD AND ")
        End If
        strSQL.AppendLine(" TMA.KEIJO_FL = 1 AND ")
        strSQL.AppendLine(" TMA.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine(" DN.MUKE_FUGO <> 0 AND ")
        strSQL.AppendLine(" (DN.GENKAKE_FL =3 OR ")
        strSQL.AppendLine(" DN.DENKU_CD =689) AND ")
        strSQL.AppendLine(" DN.DENKU_CD = TMA.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")

        strSQL.AppendLine(") AS RUI ")
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        Return strSQL.ToString
    End Function

#End Region

End Module
