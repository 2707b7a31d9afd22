''' <summary>
''' Builds a supplier payment balance list and per-payee detail lines for one closing date by
''' sending SQL strings through gcnnMain. The caller fills gusrFK26_Joken first. FK26_GetData_Sihsk
''' then clears this terminal's rows in a work table and refills it with the payees to list. It runs
''' five aggregate queries against that work table into the shared m_ds, merges them by payee code,
''' and computes the balances into SupplierBalances. FK26_GetData_Meisai, given one payee code,
''' reads that payee's purchase and payment lines into m_ds and combines them into Details sorted by
''' slip date and number.
''' </summary>
Module MDL_FK26_SIHA

    ''' <summary>
    ''' Conditions every SQL builder here reads, so they must be filled before FK26_GetData_Sihsk or
    ''' FK26_GetData_Meisai is called; SimeYmd is passed through Com06_DDto99 in every date filter.
    ''' </summary>
    Public gusrFK26_Joken As Fk26Joken

    ''' <summary>
    ''' Shared DataSet for every query result in this module; FK26_GetData_Sihsk replaces it, and
    ''' the detail readers add and remove their own tables in it.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Work table chosen by FK26_GetData_Sihsk; the SQL builders concatenate it unchecked, so they
    ''' produce usable SQL only after that choice has been made.
    ''' </summary>
    Private m_wkTblNm As String

    ''' <summary>
    ''' Tells FK26_GetData_Sihsk which payees to drop from SupplierBalances: Zan_Zero when KONZAN is
    ''' zero, Sir_Zero when SIR_KIN is zero, Sir_Zan_Zero when both are zero, Sir_Pay_Zan_Zero when
    ''' SIR_KIN, SIH_KIN and KONZAN are all zero, and None keeps every row.
    ''' </summary>
    Public Enum enmFk26Jogai
        None = 0
        Zan_Zero = 1
        Sir_Zero = 2
        Sir_Zan_Zero = 3
        Sir_Pay_Zan_Zero = 4
    End Enum

    ''' <summary>
    ''' Each string condition is ignored when empty; non-empty ones become AND-joined predicates on
    ''' M42 columns in SubMakeSQL_InsertWk.
    ''' </summary>
    Public Structure Fk26Joken
        Public ProgramId As String
        Public SimeYmd As String
        ''' <summary>
        ''' When True, SubMakeSQL_InsertWk inner-joins LS10_SIHA, so only payee codes that have an
        ''' LS10_SIHA row are listed.
        ''' </summary>
        Public onlyPreSime As Boolean
        ''' <summary>
        ''' SupplierCodeFrom and SupplierCodeTo are inclusive string bounds on M42.SIRSK_CD, and
        ''' either may be given alone.
        ''' </summary>
        Public SupplierCodeFrom As String
        Public SupplierCodeTo As String
        Public SirskBnrCd1 As String
        Public TanCd As String
        Public SirskKbn1 As String
        Public SirskKbn2 As String
        Public SirskKbn3 As String
        Public SirskKbn4 As String
        Public SirskKbn5 As String
        Public BusinessCode As String
        Public Jogai As enmFk26Jogai

        ''' <summary>
        ''' Resets every condition to empty and Jogai to None, which yields SQL with no optional
        ''' filters and no exclusion pass.
        ''' </summary>
        Public Sub Initialize()
            ProgramId = ""
            SimeYmd = ""
            onlyPreSime = False
            SupplierCodeFrom = ""
            SupplierCodeTo = ""
            SirskBnrCd1 = ""
            TanCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            BusinessCode = ""
            Jogai = enmFk26Jogai.None

        End Sub

    End Structure

    Public Enum enmFk26HakkoKbn  '処理区分
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' Result of FK26_GetData_Sihsk: one row per listed payee in ascending SIHSK_CD order, carrying
    ''' the merged query columns plus ZENZAN, KURIKOSI and KONZAN.
    ''' </summary>
    Public SupplierBalances As DataTable
    ''' <summary>
    ''' Returns 0 on success and keeps -255 on any failure, with the reason in PO_ErrMsg; a failure
    ''' in a query step leaves SupplierBalances as it was before the call.
    ''' </summary>
    Public Function FK26_GetData_Sihsk(ByRef PO_ErrMsg As String) As Integer

        Dim SSQL As String
        Dim ix As Integer

        FK26_GetData_Sihsk = -255

        Try

            PO_ErrMsg = ""
            SSQL = ""

            ' A fresh DataSet ensures the adapter fills below start with no Zenkai, Pay or other
            ' tables left from an earlier run.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            m_ds.Tables.Clear()

            ' Program C30 uses its own work table; both names take the same columns as far as this
            ' module writes and reads them.
            If gusrFK26_Joken.ProgramId = "C30" Then
                m_wkTblNm = "WC30_DATA_DEL_SIHA"
            Else
                m_wkTblNm = "WLS11_SIHA_ITIRAN"
            End If

            ix = 0
            ' Only rows keyed by this terminal and company are deleted; the insert and every later
            ' query filter on the same pair, so rows of other terminals are left alone.
            If gcnnMain.RunSql("DELETE FROM " & m_wkTblNm & " WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "' ", ix) < 0 Then
                PO_ErrMsg = "ワークのクリアに失敗しました"
                Exit Function
            End If

            ' The value RunSql leaves in ix after the insert is tested below; zero ends the run
            ' early.
            ix = 0
            SSQL = SubMakeSQL_InsertWk()
            If gcnnMain.RunSql(SSQL, ix) < 0 Then
                PO_ErrMsg = "ワークの更新に失敗しました"
                Exit Function
            End If



            ' In this case SupplierBalances is a new table with no columns at all, unlike the
            ' normal result.
            If ix = 0 Then  '仕入先がない場合、これ以降の取得処理は不要
                SupplierBalances = New DataTable
                FK26_GetData_Sihsk = 0
                Exit Function
            End If

            ' Zenkai is the base table: one row per work-table payee that also has an M42 master
            ' row, with names, start balance and prior total ZENKAI.
            SSQL = SubMakeSQL_SeiqRui_Zenkai()
            If (gcnnMain.ExecuteAdapter(SSQL, m_ds, "Zenkai") < 0) Then     '前 残 取 得
                PO_ErrMsg = "前残の取得に失敗しました"
                Exit Function
            End If

            SSQL = SubMakeSQL_SeiqRui_Pay()
            If (gcnnMain.ExecuteAdapter(SSQL, m_ds, "Pay") < 0) Then  '今回支払額取得
                PO_ErrMsg = "今回支払額の取得に失敗しました"
                Exit Function
            End If

            SSQL = SubMakeSQL_SeiqRui_Pay_Tyosei()
            If (gcnnMain.ExecuteAdapter(SSQL, m_ds, "Tyosei") < 0) Then  '今回支払調整額取得
                PO_ErrMsg = "支払調整額の取得に失敗しました"
                Exit Function
            End If

            SSQL = SubMakeSQL_SeiqRui_Sir()
            If (gcnnMain.ExecuteAdapter(SSQL, m_ds, "Sir") < 0) Then    '今 回 仕 入 取 得
                PO_ErrMsg = "今回売上額の取得に失敗しました"
                Exit Function
            End If

            SSQL = SubMakeSQL_SeiqRui_SirMaisu()
            If (gcnnMain.ExecuteAdapter(SSQL, m_ds, "SirMaisu") < 0) Then    '仕 入 枚 数取得
                PO_ErrMsg = "仕入伝票枚数の取得に失敗しました"
                Exit Function
            End If


            '必要なデータを一旦合える
            m_ds.Tables("Zenkai").CaseSensitive = True
            ' With SIHSK_CD as the primary key, each Merge matches rows by payee code and adds the
            ' other tables' columns to the same row. Setting CaseSensitive above keeps codes that
            ' differ only in letter case as separate rows.
            Dim pKey(0) As DataColumn
            With m_ds.Tables("Zenkai")
                pKey(0) = .Columns("SIHSK_CD")
                .PrimaryKey = pKey
                .Merge(m_ds.Tables("Pay"))
                .Merge(m_ds.Tables("Tyosei"))
                .Merge(m_ds.Tables("Sir"))
                .Merge(m_ds.Tables("SirMaisu"))
                ' Payees absent from a merged query, such as those with no payment for this date,
                ' have DBNull in that query's columns; CDec below cannot convert DBNull, so they
                ' are set to 0.
                For irow As Integer = 0 To .Rows.Count - 1
                    If IsDBNull(.Rows(irow)("SIH_KIN")) Then .Rows(irow)("SIH_KIN") = 0
                    If IsDBNull(.Rows(irow)("SIH_TYOSEI")) Then .Rows(irow)("SIH_TYOSEI") = 0
                    If IsDBNull(.Rows(irow)("SIR_KIN")) Then .Rows(irow)("SIR_KIN") = 0
                    If IsDBNull(.Rows(irow)("IKKATUZEI")) Then .Rows(irow)("IKKATUZEI") = 0
                    If IsDBNull(.Rows(irow)("SIR_MAISU")) Then .Rows(irow)("SIR_MAISU") = 0
                Next irow
            End With

            '請求部用テーブルのレイアウト作成
            With m_ds.Tables("Zenkai")
                .Columns.Add("ZENZAN", GetType(Decimal))
                .Columns.Add("KURIKOSI", GetType(Decimal))
                .Columns.Add("KONZAN", GetType(Decimal))
            End With

            ' Clone copies only the schema, including the three added columns, so SupplierBalances
            ' receives rows solely through the sorted loop below.
            SupplierBalances = m_ds.Tables("Zenkai").Clone

            SupplierBalances.TableName = "Sihsk"

            For Each row As DataRow In m_ds.Tables("Zenkai").Select("", "SIHSK_CD ASC")

                ' Example: ST_SHZN_KIN 1000, ZENKAI 500, SIH_KIN 300, SIR_KIN 200 give ZENZAN
                ' 1500, KURIKOSI 1200 and KONZAN 1400; SIH_TYOSEI and IKKATUZEI stay as columns
                ' but do not enter these figures.
                row("ZENZAN") = CDec(row("ST_SHZN_KIN")) + CDec(row("ZENKAI")) '前残
                row("KURIKOSI") = CDec(row("ST_SHZN_KIN")) + CDec(row("ZENKAI")) - CDec(row("SIH_KIN")) '繰越
                row("KONZAN") = CDec(row("KURIKOSI")) + CDec(row("SIR_KIN")) '今残
                SupplierBalances.ImportRow(row)

            Next

            ' The exclusion pass runs only when an option other than None was chosen.
            If gusrFK26_Joken.Jogai <> enmFk26Jogai.None Then

                ' The loop runs backwards so RemoveAt never shifts a row that has not been checked
                ' yet.
                For irow As Integer = SupplierBalances.Rows.Count - 1 To 0 Step -1
                    With SupplierBalances.Rows(irow)
                        ' Continue For moves to the next row as soon as a tested amount is
                        ' non-zero, so a row is removed only when every amount its option tests is
                        ' zero; with Sir_Pay_Zan_Zero, a payee with KONZAN 0 but SIH_KIN 500
                        ' stays.
                        Select Case gusrFK26_Joken.Jogai

                            Case enmFk26Jogai.Sir_Pay_Zan_Zero
                                If CDec(.Item("SIR_KIN")) <> 0 Then Continue For
                                If CDec(.Item("SIH_KIN")) <> 0 Then Continue For
                                If CDec(.Item("KONZAN")) <> 0 Then Continue For
                                SupplierBalances.Rows.RemoveAt(irow)

                            Case enmFk26Jogai.Sir_Zan_Zero
                                If CDec(.Item("SIR_KIN")) <> 0 Then Continue For
                                If CDec(.Item("KONZAN")) <> 0 Then Continue For
                                SupplierBalances.Rows.RemoveAt(irow)

                            Case enmFk26Jogai.Sir_Zero
                                If CDec(.Item("SIR_KIN")) <> 0 Then Continue For
                                SupplierBalances.Rows.RemoveAt(irow)

                            Case enmFk26Jogai.Zan_Zero
                                If CDec(.Item("KONZAN")) <> 0 Then Continue For
                                SupplierBalances.Rows.RemoveAt(irow)

                        End Select

                    End With
                Next irow

            End If
            FK26_GetData_Sihsk = 0
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message ends with this
            ' module's type name and the method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try
Exit_Function:
        Exit Function
    End Function

    ''' <summary>
    ''' Builds an INSERT ... SELECT that writes one work row per payee for this terminal and
    ''' company, with the start-balance date and amount from M64 that later queries use as their
    ''' lower date bound.
    ''' </summary>
    Public Function SubMakeSQL_InsertWk() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""
        ' The characters of Com06_DDto99(SimeYmd) from index 6 on, as an integer, are compared
        ' with M42.SIME_YMD1 to SIME_YMD3 below.
        Dim iKeizokuYMD As Integer = CInt(Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(6))
        Dim iKeizokuMDD As String = CStr(Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(4))
        Dim iKeizokuDayOfWeek As Integer = -255

        ' If no weekday label matches, -255 is the value compared with SIME_YMD1.
        ' Monday is 91 through Sunday 97 (the weekday codes of SIME_YMD1, as in FK26).
        Select Case GetWeekDay(Com06_DayFmt(Com06_99toDD(gusrFK26_Joken.SimeYmd)))
            Case "(月)"
                iKeizokuDayOfWeek = 91
            Case "(火)"
                iKeizokuDayOfWeek = 92
            Case "(水)"
                iKeizokuDayOfWeek = 93
            Case "(木)"
                iKeizokuDayOfWeek = 94
            Case "(金)"
                iKeizokuDayOfWeek = 95
            Case "(土)"
                iKeizokuDayOfWeek = 96
            Case "(日)"
                iKeizokuDayOfWeek = 97
        End Select

        SBSql.Length = 0
        SBSql.AppendLine("INSERT INTO " & m_wkTblNm)
        SBSql.AppendLine(" (TANID, KAISYA_CD, SIHSK_CD, ST_SHZN_YMD, ST_SHZN_KIN) ")
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")
        SBSql.AppendLine(" Z1.SIHSK_CD,  ")
        ' Without an M64 row the date becomes eight spaces and the amount 0; a NULL date would
        ' make the later "SIH_SIMYMD > ST_SHZN_YMD" tests unknown and drop every ledger row for
        ' that payee.
        SBSql.AppendLine(" ISNULL(M64.ST_SHZN_YMD, SPACE(8)) AS ST_SHZN_YMD, ")
        SBSql.AppendLine(" ISNULL(M64.ST_SHZN_KIN, 0) AS ST_SHZN_KIN ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(" (")
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" Z2.SIHSK_CD, ")
        SBSql.AppendLine(" SUM(Z2.DENPYO_CNT) AS DENPYO_CNT ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(" (")
        SBSql.AppendLine(" (")
        ' The first branch lists payees that pay for themselves (SIHSK_CD = SIRSK_CD), are in use,
        ' have GENKAKE_FL 1 and a Tuki or Syu closing type, and whose closing setting matches the
        ' weekday code or the day number; each row contributes 0 slips, so these payees are listed
        ' even without slips.
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" M42.SIHSK_CD, ")
        SBSql.AppendLine(" 0 AS DENPYO_CNT ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(" M42_SIRSK AS M42 ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" M42.SIHSK_CD = M42.SIRSK_CD AND ")
        SBSql.AppendLine(" M42.SIYO_KBN = 1 AND ")
        SBSql.AppendLine(" M42.GENKAKE_FL = 1 AND ")
        SBSql.AppendLine(" M42.SIME_TYPE IN (" & genmSimeType.Tuki & ", " & genmSimeType.Syu & ") AND ")
        SBSql.AppendLine(" ((M42.SIME_YMD1 = " & CStr(iKeizokuDayOfWeek) & ") OR (M42.SIME_YMD1 = " & iKeizokuYMD & ") OR (M42.SIME_YMD2 = " & iKeizokuYMD & ") OR (M42.SIME_YMD3 = " & iKeizokuYMD & ")) AND ")
        SBSql.AppendLine(" M42.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine(" )")
        SBSql.AppendLine(" UNION ALL ")
        SBSql.AppendLine(" (")
        ' The second branch lists payee codes that have D31 headers for this closing date,
        ' counting their slips; here the payee code on D31 is matched against M42.SIRSK_CD.
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" D31.SIHSK_CD, ")
        SBSql.AppendLine(" COUNT(D31.DATA_NO) AS DENPYO_CNT ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(" D31_SIR_HD AS D31 ")
        SBSql.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
        SBSql.AppendLine("  (D31.SIHSK_CD = M42.SIRSK_CD AND M42.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" D31.GENKAKE_FL = 1 AND ")
        SBSql.AppendLine(" D31.KEIJO_FL = 1 AND ")
        SBSql.AppendLine(" D31.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        SBSql.AppendLine(" M42.SIYO_KBN = 1 AND ")
        SBSql.AppendLine(" M42.SIME_TYPE IN (" & genmSimeType.Tuki & ", " & genmSimeType.Syu & ") AND ")
        SBSql.AppendLine(" D31.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY ")
        SBSql.AppendLine(" D31.KAISYA_CD, D31.SIHSK_CD ")
        SBSql.AppendLine("")
        SBSql.AppendLine(" )")
        SBSql.AppendLine(" ) AS Z2")
        ' Grouping collapses a payee found by both branches into one row; for example, (P, 0) from
        ' the first branch and (P, 4) from the second become (P, 4).
        SBSql.AppendLine("GROUP BY ")
        SBSql.AppendLine(" Z2.SIHSK_CD ")
        SBSql.AppendLine(" ) AS Z1 ")
        ' The inner join drops payee codes with no M42 master row and makes the M42 columns
        ' available to the filters below.
        SBSql.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
        SBSql.AppendLine("  (M42.SIRSK_CD = Z1.SIHSK_CD AND M42.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
        SBSql.AppendLine("  (M64.SIHSK_CD = Z1.SIHSK_CD AND M64.KAISYA_CD = '" & gstrKaiCd & "') ")

        ' The join is placed before the M20 join and the WHERE clause, so the optional filters
        ' still apply on top of it.
        If gusrFK26_Joken.onlyPreSime = True Then
            SBSql.AppendLine(" INNER JOIN LS10_SIHA AS LS10 ON ")
            SBSql.AppendLine("  (LS10.SIHSK_CD = M42.SIRSK_CD AND LS10.KAISYA_CD = '" & gstrKaiCd & "') ")
        End If

        SBSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        SBSql.AppendLine("  (M20.JIGYOU_CD = M42.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")

        '条件入力があれば追加
        Dim sbJoken As New System.Text.StringBuilder

        sbJoken.Length = 0

        With gusrFK26_Joken
            ' Each non-empty condition adds one predicate, with single quotes doubled, and
            ' ReturnAnd puts AND before every predicate except the first; From "A100" with TanCd
            ' "05" gives "M42.SIRSK_CD >= 'A100' AND M42.EIG_TNT_CD = '05'".
            If .SupplierCodeFrom <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_CD >= '" & Replace(.SupplierCodeFrom, "'", "''") & "' ")
            If .SupplierCodeTo <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_CD <= '" & Replace(.SupplierCodeTo, "'", "''") & "' ")
            If .SirskBnrCd1 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_BNR_CD1 = '" & Replace(.SirskBnrCd1, "'", "''") & "' ")
            If .TanCd <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.EIG_TNT_CD = '" & Replace(.TanCd, "'", "''") & "' ")
            If .SirskKbn1 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_KBN1 = '" & Replace(.SirskKbn1, "'", "''") & "' ")
            If .SirskKbn2 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_KBN2 = '" & Replace(.SirskKbn2, "'", "''") & "' ")
            If .SirskKbn3 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_KBN3 = '" & Replace(.SirskKbn3, "'", "''") & "' ")
            If .SirskKbn4 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_KBN4 = '" & Replace(.SirskKbn4, "'", "''") & "' ")
            If .SirskKbn5 <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.SIRSK_KBN5 = '" & Replace(.SirskKbn5, "'", "''") & "' ")
            If .BusinessCode <> "" Then sbJoken.AppendLine(ReturnAnd(sbJoken.ToString) & " M42.JIGYOU_CD = '" & Replace(.BusinessCode, "'", "''") & "' ")
        End With

        ' WHERE is emitted only when at least one condition was given.
        If sbJoken.Length <> 0 Then
            SBSql.AppendLine("WHERE " & sbJoken.ToString)
        End If

        SBSql.AppendLine("ORDER BY ")
        SBSql.AppendLine(" Z1.SIHSK_CD ")

        SubMakeSQL_InsertWk = SBSql.ToString

    End Function

    ''' <summary>
    ''' Returns an empty string while the accumulated condition text is empty and " AND " once it
    ''' holds anything, so the first predicate gets no leading AND.
    ''' </summary>
    Public Function ReturnAnd(ByVal PI_Str As String) As String

        If PI_Str.Length = 0 Then
            ReturnAnd = ""
        Else
            ReturnAnd = " AND "
        End If

    End Function

    ''' <summary>
    ''' Builds the base query for FK26_GetData_Sihsk: master details per work-table payee plus
    ''' ZENKAI, the ledger total between the start-balance date and this closing date.
    ''' </summary>
    Public Function SubMakeSQL_SeiqRui_Zenkai() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""

        SBSql.Length = 0

        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK2.SIHSK_CD, ")
        ' The outer LEFT JOIN to A1 gives payees without qualifying ledger rows a NULL total,
        ' which becomes 0 here.
        SBSql.AppendLine(" IsNull(A1.ZENKAI, 0) AS ZENKAI, ")
        SBSql.AppendLine(" WK2.ST_SHZN_YMD, ")
        SBSql.AppendLine(" WK2.ST_SHZN_KIN, ")
        SBSql.AppendLine(" M42.SIRSK_NM1 AS SIHSK_NM1, ")
        SBSql.AppendLine(" M42.SIRSK_NM2 AS SIHSK_NM2, ")
        SBSql.AppendLine(" M42.SHA_SIM_YMD, ")
        SBSql.AppendLine(" M42.EIG_TNT_CD, ")
        SBSql.AppendLine(" M42.SIRSK_BNR_CD1, ")
        SBSql.AppendLine(" M42.TAX_PROC_FL, ")
        SBSql.AppendLine(" IsNull(M29.TAN_NM, '') AS TAN_NM, ")
        SBSql.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
        SBSql.AppendLine(" IsNull(M41.SIRSK_BNR_NM, '') AS SIRSK_BNR_NM1 ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK2 ")
        SBSql.AppendLine(" INNER JOIN M42_SIRSK AS M42 ON ")
        SBSql.AppendLine("  (M42.SIRSK_CD = WK2.SIHSK_CD AND M42.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS M64 ON ")
        SBSql.AppendLine("  (M64.SIHSK_CD = WK2.SIHSK_CD AND M64.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        SBSql.AppendLine("  (M29.TAN_CD = M42.EIG_TNT_CD AND M29.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        SBSql.AppendLine("  (M20.JIGYOU_CD = M42.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN M41_SIRSK_BNR AS M41 ON ")
        SBSql.AppendLine("  (M41.SIRSK_BNR_KBN = '1' AND M41.SIRSK_BNR_CD = M42.SIRSK_BNR_CD1 AND M41.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN (")
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK.SIHSK_CD, ")
        ' Ledger rows whose closing date is later than ST_SHZN_YMD and earlier than SimeYmd are
        ' summed; a row with either amount NULL adds 0.
        SBSql.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS ZENKAI  ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK ")
        SBSql.AppendLine(" LEFT JOIN R22_SIHA AS RUI ON ")
        SBSql.AppendLine("  (RUI.SIHSK_CD = WK.SIHSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        SBSql.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        ' These conditions on RUI and DN drop the unmatched left-join rows, so A1 lists only
        ' payees that have qualifying ledger rows.
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" RUI.KEIJO_FL = 1 AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD > WK.ST_SHZN_YMD AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD < '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        SBSql.AppendLine(" DN.GENKAKE_FL = 1 AND ")
        SBSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY WK.SIHSK_CD ")
        SBSql.AppendLine(") AS A1 ON ")
        SBSql.AppendLine("  (A1.SIHSK_CD  = WK2.SIHSK_CD) ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" WK2.TANID = '" & gstrTanmatu & "' AND WK2.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSQL_SeiqRui_Zenkai = SBSql.ToString

    End Function

    ''' <summary>
    ''' Builds the query for SIH_KIN, this closing's payments per payee, from ledger rows with
    ''' DEN_BNR_CD '3'.
    ''' </summary>
    Public Function SubMakeSQL_SeiqRui_Pay() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""

        SBSql.Length = 0

        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK.SIHSK_CD,  ")
        ' The sum is negated; ledger rows totalling -300 give SIH_KIN 300, which
        ' FK26_GetData_Sihsk subtracts when computing KURIKOSI.
        SBSql.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS SIH_KIN  ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK ")
        SBSql.AppendLine(" LEFT JOIN R22_SIHA AS RUI ON ")
        SBSql.AppendLine("  (RUI.SIHSK_CD = WK.SIHSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        SBSql.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" RUI.KEIJO_FL = 1 AND ")
        ' The closing date must equal SimeYmd and also be later than the start-balance date, so
        ' nothing counts when the start balance is dated on or after SimeYmd.
        SBSql.AppendLine(" RUI.SIH_SIMYMD > WK.ST_SHZN_YMD AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

        SBSql.AppendLine(" RUI.DEN_BNR_CD = '3' AND ")

        SBSql.AppendLine(" DN.GENKAKE_FL = 1 AND ")
        SBSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY WK.SIHSK_CD ")

        SubMakeSQL_SeiqRui_Pay = SBSql.ToString

    End Function

    ''' <summary>
    ''' Builds the query for SIH_TYOSEI, using the same negated sum as the payment query but limited
    ''' to three fixed DENKU_CD values and without the C06 join, so GENKAKE_FL is not checked here.
    ''' </summary>
    Public Function SubMakeSQL_SeiqRui_Pay_Tyosei() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""

        SBSql.Length = 0

        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK.SIHSK_CD,  ")
        SBSql.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS SIH_TYOSEI  ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK ")
        SBSql.AppendLine(" LEFT JOIN R22_SIHA AS RUI ON ")
        SBSql.AppendLine("  (RUI.SIHSK_CD = WK.SIHSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" RUI.KEIJO_FL = 1 AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD > WK.ST_SHZN_YMD AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        SBSql.AppendLine(" (RUI.DENKU_CD IN ( '317', '318', '389')) AND ")
        SBSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY WK.SIHSK_CD ")

        SubMakeSQL_SeiqRui_Pay_Tyosei = SBSql.ToString

    End Function

    ''' <summary>
    ''' Builds the query for SIR_KIN and IKKATUZEI from this closing's ledger rows with DEN_BNR_CD
    ''' '1' or one of three fixed DENKU_CD values.
    ''' </summary>
    Public Function SubMakeSQL_SeiqRui_Sir() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""

        SBSql.Length = 0

        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK.SIHSK_CD, ")
        ' SIR_KIN already includes IKKATUZEI; the separate IKKATUZEI column carries only that
        ' part.
        SBSql.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS SIR_KIN, ")
        SBSql.AppendLine(" SUM(IsNull(RUI.IKKATUZEI, 0)) AS IKKATUZEI ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK ")
        SBSql.AppendLine(" LEFT JOIN R22_SIHA AS RUI ON ")
        SBSql.AppendLine("  (RUI.SIHSK_CD = WK.SIHSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        SBSql.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" RUI.KEIJO_FL = 1 AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD > WK.ST_SHZN_YMD AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        SBSql.AppendLine(" DN.GENKAKE_FL = 1 AND ")

        SBSql.AppendLine(" (RUI.DEN_BNR_CD = '1' OR ")
        SBSql.AppendLine("  RUI.DENKU_CD = '965' OR ")
        SBSql.AppendLine("  RUI.DENKU_CD = '995' OR ")
        SBSql.AppendLine("  RUI.DENKU_CD = '997') AND ")

        SBSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY WK.SIHSK_CD ")

        SubMakeSQL_SeiqRui_Sir = SBSql.ToString

    End Function

    ''' <summary>
    ''' Builds the query for SIR_MAISU: the inner query yields one row per payee and DATA_NO, and
    ''' the outer COUNT counts those rows, so ledger rows with DATA_NO 10, 10 and 11 give 2.
    ''' </summary>
    Public Function SubMakeSQL_SeiqRui_SirMaisu() As String

        Dim SBSql As New Text.StringBuilder
        Dim SSQL As String = ""

        SBSql.Length = 0

        SBSql.AppendLine("SELECT A.SIHSK_CD, COUNT(*) AS SIR_MAISU FROM ")
        SBSql.AppendLine("(")
        SBSql.AppendLine("SELECT ")
        SBSql.AppendLine(" WK.SIHSK_CD, ")
        SBSql.AppendLine(" DATA_NO ")
        SBSql.AppendLine("FROM ")
        SBSql.AppendLine(m_wkTblNm & " AS WK ")
        SBSql.AppendLine(" LEFT JOIN R22_SIHA AS RUI ON ")
        SBSql.AppendLine("  (RUI.SIHSK_CD = WK.SIHSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        SBSql.AppendLine("WHERE ")
        SBSql.AppendLine(" RUI.KEIJO_FL = 1 AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD > WK.ST_SHZN_YMD AND ")
        SBSql.AppendLine(" RUI.SIH_SIMYMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

        ' This filter lists DEN_BNR_CD '1' and two DENKU_CD values, while the SIR_KIN query also
        ' accepts '997'.
        SBSql.AppendLine(" (RUI.DEN_BNR_CD = '1' OR ")
        SBSql.AppendLine("  RUI.DENKU_CD = '965' OR ")
        SBSql.AppendLine("  RUI.DENKU_CD = '995') AND ")

        SBSql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        SBSql.AppendLine("GROUP BY WK.SIHSK_CD, RUI.DATA_NO ")
        SBSql.AppendLine(") AS A ")
        SBSql.AppendLine("GROUP BY SIHSK_CD ")

        SubMakeSQL_SeiqRui_SirMaisu = SBSql.ToString

    End Function

    ''' <summary>
    ''' Result of FK26_GetData_Meisai: the chosen payee's purchase and payment lines in one table
    ''' named "Meisai".
    ''' </summary>
    Public Details As DataTable

    ''' <summary>
    ''' Returns 0 on success and -255 on failure, with the reason in PO_ErrMsg taken from whichever
    ''' reader failed.
    ''' </summary>
    Public Function FK26_GetData_Meisai(ByVal PI_SihskCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim tmpdt As DataTable


        FK26_GetData_Meisai = -255

        Try

            PO_ErrMsg = ""

            '仕入先一覧より仕入ＣＤを受け取り、仕入明細データ、支払明細データを読み込む
            If GetData_SirMeisai(PI_SihskCd, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            '支払明細データ取得
            If GetData_ShaMeisai(PI_SihskCd, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            'データセットをデータテーブルにコピー
            tmpdt = m_ds.Tables("SirMeisai").Clone

            For irow As Integer = 0 To m_ds.Tables("SirMeisai").Rows.Count - 1
                tmpdt.ImportRow(m_ds.Tables("SirMeisai").Rows(irow))
            Next irow

            For irow As Integer = 0 To m_ds.Tables("ShaMeisai").Rows.Count - 1
                tmpdt.ImportRow(m_ds.Tables("ShaMeisai").Rows(irow))
            Next irow

            ' The combined table holds all purchase lines before all payment lines, so this sort
            ' interleaves them by slip date, slip number, data number and line number.
            Details = tmpdt.Clone
            Details.TableName = "Meisai"
            For Each dr As DataRow In tmpdt.Select("", "DEN_YMD ASC, DEN_NO ASC, DATA_NO ASC, LINE_NO ASC ")
                Details.ImportRow(dr)
            Next

            FK26_GetData_Meisai = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        End Try
Exit_Function:
        Exit Function

    End Function
    ''' <summary>
    ''' Reads the payee's purchase slip lines for this closing date into m_ds table SirMeisai;
    ''' returns 0 or -255.
    ''' </summary>
    Private Function GetData_SirMeisai(ByVal PI_SihskCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim SBSql As New System.Text.StringBuilder

        GetData_SirMeisai = -255

        Try
            PO_ErrMsg = ""

            SBSql.Length = 0

            SBSql.AppendLine("SELECT ")
            ' The literal '1' marks purchase lines in Details; GetData_ShaMeisai marks payment
            ' lines with '3'.
            SBSql.AppendLine(" '1' AS DEN_BNR_CD, ")
            SBSql.AppendLine(" H.DEN_YMD, ")
            SBSql.AppendLine(" H.DEN_NO, ")
            SBSql.AppendLine(" H.DATA_NO, ")
            SBSql.AppendLine(" H.SIRSK_CD, ")
            SBSql.AppendLine(" H.SIRSK_NM1, ")
            SBSql.AppendLine(" H.SIRSK_NM2, ")
            SBSql.AppendLine(" SK.SIRSK_RM, ")
            SBSql.AppendLine(" B.JYU_NO, ")
            SBSql.AppendLine(" B.DENKU_CD, ")
            SBSql.AppendLine(" B.LINE_NO, ")

            SBSql.AppendLine(" B.HIN_CD, ")
            SBSql.AppendLine(" B.HIN_NM1, ")
            SBSql.AppendLine(" B.KIKAKU, ")
            SBSql.AppendLine(" B.SUR, ")
            SBSql.AppendLine(" B.TANI_NM, ")
            SBSql.AppendLine(" B.TANKA, ")
            SBSql.AppendLine(" B.KIN, ")
            SBSql.AppendLine(" B.ZEIOFF, ")
            SBSql.AppendLine(" B.IKKATUZEI, ")
            SBSql.AppendLine(" B.BIKOU, ")
            SBSql.AppendLine(" IsNull(B.ZEIRIT, 0) AS ZEIRIT, ")
            SBSql.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            SBSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")

            SBSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            SBSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            SBSql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")

            SBSql.AppendLine("FROM ")
            SBSql.AppendLine(" D31_SIR_HD AS H ")
            SBSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ( ZE.ZEIBUN = " & genmZeibun.Sir & " OR ZE.ZEIBUN = " & genmZeibun.Sir & ") ")
            SBSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SBSql.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            SBSql.AppendLine("WHERE ")

            SBSql.AppendLine(" H.SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND  ")

            SBSql.AppendLine(" H.KEIJO_FL = 1 AND ")
            SBSql.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

            ' This condition on a LEFT JOINed table excludes lines whose DENKU_CD has no C06 row,
            ' as an inner join would.
            SBSql.AppendLine(" DN.GENKAKE_FL = 1 AND ")

            SBSql.AppendLine(" B.DENKU_CD <> '191' AND ")

            SBSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" ORDER BY ")
            SBSql.AppendLine(" H.DEN_YMD ASC, H.DEN_NO ASC, H.DATA_NO ASC, B.LINE_NO ASC ")

            ' DataTableCollection.Remove throws when no SirMeisai table exists yet, as on the
            ' first call; the empty Catch ignores that, so the fill always starts without a table
            ' of that name.
            Try
                m_ds.Tables.Remove("SirMeisai")
            Catch ex As Exception

            End Try

            If (gcnnMain.ExecuteAdapter(SBSql.ToString, m_ds, "SirMeisai") < 0) Then   '仕入明細
                PO_ErrMsg = "仕入明細データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_SirMeisai = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Reads the payee's payment slip lines for this closing date into m_ds table ShaMeisai;
    ''' returns 0 or -255.
    ''' </summary>
    Private Function GetData_ShaMeisai(ByVal PI_SihskCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim SBSql As New System.Text.StringBuilder



        GetData_ShaMeisai = -255

        Try

            PO_ErrMsg = ""

            SBSql.Length = 0

            SBSql.AppendLine("SELECT ")
            SBSql.AppendLine(" '3' AS DEN_BNR_CD, ")
            SBSql.AppendLine(" H.DEN_YMD, ")
            SBSql.AppendLine(" H.DEN_NO, ")
            SBSql.AppendLine(" H.DATA_NO, ")
            SBSql.AppendLine(" H.SIRSK_CD, ")
            SBSql.AppendLine(" SK.SIRSK_NM1, ")
            SBSql.AppendLine(" SK.SIRSK_NM2, ")
            SBSql.AppendLine(" SK.SIRSK_RM, ")
            SBSql.AppendLine(" '' AS JYU_NO, ")
            SBSql.AppendLine(" B.DENKU_CD, ")
            SBSql.AppendLine(" B.LINE_NO, ")
            SBSql.AppendLine(" '' AS HIN_CD, ")
            ' Payment lines have no item, so HIN_NM1 joins the slip type name and account name
            ' with a space, and the other item columns are blanks or zeros to match the SirMeisai
            ' layout.
            SBSql.AppendLine(" IsNull(DN.DENKU_RM, '') + ' ' + IsNull(KZ.KOZA_NM, '') AS HIN_NM1, ")
            SBSql.AppendLine(" '' AS KIKAKU, ")
            SBSql.AppendLine(" 0 AS SUR, ")
            SBSql.AppendLine(" '' AS TANI_NM, ")
            SBSql.AppendLine(" 0 AS TANKA, ")
            SBSql.AppendLine(" B.KIN, ")
            SBSql.AppendLine(" 0 AS ZEIOFF, ")
            SBSql.AppendLine(" 0 AS IKKATUZEI, ")
            SBSql.AppendLine(" B.BIKOU, ")
            SBSql.AppendLine(" IsNull(B.ZEIRIT, 0) AS ZEIRIT, ")
            SBSql.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            SBSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")

            SBSql.AppendLine(" '' AS OUTHIN_CD, ")
            SBSql.AppendLine(" '' AS OUTHIN_NM1, ")
            SBSql.AppendLine(" '' AS OUTHIN_NM2 ")

            SBSql.AppendLine("FROM ")
            SBSql.AppendLine(" D81_SHA_HD AS H ")
            SBSql.AppendLine(" INNER JOIN D82_SHA_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ( ZE.ZEIBUN = " & genmZeibun.Sir & " OR ZE.ZEIBUN = " & genmZeibun.Sir & ") ")

            SBSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")

            SBSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SBSql.AppendLine("WHERE ")
            ' Unlike the purchase query, this WHERE clause has no KEIJO_FL condition and no
            ' excluded DENKU_CD.
            SBSql.AppendLine(" H.SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND  ")
            SBSql.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
            SBSql.AppendLine(" DN.GENKAKE_FL = 1 AND ")
            SBSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            SBSql.AppendLine(" ORDER BY ")
            SBSql.AppendLine(" H.DEN_YMD ASC, H.DEN_NO ASC, H.DATA_NO ASC, B.LINE_NO ASC ")

            ' Same reason as in GetData_SirMeisai: Remove throws when no ShaMeisai table exists
            ' yet, and the empty Catch ignores it.
            Try
                m_ds.Tables.Remove("ShaMeisai")
            Catch ex As Exception

            End Try

            If (gcnnMain.ExecuteAdapter(SBSql.ToString, m_ds, "ShaMeisai") < 0) Then  '支払明細
                PO_ErrMsg = "支払明細データの読み込みに失敗しました"
                Exit Function
            End If

            GetData_ShaMeisai = 0

        Catch ex As Exception

            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        End Try


    End Function


End Module
