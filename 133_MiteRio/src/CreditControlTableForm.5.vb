' Fills the per-terminal work table WLU52_YOSIN with receivable and received-note amounts for each
' billing code (SEQSK_CD) by running UPDATE ... FROM statements assembled as SQL text. The two
' receivable methods add three amounts per billing code and write the total into URIKAKE_KIN: the
' opening balance selected by MakeSql_TokskZan, sales slips dated after that balance up to
' txtDenDay, and payment slips in the same window. SQL_GetUkete calls SQL_GetKijitu, then sorts
' note amounts by due month into UKETE_0 to UKETE_6 and UKETE_AFTER, adjusting for rows in the
' KijituChg table, and finally totals them into UKETE_KIN. Every update is limited to the
' gstrKaiCd and gstrTanmatu rows, and because the joins are inner joins, only work rows that
' already exist are changed. Each method returns 0 on success, or -255 with an error message in
' PO_ErrMsg.
Imports System.Text
Imports MiteRio.LU52_Const
Imports common
Imports GrapeCity.Win.Editors
Imports VBReport.Component


Partial Public Class CreditControlTableForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Receivable variant that reads sales in two branches split on the header's D11.TAX_PROC_FL,
    ''' one for zero and one for nonzero, so each sales header falls into exactly one branch; both
    ''' branches take ZEIOFF plus IKKATUZEI as the amount.
    ''' </summary>
    Private Function SQL_GetUrikake_I(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        ' rtn stays -255 until the update has run, so both the early return and the exception path
        ' report failure.
        Dim rtn As Integer = -255

        Try
            '売掛金取得SQL
            With strSQL
                .AppendLine(" ")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" URIKAKE_KIN = A.URIKAKE_KIN  ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                ' Each UNION ALL branch returns one row per SEQSK_CD, with zeros in the two amount
                ' columns it does not own, so summing per SEQSK_CD merges the branches. For
                ' example, an opening balance of 100000, sales of 30000 and a stored payment sum
                ' of -20000 give 110000. The payment column is added as stored, not subtracted.
                .AppendLine(" SUM(Z.ST_URZN_KIN) + SUM(Z.URI_KIN) + SUM(Z.NYU_KIN) AS URIKAKE_KIN, ")
                .AppendLine(" SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")
                .AppendLine("( ")
                '得意先残高（売上残・売掛残）
                .AppendLine("SELECT ")
                .AppendLine(" ISNULL(SUM(M63.ST_URZN_KIN), 0) AS ST_URZN_KIN, ")
                .AppendLine(" 0 AS URI_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD")
                .AppendLine("FROM ")
                ' The M63 derived table is rebuilt by a separate MakeSql_TokskZan call in every
                ' branch, so the billing-code range from the text boxes filters each branch the
                ' same way.
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")
                '当月発生（売上１−課税区分=課税)
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                .AppendLine(" ISNULL((SUM(R11.ZEIOFF) + SUM(R11.IKKATUZEI)), 0) AS URI_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
                .AppendLine("  (M63.KAISYA_CD = R11.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R11.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R11.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R11.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                ' Branch for taxable headers; the next branch uses TAX_PROC_FL = 0 with otherwise
                ' identical conditions.
                .AppendLine(" D11.TAX_PROC_FL <> 0 AND ")
                ' Slip dates are compared as text: strictly after the opening-balance date and up
                ' to and including txtDenDay. A customer with no balance row gets SPACE(8) from
                ' MakeSql_TokskZan, which sorts before any digit string, so all of that customer's
                ' slips up to txtDenDay are counted.
                .AppendLine(" R11.DEN_YMD > M63.ST_URZN_YMD AND ")
                .AppendLine(" R11.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                .AppendLine(" R11.KEIJO_FL = 1 AND ")
                ' URIK_FUGO '1' together with GENKAKE_FL = 1 and KEIJO_FL = 1 selects the sales
                ' slips; the payment branch below uses URIK_FUGO '-1' instead.
                .AppendLine(" C06.URIK_FUGO = '1' AND ")
                .AppendLine(" C06.GENKAKE_FL = 1 ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")
                '当月発生（売上１−課税区分=非課税)
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                .AppendLine(" ISNULL((SUM(R11.ZEIOFF) + SUM(R11.IKKATUZEI)), 0) AS URI_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
                .AppendLine("  (M63.KAISYA_CD = R11.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R11.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R11.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R11.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" D11.TAX_PROC_FL = 0 AND ")
                .AppendLine(" R11.DEN_YMD > M63.ST_URZN_YMD AND ")
                .AppendLine(" R11.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                .AppendLine(" R11.KEIJO_FL = 1 AND ")
                .AppendLine(" C06.URIK_FUGO = '1' AND")
                .AppendLine(" C06.GENKAKE_FL = 1 ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")
                '入金
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                .AppendLine(" 0 AS URI_KIN, ")
                ' The payment branch has no D11 join and no KEIJO_FL condition, and its amount is
                ' ZEIOFF plus ZEI.
                .AppendLine(" ISNULL((SUM(R11.ZEIOFF) + SUM(R11.ZEI)), 0) AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
                .AppendLine("  (M63.KAISYA_CD = R11.KAISYA_CD AND ")
                .AppendLine("   M63.SEQSK_CD = R11.SEQSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R11.DEN_YMD > M63.ST_URZN_YMD AND ")
                .AppendLine(" R11.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                .AppendLine(" C06.URIK_FUGO = '-1'")
                .AppendLine(" GROUP BY  M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" ) AS Z ")
                .AppendLine("GROUP BY SEQSK_CD ) AS A ON ")
                .AppendLine(" A.SEQSK_CD = WK.SEQSK_CD ")
                ' Limiting the update to this company and this terminal keeps terminals that share
                ' the work table apart; work rows with no match in A keep their current
                ' URIKAKE_KIN.
                .AppendLine(" WHERE WK.KAISYA_CD='" & gstrKaiCd & "' ")
                .AppendLine(" AND WK.TANID = '" & gstrTanmatu & "'")

            End With

            '売掛金取得SQL
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = ERROR_WLU_UPDATE_URI
                Return rtn
            End If

            strSQL.Length = 0
            rtn = 0
        Catch ex As Exception
            ' Frame 1 is the caller's frame, and it is handed to SetExceptionMsg together with the
            ' exception.
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            PO_ErrMsg = ERROR_WLU_UPDATE_URI
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Same layout as SQL_GetUrikake_I, but with a single sales branch using ZEIOFF plus ZEI
    ''' whatever TAX_PROC_FL holds. It also joins R11.SEQSK_CD to M63.TOKSK_CD, which matches the
    ''' same values because MakeSql_TokskZan keeps only rows where TOKSK_CD equals SEQSK_CD.
    ''' </summary>
    Private Function SQL_GetUrikake_C(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim rtn As Integer = -255

        Try
            '売掛金取得SQL
            With strSQL
                .AppendLine(" ")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" URIKAKE_KIN = A.URIKAKE_KIN  ")
                .AppendLine("FROM ")
                .AppendLine("WLU52_YOSIN AS WK ")
                .AppendLine("INNER JOIN ")
                .AppendLine("(")
                .AppendLine("SELECT ")
                .AppendLine(" SUM(Z.ST_URZN_KIN) + SUM(Z.URI_KIN) + SUM(Z.NYU_KIN) AS URIKAKE_KIN, ")
                .AppendLine(" SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" ( ")
                .AppendLine("( ")
                '得意先残高（売上残・売掛残）
                .AppendLine("SELECT ")
                .AppendLine(" ISNULL(SUM(M63.ST_URZN_KIN), 0) AS ST_URZN_KIN, ")
                .AppendLine(" 0 AS URI_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")
                '当月発生（売上）
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                ' D11 is still inner-joined even though no D11 column is tested, so a sales row is
                ' counted only if it has a matching header.
                .AppendLine(" ISNULL((SUM(R11.ZEIOFF) + SUM(R11.ZEI)), 0) AS URI_KIN, ")
                .AppendLine(" 0 AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
                .AppendLine("  (M63.KAISYA_CD = R11.KAISYA_CD AND ")
                .AppendLine("   M63.TOKSK_CD = R11.SEQSK_CD) ")
                .AppendLine(" INNER JOIN D11_URI_HD AS D11 ON ")
                .AppendLine("  (R11.KAISYA_CD = D11.KAISYA_CD AND ")
                .AppendLine("   R11.DATA_NO = D11.DATA_NO) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R11.DEN_YMD > M63.ST_URZN_YMD AND ")
                .AppendLine(" R11.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                .AppendLine(" R11.KEIJO_FL = 1 AND ")
                .AppendLine(" C06.URIK_FUGO = '1' AND ")
                .AppendLine(" C06.GENKAKE_FL = 1 ")
                .AppendLine(" GROUP BY M63.SEQSK_CD ")
                .AppendLine(") ")
                .AppendLine(" UNION ALL ")
                '入金
                .AppendLine("( ")
                .AppendLine("SELECT ")
                .AppendLine(" 0 AS ST_URZN_KIN, ")
                .AppendLine(" 0 AS URI_KIN, ")
                .AppendLine(" ISNULL((SUM(R11.ZEIOFF) + SUM(R11.ZEI)), 0) AS NYU_KIN, ")
                .AppendLine(" M63.SEQSK_CD AS SEQSK_CD ")
                .AppendLine("FROM ")
                .AppendLine(" (" + MakeSql_TokskZan() + ") AS M63 ")
                .AppendLine(" INNER JOIN R11_URINYUKN AS R11 ON ")
                .AppendLine("  (M63.KAISYA_CD = R11.KAISYA_CD AND ")
                .AppendLine("   M63.TOKSK_CD = R11.SEQSK_CD) ")
                .AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
                .AppendLine("  (R11.KAISYA_CD = C06.KAISYA_CD AND ")
                .AppendLine("   R11.DENKU_CD = C06.DENKU_CD) ")
                .AppendLine("WHERE ")
                .AppendLine(" R11.DEN_YMD > M63.ST_URZN_YMD AND ")
                .AppendLine(" R11.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                .AppendLine(" C06.URIK_FUGO = '-1'")
                .AppendLine(" GROUP BY  M63.SEQSK_CD ")
                .AppendLine(") ")

                .AppendLine(" ) AS Z ")
                .AppendLine("GROUP BY SEQSK_CD ) AS A ON ")
                .AppendLine(" A.SEQSK_CD = WK.SEQSK_CD ")
                .AppendLine(" WHERE WK.KAISYA_CD='" & gstrKaiCd & "' ")
                .AppendLine(" AND WK.TANID = '" & gstrTanmatu & "'")

            End With

            '売掛金取得SQL
            If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                PO_ErrMsg = ERROR_WLU_UPDATE_URI
                Return rtn
            End If

            strSQL.Length = 0
            rtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            PO_ErrMsg = ERROR_WLU_UPDATE_URI
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Builds and returns a SELECT statement as text without running it; callers embed it as a
    ''' derived table. It returns one row per customer whose TOKSK_CD equals its SEQSK_CD in the
    ''' current company. The LEFT JOIN to the balance table gives customers with no balance row a 0
    ''' amount and SPACE(8) dates.
    ''' </summary>
    Public Function MakeSql_TokskZan() As String

        Dim strSQL As New StringBuilder
        Dim rowIndex As Integer

        rowIndex = _dataSet.Tables("Toksk_Oya").Rows.Count

        With strSQL
            .Length = 0
            .AppendLine("SELECT ")
            .AppendLine(" M32.KAISYA_CD, M32.TOKSK_CD,M32.SEQSK_CD, ")
            .AppendLine(" ISNULL(M63.ST_URZN_YMD, SPACE(8)) AS ST_URZN_YMD, ")
            .AppendLine(" ISNULL(M63.ST_URZN_KIN, 0) AS ST_URZN_KIN, ")
            .AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")
            .AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN ")
            .AppendLine("FROM ")
            .AppendLine(" M32_TOKSK AS M32 ")
            ' The balance table is keyed by the customer's TOKSK_CD, matched against M63.SEQSK_CD.
            .AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            .AppendLine("  (M32.KAISYA_CD = M63.KAISYA_CD AND ")
            .AppendLine("   M32.TOKSK_CD = M63.SEQSK_CD) ")
            .AppendLine("WHERE ")
            ' Each optional bound ends in AND, so the company condition that follows always
            ' completes the WHERE clause. An empty box leaves that end of the range open; for
            ' example, From '1000' with an empty To keeps only SEQSK_CD >= '1000'.
            If txtSeqskCd_Fr.Text <> "" Then
                .AppendLine("M32.SEQSK_CD>='" & EscapeSqlText(txtSeqskCd_Fr.Text) & "' AND")
            End If
            If txtSeqskCd_To.Text <> "" Then
                .AppendLine("M32.SEQSK_CD<='" & EscapeSqlText(txtSeqskCd_To.Text) & "' AND")
            End If
            .AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Keeps only customers that are their own billing code.
            .AppendLine(" AND M32.TOKSK_CD = M32.SEQSK_CD")
        End With

        MakeSql_TokskZan = strSQL.ToString

    End Function

    ''' <summary>
    ''' Runs eight UPDATEs, one per due-date bucket, then one UPDATE that totals them. Returns -255
    ''' at the first failing statement.
    ''' </summary>
    Private Function SQL_GetUkete(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim rtn As Integer = -255
        Dim strDayFr As String
        Dim strDayTo As String
        Dim RowItem As Integer
        Dim str As String = ""

        Try

            'ここに言ったらSEQKIJITU（期日変更テーブル）と結合
            SQL_GetKijitu(str)


            strDayFr = ""
            strDayTo = ""
            '受手取得SQL
            With strSQL
                ' The buckets are built from the previous strDayTo, so they must run in order. If
                ' txtTegDay is day 15 of month 03, then i=0 covers day 15 through '99' of month
                ' 03, i=1 covers '01' to '99' of month 04, and so on through i=6 for month 09. i=7
                ' runs from month 10 to '99999999'.
                For i As Integer = 0 To 7
                    If i = 0 Then
                        '0か月
                        strDayFr = txtTegDay.Text
                        ' Day '99' as the upper bound makes the text comparison include every real
                        ' day of the month.
                        strDayTo = Mid(txtTegDay.Text, 1, 6) & "99"
                    Else
                        ' Steps one month forward from the first day of the previous bucket's
                        ' month, so month 12 rolls over to 01 of the next year; day '99' is then
                        ' appended again.
                        strDayTo = Format(DateAdd("M", 1, Mid(strDayTo, 1, 4) + "/" + Mid(strDayTo, 5, 2) + "/01"), "yyyyMM") + "99"
                        strDayFr = Mid(strDayTo, 1, 6) & "01"

                        If i = 7 Then
                            strDayTo = "99999999"
                        End If
                    End If

                    ' Only the seven monthly buckets get a title; the open-ended last bucket has
                    ' none.
                    If i <> 7 Then
                        'タイトルラベルセット
                        mstrUketeTitle(i) = Mid(strDayFr, 5, 2) & "月"
                    End If

                    .Length = 0
                    .AppendLine("")
                    .AppendLine("UPDATE WLU52_YOSIN SET ")
                    If i <> 7 Then
                        ' The target column name comes from the loop index, giving UKETE_0 to
                        ' UKETE_6.
                        .AppendLine(" UKETE_" & i & " = A.UKETE ")
                    Else
                        .AppendLine(" UKETE_AFTER = A.UKETE ")
                    End If
                    .AppendLine("FROM  ")
                    .AppendLine("WLU52_YOSIN AS WK ")
                    .AppendLine("INNER JOIN (")
                    .AppendLine("SELECT")
                    .AppendLine("M32.SEQSK_CD,")
                    .AppendLine("SUM(UKE.KIN) AS UKETE")
                    .AppendLine("FROM")
                    .AppendLine("(")
                    .AppendLine("SELECT ")
                    .AppendLine(" HD.SEQSK_CD, ")
                    .AppendLine(" SUM(BD.KIN) AS KIN ")
                    .AppendLine("FROM ")
                    .AppendLine("D71_NYUKN_HD AS HD ")
                    .AppendLine("INNER JOIN D72_NYUKN_BD AS BD ON ")
                    .AppendLine(" BD.DATA_NO = HD.DATA_NO AND ")
                    ' Only body lines with these three DENKU_CD values are counted as notes.
                    .AppendLine(" (BD.DENKU_CD = '614' OR ")
                    .AppendLine("  BD.DENKU_CD = '61D' OR ")
                    .AppendLine("  BD.DENKU_CD = '61F' ) AND ")
                    .AppendLine("(")

                    .AppendLine("(")
                    ' If txtTegDay is empty at i=0, strDayFr is empty and the Else branch applies,
                    ' with only the upper bound.
                    If strDayFr <> "" And strDayTo <> "" Then
                        ' <= BD.TEG_YMD < =2
                        .AppendFormat(" BD.TEG_YMD >= '" & EscapeSqlText(strDayFr) & "' " & vbCrLf)
                        .AppendFormat(" AND BD.TEG_YMD <= '" & EscapeSqlText(strDayTo) & "' " & vbCrLf)
                    ElseIf strDayFr <> "" Then
                        ' <= BD.TEG_YMD
                        .AppendFormat(" BD.TEG_YMD >= '" & EscapeSqlText(strDayFr) & "' " & vbCrLf)
                    Else
                        '    < BD.TEG_YMD =<  2
                        'SEQKIJITU(手形期日変更)の関係から
                        .AppendFormat(" BD.TEG_YMD <= '" & EscapeSqlText(strDayTo) & "' " & vbCrLf)
                    End If
                    'SEQKIJITU(手形期日変更)
                    For RowItem = 0 To (_dataSet.Tables("KijituChg").Rows.Count - 1)
                        ' A change row whose old date KIJITU_MAE is inside this bucket but whose
                        ' new date KIJITU_ATO is outside it removes that old date from the bucket,
                        ' so those notes are counted only where their new date falls. Matching is
                        ' on TEG_YMD alone, so every body line carrying that old date is affected.
                        If strDayFr <= _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString And _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString <= strDayTo And Not (strDayFr <= _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_ATO").ToString And _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_ATO").ToString <= strDayTo) Then

                            '旧期日(変更前)を手形期日から除く
                            .AppendFormat(" AND BD.TEG_YMD <> '" & _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString & "' " & vbCrLf)

                        End If
                    Next
                    .AppendFormat(") " & vbCrLf)
                    For RowItem = 0 To (_dataSet.Tables("KijituChg").Rows.Count - 1)
                        ' The reverse case: the old date is outside the bucket but the new date is
                        ' inside it. The old date is OR-ed in after the date-range parenthesis, so
                        ' those lines are pulled into this bucket.
                        If Not (strDayFr <= _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString And _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString <= strDayTo) And (strDayFr <= _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_ATO").ToString And _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_ATO").ToString <= strDayTo) Then
                            .AppendFormat(" OR (BD.TEG_YMD = '" & _dataSet.Tables("KijituChg").Rows(RowItem)("KIJITU_MAE").ToString & "') " & vbCrLf)

                        End If
                    Next
                    .AppendLine(") AND ")
                    .AppendLine(" BD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    .AppendLine("WHERE ")
                    ' Only receipt slips dated up to txtDenDay are included, whatever their note
                    ' due date.
                    .AppendLine(" HD.DEN_YMD <= '" & EscapeSqlText(txtDenDay.Text) & "' AND ")
                    .AppendLine(" HD.KAISYA_CD = '" & gstrKaiCd & "' ")
                    .AppendLine("GROUP BY HD.SEQSK_CD )")
                    .AppendLine("AS UKE")
                    ' Each customer's notes are mapped to its billing code through M32 and
                    ' regrouped by SEQSK_CD, so child customers roll up into their parent.
                    ' Customers with no M32 row yield a NULL SEQSK_CD, which matches no work row.
                    .AppendLine("LEFT JOIN")
                    .AppendLine("M32_TOKSK AS M32 ON")
                    .AppendLine("M32.TOKSK_CD=UKE.SEQSK_CD ")
                    .AppendLine("AND M32.KAISYA_CD = '" & gstrKaiCd & "' ")
                    .AppendLine("GROUP BY M32.SEQSK_CD")
                    .AppendLine(") AS A ON ")
                    .AppendLine(" A.SEQSK_CD = WK.SEQSK_CD ")
                    .AppendLine("WHERE ")
                    .AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "'")

                    ' A failure stops the loop, and buckets already written keep their new values.
                    If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                        PO_ErrMsg = ERROR_WLU_UPDATE_UKETE
                        Return rtn
                    End If

                Next

                'ブランクレコードの更新
                .Length = 0
                .AppendLine("")
                .AppendLine("UPDATE WLU52_YOSIN SET ")
                .AppendLine(" UKETE_KIN = (UKETE_0 + UKETE_1 + UKETE_2 + UKETE_3 + UKETE_4 + UKETE_5 + UKETE_6 + UKETE_7 + UKETE_AFTER) ")
                .AppendLine("WHERE ")
                .AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(strSQL.ToString, 0) < 0 Then
                    PO_ErrMsg = ERROR_WLU_UPDATE_UKETE
                    Return rtn
                End If

            End With
            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(1)
            PO_ErrMsg = ERROR_WLU_UPDATE_UKETE
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, st)
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one SQL string literal; for example,
    ''' ab'c becomes ab''c.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
