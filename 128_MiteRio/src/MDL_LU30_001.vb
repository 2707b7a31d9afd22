' Builds an accounts-receivable balance list in three stages over two work tables. FncMakeWkTbl_1
' turns the conditions in m_Joken into m_JokenSql, clears WLU30_URIKAKE_1, inserts opening
' balances and one summed row per slip category per customer pair, then computes totals and
' balances in place. FncMakeWkTbl_2 clears WLU30_URIKAKE_2, copies the first table summed per
' SEQSK_CD together with customer names and a layout-dependent group, and then prunes rows by the
' exclusion flags. GetData reads the second table back as customer lines, group totals and one
' company total in print order. Each stage reads what the one before it wrote, so they must run in
' that order.
Option Strict Off
Option Explicit On

Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.FKDef
Imports MiteRio.Com01
Imports MiteRio.Com06
Imports MiteRio.MDL_LU30_Main
''' <summary>
''' Every DELETE, INSERT, UPDATE and SELECT here is limited to TANID = gstrTanmatu and KAISYA_CD =
''' gstrKaiCd, so rows written under another terminal id or company are never touched or read. The
''' module shares m_JokenSql between its methods, and it reads the selected conditions from m_Joken.
''' </summary>
Module MDL_LU30_001

    ''' <summary>
    ''' Holds the WHERE fragment built by SubMakeJokenSql. Every condition ends in "AND", so whoever
    ''' appends it must follow it with one more condition (here always TK.KAISYA_CD = ...). It names
    ''' the aliases ZAN and TK, so it only fits queries that alias M63_SEQSK_ZAN and M32_TOKSK that
    ''' way.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder
    ''' <summary>
    ''' Fills PO_ds with one result set built as a UNION of customer lines, optional group totals
    ''' and a company total, all read from WLU30_URIKAKE_2. It returns RTN_SUCCESS only after
    ''' ExecuteAdapter succeeds. FncMakeWkTbl_2 must have run first, or the lines come from whatever
    ''' that table last held for this terminal.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能：売掛残高一覧データ読込処理
        '   引数：(OUT)PO_ErrMsg  :エラーメッセージ
        '   戻値：0:正常      他:エラー
        '-------------------------------------------------------------------------------
        Dim w_sql As New System.Text.StringBuilder
        ' The result starts as RTN_ERR, and RTN_SUCCESS is set only on the last line of the Try,
        ' so every early Exit Function and every caught exception reports failure.
        GetData = RTN_ERR

        Try
            PO_ErrMsg = ""

            w_sql.Length = 0
            ' All three SELECTs go inside one derived table so that a single ORDER BY can sort
            ' customer, group and company lines together. Because they are joined by UNION, their
            ' columns must match in count and order, and the names come from the first SELECT (the
            ' customer lines).
            w_sql.AppendLine("SELECT * FROM (")
            w_sql.Append(SubMakeSql_GetToksk())
            w_sql.AppendLine("UNION ")
            ' Group totals are left out for the Cd and Kana layouts. FncMakeWk2_FromWk1 writes the
            ' same blank group code on every row for those layouts, so a group line would only
            ' repeat the company line.
            If m_Joken.Tyohyo <> TyohyoSyu.Cd And Not m_Joken.Tyohyo = TyohyoSyu.Kana Then
                w_sql.Append(SubMakeSql_GetGroupKei())
                w_sql.AppendLine("UNION ")
            End If
            ' The UNION also drops rows that are exact duplicates across the combined SELECTs.
            w_sql.Append(SubMakeSql_GetKaisyaKei())
            w_sql.AppendLine(") AS A ")
            ' SORT_KEY1 is 0 for customer and group lines and 10 for the company line, so the
            ' company line comes last. Within a GROUP_CD, SORT_KEY2 of 0 places customer lines
            ' before their group total, which has 1. For example, group A sorts as customers (0,
            ' A, 0), then the total (0, A, 1), then group B, then the company (10, '', 10).
            w_sql.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, ")
            ' The Kana layouts order the customers inside a group by TOKSK_KM. All other layouts
            ' order them by SEQSK_CD. On the total lines both columns hold constants, so those
            ' lines still rely on SORT_KEY2.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Kana, TyohyoSyu.Bnr1Kana, TyohyoSyu.TantoKana
                    w_sql.Append(" TOKSK_KM ")
                Case Else
                    w_sql.Append(" SEQSK_CD ")
            End Select

            ' A negative return from ExecuteAdapter is treated as failure. Any non-negative value
            ' counts as success, even when no rows come back.
            If gcnnMain.ExecuteAdapter(w_sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売掛残高一覧データの読み込みに失敗しました"
                Exit Function
            End If


            GetData = RTN_SUCCESS

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method. The message therefore carries the
            ' exception text, the declaring type and this method's name, and the return value
            ' stays RTN_ERR.
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try

    End Function
    '2次ワーク()
    Public Function SubMakeSql_GetToksk() As String

        ' Returns the SELECT for the customer lines. The inner query S sums WLU30_URIKAKE_2 per
        ' SEQSK_CD. M32_TOKSK then adds the name and kana, and a second join back to
        ' WLU30_URIKAKE_2 on TOKSK_CD = SEQSK_CD supplies GROUP_CD and GROUP_RM. Both joins are
        ' LEFT joins, so a summed code with no master row or no matching work row still produces a
        ' line with empty texts.
        Dim w_sql As New System.Text.StringBuilder

        w_sql.Length = 0
        w_sql.AppendLine("SELECT")
        w_sql.AppendLine("S.SORT_KEY1,")
        w_sql.AppendLine("S.SORT_KEY2,")
        w_sql.AppendLine("WK.GROUP_CD,")
        w_sql.AppendLine("WK.GROUP_RM,")
        w_sql.AppendLine("WK.SEQSK_CD,")
        ' When the joined work row has an empty SEQSK_CD, the name is taken from that work row.
        ' Otherwise it comes from the master, with '' when there is no master row.
        w_sql.AppendLine(" (CASE WHEN WK.SEQSK_CD = '' THEN WK.TOKSK_RM ELSE ISNULL(TK.TOKSK_RM, '') END ) AS TOKSK_RM,")
        w_sql.AppendLine(" ISNULL(TK.TOKSK_KM, '') AS TOKSK_KM,")
        w_sql.AppendLine("S.ZEN_ZAN,")
        ' The DenkuSyosai switch must produce the same column list here, in SubMakeSql_GetGroupKei
        ' and in SubMakeSql_GetKaisyaKei, or the UNION in GetData fails. When the switch is off,
        ' the list has 10 amount columns. When it is on, the list has 16.
        If Not m_Joken.DenkuSyosai Then
            ' URI_NUKI adds the four signed components. For example, URIAGE 1000, HENPIN -100,
            ' NEBIKI -50 and KEIHI 20 give 870. Because the components are added, any reductions
            ' must already be stored as negative numbers.
            w_sql.AppendLine("(S.URI_URIAGE + S.URI_HENPIN + S.URI_NEBIKI + S.URI_KEIHI) AS URI_NUKI, ")
            w_sql.AppendLine("S.URI_ZEI, ")
            w_sql.AppendLine("S.URI_GOKEI, ")
            ' NYK_GENYOKIN is the plain sum of the four cash-type payment columns. For example,
            ' GENKIN 300, KOGITTE 0, FURIKOMI 500 and TESUURYOU 10 give 810. Tegata, nebiki and
            ' sousai stay as separate columns.
            w_sql.AppendLine("(S.NYK_GENKIN + S.NYK_KOGITTE + S.NYK_FURIKOMI + S.NYK_TESUURYOU) AS NYK_GENYOKIN, ")
            w_sql.AppendLine("S.NYK_TEGATA, ")
            w_sql.AppendLine("S.NYK_NEBIKI, ")
            w_sql.AppendLine("S.NYK_SOUSAI, ")
            w_sql.AppendLine("S.NYK_GOKEI, ")
        Else
            w_sql.AppendLine("S.URI_URIAGE, ")
            w_sql.AppendLine("S.URI_HENPIN, ")
            w_sql.AppendLine("S.URI_NEBIKI, ")
            w_sql.AppendLine("S.URI_KEIHI, ")
            w_sql.AppendLine("S.URI_ZEI, ")
            w_sql.AppendLine("S.URI_GOKEI, ")
            w_sql.AppendLine("S.NYK_GENKIN, ")
            w_sql.AppendLine("S.NYK_KOGITTE, ")
            w_sql.AppendLine("S.NYK_FURIKOMI, ")
            w_sql.AppendLine("S.NYK_TESUURYOU, ")
            w_sql.AppendLine("S.NYK_TEGATA, ")
            w_sql.AppendLine("S.NYK_NEBIKI, ")
            w_sql.AppendLine("S.NYK_SOUSAI, ")
            w_sql.AppendLine("S.NYK_GOKEI, ")

        End If
        ' KON_ZAN is the last select column and has no trailing comma. Keep it last if columns are
        ' added above it.
        w_sql.AppendLine("S.KON_ZAN")
        w_sql.AppendLine("FROM (")
        ' The constant sort keys 0 and 0 mark these rows as customer lines for the ORDER BY in
        ' GetData. Summing per SEQSK_CD merges every work row that shares a billing code into a
        ' single line.
        w_sql.AppendLine("SELECT ")
        w_sql.AppendLine("0 AS SORT_KEY1, ")
        w_sql.AppendLine("0 AS SORT_KEY2, ")
        w_sql.AppendLine("WK.SEQSK_CD, ")
        w_sql.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        w_sql.AppendLine("SUM(WK.URI_URIAGE) As URI_URIAGE, ")
        w_sql.AppendLine("SUM(WK.URI_HENPIN) AS URI_HENPIN, ")
        w_sql.AppendLine("SUM(WK.URI_NEBIKI) As URI_NEBIKI, ")
        w_sql.AppendLine("SUM(WK.URI_KEIHI) As URI_KEIHI, ")
        w_sql.AppendLine("SUM(WK.URI_ZEI) As URI_ZEI, ")
        w_sql.AppendLine("SUM(WK.URI_GOKEI) As URI_GOKEI, ")
        w_sql.AppendLine("SUM(WK.NYK_GENKIN) As NYK_GENKIN, ")
        w_sql.AppendLine("SUM(WK.NYK_KOGITTE) As NYK_KOGITTE, ")
        w_sql.AppendLine("SUM(WK.NYK_FURIKOMI) As NYK_FURIKOMI, ")
        w_sql.AppendLine("SUM(WK.NYK_TESUURYOU) As NYK_TESUURYOU, ")
        w_sql.AppendLine("SUM(WK.NYK_TEGATA) As NYK_TEGATA, ")
        w_sql.AppendLine("SUM(WK.NYK_NEBIKI) As NYK_NEBIKI, ")
        w_sql.AppendLine("SUM(WK.NYK_SOUSAI) As NYK_SOUSAI, ")
        w_sql.AppendLine("SUM(WK.NYK_GOKEI) As NYK_GOKEI, ")
        w_sql.AppendLine("SUM(WK.KON_ZAN) As KON_ZAN ")
        w_sql.AppendLine("FROM WLU30_URIKAKE_2 AS WK ")
        w_sql.AppendLine("WHERE ")
        ' The same TANID and company filter appears in the inner sum and in the second join.
        ' Without it in the join, rows from other terminals would multiply the output.
        w_sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        w_sql.AppendLine("GROUP BY")
        w_sql.AppendLine("WK.SEQSK_CD")
        w_sql.AppendLine(") AS S")
        ' The master is matched on the billing code S.SEQSK_CD, so names and kana belong to the
        ' billing customer.
        w_sql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        w_sql.AppendLine(" TK.TOKSK_CD = S.SEQSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Every work row whose TOKSK_CD equals the billing code contributes one output row. That
        ' row supplies GROUP_CD and GROUP_RM for the grouping and sorting.
        w_sql.AppendLine("LEFT JOIN")
        w_sql.AppendLine("WLU30_URIKAKE_2 AS WK ON")
        w_sql.AppendLine("WK.TOKSK_CD = S.SEQSK_CD")
        w_sql.AppendLine("AND")
        w_sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return w_sql.ToString

    End Function
    'グループ計 SQL作成
    Public Function SubMakeSql_GetGroupKei() As String

        ' Returns one total line per GROUP_CD and GROUP_RM pair from WLU30_URIKAKE_2. SORT_KEY2 is
        ' 1, so each total sorts after its own customer lines. The amount columns only need to
        ' line up by position, because the UNION takes its names from the customer SELECT.
        Dim w_sql As New System.Text.StringBuilder

        w_sql.Length = 0
        w_sql.AppendLine("SELECT ")
        w_sql.AppendLine("0 AS SORT_KEY1, ")
        w_sql.AppendLine("1 AS SORT_KEY2, ")
        w_sql.AppendLine("WK.GROUP_CD, ")
        w_sql.AppendLine("WK.GROUP_RM, ")
        ' SEQSK_CD and TOKSK_KM are empty strings, so the Kana and code orderings in GetData do
        ' not move the total away from the position its sort keys give it.
        w_sql.AppendLine("'' AS SEQSK_CD, ")
        w_sql.AppendLine("('＊　' + WK.GROUP_RM + '計　＊') AS TOKSK_RM, ")
        w_sql.AppendLine("'' AS TOKSK_KM, ")
        w_sql.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If Not m_Joken.DenkuSyosai Then '売上額、売上入金額は売上、返品、値引は減算なので注意
            w_sql.AppendLine("(SUM(WK.URI_URIAGE) + SUM(WK.URI_HENPIN) + SUM(WK.URI_NEBIKI) + SUM(WK.URI_KEIHI)) AS URI_NUKI, ")
            w_sql.AppendLine("SUM(WK.URI_ZEI), ")
            w_sql.AppendLine("SUM(WK.URI_GOKEI), ")
            w_sql.AppendLine("(SUM(WK.NYK_GENKIN) + SUM(WK.NYK_KOGITTE) + SUM(WK.NYK_FURIKOMI) + SUM(WK.NYK_TESUURYOU)) AS NYK_GENYOKIN, ")
            w_sql.AppendLine("SUM(WK.NYK_TEGATA), ")
            w_sql.AppendLine("SUM(WK.NYK_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.NYK_SOUSAI), ")
            w_sql.AppendLine("SUM(WK.NYK_GOKEI), ")
        Else
            w_sql.AppendLine("SUM(WK.URI_URIAGE), ")
            w_sql.AppendLine("SUM(WK.URI_HENPIN), ")
            w_sql.AppendLine("SUM(WK.URI_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.URI_KEIHI), ")
            w_sql.AppendLine("SUM(WK.URI_ZEI), ")
            w_sql.AppendLine("SUM(WK.URI_GOKEI), ")
            w_sql.AppendLine("SUM(WK.NYK_GENKIN), ")
            w_sql.AppendLine("SUM(WK.NYK_KOGITTE), ")
            w_sql.AppendLine("SUM(WK.NYK_FURIKOMI), ")
            w_sql.AppendLine("SUM(WK.NYK_TESUURYOU), ")
            w_sql.AppendLine("SUM(WK.NYK_TEGATA), ")
            w_sql.AppendLine("SUM(WK.NYK_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.NYK_SOUSAI), ")
            w_sql.AppendLine("SUM(WK.NYK_GOKEI), ")
        End If
        w_sql.AppendLine("SUM(WK.KON_ZAN) ")
        w_sql.AppendLine("FROM WLU30_URIKAKE_2 AS WK ")
        w_sql.AppendLine("WHERE ")
        w_sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' GROUP_RM is included in the grouping. If two rows carried the same code with different
        ' names, the code would appear as two total lines.
        w_sql.AppendLine("GROUP BY WK.GROUP_CD, WK.GROUP_RM ")

        Return w_sql.ToString

    End Function
    '会社計SQL
    Public Function SubMakeSql_GetKaisyaKei() As String

        ' Returns a single total line for the whole company from WLU30_URIKAKE_2. It has no GROUP
        ' BY, so standard SQL yields exactly one row even when the table holds no rows for this
        ' terminal; the sums are then NULL.
        Dim w_sql As New System.Text.StringBuilder

        w_sql.Length = 0
        w_sql.AppendLine("SELECT ")
        ' SORT_KEY1 of 10 is larger than the 0 used on every other line, so this row always sorts
        ' last.
        w_sql.AppendLine("10 AS SORT_KEY1, ")
        w_sql.AppendLine("10 AS SORT_KEY2, ")
        w_sql.AppendLine("'' AS GROUP_CD, ")
        w_sql.AppendLine("'' AS GROUP_RM, ")
        ' SEQSK_CD holds a full-width space, not an empty string, so this row's code differs from
        ' the group totals' ''.
        w_sql.AppendLine("'　' AS SEQSK_CD, ")
        ' The company short name gstrKaiRyk is passed through Com06.Com06_ForSql before it is
        ' embedded between the full-width asterisks as a quoted SQL literal.
        w_sql.AppendLine("('＊　" & Com06.Com06_ForSql(gstrKaiRyk, False) & "計　＊') AS TOKSK_RM, ")
        w_sql.AppendLine("'' AS TOKSK_KM, ")
        w_sql.AppendLine("SUM(WK.ZEN_ZAN) AS ZEN_ZAN, ")
        If Not m_Joken.DenkuSyosai Then
            w_sql.AppendLine("(SUM(WK.URI_URIAGE) + SUM(WK.URI_HENPIN) + SUM(WK.URI_NEBIKI) + SUM(WK.URI_KEIHI)) AS URI_NUKI, ")
            w_sql.AppendLine("SUM(WK.URI_ZEI), ")
            w_sql.AppendLine("SUM(WK.URI_GOKEI), ")
            w_sql.AppendLine("(SUM(WK.NYK_GENKIN) + SUM(WK.NYK_KOGITTE) + SUM(WK.NYK_FURIKOMI) + SUM(WK.NYK_TESUURYOU)) AS NYK_GENYOKIN, ")
            w_sql.AppendLine("SUM(WK.NYK_TEGATA), ")
            w_sql.AppendLine("SUM(WK.NYK_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.NYK_SOUSAI), ")
            w_sql.AppendLine("SUM(WK.NYK_GOKEI), ")
        Else
            w_sql.AppendLine("SUM(WK.URI_URIAGE), ")
            w_sql.AppendLine("SUM(WK.URI_HENPIN), ")
            w_sql.AppendLine("SUM(WK.URI_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.URI_KEIHI), ")
            w_sql.AppendLine("SUM(WK.URI_ZEI), ")
            w_sql.AppendLine("SUM(WK.URI_GOKEI), ")
            w_sql.AppendLine("SUM(WK.NYK_GENKIN), ")
            w_sql.AppendLine("SUM(WK.NYK_KOGITTE), ")
            w_sql.AppendLine("SUM(WK.NYK_FURIKOMI), ")
            w_sql.AppendLine("SUM(WK.NYK_TESUURYOU), ")
            w_sql.AppendLine("SUM(WK.NYK_TEGATA), ")
            w_sql.AppendLine("SUM(WK.NYK_NEBIKI), ")
            w_sql.AppendLine("SUM(WK.NYK_SOUSAI), ")
            w_sql.AppendLine("SUM(WK.NYK_GOKEI), ")
        End If
        w_sql.AppendLine("SUM(WK.KON_ZAN) ")
        w_sql.AppendLine("FROM WLU30_URIKAKE_2 AS WK ")
        w_sql.AppendLine("WHERE ")
        w_sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")

        Return w_sql.ToString

    End Function
    '******************************************************************************
    '機能:    ワークテーブル１(売掛金集計用ＷＫ)作成処理
    '備考: QSClearWork_WLU30_URIKAKE_1
    '******************************************************************************
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能：ワークテーブル１(売掛金集計用ＷＫ)作成処理
        '   引数：(OUT)PO_ErrMsg  :エラーメッセージ
        '   戻値：0:正常      他:エラー
        '-------------------------------------------------------------------------------
        Dim w_sql As New StringBuilder

        ' Rebuilds WLU30_URIKAKE_1 for this terminal and company in three steps: opening balances,
        ' per-category slip sums, then totals and balances. Each step stops the method as soon as
        ' it fails or the user cancels. The caller gets RTN_SUCCESS only when all three complete.
        FncMakeWkTbl_1 = RTN_ERR

        Try

            PO_ErrMsg = ""

            ' The bar is set up with 3, and CountUp(0) is called three times below, once after
            ' each step. Add or remove a call if steps change.
            m_frmSyori.SetBarValue(3, 0, 0)
            '条件SQL文作成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then
                Exit Function
            End If
            '売掛金集計ワークの削除 (DELETE)
            w_sql.Length = 0
            ' The delete runs before any insert, so rows from a previous run on this terminal
            ' cannot be added into the new sums. SubMakeJokenSql has already filled m_JokenSql
            ' above, because both insert steps depend on it.
            w_sql.Append("DELETE FROM WLU30_URIKAKE_1 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            If gcnnMain.RunSql(w_sql.ToString, 0) < RTN_SUCCESS Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '*************************************
            '① 残高ワーク作成(ＩＮＳＥＲＴ)
            '*************************************
            If FncMakeWk1_ZanData(PO_ErrMsg) < RTN_SUCCESS Then
                Exit Function
            End If

            ' DoEvents lets the progress form handle a click so that CancelClicked can change.
            ' Cancel is checked only between steps, so any statement that has already run stays in
            ' the table.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' On cancel the function returns with RTN_ERR and a message, leaving WLU30_URIKAKE_1
            ' partly built. The next run clears it first.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '② 売上／入金ワークの作成(INSERT(12))
            '*************************************
            If FncMakeWk1_UriNyknData(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '③ 終了残高／小計計算 (UPDATE)
            '*************************************
            If FncMakeWk1_TotalZan(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Reached only after all three steps and all three cancel checks have passed.
            FncMakeWkTbl_1 = RTN_SUCCESS

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' 条件SQL文作成
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds m_JokenSql from m_Joken. Clearing it first stops a second call from stacking a
        ' duplicate set of conditions. Each non-empty condition adds one line ending in "AND", and
        ' an empty one adds nothing. With no conditions at all, the fragment is empty and the
        ' caller's WHERE goes straight to its company condition.
        m_JokenSql.Length = 0
        Dim w_buf As New StringBuilder
        Dim w_rtn As Integer
        Dim w_ds As New DataSet

        ' No step below can fail, so this function returns RTN_SUCCESS on every path and leaves
        ' PO_ErrMsg unchanged.
        SubMakeJokenSql = RTN_ERR

        With m_Joken

            ' Both ends of the billing-code range are inclusive string comparisons, and either end
            ' may be left open. For example, a From of 100 with an empty To keeps every code from
            ' '100' upward in string order.
            If .SeqskCdFr <> "" Then
                m_JokenSql.AppendLine(" ZAN.SEQSK_CD >= '" & Com06.Com06_ForSql(.SeqskCdFr, False) & "' AND")
            End If
            If .SeqskCdTo <> "" Then
                m_JokenSql.AppendLine(" ZAN.SEQSK_CD <= '" & Com06.Com06_ForSql(.SeqskCdTo, False) & "' AND")
            End If
            ' These conditions test columns of the customer master TK. In both insert queries, TK
            ' is joined on the billing code, so they filter by the billing customer.
            If .TokJigyouCd <> "" Then
                m_JokenSql.AppendLine(" TK.JIGYOU_CD = '" & Com06.Com06_ForSql(.TokJigyouCd, False) & "' AND")
            End If
            If .TokTanCd <> "" Then
                m_JokenSql.AppendLine(" TK.EIG_TNT_CD = '" & Com06.Com06_ForSql(.TokTanCd, False) & "' AND")
            End If
            If .TokTikuCd <> "" Then
                m_JokenSql.AppendLine(" TK.TIKU_CD = '" & Com06.Com06_ForSql(.TokTikuCd, False) & "' AND")
            End If
            If .NyukinGrpKbn <> "" Then
                m_JokenSql.AppendLine(" TK.NYUKIN_GRP_KBN = '" & Com06.Com06_ForSql(.NyukinGrpKbn, False) & "' AND")
            End If
            If .TokskKbn1 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN1 = '" & Com06.Com06_ForSql(.TokskKbn1, False) & "' AND")
            End If
            If .TokskKbn2 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN2 = '" & Com06.Com06_ForSql(.TokskKbn2, False) & "' AND")
            End If
            If .TokskKbn3 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN3 = '" & Com06.Com06_ForSql(.TokskKbn3, False) & "' AND")
            End If
            If .TokskKbn4 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN4 = '" & Com06.Com06_ForSql(.TokskKbn4, False) & "' AND")
            End If
            If .TokskKbn5 <> "" Then
                m_JokenSql.AppendLine(" TK.TOKSK_KBN5 = '" & Com06.Com06_ForSql(.TokskKbn5, False) & "' AND")
            End If
            ' Nasi drops customers whose TOKSK_SYUBETU is 1, and Nomi keeps only those. Ari adds
            ' no condition, so both kinds are included.
            If .Jisya = JisyaSyuturyoku.Nasi Then
                m_JokenSql.AppendLine(" TK.TOKSK_SYUBETU <> " & 1 & " AND")
            ElseIf .Jisya = JisyaSyuturyoku.Nomi Then
                m_JokenSql.AppendLine(" TK.TOKSK_SYUBETU = " & 1 & " AND")
            End If

        End With

        SubMakeJokenSql = RTN_SUCCESS

    End Function
    '******************************************************************************
    '機能:    ①残高ワーク作成(ＩＮＳＥＲＴ)処理
    '機能説明: 対象試算表EDからのSQL文作成
    '******************************************************************************
    Private Function FncMakeWk1_ZanData(ByRef PO_ErrMsg As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能：ワークテーブル１(売掛金集計用ＷＫ)作成処理
        '   引数：(OUT)PO_ErrMsg  :エラーメッセージ
        '   戻値：0:正常      他:エラー
        '-------------------------------------------------------------------------------
        Dim w_sql As New System.Text.StringBuilder
        Dim w_rtn As Integer
        ' Inserts one 'ZAN' row per customer that has a row in M63_SEQSK_ZAN. The row takes the
        ' opening amount ST_URZN_KIN into KAISI_ZAN. Customers without such a row get no balance
        ' row here, and they are also excluded by the same join in FncMakeWk1_UriNyknData.
        FncMakeWk1_ZanData = RTN_ERR
        Try

            PO_ErrMsg = ""

            w_sql.Length = 0
            ' AppendFormat is given text with no format items, so each call just appends its text
            ' and a CR LF. A literal brace in the text would make it throw.
            w_sql.AppendFormat("INSERT INTO WLU30_URIKAKE_1 (" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TANID, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" KAISYA_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" DATA_TYPE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TOKSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SEQSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" KAISI_ZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TRK_YMD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" MNT_YMD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" INPMAN " & Chr(13) & Chr(10))
            w_sql.AppendFormat(") " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SELECT " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrTanmatu & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrKaiCd & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" 'ZAN', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TK.TOKSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" ZAN.SEQSK_CD, " & Chr(13) & Chr(10))
            ' Only KAISI_ZAN among the amount columns is listed. FncMakeWk1_TotalZan later reads
            ' the other amount columns on this row as they are stored.
            w_sql.AppendFormat(" ZAN.ST_URZN_KIN, " & Chr(13) & Chr(10))
            ' The server time is fetched separately for TRK_YMD and MNT_YMD and embedded as a
            ' quoted literal.
            w_sql.AppendFormat("'" & gcnnMain.GetSvrTime(False) & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat("'" & gcnnMain.GetSvrTime(False) & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrInpMan & "' " & Chr(13) & Chr(10))
            w_sql.AppendFormat("FROM" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" M32_TOKSK AS TK " & Chr(13) & Chr(10))
            ' The join requires ZAN.SEQSK_CD = TK.TOKSK_CD, so the TOKSK_CD and SEQSK_CD written
            ' on each balance row are the same code.
            w_sql.AppendFormat(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" ZAN.SEQSK_CD = TK.TOKSK_CD AND " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" ZAN.KAISYA_CD = TK.KAISYA_CD " & Chr(13) & Chr(10))
            w_sql.AppendFormat("WHERE" & Chr(13) & Chr(10))
            ' The condition fragment sits between WHERE and the company condition, which supplies
            ' the final term after the fragment's trailing AND.
            w_sql.Append(m_JokenSql)
            w_sql.AppendFormat(" TK.KAISYA_CD = '" & gstrKaiCd & "' " & Chr(13) & Chr(10))


            ' Any return other than RTN_SUCCESS is treated as failure here. The caller checks for
            ' a value below RTN_SUCCESS.
            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
            If w_rtn <> RTN_SUCCESS Then
                PO_ErrMsg = "売掛1次ワークの更新に失敗しました。(残高データ)"
                Exit Function
            End If
            FncMakeWk1_ZanData = RTN_SUCCESS
        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try
    End Function
    ''' <summary>
    ''' One member per kind of amount written to WLU30_URIKAKE_1. FncMakeWk1_UriNyknData loops over
    ''' 0 To 14 and matches each number against these members, so a new member needs the loop bound
    ''' and all four Select Case blocks extended to match.
    ''' </summary>
    Enum KinKbn
        Uriage = 0
        Henpin = 1
        Nebiki = 2
        Keihi = 3 '構造変更による追加
        Urizei = 4
        UriTotal = 5
        NyuGenkin = 6
        NyuKogitte = 7
        NyuFurikomi = 8
        NyuTesuuryou = 9 '構造変更による追加
        NyuTegata = 10
        NyuNebiki = 11
        NyuSousai = 12
        ZanUrikake = 13
        ZanNyukin = 14
    End Enum
    ''' <summary>
    ''' ②売上／入金ワークの作成処理
    ''' </summary >
    Private Function FncMakeWk1_UriNyknData(ByRef PO_ErrMsg As String) As Integer

        ' Runs one INSERT…SELECT per KinKbn value into WLU30_URIKAKE_1. Each statement sums
        ' R11_URINYUKN slips per TOKSK_CD and SEQSK_CD pair into a single amount column and tags
        ' the row with DATA_TYPE. The first failing statement stops the loop, and the rows already
        ' inserted stay in the table.
        Dim w_sql As New System.Text.StringBuilder
        Dim w_rtn As Integer

        FncMakeWk1_UriNyknData = RTN_ERR

        Try

            PO_ErrMsg = ""

            ' L_Cnt runs over all 15 KinKbn values, 0 through 14. Each value writes a separate set
            ' of rows, so one customer pair can end up with up to 15 rows plus its 'ZAN' row.
            For L_Cnt As Integer = 0 To 14

                w_sql.Length = 0
                w_sql.AppendLine("INSERT INTO WLU30_URIKAKE_1 (")
                w_sql.AppendLine(" TANID, ")
                w_sql.AppendLine(" KAISYA_CD, ")
                w_sql.AppendLine(" DATA_TYPE, ")
                w_sql.AppendLine(" TOKSK_CD, ")
                w_sql.AppendLine(" SEQSK_CD, ")
                ' Only the one amount column chosen by L_Cnt is listed in the INSERT. The UPDATE
                ' in FncMakeWk1_TotalZan later adds all the amount columns of each row together.
                Select Case L_Cnt
                    Case KinKbn.Uriage
                        w_sql.AppendLine(" URI_URIAGE, ")
                    Case KinKbn.Henpin
                        w_sql.AppendLine(" URI_HENPIN, ")
                    Case KinKbn.Nebiki
                        w_sql.AppendLine(" URI_NEBIKI, ")
                    Case KinKbn.Keihi
                        w_sql.AppendLine(" URI_KEIHI, ")
                    Case KinKbn.Urizei
                        w_sql.AppendLine(" URI_ZEI, ")
                    Case KinKbn.UriTotal
                        w_sql.AppendLine(" GEN_URI_TOTAL, ")
                    Case KinKbn.NyuGenkin
                        w_sql.AppendLine(" NYK_GENKIN, ")
                    Case KinKbn.NyuKogitte
                        w_sql.AppendLine(" NYK_KOGITTE, ")
                    Case KinKbn.NyuFurikomi
                        w_sql.AppendLine(" NYK_FURIKOMI, ")
                    Case KinKbn.NyuTesuuryou
                        w_sql.AppendLine(" NYK_TESUURYOU, ")
                    Case KinKbn.NyuTegata
                        w_sql.AppendLine(" NYK_TEGATA, ")
                    Case KinKbn.NyuNebiki
                        w_sql.AppendLine(" NYK_NEBIKI, ")
                    Case KinKbn.NyuSousai
                        w_sql.AppendLine(" NYK_SOUSAI, ")
                    Case KinKbn.ZanUrikake
                        w_sql.AppendLine(" ZENZAN_URI, ")
                    Case KinKbn.ZanNyukin
                        w_sql.AppendLine(" ZENZAN_NYK, ")
                End Select
                w_sql.AppendLine(" TRK_YMD, ")
                w_sql.AppendLine(" MNT_YMD, ")
                w_sql.AppendLine(" INPMAN ")
                w_sql.AppendLine(")  ")
                w_sql.AppendLine(" SELECT ")
                w_sql.AppendLine(" '" & gstrTanmatu & "', ")
                w_sql.AppendLine(" '" & gstrKaiCd & "', ")
                ' DATA_TYPE records the target column's name as text, so each row shows which
                ' category it came from.
                Select Case L_Cnt
                    Case KinKbn.Uriage
                        w_sql.AppendLine(" 'URI_URIAGE', ")
                    Case KinKbn.Henpin
                        w_sql.AppendLine(" 'URI_HENPIN', ")
                    Case KinKbn.Nebiki
                        w_sql.AppendLine(" 'URI_NEBIKI', ")
                    Case KinKbn.Keihi
                        w_sql.AppendLine(" 'URI_KEIHI', ")
                    Case KinKbn.Urizei
                        w_sql.AppendLine(" 'URI_ZEI', ")
                    Case KinKbn.UriTotal
                        w_sql.AppendLine(" 'GEN_URI_TOTAL', ")
                    Case KinKbn.NyuGenkin
                        w_sql.AppendLine(" 'NYK_GENKIN', ")
                    Case KinKbn.NyuKogitte
                        w_sql.AppendLine(" 'NYK_KOGITTE', ")
                    Case KinKbn.NyuFurikomi
                        w_sql.Append(" 'NYK_FURIKOMI', ")
                    Case KinKbn.NyuTesuuryou
                        w_sql.AppendLine(" 'NYK_TESUURYOU', ")
                    Case KinKbn.NyuTegata
                        w_sql.AppendLine(" 'NYK_TEGATA', ")
                    Case KinKbn.NyuNebiki
                        w_sql.AppendLine(" 'NYK_NEBIKI', ")
                    Case KinKbn.NyuSousai
                        w_sql.AppendLine(" 'NYK_SOUSAI', ")
                    Case KinKbn.ZanUrikake
                        w_sql.AppendLine(" 'ZENZAN_URI', ")
                    Case KinKbn.ZanNyukin
                        w_sql.AppendLine(" 'ZENZAN_NYK', ")
                End Select
                w_sql.AppendLine(" TUR.TOKSK_CD, ")
                w_sql.AppendLine(" TUR.SEQSK_CD, ")
                ' Choosing the value depends on the category. The four sales components sum ZEIOFF
                ' only. Urizei sums the tax chosen by ZeiSyutuHou. ZanUrikake adds ZEIOFF to that
                ' same tax. Every other category adds ZEIOFF and ZEI.
                Select Case L_Cnt
                    Case KinKbn.Uriage, KinKbn.Henpin, KinKbn.Nebiki, KinKbn.Keihi
                        w_sql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) AS ZEIOFF,")
                    Case KinKbn.Urizei
                        ' With line-level tax (Gyou) the per-line ZEI is summed. Any other setting
                        ' sums IKKATUZEI instead. ZanUrikake makes the same choice, so the
                        ' carried-in sales use the same tax basis as Urizei.
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                            w_sql.AppendLine(" ISNULL(SUM(TUR.ZEI), 0) AS ZEI,")
                        Else
                            w_sql.AppendLine(" ISNULL(SUM(TUR.IKKATUZEI), 0) AS IKKATUZEI,")
                        End If
                    Case KinKbn.ZanUrikake
                        If m_Joken.ZeiSyutuHou = genmZeiSansyutu.Gyou Then
                            w_sql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.ZEI), 0) AS KIN,")
                        Else
                            w_sql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.IKKATUZEI), 0) AS KIN,")
                        End If
                    ' This branch covers UriTotal, all seven payment categories and ZanNyukin.
                    ' Each sums ZEIOFF + ZEI. For example, ZEIOFF 1000 and ZEI 100 give 1100.
                    Case Else
                        w_sql.AppendLine(" ISNULL(SUM(TUR.ZEIOFF), 0) + ISNULL(SUM(TUR.ZEI), 0) AS KIN,")
                End Select
                w_sql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                w_sql.AppendLine("'" & gcnnMain.GetSvrTime(False) & "', ")
                w_sql.AppendLine(" '" & gstrInpMan & "' ")
                w_sql.AppendLine("FROM")
                w_sql.AppendLine(" M32_TOKSK AS TK ")
                w_sql.AppendLine(" INNER JOIN M63_SEQSK_ZAN AS ZAN ON ")
                w_sql.AppendLine(" ZAN.SEQSK_CD = TK.TOKSK_CD AND ZAN.KAISYA_CD = TK.KAISYA_CD ")
                ' All joins are INNER. A slip counts only when its billing customer has a master
                ' row and an M63_SEQSK_ZAN row, when KEIJO_FL is 1, and when its DENKU_CD exists
                ' in C06_DENKU for the same company.
                w_sql.AppendLine(" INNER JOIN R11_URINYUKN AS TUR ON ")
                w_sql.AppendLine(" TUR.KEIJO_FL = " & 1 & " AND ")
                w_sql.AppendLine(" TUR.SEQSK_CD = TK.TOKSK_CD AND TUR.KAISYA_CD = TK.KAISYA_CD ")
                w_sql.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                w_sql.AppendLine(" DN.DENKU_CD = TUR.DENKU_CD AND DN.KAISYA_CD = TUR.KAISYA_CD ")
                w_sql.AppendLine("WHERE")
                ' Each case leaves a trailing AND. The date condition, then m_JokenSql, then the
                ' company condition complete the WHERE.
                Select Case L_Cnt
                    Case KinKbn.Uriage
                        ' RTRIM lets codes stored with trailing spaces match the short literals.
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        w_sql.AppendLine("'510') AND ")
                    Case KinKbn.Henpin
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        w_sql.AppendLine("'511') AND ")
                    Case KinKbn.Nebiki
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        w_sql.AppendLine("'512') AND ")
                    Case KinKbn.Keihi
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (")
                        w_sql.AppendLine("'513') AND ")
                    ' Urizei, UriTotal and ZanUrikake all select slips with URIK_FUGO = 1 and
                    ' GENKAKE_FL other than 2 or 3. They differ only in the value summed and the
                    ' dates used.
                    Case KinKbn.Urizei
                        w_sql.AppendLine(" DN.GENKAKE_FL NOT IN ")
                        w_sql.AppendLine("(" & 2 & ", ")
                        w_sql.AppendLine(" " & 3 & ") AND")
                        w_sql.AppendLine(" DN.URIK_FUGO = " & 1 & " AND ")
                    Case KinKbn.UriTotal '以下、構造変更による追記
                        w_sql.AppendLine(" DN.URIK_FUGO = " & 1 & "  AND")
                        w_sql.AppendLine(" DN.GENKAKE_FL NOT IN ")
                        w_sql.AppendLine("(" & 2 & ", ")
                        w_sql.AppendLine(" " & 3 & ") AND")
                    Case KinKbn.NyuGenkin
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('612') AND ")
                    Case KinKbn.NyuKogitte
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('613') AND ")
                    Case KinKbn.NyuFurikomi
                        Dim w_Denku As String = "'610','61W','61X'"
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & w_Denku & ") AND ")
                    Case KinKbn.NyuTesuuryou
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN ('611') AND ")
                    Case KinKbn.NyuTegata
                        Dim w_Denku As String = "'614','61D','61F'"
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & w_Denku & ") AND ")
                    Case KinKbn.NyuNebiki
                        Dim w_Denku As String = "'617','61Y','61Z'"
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) IN (" & w_Denku & ") AND ")
                    ' Sousai takes every URIK_FUGO = -1 slip whose code is not one of the twelve
                    ' codes already used by the six payment categories above. As a result, no slip
                    ' is counted both in a named payment column and in NYK_SOUSAI.
                    Case KinKbn.NyuSousai '以上、構造変更による追記
                        w_sql.AppendLine(" DN.URIK_FUGO = " & -1 & " AND")
                        w_sql.AppendLine(" RTRIM(TUR.DENKU_CD) NOT IN (")
                        w_sql.AppendLine("'612', ")
                        w_sql.AppendLine("'613', ")
                        w_sql.AppendLine("'610', ")
                        w_sql.AppendLine("'611', ")
                        w_sql.AppendLine("'614', ")
                        w_sql.AppendLine("'61D', ")
                        w_sql.AppendLine("'61F', ")
                        w_sql.AppendLine("'61W', ")
                        w_sql.AppendLine("'61X', ")
                        w_sql.AppendLine("'61Y', ")
                        w_sql.AppendLine("'61Z', ")
                        w_sql.AppendLine("'617'")
                        w_sql.AppendLine(") AND ")
                    Case KinKbn.ZanUrikake
                        w_sql.AppendLine(" DN.URIK_FUGO = " & 1 & " AND")
                        w_sql.AppendLine(" DN.GENKAKE_FL NOT IN ")
                        w_sql.AppendLine("(" & 2 & ", ")
                        w_sql.AppendLine(" " & 3 & ") AND")
                    ' ZanNyukin takes every URIK_FUGO = -1 slip with no code filter. It is dated
                    ' before the period, so it does not overlap the in-period payment columns.
                    Case KinKbn.ZanNyukin
                        w_sql.AppendLine(" DN.URIK_FUGO = " & -1 & " AND ")
                End Select
                ' The two Zan categories count slips dated strictly after the balance date
                ' ST_URZN_YMD and strictly before KikanFr. This bridges the stored opening amount
                ' up to the start of the period. A slip dated exactly on either boundary is not
                ' counted.
                If L_Cnt = KinKbn.ZanUrikake Or L_Cnt = KinKbn.ZanNyukin Then
                    w_sql.AppendLine(" TUR.DEN_YMD > ZAN.ST_URZN_YMD AND")
                    w_sql.AppendLine(" TUR.DEN_YMD < '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND")
                Else
                    ' The other categories use BETWEEN, so slips dated on KikanFr or on KikanTo
                    ' are both included. The dates are compared as quoted literals, so they must
                    ' be in a form the DEN_YMD column accepts.
                    w_sql.AppendLine(" (TUR.DEN_YMD BETWEEN '" & Com06.Com06_ForSql(m_Joken.KikanFr, False) & "' AND '" & Com06.Com06_ForSql(m_Joken.KikanTo, False) & "') AND")
                End If
                w_sql.Append(m_JokenSql)
                w_sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
                ' Grouping by both codes gives one row per customer and billing-code pair for each
                ' category. FncMakeWk2_FromWk1 later merges these by SEQSK_CD.
                w_sql.AppendLine("GROUP BY TUR.TOKSK_CD,TUR.SEQSK_CD ")


                w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
                If w_rtn <> RTN_SUCCESS Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(売上入金データ)"
                    Exit Function
                End If

            Next

            FncMakeWk1_UriNyknData = RTN_SUCCESS

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Computes URI_GOKEI, NYK_GOKEI, ZENZAN and KONZAN on every WLU30_URIKAKE_1 row of this
    ''' terminal and company in one UPDATE. It works row by row, so it must run after both insert
    ''' steps. Because each row holds one category, every row gets partial totals, and the real
    ''' per-customer totals come from the later summing by SEQSK_CD.
    ''' </summary>
    Private Function FncMakeWk1_TotalZan(ByRef PO_ErrMsg As String) As Integer

        Dim w_sql As New System.Text.StringBuilder
        Dim w_rtn As Integer

        FncMakeWk1_TotalZan = RTN_ERR
        Try

            PO_ErrMsg = ""

            w_sql.Length = 0
            w_sql.AppendLine("UPDATE WLU30_URIKAKE_1 SET ")
            ' URI_GOKEI adds the four sales components and tax. For example, 1000 - 100 - 50 + 20
            ' + 87 = 957 when the reductions are stored as negatives.
            w_sql.AppendLine(" URI_GOKEI = URI_URIAGE + URI_HENPIN + URI_NEBIKI + URI_KEIHI + URI_ZEI, ")
            w_sql.AppendLine(" NYK_GOKEI = NYK_GENKIN + NYK_KOGITTE + NYK_FURIKOMI + NYK_TESUURYOU + NYK_TEGATA + NYK_NEBIKI + NYK_SOUSAI, ")
            ' ZENZAN is the opening amount plus the movements carried in before the period. For
            ' example, KAISI_ZAN 1000, ZENZAN_URI 400 and ZENZAN_NYK -300 give 1100. GEN_URI_TOTAL
            ' is not part of any of these sums.
            w_sql.AppendLine(" ZENZAN = KAISI_ZAN + ZENZAN_URI + ZENZAN_NYK, ")
            ' KONZAN repeats the three formulas instead of reading the new ZENZAN, URI_GOKEI and
            ' NYK_GOKEI values. For example, 1100 + 957 + (-800) = 1257. This line uses Append, so
            ' the WHERE that follows relies on the trailing space.
            w_sql.Append(" KONZAN = (KAISI_ZAN + ZENZAN_URI + ZENZAN_NYK) + (URI_URIAGE + URI_HENPIN + URI_NEBIKI + URI_KEIHI + URI_ZEI) + (NYK_GENKIN + NYK_KOGITTE + NYK_FURIKOMI + NYK_TESUURYOU + NYK_TEGATA + NYK_NEBIKI + NYK_SOUSAI) ")
            w_sql.AppendLine("WHERE")
            w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            w_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
            If w_rtn <> RTN_SUCCESS Then
                PO_ErrMsg = "売掛1次ワークの更新に失敗しました。(合計、残高)"
                Exit Function
            End If

            FncMakeWk1_TotalZan = RTN_SUCCESS

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try
    End Function

    '******************************************************************************
    '機能:    ワークテーブル２(売掛金残高明細表作成用ＷＫ)作成処理
    '******************************************************************************
    Public Function FncMakeWkTbl_2(ByRef PO_ErrMsg As String) As Integer
        '-------------------------------------------------------------------------------
        '   機能：ワークテーブル２(売掛金残高明細表作成用ＷＫ)作成処理
        '   引数：(OUT)PO_ErrMsg  :エラーメッセージ
        '   戻値：0:正常      他:エラー
        '-------------------------------------------------------------------------------
        Dim w_sql As New System.Text.StringBuilder
        ' Rebuilds WLU30_URIKAKE_2 from WLU30_URIKAKE_1, one row per billing code, and then
        ' applies the exclusion deletes in a fixed order. The deletes only remove rows, so the
        ' final set is whatever survives every delete that was switched on.
        Dim w_rtn As Integer
        FncMakeWkTbl_2 = RTN_ERR

        Try
            PO_ErrMsg = ""
            ' The bar is set up with 7, and CountUp(1) is called seven times below, once after
            ' each step. That count holds even when an optional delete is skipped.
            m_frmSyori.SetBarValue(7, 0, 0)

            '*************************************
            '① クリア(DELETE)作成処理
            '*************************************
            w_sql.Length = 0
            ' This clears only this terminal's and this company's rows before the copy. The copy
            ' itself does not check for existing rows.
            w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")
            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
            If w_rtn < RTN_SUCCESS Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Function
            End If

            '*************************************
            '② ワークデータのコピー(INSERT)処理
            '*************************************
            If FncMakeWk2_FromWk1(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '③ 子の同時に全て０除外データ削除(DELETE)処理
            '*************************************

            w_sql.Length = 0
            ' This delete always runs. It removes rows that have no movement and zero opening and
            ' closing balances, and whose code's own master row names a different SEQSK_CD. Rows
            ' whose master names itself as the billing code are kept here even when all their
            ' amounts are zero.
            w_sql.AppendLine("DELETE WL2 FROM WLU30_URIKAKE_2 AS WL2 ")
            w_sql.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            w_sql.AppendLine("TK.TOKSK_CD=WL2.SEQSK_CD AND TK.KAISYA_CD= '" & gstrKaiCd & "' ")
            w_sql.AppendLine("WHERE ")
            w_sql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
            w_sql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
            w_sql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
            w_sql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_GOKEI = 0 ) AND ")
            w_sql.AppendLine("(ZEN_ZAN = 0) AND ")
            w_sql.AppendLine("(KON_ZAN = 0) AND ")
            w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
            w_sql.AppendLine(" WL2.SEQSK_CD <> TK.SEQSK_CD AND ")
            w_sql.AppendLine(" WL2.KAISYA_CD ='" & gstrKaiCd & "' ")

            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
            If w_rtn < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(子の同時に全て０除外ﾚｺｰﾄﾞ削除)"
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '③ 発生0除外データ削除(DELETE)処理
            '*************************************
            If m_Joken.Jogai_Hassei0 = True Then

                ' With Jogai_Hassei0 set, this removes rows whose fourteen movement and total
                ' columns are all zero, whatever their balances. For example, a row with ZEN_ZAN
                ' 500, no slips and KON_ZAN 500 is removed.
                w_sql.Length = 0
                w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE ")
                w_sql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
                w_sql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
                w_sql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
                w_sql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_GOKEI = 0 ) AND ")
                w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                w_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
                If w_rtn < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(発生0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If

            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '④ 開始残高0除外データ削除(DELETE)処理
            '*************************************

            If m_Joken.Jogai_StartZan0 = True Then

                ' With Jogai_StartZan0 set, this removes every row whose opening balance ZEN_ZAN
                ' is zero, even if it has movement in the period.
                w_sql.Length = 0
                w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 WHERE ")
                w_sql.AppendLine("(ZEN_ZAN = 0) AND ")
                w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                w_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
                If w_rtn < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(開始残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If

            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '⑤ 終了残高0除外データ削除(DELETE)処理
            '*************************************

            If m_Joken.Jogai_EndZan0 = True Then

                ' With Jogai_EndZan0 set, this removes every row whose closing balance KON_ZAN is
                ' zero. A customer that was fully paid within the period drops out.
                w_sql.Length = 0
                w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
                w_sql.AppendLine("WHERE ")
                w_sql.AppendLine("(KON_ZAN = 0) AND ")
                w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                w_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")

                w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
                If w_rtn < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(終了残高0除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If

            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '⑥ 全て０除外データ削除(DELETE)処理
            '*************************************

            If m_Joken.Jogai_All0 = True Then

                ' With Jogai_All0 set, this removes rows whose movements and both balances are all
                ' zero. If Jogai_Hassei0 has already run, it finds only rows that the earlier
                ' deletes did not reach.
                w_sql.Length = 0
                w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
                w_sql.AppendLine("WHERE ")
                w_sql.AppendLine("(URI_URIAGE = 0 AND URI_HENPIN = 0 AND URI_NEBIKI = 0 AND ")
                w_sql.AppendLine(" URI_KEIHI = 0 AND URI_ZEI = 0 AND URI_GOKEI = 0 AND NYK_GENKIN = 0 AND ")
                w_sql.AppendLine(" NYK_KOGITTE = 0 AND NYK_FURIKOMI = 0 AND NYK_TESUURYOU = 0 AND NYK_TEGATA = 0 AND ")
                w_sql.AppendLine(" NYK_NEBIKI = 0 AND NYK_SOUSAI = 0 AND NYK_GOKEI = 0 ) AND ")
                w_sql.AppendLine("(ZEN_ZAN = 0) AND ")
                w_sql.AppendLine("(KON_ZAN = 0) AND ")
                w_sql.AppendLine(" TANID = '" & gstrTanmatu & "' AND ")
                w_sql.AppendLine(" KAISYA_CD ='" & gstrKaiCd & "' ")
                w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
                If w_rtn < 0 Then
                    PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(同時に全て０除外ﾚｺｰﾄﾞ削除)"
                    Exit Function
                End If

            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '*************************************
            '⑦ 対象者以外削除(DELETE)処理
            '*************************************

            w_sql.Length = 0
            ' This delete always runs. It removes rows whose TOKSK_CD belongs to a master row with
            ' SIYO_KBN = 0 and whose every amount and balance is zero. The subquery and the outer
            ' delete read the same table, and both are limited to this terminal and company.
            w_sql.AppendLine("DELETE FROM WLU30_URIKAKE_2 ")
            w_sql.AppendLine("WHERE ")
            w_sql.AppendLine(" TANID = @TANID AND KAISYA_CD = @KAISYA_CD AND ")
            w_sql.AppendLine(" TOKSK_CD IN ( ")
            w_sql.AppendLine(" SELECT WK.TOKSK_CD FROM ")
            w_sql.AppendLine(" WLU30_URIKAKE_2 AS WK ")
            w_sql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            w_sql.AppendLine(" TK.SIYO_KBN = 0 AND ")
            w_sql.AppendLine(" TK.TOKSK_CD = WK.TOKSK_CD AND TK.KAISYA_CD = WK.KAISYA_CD ")
            w_sql.AppendLine("WHERE ")
            w_sql.AppendLine(" WK.ZEN_ZAN = 0 AND WK.URI_URIAGE = 0 AND ")
            w_sql.AppendLine(" WK.URI_HENPIN = 0 AND WK.URI_NEBIKI = 0 AND ")
            w_sql.AppendLine(" WK.URI_KEIHI = 0 AND WK.URI_ZEI = 0 AND WK.URI_GOKEI = 0 AND ")
            w_sql.AppendLine(" WK.NYK_GENKIN = 0 AND WK.NYK_KOGITTE = 0 AND WK.NYK_FURIKOMI = 0 AND ")
            w_sql.AppendLine(" WK.NYK_TESUURYOU = 0 AND WK.NYK_TEGATA = 0 AND WK.NYK_NEBIKI = 0 AND ")
            w_sql.AppendLine(" WK.NYK_SOUSAI = 0 AND WK.NYK_GOKEI = 0 AND WK.KON_ZAN = 0 AND ")
            w_sql.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            w_sql.AppendLine(" WK.KAISYA_CD ='" & gstrKaiCd & "' ")
            w_sql.AppendLine(")")
            ' @TANID and @KAISYA_CD are bound as SqlParameter values for the outer condition. The
            ' subquery carries the same values written as literals.
            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0, New SqlClient.SqlParameter("@TANID", gstrTanmatu), New SqlClient.SqlParameter("@KAISYA_CD", gstrKaiCd))
            If w_rtn < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。(使用区分OFFﾚｺｰﾄﾞ削除)"
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' Reached only after the copy, all the deletes and all seven cancel checks have
            ' passed.
            FncMakeWkTbl_2 = RTN_SUCCESS

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' W1ワークよりW2ワークにコピーする処理
    ''' </summary>
    Private Function FncMakeWk2_FromWk1(ByRef PO_ErrMsg As String) As Integer

        ' Inserts one WLU30_URIKAKE_2 row per billing code. It sums every WLU30_URIKAKE_1 row of
        ' that code, joins the master on TOKSK_CD = SEQSK_CD for names, and fills GROUP_CD and
        ' GROUP_RM according to the chosen layout. Codes with no master row for the company are
        ' dropped by the inner join.
        Dim w_sql As New System.Text.StringBuilder
        Dim w_rtn As Integer

        FncMakeWk2_FromWk1 = RTN_ERR

        Try

            PO_ErrMsg = ""

            w_sql.Length = 0
            ' Column order in this list must match the SELECT list below position by position.
            w_sql.AppendFormat("INSERT INTO WLU30_URIKAKE_2" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" (" & Chr(13) & Chr(10))
            w_sql.AppendFormat("TANID, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("KAISYA_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("GROUP_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("GROUP_RM, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("SYUK_FL, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("SEQSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("TOKSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("TOKSK_RM, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("TOKSK_KM, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("ZEN_ZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_URIAGE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_HENPIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_KEIHI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_ZEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("URI_GOKEI," & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_GENKIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_KOGITTE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_FURIKOMI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_TESUURYOU, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_TEGATA, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_SOUSAI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("NYK_GOKEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("KON_ZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TRK_YMD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" MNT_YMD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat("INPMAN" & Chr(13) & Chr(10))
            w_sql.AppendFormat(")" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SELECT " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrTanmatu & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrKaiCd & "', " & Chr(13) & Chr(10))
            ' The group column pair depends on the layout. Bnr1 layouts use branch code 1 and its
            ' name, Tanto layouts use the sales person and their name, and Tiku uses the area code
            ' and its name. The names come from LEFT JOINs, so a missing lookup row leaves ' ' as
            ' the name.
            Select Case m_Joken.Tyohyo
                'branch nameを印字する場合のみ
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    w_sql.AppendFormat(" TK.TOKSK_BNR_CD1, " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" IsNull(BNR1.TOKSK_BNR_NM, ' '), " & Chr(13) & Chr(10))
                    'tantoを印字する場合のみ
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    w_sql.AppendFormat(" TK.EIG_TNT_CD, " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" IsNull(TN.TAN_RM, ' '), " & Chr(13) & Chr(10))
                Case TyohyoSyu.Tiku
                    w_sql.AppendFormat(" TK.TIKU_CD, " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" IsNull(TIK.TIKU_NM, ' '), " & Chr(13) & Chr(10))
                Case Else
                    ' Cd and Kana use fixed blank texts of 4 and 10 spaces, so all their rows fall
                    ' into one group. GetData relies on this when it skips group totals.
                    w_sql.AppendFormat(" '" & Space(4) & "', " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" '" & Space(10) & "', " & Chr(13) & Chr(10))
            End Select
            ' SYUK_FL is written as 0 on every copied row.
            w_sql.AppendFormat(" 0, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.SEQSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TK.TOKSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TK.TOKSK_RM, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TK.TOKSK_KM, " & Chr(13) & Chr(10))
            ' ZENZAN and KONZAN in the first table map to ZEN_ZAN and KON_ZAN here. The second
            ' table's column names include the underscore.
            w_sql.AppendFormat(" WK.ZENZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_URIAGE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_HENPIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_KEIHI,  " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_ZEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.URI_GOKEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_GENKIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_KOGITTE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_FURIKOMI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_TESUURYOU, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_TEGATA, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_SOUSAI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.NYK_GOKEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WK.KONZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gcnnMain.GetSvrTime(False) & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gcnnMain.GetSvrTime(False) & "', " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" '" & gstrInpMan & "' " & Chr(13) & Chr(10))
            w_sql.AppendFormat("FROM" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" M32_TOKSK AS TK " & Chr(13) & Chr(10))
            ' The lookup join is added only for the layouts that select from its alias, so the
            ' select list and this join list must change together.
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Bnr1, TyohyoSyu.Bnr1Kana
                    w_sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS BNR1 ON " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" BNR1.TOKSK_BNR_KBN = '1' AND " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" BNR1.TOKSK_BNR_CD = TK.TOKSK_BNR_CD1 AND " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" BNR1.KAISYA_CD = TK.KAISYA_CD " & Chr(13) & Chr(10))
                Case TyohyoSyu.Tanto, TyohyoSyu.TantoKana
                    w_sql.AppendFormat(" LEFT JOIN M29_TANTO AS TN ON " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" TN.TAN_CD = TK.EIG_TNT_CD AND " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" TN.KAISYA_CD = TK.KAISYA_CD " & Chr(13) & Chr(10))
                Case TyohyoSyu.Tiku
                    w_sql.AppendFormat(" LEFT JOIN M27_TIKU AS TIK ON " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" TIK.TIKU_CD = TK.TIKU_CD AND " & Chr(13) & Chr(10))
                    w_sql.AppendFormat(" TIK.KAISYA_CD = TK.KAISYA_CD " & Chr(13) & Chr(10))
            End Select
            ' The subquery merges every category row and 'ZAN' row of a billing code. For example,
            ' a code whose sales row holds URI_URIAGE 1000 and whose cash row holds NYK_GENKIN
            ' -300 ends up as one row carrying both.
            w_sql.AppendFormat(" INNER JOIN (" & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SELECT " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SEQSK_CD, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(ZENZAN) AS ZENZAN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_URIAGE) AS URI_URIAGE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_HENPIN) AS URI_HENPIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_NEBIKI) AS URI_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_KEIHI) AS URI_KEIHI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_ZEI) AS URI_ZEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(URI_GOKEI) AS URI_GOKEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_GENKIN) AS NYK_GENKIN, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_KOGITTE) AS NYK_KOGITTE, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_FURIKOMI) AS NYK_FURIKOMI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_TESUURYOU) AS NYK_TESUURYOU, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_TEGATA) AS NYK_TEGATA, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_NEBIKI) AS NYK_NEBIKI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_SOUSAI) AS NYK_SOUSAI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(NYK_GOKEI) AS NYK_GOKEI, " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" SUM(KONZAN) AS KONZAN " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" FROM WLU30_URIKAKE_1 " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" WHERE  " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TANID = '" & gstrTanmatu & "' AND " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" KAISYA_CD = '" & gstrKaiCd & "' " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" GROUP BY SEQSK_CD " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" ) AS WK ON " & Chr(13) & Chr(10))
            ' The summed code is matched to the master's TOKSK_CD, so TOKSK_CD and SEQSK_CD on the
            ' new row hold the same value.
            w_sql.AppendFormat(" WK.SEQSK_CD = TK.TOKSK_CD " & Chr(13) & Chr(10))
            w_sql.AppendFormat("WHERE " & Chr(13) & Chr(10))
            w_sql.AppendFormat(" TK.KAISYA_CD = '" & gstrKaiCd & "'" & Chr(13) & Chr(10))

            w_rtn = gcnnMain.RunSql(w_sql.ToString, 0)
            If w_rtn < 0 Then
                PO_ErrMsg = "売掛2次ワークの更新に失敗しました。"
                Exit Function
            End If

            FncMakeWk2_FromWk1 = RTN_SUCCESS

        Catch ex As Exception
            Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ReflectedType.ToString() & vbCrLf & currentMethod.GetMethod.Name

        End Try
    End Function

    ''' <summary>
    ''' Holds every print and selection condition for one run. SubMakeJokenSql, the insert steps,
    ''' FncMakeWkTbl_2 and GetData read it through m_Joken. As a structure it is copied on
    ''' assignment, so changes must be made on m_Joken itself to take effect.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' This chooses both the grouping column in FncMakeWk2_FromWk1 and the sort order and total
        ''' lines in GetData.
        ''' </summary>
        Public Tyohyo As TyohyoSyu
        ''' <summary>
        ''' The period bounds are quoted into SQL as they are. KikanFr is both the inclusive start
        ''' of the period and the exclusive end of the carried-in range.
        ''' </summary>
        Public KikanFr As String
        Public KikanTo As String
        ''' <summary>
        ''' An empty string means that end of the billing-code range is not limited.
        ''' </summary>
        Public SeqskCdFr As String
        Public SeqskCdTo As String
        Public TokTanCd As String
        Public TokTikuCd As String
        Public NyukinGrpKbn As String
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public TokJigyouCd As String
        ''' <summary>
        ''' Only Gyou selects line tax ZEI for Urizei and ZanUrikake. Any other value selects
        ''' IKKATUZEI.
        ''' </summary>
        Public ZeiSyutuHou As genmZeiSansyutu
        ''' <summary>
        ''' These four flags switch on the optional deletes in FncMakeWkTbl_2. They are independent,
        ''' and any combination is valid.
        ''' </summary>
        Public Jogai_Hassei0 As Boolean
        Public Jogai_StartZan0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        Public Jisya As JisyaSyuturyoku
        ''' <summary>
        ''' When False, the customer, group and company lines combine the sales and cash payment
        ''' components into URI_NUKI and NYK_GENYOKIN. When True, every component is returned as its
        ''' own column.
        ''' </summary>
        Public DenkuSyosai As Boolean
        Public Taisyo As MDL_LU30_001.Taisyo

        ''' <summary>
        ''' Resets every condition to its default. The text conditions become empty (no filter), and
        ''' the layout becomes Cd. The business-unit and tax-method defaults come from the global
        ''' settings.
        ''' </summary>
        Public Sub Initialize()
            Tyohyo = TyohyoSyu.Cd
            KikanFr = ""
            KikanTo = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            TokTanCd = ""
            TokTikuCd = ""
            NyukinGrpKbn = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            ' Only when the global setting selects the login business unit is TokJigyouCd filled.
            ' SubMakeJokenSql then filters on TK.JIGYOU_CD by that value.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                TokJigyouCd = gstrInpJigyou
            Else
                TokJigyouCd = ""
            End If
            ZeiSyutuHou = gunyZEI_SANSYUTU
            ' By default, rows with no movement and rows that are entirely zero are excluded. Rows
            ' with only a zero opening or only a zero closing balance are kept.
            Jogai_Hassei0 = True
            Jogai_StartZan0 = False
            Jogai_EndZan0 = False
            Jogai_All0 = True
            ' The default Nomi makes SubMakeJokenSql keep only customers whose TOKSK_SYUBETU is 1.
            Jisya = JisyaSyuturyoku.Nomi
            DenkuSyosai = False
            Me.Taisyo = MDL_LU30_001.Taisyo.Uri
        End Sub
    End Structure

    ''' <summary>
    ''' Ari adds no condition, Nasi excludes TOKSK_SYUBETU 1, and Nomi keeps only TOKSK_SYUBETU 1.
    ''' SubMakeJokenSql applies these.
    ''' </summary>
    Public Enum JisyaSyuturyoku
        Ari = 0
        Nasi = 1
        Nomi = 2
    End Enum

    ''' <summary>
    ''' In this module the value is only assigned, by Initialize. Nothing here reads it.
    ''' </summary>
    Public Enum Taisyo
        Mae = 0
        Uri = 1
        All = 2
    End Enum

    ''' <summary>
    ''' Cd and Kana have no grouping. Bnr1 and Bnr1Kana group by branch code 1, Tanto and TantoKana
    ''' group by sales person, and Tiku groups by area. The three Kana members order customers by
    ''' TOKSK_KM, and the others order them by SEQSK_CD.
    ''' </summary>
    Public Enum TyohyoSyu
        Cd = 0
        Bnr1 = 1
        Tanto = 2
        Kana = 3
        Bnr1Kana = 4
        TantoKana = 5
        Tiku = 6
    End Enum

End Module
