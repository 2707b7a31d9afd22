' Rebuilds the stock balance rows in R31_SOUKO_HIN for the company in gstrKaiCd, as of the cutoff
' m_DelSetlYmd. SetZaikoZan runs a fixed chain of steps. It empties WC30_ZAIKO and fills it with
' per-warehouse, per-item movement totals joined to M52_HIN settings. It then adds last-purchase
' slip number, line and price for LastSir items, and sets each row's price and amount. Non-zero
' work rows and lot-level totals are read into the module DataSet m_dsZaiko as tables "Normal" and
' "Lot". The start value in C15_UNYO is moved to the cutoff, old balance rows are deleted, and one
' row is inserted per DataSet row. UpdateM52_HSIR_TNK is called on its own and reads prices
' already in WC30_ZAIKO.
Option Explicit On

Module InventoryBalanceModule

    Dim MonthlyAvgYM As String

    ''' <summary>
    '''  在庫残作成時のメイン処理
    ''' </summary>
    Private m_dsZaiko As DataSet
    ''' <summary>
    ''' Returns 0 only when every step returns 0. Otherwise it returns -255, and PO_ErrMsg holds the
    ''' failing step's message. The step order is required: each work-table update reads columns
    ''' written by an earlier step. ReCreateZaikoZan and SetZaiko_LOT insert from the "Normal" and
    ''' "Lot" tables that GetZaikoNormal and GetZaikoLOT fill.
    ''' </summary>
    Public Function SetZaikoZan(ByRef PO_ErrMsg As String) As Integer

        ' Any Exit Try or exception leaves this failure value in place; only reaching the end of
        ' the chain overwrites it.
        SetZaikoZan = -255
        Dim SQL As New System.Text.StringBuilder(128)
        Try
            ' A fresh DataSet is used on each run, so the "Normal" and "Lot" tables hold only this
            ' run's rows when the insert loops read them.
            m_dsZaiko = New DataSet

            '在庫ワークの削除
            SQL.Length = 0
            ' Only this company's work rows are removed. Without this, rows from an earlier run
            ' would sit beside the newly inserted ones and be summed or inserted again.
            SQL.AppendLine("DELETE FROM WC30_ZAIKO WHERE KAISYA_CD ='" & gstrKaiCd & "' ")
            ' Any non-zero result from RunSql counts as failure here.
            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの削除に失敗しました"
                Exit Try
            End If

            '在庫ワークの作成
            If MakeWK_All(PO_ErrMsg) <> 0 Then Exit Try
            ' The four LastSir steps must run in this order. The slip number is looked up by the
            ' last date, the line number by the slip number, and the price by slip and line.
            If MakeWK_LsrSirYmd(PO_ErrMsg) <> 0 Then Exit Try
            If MakeWK_LsrDataNo(PO_ErrMsg) <> 0 Then Exit Try
            If MakeWK_LsrLineNo(PO_ErrMsg) <> 0 Then Exit Try
            If MakeWK_LsrTanka(PO_ErrMsg) <> 0 Then Exit Try
            ' Runs after MakeWK_LsrTanka because the LastSir price comes from LSR_TANKA and
            ' LSR_JUR_TANKA.
            If MakeWK_ZaikoTanka(PO_ErrMsg) <> 0 Then Exit Try

            ' Needs TANKA from the previous step, since the amount is quantity times price.
            If MakeWK_ZanKin(PO_ErrMsg) <> 0 Then Exit Try

            '通常商品の在庫集計
            If GetZaikoNormal(PO_ErrMsg) <> 0 Then Exit Try
            'LOT商品の在庫集計
            If GetZaikoLOT(PO_ErrMsg) <> 0 Then Exit Try
            '在庫開始日の更新
            If SetZaikoKaisiYmd(PO_ErrMsg) <> 0 Then Exit Try
            '在庫残の再作成
            If ReCreateZaikoZan(PO_ErrMsg) <> 0 Then Exit Try
            '在庫残LOT名称の作成
            If SetZaiko_LOT(PO_ErrMsg) <> 0 Then Exit Try

            SetZaikoZan = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message ends with this
            ' module's type name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの作成
    Private Function MakeWK_All(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        ' Same contract as every step in this module: -255 until the final assignment, 0 on
        ' success.
        MakeWK_All = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' INSERT ... SELECT writes one work row per SOUKO_CD and HIN_CD. The M52 columns are
            ' in the GROUP BY, and there is one M52 row per item and company, so they do not split
            ' the groups.
            SQL.AppendLine("INSERT WC30_ZAIKO ")
            SQL.AppendLine("( ")
            SQL.AppendLine("KAISYA_CD, ")
            SQL.AppendLine("SOUKO_CD, ")
            SQL.AppendLine("HIN_CD, ")
            SQL.AppendLine("ZAN_SUR, ")
            SQL.AppendLine("ZAN_JUR, ")
            SQL.AppendLine("ZAN_KIN, ")
            SQL.AppendLine("TANA_HOU, ")
            SQL.AppendLine("ZAI_TANKA_FL, ")
            SQL.AppendLine("KNG_HSU_FL, ")
            SQL.AppendLine("ZAIKO_TNK_NUKI, ")
            SQL.AppendLine("HGEN_TNK_NUKI, ")
            SQL.AppendLine("HGEN_JUR_TNK_NUKI, ")
            SQL.AppendLine("HSIR_TNK_NUKI, ")
            SQL.AppendLine("HSIR_JUR_TNK_NUKI, ")
            SQL.AppendLine("ZAIKO_JUR_TNK_NUKI, ")
            SQL.AppendLine("TRK_YMD, ")
            SQL.AppendLine("MNT_YMD, ")
            SQL.AppendLine("INPMAN, ")
            SQL.AppendLine("CNTER ")
            SQL.AppendLine(") ")
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine("'" & gstrKaiCd & "' AS KAISYA_CD, ")
            SQL.AppendLine("R31.SOUKO_CD, ")
            SQL.AppendLine("R31.HIN_CD, ")
            ' Each movement is rounded before summing. With 2 places, movements 0.333 and 0.333
            ' give ZAN_SUR 0.66 rather than 0.67 from rounding the total 0.666.
            SQL.AppendLine("SUM(ROUND(R31.SUR," & gKetaSUR_SYOSU_CALC & ")) AS ZAN_SUR, ")
            SQL.AppendLine("SUM(ROUND(R31.JUR," & gKetaJUR_SYOSU_CALC & ")) AS ZAN_JUR, ")
            ' For TANA_HOU = SoukoMovingAvg this raw ZEIOFF sum is the final amount, because MakeWK_ZanKin
            ' skips those rows. For every other method it is overwritten.
            SQL.AppendLine("SUM(R31.ZEIOFF) AS ZAN_KIN, ")
            SQL.AppendLine("M52.TANA_HOU, ")
            SQL.AppendLine("M52.ZAI_TANKA_FL, ")
            SQL.AppendLine("M52.KNG_HSU_FL, ")
            SQL.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            SQL.AppendLine("M52.HGEN_TNK_NUKI, ")
            SQL.AppendLine("M52.HGEN_JUR_TNK_NUKI, ")
            SQL.AppendLine("M52.HSIR_TNK_NUKI, ")
            SQL.AppendLine("M52.HSIR_JUR_TNK_NUKI, ")
            SQL.AppendLine("M52.ZAIKO_JUR_TNK_NUKI, ")
            ' TRK_YMD and MNT_YMD take the database server's current time, and CNTER starts at 1.
            SQL.AppendLine("GETDATE(), ")
            SQL.AppendLine("GETDATE(), ")
            SQL.AppendLine("'" & gstrInpMan & "', ")
            SQL.AppendLine("1 ")
            SQL.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            SQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            SQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND  ")
            SQL.AppendLine("M52.KAISYA_CD = R31.KAISYA_CD ")
            SQL.AppendLine("WHERE  ")
            ' This WHERE test on the left-joined M52 makes items with no M52_HIN row drop out,
            ' because NULL <> x is not true. Lot items are also left out (GetZaikoLOT sums them).
            SQL.AppendLine("M52.TANA_HOU <> " & genmTanaHou.Lot & " AND ")
            ' The date column is INOUT_YMD when gunyZAIKO_KJN is HaitYmd, otherwise DEN_YMD. Both
            ' bounds are inclusive, so movements dated exactly gunyZAIKO_KAISI_YMD or m_DelSetlYmd
            ' are counted.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine("R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SQL.AppendLine("R31.INOUT_YMD <= '" & m_DelSetlYmd & "' AND ")
            Else
                SQL.AppendLine("R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SQL.AppendLine("R31.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            End If
            ' Company filter for the movement rows; the M52 join carries the same company through
            ' KAISYA_CD.
            SQL.AppendLine("R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            SQL.AppendLine("GROUP BY  ")
            SQL.AppendLine("R31.SOUKO_CD, ")
            SQL.AppendLine("R31.HIN_CD, ")
            SQL.AppendLine("M52.TANA_HOU, ")
            SQL.AppendLine("M52.ZAI_TANKA_FL, ")
            SQL.AppendLine("M52.KNG_HSU_FL, ")
            SQL.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            SQL.AppendLine("M52.HGEN_TNK_NUKI, ")
            SQL.AppendLine("M52.HGEN_JUR_TNK_NUKI, ")
            SQL.AppendLine("M52.HSIR_TNK_NUKI, ")
            SQL.AppendLine("M52.HSIR_JUR_TNK_NUKI, ")
            SQL.AppendLine("M52.ZAIKO_JUR_TNK_NUKI ")

            ' On failure the work table may hold nothing for this company; the chain stops here.
            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの作成に失敗しました"
                Exit Try
            End If

            MakeWK_All = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの最終仕入日の更新
    Private Function MakeWK_LsrSirYmd(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_LsrSirYmd = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' SQL Server UPDATE ... FROM form. Subquery S1 gives, per HIN_CD, the latest DEN_YMD
            ' among purchase lines whose C06_DENKU has TANKA_UPD_FL = Kousin. S1 groups by item
            ' only, so every warehouse row of an item receives the same date. Work rows whose item
            ' has no such line are not updated.
            SQL.AppendLine("UPDATE WC30_ZAIKO SET")
            SQL.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" WC30_ZAIKO AS WK ")
            SQL.AppendLine(" INNER JOIN (")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" WK.HIN_CD,")
            SQL.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" D31_SIR_HD AS SH ")
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaUpdFl.Kousin & " AND")
            SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            ' Only items valued by LastSir get a last purchase date.
            SQL.AppendLine(" WK.TANA_HOU = " & genmTanaHou.LastSir & " AND")
            SQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            ' Only an upper bound is applied, so purchases dated before the stock start date still
            ' count toward the latest date.
            SQL.AppendLine(" SH.DEN_YMD <= '" & m_DelSetlYmd & "' AND")
            SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("GROUP BY WK.HIN_CD ")
            SQL.AppendLine("  ) AS S1 ON ")
            SQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最終仕入日の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrSirYmd = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの最大仕入Noの更新
    Private Function MakeWK_LsrDataNo(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_LsrDataNo = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' Subquery S2 finds, per item, the latest header CHG_YMD among qualifying lines on the
            ' item's LSR_SIR_YMD. S1 then takes the highest DATA_NO among the item's lines whose
            ' header has that CHG_YMD. Example: two slips on the last date, 120 and 135. If 120
            ' changed later, LSR_DATA_NO is 120; with equal CHG_YMD it is 135.
            SQL.AppendLine("UPDATE WC30_ZAIKO SET")
            SQL.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" WC30_ZAIKO AS WK ")
            SQL.AppendLine(" INNER JOIN (")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" S2.HIN_CD,")
            SQL.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" D31_SIR_HD AS SH ")
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN (")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" WK.HIN_CD,")
            SQL.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" D31_SIR_HD AS SH ")
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaUpdFl.Kousin & " AND")
            SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            SQL.AppendLine(" WK.TANA_HOU = " & genmTanaHou.LastSir & " AND")
            ' Rows where the previous step found no date are left out. An empty string fails this
            ' test, and so does NULL, since NULL <> '' is not true.
            SQL.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
            SQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            ' Restricts S2 to slips dated on the last purchase date already stored for the item.
            SQL.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
            SQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("  ")
            SQL.AppendLine("GROUP BY WK.HIN_CD ")
            SQL.AppendLine("  ) AS S2 ON ")
            ' At this outer level, lines match only on HIN_CD and CHG_YMD. Any purchase line of
            ' the item whose header has that CHG_YMD takes part in the MAX(DATA_NO).
            SQL.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
            SQL.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine("GROUP BY S2.HIN_CD ")
            SQL.AppendLine("  ) AS S1 ON ")
            SQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最大仕入Noの更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrDataNo = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの最大仕入行Noの更新
    Private Function MakeWK_LsrLineNo(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_LsrLineNo = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.AppendLine("UPDATE WC30_ZAIKO SET")
            SQL.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" WC30_ZAIKO AS WK ")
            SQL.AppendLine(" INNER JOIN (")
            SQL.AppendLine("SELECT")
            SQL.AppendLine(" WK.HIN_CD,")
            SQL.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
            SQL.AppendLine("FROM")
            SQL.AppendLine(" D31_SIR_HD AS SH ")
            SQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            SQL.AppendLine(" DN.TANKA_UPD_FL = " & genmTankaUpdFl.Kousin & " AND")
            SQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            SQL.AppendLine(" WK.TANA_HOU = " & genmTanaHou.LastSir & " AND")
            ' Rows with LSR_DATA_NO 0 or NULL are skipped, so items with no slip found keep no
            ' line number.
            SQL.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
            SQL.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
            SQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            SQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("GROUP BY WK.HIN_CD ")
            SQL.AppendLine("  ) AS S1 ON ")
            SQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine("WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最大仕入行Noの更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrLineNo = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの最終仕入単価の更新
    Private Function MakeWK_LsrTanka(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_LsrTanka = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' Joins each LastSir work row to the exact purchase line named by LSR_DATA_NO and
            ' LSR_LINE_NO. Rows without a matching line are not updated.
            SQL.AppendLine("UPDATE WC30_ZAIKO SET")
            SQL.AppendLine(" LSR_TANKA = ")

            ' With CalcTnk, the price is (ZEIOFF + HAIFU_KIN) / SUR. Example: 1000 + 200 over SUR
            ' 4 gives 300. When SUR is 0, the stored HAIFU_TANKA is used instead. NULLIF still
            ' guards the division, and ISNULL turns a NULL result into 0.
            If gunyCALC_LAST_SIR_TNK = FKDef.genmCalcLastSirTnk.CalcTnk Then
                SQL.AppendLine(" (CASE WHEN SB.SUR = 0 THEN SB.HAIFU_TANKA ELSE ")
                SQL.AppendLine(" ISNULL((SB.ZEIOFF + SB.HAIFU_KIN) / NULLIF(SB.SUR,0) ,0) ")
                SQL.AppendLine(" END), ")
            Else
                SQL.AppendLine(" SB.HAIFU_TANKA  ")
                SQL.AppendLine(" , ")
            End If

            ' The JUR price follows the same rule with JUR as divisor. Example: the same 1200 over
            ' JUR 8 gives 150.
            SQL.AppendLine(" LSR_JUR_TANKA = ")

            If gunyCALC_LAST_SIR_TNK = FKDef.genmCalcLastSirTnk.CalcTnk Then
                ' When JUR is 0, this falls back to JUR_HAIFU_TANKA, the JUR-based stored
                ' price.
                SQL.AppendLine(" (CASE WHEN SB.JUR = 0 THEN SB.JUR_HAIFU_TANKA ELSE ")
                SQL.AppendLine(" ISNULL((SB.ZEIOFF + SB.HAIFU_KIN) / NULLIF(SB.JUR,0) ,0) ")
                SQL.AppendLine(" END)  ")
            Else
                SQL.AppendLine(" SB.JUR_HAIFU_TANKA  ")
            End If

            SQL.AppendLine("FROM")
            SQL.AppendLine(" WC30_ZAIKO AS WK ")
            SQL.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")
            SQL.AppendLine(" SB.LINE_NO = WK.LSR_LINE_NO AND ")
            SQL.AppendLine(" SB.DATA_NO = WK.LSR_DATA_NO AND ")
            SQL.AppendLine(" SB.KAISYA_CD = WK.KAISYA_CD ")
            SQL.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
            SQL.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
            SQL.AppendLine("  SH.KAISYA_CD = SB.KAISYA_CD ")
            SQL.AppendLine("WHERE")
            ' Limits the update to LastSir rows; other methods get their price from master columns
            ' in MakeWK_ZaikoTanka.
            SQL.AppendLine(" WK.TANA_HOU = " & genmTanaHou.LastSir & " AND")
            SQL.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最終仕入単価の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrTanka = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの単価の更新
    Private Function MakeWK_ZaikoTanka(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_ZaikoTanka = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' TANKA is taken from the SUR-based price columns when ZAI_TANKA_FL is 'P', and from
            ' the JUR-based columns otherwise. Within each branch TANA_HOU picks the source, and a
            ' TANA_HOU not listed yields NULL because the inner CASE has no ELSE.
            SQL.AppendLine("UPDATE WC30_ZAIKO SET TANKA = ")
            SQL.AppendLine("( CASE ZAI_TANKA_FL ")
            SQL.AppendLine("WHEN 'P' THEN ")
            SQL.AppendLine("	( ")
            SQL.AppendLine("	CASE TANA_HOU ")
            SQL.AppendLine("	WHEN " & genmTanaHou.StandardCost & "  THEN HGEN_TNK_NUKI ")
            SQL.AppendLine("	WHEN " & genmTanaHou.ZaikoTnk & "  THEN ZAIKO_TNK_NUKI ")
            ' Only an LSR_TANKA of exactly 0 falls back to HSIR_TNK_NUKI. Example: LastSir with
            ' 'P', LSR_TANKA 0 and HSIR_TNK_NUKI 250 gives TANKA 250.
            SQL.AppendLine("	WHEN " & genmTanaHou.LastSir & "  THEN CASE LSR_TANKA WHEN 0 THEN HSIR_TNK_NUKI ELSE LSR_TANKA END ")
            ' SoukoMovingAvg rows get price 0; their amount is not recomputed from it.
            SQL.AppendLine("	WHEN " & genmTanaHou.SoukoMovingAvg & " THEN 0 ")
            SQL.AppendLine("	END ")
            SQL.AppendLine("	) ")
            SQL.AppendLine("ELSE ")
            SQL.AppendLine("	( ")
            SQL.AppendLine("	CASE TANA_HOU ")
            SQL.AppendLine("	WHEN " & genmTanaHou.StandardCost & "  THEN HGEN_JUR_TNK_NUKI ")
            SQL.AppendLine("	WHEN " & genmTanaHou.ZaikoTnk & "  THEN ZAIKO_JUR_TNK_NUKI ")
            ' Same fallback for the JUR price: 0 in LSR_JUR_TANKA falls back to HSIR_JUR_TNK_NUKI.
            SQL.AppendLine("	WHEN " & genmTanaHou.LastSir & "  THEN CASE LSR_JUR_TANKA WHEN 0 THEN HSIR_JUR_TNK_NUKI ELSE LSR_JUR_TANKA END ")
            SQL.AppendLine("	WHEN " & genmTanaHou.SoukoMovingAvg & " THEN 0 ")
            SQL.AppendLine("	END ")
            SQL.AppendLine("	) ")
            SQL.AppendLine("END ) ")
            SQL.AppendLine("WHERE ")
            SQL.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの単価の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_ZaikoTanka = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫ワークの残高金額の更新
    Private Function MakeWK_ZanKin(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        MakeWK_ZanKin = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            SQL.Length = 0
            ' The amount is the quantity matching the price basis times TANKA, rounded to whole
            ' units. Example: 'P', ZAN_SUR 12.5 and TANKA 81 give 1012.5, which ROUND(...,0) turns
            ' into 1013.
            SQL.AppendLine("UPDATE WC30_ZAIKO SET")
            SQL.AppendLine(" ZAN_KIN  = ")
            SQL.AppendLine(" CASE ZAI_TANKA_FL ")
            SQL.AppendLine(" WHEN 'P' THEN ")
            SQL.AppendLine(" ROUND(ZAN_SUR * TANKA,0) ")
            SQL.AppendLine(" ELSE ")
            SQL.AppendLine(" ROUND(ZAN_JUR * TANKA,0) ")
            SQL.AppendLine(" END")
            SQL.AppendLine("WHERE")
            ' SoukoMovingAvg rows keep the movement amount summed in MakeWK_All.
            SQL.AppendLine(" TANA_HOU <> " & genmTanaHou.SoukoMovingAvg & " AND ")

            SQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの残高金額の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_ZanKin = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '通常商品の在庫集計
    Private Function GetZaikoNormal(ByRef PO_ErrMsg As String) As Integer

        GetZaikoNormal = -255
        Dim SQL As New System.Text.StringBuilder(128)
        Try
            PO_ErrMsg = ""

            SQL.Length = 0

            ' Reads the finished work rows. A row is dropped only when quantity, JUR quantity and
            ' amount are all 0, so a row with zero stock but a leftover amount is still carried
            ' forward.
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine("SOUKO_CD, ")
            SQL.AppendLine("HIN_CD, ")
            SQL.AppendLine("ZAN_SUR, ")
            SQL.AppendLine("ZAN_JUR, ")
            SQL.AppendLine("ZAN_KIN ")
            SQL.AppendLine("FROM WC30_ZAIKO ")
            SQL.AppendLine("WHERE  ")
            SQL.AppendLine("NOT (ZAN_SUR=0 AND ZAN_JUR=0 AND ZAN_KIN=0) AND ")
            SQL.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")


            ' ExecuteAdapter fills the "Normal" table of m_dsZaiko, which ReCreateZaikoZan walks.
            ' A negative result counts as failure. Lot items are absent because MakeWK_All
            ' excluded them.
            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsZaiko, "Normal") < 0 Then
                PO_ErrMsg = "通常商品の在庫集計に失敗しました"
                Exit Try
            End If

            GetZaikoNormal = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    'LOT商品の在庫集計
    Private Function GetZaikoLOT(ByRef PO_ErrMsg As String) As Integer

        GetZaikoLOT = -255
        Dim SQL As New System.Text.StringBuilder(128)
        Try
            PO_ErrMsg = ""

            SQL.Length = 0

            ' Lot totals come straight from R31_SOUKO_HIN, not from WC30_ZAIKO. Subquery A sums
            ' per warehouse, item, LOT_NO and LOT_RENBAN without rounding and without a zero
            ' filter. ZAN_KIN is the plain ZEIOFF sum.
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine("A.*, ")
            SQL.AppendLine("S.LOT_IN_YMD, ")
            SQL.AppendLine("S.KIKAKU, ")
            SQL.AppendLine("S.BIKOU, ")
            SQL.AppendLine("S.BIKOU2, ")
            SQL.AppendLine("S.TANI_NM, ")
            SQL.AppendLine("S.JUR_TANI_NM, ")
            SQL.AppendLine("S.LOT_GENTANKA, ")
            SQL.AppendLine("S.LOT_GENTANKA_JUR, ")
            SQL.AppendLine("S.SELL_BY_YMD ")
            SQL.AppendLine("FROM  ")
            SQL.AppendLine("( ")
            SQL.AppendLine("SELECT  ")
            SQL.AppendLine("R31.SOUKO_CD, ")
            SQL.AppendLine("R31.HIN_CD, ")
            SQL.AppendLine("R31.LOT_NO, ")
            SQL.AppendLine("R31.LOT_RENBAN, ")
            SQL.AppendLine("SUM(R31.SUR) AS ZAN_SUR, ")
            SQL.AppendLine("SUM(R31.JUR) AS ZAN_JUR, ")
            SQL.AppendLine("SUM(R31.ZEIOFF) AS ZAN_KIN ")
            SQL.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            SQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON  ")
            SQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND  ")
            SQL.AppendLine("M52.KAISYA_CD = R31.KAISYA_CD ")
            SQL.AppendLine("WHERE  ")
            ' Uses the same date basis and inclusive range as MakeWK_All, so normal and lot totals
            ' cover the same movements.
            If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                SQL.AppendLine("R31.INOUT_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SQL.AppendLine("R31.INOUT_YMD <= '" & m_DelSetlYmd & "' AND  ")
            Else
                SQL.AppendLine("R31.DEN_YMD >= '" & gunyZAIKO_KAISI_YMD & "' AND ")
                SQL.AppendLine("R31.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            End If
            ' Lot items are chosen by M52.LOT_FL here, while MakeWK_All excludes them by TANA_HOU.
            ' The WHERE test on M52 also drops items without a master row.
            SQL.AppendLine("M52.LOT_FL = " & genmLotFl.LOT & " AND  ")
            SQL.AppendLine("R31.KAISYA_CD ='" & gstrKaiCd & "' ")
            SQL.AppendLine("GROUP BY  ")
            SQL.AppendLine("R31.SOUKO_CD, ")
            SQL.AppendLine("R31.HIN_CD, ")
            SQL.AppendLine("R31.LOT_NO, ")
            SQL.AppendLine("R31.LOT_RENBAN ")
            SQL.AppendLine(") AS A ")
            SQL.AppendLine("LEFT JOIN  ")
            SQL.AppendLine("( ")
            ' Lot attributes come from any R31 row of the company with a non-blank LOT_IN_YMD,
            ' whatever its date. The join uses LOT_RENBAN alone, so each matching row yields one
            ' result row per A row.
            SQL.AppendLine("SELECT * FROM R31_SOUKO_HIN AS R31 WHERE LOT_IN_YMD <> '' AND KAISYA_CD ='" & gstrKaiCd & "' ")
            SQL.AppendLine(") AS S ON ")
            SQL.AppendLine("A.LOT_RENBAN = S.LOT_RENBAN ")

            ' Fills the "Lot" table that SetZaiko_LOT inserts from.
            If gcnnMain.ExecuteAdapter(SQL.ToString, m_dsZaiko, "Lot") < 0 Then
                PO_ErrMsg = "LOT商品の在庫集計に失敗しました"
                Exit Try
            End If

            GetZaikoLOT = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫開始日の更新
    Private Function SetZaikoKaisiYmd(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        SetZaikoKaisiYmd = -255
        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' Writes the cutoff m_DelSetlYmd as the value of the ZAIKO_KAISI_YMD setting in
            ' C15_UNYO. This runs after both totals are read, so this run's queries have already
            ' used the old start value.
            SQL.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = '" & m_DelSetlYmd & "' WHERE UNYO_KEY LIKE 'ZAIKO_KAISI_YMD' AND KAISYA_CD ='" & gstrKaiCd & "'")
            If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫開始日の更新に失敗しました"
                Exit Try
            End If

            SetZaikoKaisiYmd = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫残の再作成
    Private Function ReCreateZaikoZan(ByRef PO_ErrMsg As String) As Integer

        ' RR receives RunSql's result as a Com01Err value, so lock and key errors can be told
        ' apart.
        Dim RR As Com01Def.Com01Err
        Dim SQL As New System.Text.StringBuilder(128)

        ReCreateZaikoZan = -255

        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' Deletes the company's balance rows, identified by DATA_NO 0 and empty DENKU_CD. Both
            ' insert loops write these same markers, so lot balance rows are removed here as well,
            ' and SetZaiko_LOT does no delete of its own.
            SQL.AppendLine("DELETE FROM R31_SOUKO_HIN WHERE DEN_BNR_CD = 0 AND DATA_NO = 0 AND DENKU_CD ='' AND  KAISYA_CD ='" & gstrKaiCd & "'")
            RR = gcnnMain.RunSql(SQL.ToString, 0)
            ' Only a negative result is failure here, unlike the earlier steps that reject any
            ' non-zero value.
            If RR < 0 Then
                If RR = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末または自端末で処理中のため、既存在庫登録データの削除に失敗しました。"
                Else
                    PO_ErrMsg = "既存在庫登録データの削除に失敗しました。"
                End If
                Exit Try
            End If

            ' One INSERT per "Normal" row. LOT_RENBAN 0 and empty LOT_NO mark a non-lot row.
            ' DEN_YMD and INOUT_YMD are both the cutoff, so the row lies on the cutoff date under
            ' either date basis.
            For i As Integer = 0 To m_dsZaiko.Tables("Normal").Rows.Count - 1
                Dim mRow As DataRow = m_dsZaiko.Tables("Normal").Rows(i)

                SQL.Length = 0
                SQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                SQL.AppendLine(" KAISYA_CD, ")
                SQL.AppendLine(" SOUKO_CD, ")
                SQL.AppendLine(" HIN_CD, ")
                SQL.AppendLine(" LOT_RENBAN, ")
                SQL.AppendLine(" LOT_NO, ")
                SQL.AppendLine(" DEN_YMD, ")
                SQL.AppendLine(" INOUT_YMD, ")
                SQL.AppendLine(" DEN_BNR_CD, ")
                SQL.AppendLine(" DATA_NO, ")
                SQL.AppendLine(" DENKU_CD, ")
                SQL.AppendLine(" SUR, ")
                SQL.AppendLine(" JUR, ")
                SQL.AppendLine(" ZEIOFF, ")
                SQL.AppendLine(" LOT_IN_YMD, ")
                SQL.AppendLine(" KIKAKU, ")
                SQL.AppendLine(" BIKOU, ")
                SQL.AppendLine(" BIKOU2, ")
                SQL.AppendLine(" TANI_NM, ")
                SQL.AppendLine(" JUR_TANI_NM, ")
                SQL.AppendLine(" SELL_BY_YMD, ")
                SQL.AppendLine(" LOT_GENTANKA, ")
                SQL.AppendLine(" LOT_GENTANKA_JUR, ")
                SQL.AppendLine(" TRK_YMD, ")
                SQL.AppendLine(" MNT_YMD, ")
                SQL.AppendLine(" INPMAN, ")
                SQL.AppendLine(" CNTER ")
                SQL.AppendLine(") VALUES (")
                SQL.AppendLine(" '" & gstrKaiCd & "', ")
                ' Codes are trimmed, and single quotes are doubled so they stay inside the SQL
                ' string literal.
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("SOUKO_CD")).Trim, "'", "''") & "' , ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("HIN_CD")).Trim, "'", "''") & "' , ")
                SQL.AppendLine(" 0, ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '" & m_DelSetlYmd & "' , ")
                SQL.AppendLine(" '" & m_DelSetlYmd & "' , ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" 0, ")
                SQL.AppendLine(" '', ")

                ' Totals are written as decimal literals taken from the DataSet row.
                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_SUR")) & ", ")
                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_JUR")) & ", ")
                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_KIN")) & ", ")

                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" 0, ")
                SQL.AppendLine(" 0, ")
                ' Server time is fetched separately for TRK_YMD and MNT_YMD.
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                SQL.AppendLine(" '" & gstrInpMan & "' , ")
                SQL.AppendLine(" 0 ")
                SQL.AppendLine(")")

                RR = gcnnMain.RunSql(SQL.ToString, 0)
                If RR < 0 Then
                    ' PrKeyErr means a row with the same key already exists, so the loop stops at
                    ' that row. Rows inserted before it remain.
                    If RR = Com01Def.Com01Err.PrKeyErr Then
                        PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    ElseIf RR = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    Else
                        PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                    End If
                    Exit Try
                End If
            Next i

            ReCreateZaikoZan = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    '在庫残LOT名称の作成
    Private Function SetZaiko_LOT(ByRef PO_ErrMsg As String) As Integer

        Dim RR As Com01Def.Com01Err
        Dim SQL As New System.Text.StringBuilder(128)

        SetZaiko_LOT = -255
        Try
            PO_ErrMsg = ""

            ' Inserts lot balance rows with the same layout as ReCreateZaikoZan. Here the lot
            ' keys, totals and attributes come from the "Lot" table rather than fixed blanks.
            For i As Integer = 0 To m_dsZaiko.Tables("Lot").Rows.Count - 1
                Dim mRow As DataRow = m_dsZaiko.Tables("Lot").Rows(i)

                SQL.Length = 0
                SQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                SQL.AppendLine(" KAISYA_CD, ")
                SQL.AppendLine(" SOUKO_CD, ")
                SQL.AppendLine(" HIN_CD, ")
                SQL.AppendLine(" LOT_RENBAN, ")
                SQL.AppendLine(" LOT_NO, ")
                SQL.AppendLine(" DEN_YMD, ")
                SQL.AppendLine(" INOUT_YMD, ")
                SQL.AppendLine(" DEN_BNR_CD, ")
                SQL.AppendLine(" DATA_NO, ")
                SQL.AppendLine(" DENKU_CD, ")
                SQL.AppendLine(" SUR, ")
                SQL.AppendLine(" JUR, ")
                SQL.AppendLine(" ZEIOFF, ")
                SQL.AppendLine(" LOT_IN_YMD, ")
                SQL.AppendLine(" KIKAKU, ")
                SQL.AppendLine(" BIKOU, ")
                SQL.AppendLine(" BIKOU2, ")
                SQL.AppendLine(" TANI_NM, ")
                SQL.AppendLine(" JUR_TANI_NM, ")
                SQL.AppendLine(" LOT_GENTANKA, ")
                SQL.AppendLine(" LOT_GENTANKA_JUR, ")
                SQL.AppendLine(" SELL_BY_YMD, ")
                SQL.AppendLine(" TRK_YMD, ")
                SQL.AppendLine(" MNT_YMD, ")
                SQL.AppendLine(" INPMAN, ")
                SQL.AppendLine(" CNTER ")
                SQL.AppendLine(") VALUES (")
                SQL.AppendLine(" '" & gstrKaiCd & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("SOUKO_CD")).Trim, "'", "''") & "' , ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("HIN_CD")).Trim, "'", "''") & "' , ")
                ' LOT_RENBAN is written as an integer; LOT_NO is written untrimmed, while
                ' warehouse and item codes are trimmed.
                SQL.AppendLine(" " & CInt(mRow.Item("LOT_RENBAN")) & ", ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("LOT_NO")), "'", "''") & "', ")
                SQL.AppendLine(" '" & m_DelSetlYmd & "' , ")
                SQL.AppendLine(" '" & m_DelSetlYmd & "' , ")
                SQL.AppendLine(" '', ")
                SQL.AppendLine(" 0, ")
                SQL.AppendLine(" '', ")

                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_SUR")) & ", ")
                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_JUR")) & ", ")
                ' For lots, ZAN_KIN is the raw ZEIOFF sum from GetZaikoLOT, not a quantity times
                ' price.
                SQL.AppendLine(" " & CDec(mRow.Item("ZAN_KIN")) & ", ")

                ' Lot attributes are copied from the matched R31 row found in GetZaikoLOT, with
                ' single quotes doubled.
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("LOT_IN_YMD")), "'", "''") & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("KIKAKU")), "'", "''") & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("BIKOU")), "'", "''") & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("BIKOU2")), "'", "''") & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("TANI_NM")), "'", "''") & "', ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("JUR_TANI_NM")), "'", "''") & "', ")
                ' LOT_GENTANKA and LOT_GENTANKA_JUR are written as decimal literals.
                SQL.AppendLine(" " & CDec(mRow.Item("LOT_GENTANKA")) & ", ")
                SQL.AppendLine(" " & CDec(mRow.Item("LOT_GENTANKA_JUR")) & ", ")
                SQL.AppendLine(" '" & Replace(CStr(mRow.Item("SELL_BY_YMD")), "'", "''") & "', ")
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                SQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                SQL.AppendLine(" '" & gstrInpMan & "' , ")
                SQL.AppendLine(" 0 ")
                SQL.AppendLine(")")

                RR = gcnnMain.RunSql(SQL.ToString, 0)
                If RR < 0 Then
                    If RR = Com01Def.Com01Err.PrKeyErr Then
                        PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    ElseIf RR = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    Else
                        PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                    End If
                    Exit Try
                End If
            Next i

            SetZaiko_LOT = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Makes two passes. Pass 0 updates HSIR_TNK_NUKI from LSR_TANKA, and pass 1 updates
    ''' HSIR_JUR_TNK_NUKI from LSR_JUR_TANKA. Candidates are LastSir items of the company that have
    ''' no D32_SIR_BD line, priced from WC30_ZAIKO. Every M52 row of the company is in the UPDATE,
    ''' and ISNULL keeps the current value where no candidate price matches. Returns 0 after both
    ''' passes, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function UpdateM52_HSIR_TNK(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder(128)

        UpdateM52_HSIR_TNK = -255
        Try
            PO_ErrMsg = ""
            For idx As Integer = 0 To 1
                SQL.Length = 0
                SQL.AppendLine("UPDATE M52_HIN SET ")
                If idx = 0 Then
                    SQL.AppendLine("HSIR_TNK_NUKI = ISNULL(TNK.LSR_TANKA,HSIR_TNK_NUKI) ")
                Else
                    SQL.AppendLine("HSIR_JUR_TNK_NUKI = ISNULL(TNK.LSR_JUR_TANKA,HSIR_JUR_TNK_NUKI) ")
                End If
                SQL.AppendLine("FROM M52_HIN AS M52 ")
                SQL.AppendLine("LEFT JOIN ")
                SQL.AppendLine("( ")
                SQL.AppendLine("SELECT  ")
                SQL.AppendLine("TNK.HIN_CD, ")
                If idx = 0 Then
                    SQL.AppendLine("TNK.LSR_TANKA ")
                Else
                    SQL.AppendLine("TNK.LSR_JUR_TANKA ")
                End If
                SQL.AppendLine("FROM  ")
                SQL.AppendLine("( ")
                SQL.AppendLine("SELECT  ")
                SQL.AppendLine("M.HIN_CD, ")
                If idx = 0 Then
                    ' Items without a work row get 0 here, which the <> 0 filter below then
                    ' removes.
                    SQL.AppendLine("ISNULL(WK.LSR_TANKA,0) AS LSR_TANKA ")
                Else
                    SQL.AppendLine("ISNULL(WK.LSR_JUR_TANKA,0) AS LSR_JUR_TANKA ")
                End If
                SQL.AppendLine("FROM ")
                SQL.AppendLine("( ")
                SQL.AppendLine("SELECT  ")
                SQL.AppendLine("HIN_CD ")
                SQL.AppendLine("FROM ")
                SQL.AppendLine("( ")
                SQL.AppendLine("SELECT  ")
                SQL.AppendLine("M52.HIN_CD, ")
                ' The left join with a NULL D32 code finds items that never appear on a purchase
                ' line.
                SQL.AppendLine("D32.HIN_CD AS D32_HIN_CD ")
                SQL.AppendLine("FROM M52_HIN AS M52 ")
                SQL.AppendLine("LEFT JOIN D32_SIR_BD AS D32 ON ")
                SQL.AppendLine("D32.HIN_CD = M52.HIN_CD AND ")
                SQL.AppendLine("D32.KAISYA_CD = M52.KAISYA_CD ")
                SQL.AppendLine("WHERE  ")
                SQL.AppendLine("M52.TANA_HOU = " & genmTanaHou.LastSir & " AND  ")
                SQL.AppendLine("M52.KAISYA_CD ='" & gstrKaiCd & "' ")
                SQL.AppendLine(") AS A ")
                SQL.AppendLine("WHERE  ")
                ' Only LastSir items with no D32_SIR_BD line at all are candidates.
                SQL.AppendLine("A.D32_HIN_CD IS NULL ")
                SQL.AppendLine(") AS M ")
                SQL.AppendLine("LEFT JOIN ")
                SQL.AppendLine("( ")
                ' DISTINCT collapses an item's warehouse rows that carry the same prices into one
                ' row.
                SQL.AppendLine("SELECT DISTINCT HIN_CD,LSR_TANKA,LSR_JUR_TANKA FROM WC30_ZAIKO WHERE KAISYA_CD ='" & gstrKaiCd & "' ")
                SQL.AppendLine(") AS WK ON ")
                SQL.AppendLine("WK.HIN_CD =M.HIN_CD ")
                SQL.AppendLine(") AS TNK ")
                SQL.AppendLine("WHERE  ")
                ' Zero prices are excluded, so the master price is never overwritten with 0.
                If idx = 0 Then
                    SQL.AppendLine("TNK.LSR_TANKA<>0  ")
                Else
                    SQL.AppendLine("TNK.LSR_JUR_TANKA<>0  ")
                End If
                SQL.AppendLine(") AS TNK ON ")
                SQL.AppendLine("TNK.HIN_CD =M52.HIN_CD ")
                SQL.AppendLine("WHERE  ")
                SQL.AppendLine("M52.KAISYA_CD='" & gstrKaiCd & "' ")

                ' A failure in pass 0 stops before pass 1, leaving the JUR price unchanged.
                If gcnnMain.RunSql(SQL.ToString, 0) <> 0 Then
                    PO_ErrMsg = "標準仕入単価の更新に失敗しました"
                    Exit Try
                End If
            Next

            UpdateM52_HSIR_TNK = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

End Module
