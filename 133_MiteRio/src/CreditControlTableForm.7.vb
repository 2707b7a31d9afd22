' Builds and runs the SQL behind a credit-control listing, working through the WLU52_YOSIN work
' table for the current company (FK01.gstrKaiCd) and terminal (FK01.gstrTanmatu). SQL_GetMaeuke_I
' or SQL_GetMaeuke_C overwrites MAEUKE_KIN in work rows that already exist. Each one embeds the
' per-customer balance query from MakeSql_TokskMaeZan several times as the derived table M63.
' SQL_GetWLU52_YOSIN then reads the work table and the filtered customer master into _dataSet, and
' SQL_GetKijitu loads M80_KIJITU there too. The form's text boxes, combo boxes and check boxes
' supply every filter, so their values at call time decide the SQL.
Imports GrapeCity.Win.Editors

Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

#Region "メンバー変数"
    'DataSet
    'データテーブル
    'データテーブル

    Private Function SQL_GetMaeuke_I(ByRef PO_ErrMsg As String) As Integer
        ' Builds one UPDATE ... FROM that sets MAEUKE_KIN per SEQSK_CD. The value is the opening
        ' balance plus movements dated after each customer's balance date, up to the date in
        ' txtDenDay. Only work rows for this company and terminal that match a row of the
        ' aggregate A change; other rows keep their value.
        Dim Sbr_SQL As New Text.StringBuilder
        ' Starts at -255 and is never reassigned, so every path returns -255; callers can tell a
        ' failure only from PO_ErrMsg being set.
        Dim lngESLT As Integer = -255


        Try

            'Sql文の作成
            With Sbr_SQL

                .AppendLine(" ")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" MAEUKE_KIN = A.MAEUKE_KIN  ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                ' Adds the three amount columns of the union Z per SEQSK_CD. Each branch puts 0 in
                ' the columns it doesn't feed, so a balance of 1000, sales of 200 and receipts of
                ' 50 give the rows (1000,0,0), (0,200,0) and (0,0,50), and MAEUKE_KIN becomes
                ' 1250.
                .AppendLine(" SUM(Z.ST_MAZN_KIN) + SUM(Z.MAE_KIN) + SUM(Z.NYU_KIN) AS MAEUKE_KIN, ")
                .AppendLine(" SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")

                '月次残高
                .AppendLine("( ")
                .AppendLine("SELECT ")
                ' This branch groups M63 with no join, so every customer in the derived table
                ' reaches A even without movements. A missing balance counts as 0 because of the
                ' ISNULL defaults in MakeSql_TokskMaeZan.
                .AppendLine(" ISNULL(SUM(M63.ST_MAZN_KIN), 0) AS ST_MAZN_KIN, ")
                .AppendLine(" 0 AS MAE_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD")


                .AppendLine("FROM ")
                ' MakeSql_TokskMaeZan runs once per branch, and each call reads the current range
                ' text boxes, so all copies match when built in one pass.
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" UNION ALL ")

                '売上入金（増減）
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_MAZN_KIN, ")
                ' Sums ZEIOFF plus IKKATUZEI where the sales header's TAX_PROC_FL is not 0. The
                ' next branch uses the same sum where that flag is 0, so the two branches split
                ' the rows by that flag.
                .AppendLine(" ISNULL((SUM(R14.ZEIOFF) + SUM(R14.IKKATUZEI)), 0) AS MAE_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")


                .AppendLine(" INNER JOIN R14_URINYUKNMAE AS R14 ON ")
                .AppendLine("  (M63.KAISYA_CD = R14.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R14.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R14.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R14.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R14.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R14.DENKU_CD = C06.DENKU_CD) ")

                .AppendLine("WHERE ")
                ' The concatenated numbers produce D11.TAX_PROC_FL <> 0 here, and two conditions
                ' later, because of the quotes, the string comparison C06.MUKE_FUGO = '-1'.
                .AppendLine(" D11.TAX_PROC_FL <> " & 0 & " AND ")
                ' Only movements strictly after the balance date and up to the entered date count.
                ' With no M63_SEQSK_ZAN row the date is eight spaces, which sort before digit date
                ' strings, so every row up to the entered date qualifies.
                .AppendLine(" R14.DEN_YMD > M63.ST_MAZN_YMD AND ")
                ' txtDenDay.Text passes through Com06.Com06_ForSql and is then quoted, so dates
                ' are compared as strings.
                .AppendLine(" R14.DEN_YMD <= '" & Com06.Com06_ForSql(txtDenDay.Text, False) & "' AND ")
                .AppendLine(" R14.KEIJO_FL = " & 1 & " AND ")
                .AppendLine(" C06.MUKE_FUGO = '" & -1 & "' AND ")
                .AppendLine(" C06.DENKU_CD <> '" & "689" & "' AND ")
                .AppendLine(" C06.GENKAKE_FL = " & 3 & " ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" UNION ALL ")

                '売上入金（外税）（増減）
                .AppendLine("( ")
                .AppendLine("SELECT ")
                ' UNION ALL takes column names from the first branch, so ST_URZN_KIN here and
                ' MAI_KIN in the last branch still land in ST_MAZN_KIN and MAE_KIN by position.
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                .AppendLine(" ISNULL((SUM(R14.ZEIOFF) + SUM(R14.IKKATUZEI)), 0) AS MAE_KIN, ")

                .AppendLine(" 0 AS NYU_KIN, ")

                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" INNER JOIN R14_URINYUKNMAE AS R14 ON ")
                .AppendLine("  (M63.KAISYA_CD = R14.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R14.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R14.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R14.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R14.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R14.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" D11.TAX_PROC_FL = " & 0 & " AND ")
                .AppendLine(" R14.DEN_YMD > M63.ST_MAZN_YMD AND ")
                .AppendLine(" R14.DEN_YMD <= '" & Com06.Com06_ForSql(txtDenDay.Text, False) & "' AND ")
                .AppendLine(" R14.KEIJO_FL = " & 1 & " AND ")
                .AppendLine(" C06.MUKE_FUGO = '" & -1 & "' AND")
                .AppendLine(" C06.DENKU_CD <> '" & "689" & "' AND ")
                .AppendLine(" C06.GENKAKE_FL = " & 3 & " ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")

                '先方前受金入金
                .AppendLine(" UNION ALL ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_MAZN_KIN, ")
                .AppendLine(" 0 AS MAI_KIN, ")
                ' Receipts add ZEIOFF plus ZEI and are limited to MUKE_FUGO '1' and the listed
                ' codes. This branch neither joins D11 nor tests KEIJO_FL.
                .AppendLine(" ISNULL((SUM(R14.ZEIOFF) + SUM(R14.ZEI)), 0) AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" INNER JOIN R14_URINYUKNMAE AS R14  ON ")
                .AppendLine("  (M63.KAISYA_CD = R14.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R14.SEQSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R14.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R14.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R14.DEN_YMD > M63.ST_MAZN_YMD AND ")
                .AppendLine(" R14.DEN_YMD <= '" & Com06.Com06_ForSql(txtDenDay.Text, False) & "' AND ")
                .AppendLine(" C06.MUKE_FUGO = '" & 1 & "' AND ")
                ' Produces the list ('689','680','681','682','683','684','687'). Code 689 is
                ' excluded by both sales branches and counted only here.
                .AppendLine(" C06.DENKU_CD IN ('" & "689" _
                                                 & "','" & "680" _
                                                 & "','" & "681" _
                                                 & "','" & "682" _
                                                 & "','" & "683" _
                                                 & "','" & "684" _
                                                 & "','" & "687" & "') ")
                .AppendLine(" GROUP BY  M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" ) AS Z ")
                ' A meets the work table on SEQSK_CD alone; the company and terminal conditions
                ' that follow choose which work rows may change.
                .AppendLine("GROUP BY SEQSK_CD ) AS A ON ")
                .AppendLine(" A.SEQSK_CD = WK.SEQSK_CD ")
                .AppendLine(" WHERE WK.KAISYA_CD='" & FK01.gstrKaiCd & "' ")
                .AppendLine(" AND WK.TANID = '" & FK01.gstrTanmatu & "'")
            End With

            'SQL実行
            '取得データを作業テーブルに挿入
            If FK01.gcnnMain.RunSql(Sbr_SQL.ToString, 0) < 0 Then
                ' A negative RunSql result counts as failure: the error text is set and Exit Try
                ' leaves the block.
                PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_MAE
                Exit Try
            End If
            Sbr_SQL.Length = 0
        Catch ex As Exception
            PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_MAE
            ' Frame 0 of a StackTrace built here is this function, so frame 1 is its caller;
            ' SetExceptionMsg receives that frame along with the exception.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, sf)
        End Try

        Return lngESLT

    End Function
    ''' <summary>
    ''' Performs the same MAEUKE_KIN update with three branches: sales are summed as ZEIOFF plus ZEI
    ''' with no TAX_PROC_FL split, and the receipt branch has no MUKE_FUGO condition. It also
    ''' returns -255 on every path and signals failure only through PO_ErrMsg.
    ''' </summary>
    Private Function SQL_GetMaeuke_C(ByRef PO_ErrMsg As String) As Integer
        Dim Sbr_SQL As New Text.StringBuilder
        Dim lngESLT As Integer = -255
        Try

            'Sql文の作成
            With Sbr_SQL

                .AppendLine(" ")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" MAEUKE_KIN = A.MAEUKE_KIN  ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine(" SUM(Z.ST_MAZN_KIN) + SUM(Z.MAE_KIN) + SUM(Z.NYU_KIN) AS MAEUKE_KIN, ")
                .AppendLine(" SEQSK_CD ")

                .AppendLine("FROM ")
                .AppendLine(" ( ")

                '月次残高
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" ISNULL(SUM(M63.ST_MAZN_KIN), 0) AS ST_MAZN_KIN, ")
                .AppendLine(" 0 AS MAE_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD")


                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" UNION ALL ")

                '売上入金（増減）
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_MAZN_KIN, ")
                ' Although nothing tests TAX_PROC_FL here, the inner join to D11_URI_HD still
                ' drops R14 rows that have no matching sales header.
                .AppendLine(" ISNULL((SUM(R14.ZEIOFF) + SUM(R14.ZEI)), 0) AS MAE_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" INNER JOIN R14_URINYUKNMAE AS R14 ON ")
                .AppendLine("  (M63.KAISYA_CD = R14.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R14.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R14.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R14.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R14.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R14.DENKU_CD = C06.DENKU_CD) ")

                .AppendLine("WHERE ")
                .AppendLine(" R14.DEN_YMD > M63.ST_MAZN_YMD AND ")
                .AppendLine(" R14.DEN_YMD <= '" & Com06.Com06_ForSql(txtDenDay.Text, False) & "' AND ")
                .AppendLine(" R14.KEIJO_FL = " & 1 & " AND ")
                .AppendLine(" C06.MUKE_FUGO = '" & -1 & "' AND ")
                .AppendLine(" C06.DENKU_CD <> '" & "689" & "' AND ")
                .AppendLine(" C06.GENKAKE_FL = " & 3 & " ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")

                '先方前受金入金
                .AppendLine(" UNION ALL ")
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_MAZN_KIN, ")
                .AppendLine(" 0 AS MAE_KIN, ")
                .AppendLine(" ISNULL((SUM(R14.ZEIOFF) + SUM(R14.ZEI)), 0) AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" & MakeSql_TokskMaeZan() & ") AS M63 ")

                .AppendLine(" INNER JOIN R14_URINYUKNMAE AS R14 ON ")
                .AppendLine("  (M63.KAISYA_CD = R14.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R14.SEQSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R14.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R14.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R14.DEN_YMD > M63.ST_MAZN_YMD AND ")
                .AppendLine(" R14.DEN_YMD <= '" & Com06.Com06_ForSql(txtDenDay.Text, False) & "' AND ")

                ' With no MUKE_FUGO filter, any R14 row carrying one of these seven codes counts
                ' as a receipt, whatever the sign of its slip type.
                .AppendLine(" C06.DENKU_CD IN ('" & "689" _
                                                 & "','" & "680" _
                                                 & "','" & "681" _
                                                 & "','" & "682" _
                                                 & "','" & "683" _
                                                 & "','" & "684" _
                                                 & "','" & "687" & "') ")


                .AppendLine(" GROUP BY  M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" ) AS Z ")


                .AppendLine("GROUP BY SEQSK_CD ) AS A ON ")
                .AppendLine(" A.SEQSK_CD = WK.SEQSK_CD ")

                .AppendLine(" WHERE WK.KAISYA_CD='" & FK01.gstrKaiCd & "' ")
                .AppendLine(" AND WK.TANID = '" & FK01.gstrTanmatu & "'")
            End With

            'SQL実行
            '取得データを作業テーブルに挿入
            If FK01.gcnnMain.RunSql(Sbr_SQL.ToString, 0) < 0 Then
                PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_MAE
                Exit Try
            End If
            Sbr_SQL.Length = 0
        Catch ex As Exception
            PO_ErrMsg = LU52_Const.ERROR_WLU_UPDATE_MAE
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(1)
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, sf)
        End Try

        Return lngESLT

    End Function

    ''' <summary>
    ''' Returns, without running it, a SELECT with one row per M32_TOKSK customer of the current
    ''' company whose SEQSK_CD equals its TOKSK_CD, left-joined to M63_SEQSK_ZAN for opening
    ''' balances. Callers embed it as M63. When no balance row exists, the dates become eight spaces
    ''' and the amounts 0.
    ''' </summary>
    Public Function MakeSql_TokskMaeZan() As String

        Dim Sbr_Sql As New Text.StringBuilder
        ' Needs a Toksk_Oya table in _dataSet before the call, since Tables returns Nothing for an
        ' unknown name and reading Rows would then throw.
        Dim blnToksk_Oya As Boolean = (_dataSet.Tables("Toksk_Oya").Rows.Count <> 0)

        With Sbr_Sql
            .Length = 0
            .AppendLine("SELECT ")
            .AppendLine(" M32.KAISYA_CD, M32.TOKSK_CD,M32.SEQSK_CD, ")
            .AppendLine(" ISNULL(M63.ST_MAZN_YMD, SPACE(8)) AS ST_MAZN_YMD, ")
            .AppendLine(" ISNULL(M63.ST_MAZN_KIN, 0) AS ST_MAZN_KIN, ")
            .AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")
            .AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN ")
            .AppendLine("FROM ")
            .AppendLine(" M32_TOKSK AS M32 ")
            ' M32.TOKSK_CD is matched to M63.SEQSK_CD. Only rows with SEQSK_CD equal to TOKSK_CD
            ' pass the filter, so either code works as the key.
            .AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            .AppendLine("  (M32.KAISYA_CD = M63.KAISYA_CD AND ")
            .AppendLine("   M32.TOKSK_CD = M63.SEQSK_CD) ")
            .AppendLine("WHERE ")

            ' Each optional bound ends in AND and the two fixed conditions always follow, so the
            ' WHERE clause stays valid when a box is empty. For example, a From of 100 with an
            ' empty To yields M32.SEQSK_CD>='100' AND M32.SEQSK_CD = M32.TOKSK_CD AND the company
            ' test.
            If txtSeqskCd_Fr.Text <> "" Then
                .AppendLine("M32.SEQSK_CD>='" & Com06.Com06_ForSql(txtSeqskCd_Fr.Text, False) & "' AND")
            End If

            If txtSeqskCd_To.Text <> "" Then
                .AppendLine("M32.SEQSK_CD<='" & Com06.Com06_ForSql(txtSeqskCd_To.Text, False) & "' AND")
            End If


            .AppendLine(" M32.SEQSK_CD = M32.TOKSK_CD AND")
            .AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

        End With


        Return Sbr_Sql.ToString

    End Function
    ''' <summary>
    ''' Loads every M80_KIJITU row of the current company into the KijituChg table of _dataSet,
    ''' ordered by KIJITU_MAE; it also returns -255 on every path.
    ''' </summary>
    Private Function SQL_GetKijitu(ByRef PO_ErrMsg As String) As Integer
        Dim Sbr_SQL As New Text.StringBuilder
        Dim lngESLT As Integer = -255

        Try
            With Sbr_SQL
                ' AppendFormat gets no arguments here, yet it still parses each text as a format
                ' string, so a brace in gstrKaiCd would raise FormatException, which the Catch
                ' reports.
                .AppendFormat(vbCrLf)
                .AppendFormat("SELECT " & vbCrLf)
                .AppendFormat("KAISYA_CD " & vbCrLf)
                .AppendFormat(",KIJITU_MAE " & vbCrLf)
                .AppendFormat(",KIJITU_ATO " & vbCrLf)
                .AppendFormat("FROM M80_KIJITU " & vbCrLf)
                .AppendFormat("WHERE " & vbCrLf)

                .AppendFormat("KAISYA_CD = '" & FK01.gstrKaiCd & "' " & vbCrLf)

                .AppendFormat("ORDER BY KIJITU_MAE ")

            End With

            ' A negative ExecuteAdapter result sets ERROR_KIJITU. When an exception is caught
            ' instead, PO_ErrMsg keeps its old value and only SetExceptionMsg reports the problem.
            If FK01.gcnnMain.ExecuteAdapter(Sbr_SQL.ToString, _dataSet, "KijituChg") < 0 Then
                PO_ErrMsg = LU52_Const.ERROR_KIJITU
                Exit Try

            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(1)

            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, sf)
        End Try

        Return lngESLT

    End Function
    ''' <summary>
    ''' Reads the work rows for this company and terminal into WorkTable, adding each customer's
    ''' TOKSK_RM, then loads the filtered customer list into TokskCd. Calling it after the
    ''' MAEUKE_KIN update is what puts those amounts in WorkTable.
    ''' </summary>
    Private Function SQL_GetWLU52_YOSIN(ByRef PO_ErrMsg As String) As Integer
        Dim Sbr_SQL As New Text.StringBuilder
        Dim Sbr_SQLTok As New Text.StringBuilder
        Dim lngESLT As Integer = -255
        Try
            'SQL-作成
            With Sbr_SQL
                .AppendLine("SELECT ")
                .AppendLine("WK.SEQSK_CD, ")
                .AppendLine("WK.TOKSK_KBN1, ")
                ' The company test sits in the LEFT JOIN condition, not in WHERE, so a work row
                ' with no matching customer is kept and gets an empty TOKSK_RM.
                .AppendLine("ISNULL(M32.TOKSK_RM, '') AS TOKSK_RM, ")
                .AppendLine("WK.YSN_T_DAY, ")
                .AppendLine("WK.YSN_R_DAY, ")
                .AppendLine("WK.YSN_T_GAK, ")
                .AppendLine("WK.YSN_R_GAK, ")
                .AppendLine("URIKAKE_KIN, ")
                .AppendLine("UKETE_KIN, ")
                .AppendLine("KAIKAKE_KIN, ")
                .AppendLine("SITE_KIN, ")
                .AppendLine("MAEUKE_KIN, ")
                .AppendLine("UKETE_0, ")
                .AppendLine("UKETE_1, ")
                .AppendLine("UKETE_2, ")
                .AppendLine("UKETE_3, ")
                .AppendLine("UKETE_4, ")
                .AppendLine("UKETE_5, ")
                .AppendLine("UKETE_6, ")
                .AppendLine("UKETE_7, ")
                .AppendLine("UKETE_AFTER")
                .AppendLine("FROM ")
                .AppendLine(" WLU52_YOSIN AS WK ")
                .AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
                .AppendLine(" M32.TOKSK_CD = WK.SEQSK_CD AND ")
                .AppendLine(" M32.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                .AppendLine("WHERE ")
                .AppendLine("TANID = '" & FK01.gstrTanmatu & "' AND")
                .AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "'")

                ' The zero-row filters apply only when the output type is at index 1; at any other
                ' index both check boxes are ignored.
                If cboSyutuType.SelectedIndex = 1 Then
                    ' The nesting amounts to two independent filters, and with both boxes checked
                    ' a row must pass both. For example, a row with no limits but URIKAKE_KIN 500
                    ' is dropped when ChkYosin_Zero is checked and kept when only ChkSai_Zero is
                    ' checked.
                    If ChkYosin_Zero.Checked = True Then
                        .AppendLine("AND ")
                        .AppendLine("(")
                        .AppendLine("YSN_T_GAK <> 0 ")
                        ' SQL Server ignores trailing spaces when comparing strings, so a day made
                        ' only of spaces also counts as blank here.
                        .AppendLine("OR YSN_T_DAY <> ' '")
                        .AppendLine("OR YSN_R_GAK <> 0 ")
                        .AppendLine("OR YSN_R_DAY <> ' ' ")
                        .AppendLine(")")

                        If ChkSai_Zero.Checked = True Then

                            .AppendLine("AND ")
                            .AppendLine("(")
                            ' MAEUKE_KIN is not part of this test, so a row whose only nonzero
                            ' amount is MAEUKE_KIN is dropped.
                            .AppendLine("URIKAKE_KIN <> 0 ")
                            .AppendLine("OR KAIKAKE_KIN <> 0 ")
                            .AppendLine("OR UKETE_KIN <> 0 ")
                            .AppendLine("OR SITE_KIN <> 0  ")
                            .AppendLine(")")

                        End If

                    Else

                        If ChkSai_Zero.Checked = True Then
                            .AppendLine("AND ")
                            .AppendLine("(")
                            .AppendLine("URIKAKE_KIN <> 0 ")
                            .AppendLine("OR KAIKAKE_KIN <> 0 ")
                            .AppendLine("OR UKETE_KIN <> 0 ")
                            .AppendLine("OR SITE_KIN <> 0")
                            .AppendLine(")")


                        End If

                    End If
                End If
                .AppendLine("ORDER BY SEQSK_CD")

            End With
            ' Every optional range, classification and business condition ends in AND, and the
            ' fixed KAISYA_CD condition closes the WHERE clause, so any mix of empty boxes still
            ' forms valid SQL.
            With Sbr_SQLTok
                .AppendLine("")
                .AppendLine("SELECT ")
                .AppendLine(" KAISYA_CD, ")
                .AppendLine(" TOKSK_RM, ")
                .AppendLine(" SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" M32_TOKSK ")
                .AppendLine("WHERE ")

                If txtSeqskCd_Fr.Text <> "" Then
                    .AppendLine(" SEQSK_CD >= '" & Com06.Com06_ForSql(txtSeqskCd_Fr.Text, False) & "' AND ")
                End If

                If txtSeqskCd_To.Text <> "" Then
                    .AppendLine(" SEQSK_CD <= '" & Com06.Com06_ForSql(txtSeqskCd_To.Text, False) & "' AND ")

                End If

                If txtTokskKbn1.Text <> "" Then
                    .AppendLine(" TOKSK_KBN1 = '" & Com06.Com06_ForSql(txtTokskKbn1.Text, False) & "' AND ")
                End If

                If txtTokskKbn2.Text <> "" Then
                    .AppendLine(" TOKSK_KBN2 = '" & Com06.Com06_ForSql(txtTokskKbn2.Text, False) & "' AND ")

                End If

                If txtTokskKbn3.Text <> "" Then
                    .AppendLine(" TOKSK_KBN3 = '" & Com06.Com06_ForSql(txtTokskKbn3.Text, False) & "' AND ")

                End If

                If txtTokskKbn4.Text <> "" Then
                    .AppendLine(" TOKSK_KBN4 = '" & Com06.Com06_ForSql(txtTokskKbn4.Text, False) & "' AND ")

                End If

                If txtTokskKbn5.Text <> "" Then
                    .AppendLine(" TOKSK_KBN5 = '" & Com06.Com06_ForSql(txtTokskKbn5.Text, False) & "' AND ")

                End If

                If BusinessCombo.Text <> "" Then
                    ' Filters on the Tag of the selected item rather than the displayed text, and
                    ' adds the condition whenever the combo shows any text.
                    .AppendLine(" JIGYOU_CD= '" & CStr(BusinessCombo.SelectedItem.Tag) & "' AND")

                End If
                .AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                .AppendLine("ORDER BY TOKSK_CD")

            End With
            'SQL実行
            '取得データを作業テーブルに挿入
            If FK01.gcnnMain.ExecuteAdapter(Sbr_SQL.ToString, _dataSet, "WorkTable") < 0 Then
                ' If reading the work table fails, Exit Try also skips loading the customer list,
                ' so TokskCd is not refreshed.
                PO_ErrMsg = LU52_Const.ERROR_WLU_GET
                Exit Try

            End If

            'データセットに取引先を挿入
            If FK01.gcnnMain.ExecuteAdapter(Sbr_SQLTok.ToString, _dataSet, "TokskCd") < 0 Then
                PO_ErrMsg = LU52_Const.ERROR_WLU_GET
                Exit Try

            End If


        Catch ex As Exception
            PO_ErrMsg = LU52_Const.ERROR_WLU_GET
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(1)

            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, sf)
        End Try

        Return lngESLT

    End Function



#End Region

    ''' <summary>
    ''' Index 0 locks both zero-suppression check boxes and gives them the locked color, and any
    ''' other index enables them. Their checked state is left as it is, and SQL_GetWLU52_YOSIN reads
    ''' the boxes only at index 1.
    ''' </summary>
    Private Sub cboSyutuType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSyutuType.SelectedIndexChanged

        '出力形式が非対象以外はチェックボックス入力可
        If cboSyutuType.SelectedIndex = 0 Then
            ChkYosin_Zero.Enabled = False
            ChkYosin_Zero.BackColor = CtlDef.lockedBackColor
            ChkSai_Zero.Enabled = False
            ChkSai_Zero.BackColor = CtlDef.lockedBackColor
        Else
            ChkYosin_Zero.Enabled = True
            ChkYosin_Zero.BackColor = Color.Transparent
            ChkSai_Zero.Enabled = True
            ChkSai_Zero.BackColor = Color.Transparent

        End If

    End Sub
End Class
