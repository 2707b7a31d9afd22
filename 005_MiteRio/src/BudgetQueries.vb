' Builds SQL Server queries for sales and purchase actuals, budget targets and customer, product
' and staff rankings, and runs each one through gcnnMain.ExecuteAdapter into a DataSet the caller
' supplies. Every query function follows the same contract: the result starts at -255, becomes 0
' only after the adapter call succeeds, and PO_ErrMsg receives a fixed message or the exception
' text on failure. Every query is restricted to KAISYA_CD = gstrKaiCd, and every text value is
' wrapped by EscapeSql before it goes into a literal. The three budget functions read
' m_Joken.TaisyoYosan, so that value must be set before they are called. GenHANB_NDO turns a
' period-end value into a month position in the same numeric text form the budget functions put
' into TUKI_YSN_ column names.
Option Explicit On

Module BudgetQueries
    ''' <summary>
    ''' A Module field has one instance for the whole program, so any text appended to this builder
    ''' stays there across calls until some code resets its Length.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    '***************************************************************
    '　機能：SQL文字列リテラル用のエスケープ
    '　引数：value ： 値
    '　戻値：エスケープ後の値
    '***************************************************************
    Private Function EscapeSql(ByVal value As String) As String
        ' Doubles each apostrophe so the value cannot end the surrounding '...' literal early. For
        ' example, O'Brien becomes O''Brien, which SQL reads back as O'Brien.
        Return Replace(value, "'", "''")
    End Function

    '***************************************************************
    '　機能：売上実績データ抽出（今月）
    '　引数：
    '          　 PI_Kikan    ： 処理期間
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function TodayUri_Jisseki(ByVal PI_Kikan As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Sums the posted sales detail for the single slip date PI_Kikan, optionally for one
        ' business. Because of the GROUP BY on DEN_YMD, the caller gets one row when any slip
        ' matches and no rows at all when none does, not a row of zeros.
        Dim SQLtxt As New System.Text.StringBuilder
        ' The failure code is set first, and only the final statement of the Try assigns 0, so any
        ' early exit or exception leaves -255.
        TodayUri_Jisseki = -255
        Try
            ' Cleared at the start so that a message from an earlier failed call does not remain
            ' after a successful one.
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            SQLtxt.AppendLine("D11.DEN_YMD,")
            ' SUM over an empty set gives NULL, and ISNULL turns that into 0 so callers can read a
            ' number.
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0)AS ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.GEN_ZEIOFF),0) AS GEN_ZEIOFF,")
            ' Gross margin is sales minus cost. For example, ZEIOFF 10,000 and GEN_ZEIOFF 7,500
            ' give ARARI 2,500.
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0) - ISNULL(SUM(D12.GEN_ZEIOFF),0) AS ARARI,")
            ' Margin as a percentage of sales. With the figures above, 2,500 / 10,000 * 100 = 25.
            ' When the sales sum is 0, NULLIF makes the divisor NULL, so the division yields NULL
            ' and ISNULL returns 0 instead of raising a divide-by-zero error.
            SQLtxt.AppendLine("ISNULL((SUM(D12.ZEIOFF) - SUM(D12.GEN_ZEIOFF))/ NULLIF (SUM(D12.ZEIOFF),0)*100,0) AS ARARIRITU")
            SQLtxt.AppendLine("FROM D12_URI_BD AS D12")
            ' The WHERE clause tests D11 columns, so any D12 row with no matching header fails
            ' those tests and drops out. The result therefore counts only detail lines that have a
            ' header.
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD AND")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO")
            SQLtxt.AppendLine("WHERE ")
            ' The number 1 is concatenated into the text, so the condition reads KEIJO_FL ='1'.
            ' Only slips with that flag are counted.
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            ' Each optional condition ends in AND, and the company condition, which has no AND,
            ' always comes last. New conditions must keep this order or the statement will end
            ' with a dangling AND.
            SQLtxt.AppendLine("D11.DEN_YMD ='" & EscapeSql(PI_Kikan) & "' AND")
            ' An empty PI_TokJigyou leaves out the business condition entirely, so slips of every
            ' business are summed. The vbTab is only whitespace before the AND.
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            ' Closes the WHERE chain. Every row is limited to the current gstrKaiCd.
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            ' Only one date passes the filter, so at most one group, and so at most one row,
            ' results.
            SQLtxt.AppendLine("GROUP BY D11.DEN_YMD")
            ' A negative return from ExecuteAdapter counts as failure. Exit Try skips the
            ' assignment of 0, so the function returns -255 with this message.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "本日売上実績の読み込みに失敗しました"
                Exit Try
            End If
            TodayUri_Jisseki = 0
        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method itself. The message is the
            ' exception text, a blank line, the module's type name and then this method's name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：仕入実績データ抽出（今月）
    '　引数：
    '          　 PI_Kikan    ： 処理期間
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function TodaySir_Jisseki(ByVal PI_Kikan As String, _
                                     ByVal PI_TokJigyou As String,
                                ByRef PO_ds As DataSet, _
                                ByRef PO_ErrMsg As String) As Integer
        ' Same shape as TodayUri_Jisseki, but for the purchase tables D31/D32. Only the
        ' tax-excluded amount is summed, so the caller gets no cost or margin columns, and it gets
        ' no row when nothing matches.
        Dim SQLtxt As New System.Text.StringBuilder

        TodaySir_Jisseki = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            SQLtxt.AppendLine("D31.DEN_YMD,")
            ' Only the total is wrapped in ISNULL. There is no ratio here that could divide by
            ' zero.
            SQLtxt.AppendLine("ISNULL(SUM(D32.ZEIOFF),0)AS ZEIOFF")
            SQLtxt.AppendLine("FROM D32_SIR_BD AS D32")
            SQLtxt.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON")
            SQLtxt.AppendLine("D32.KAISYA_CD=D31.KAISYA_CD AND")
            SQLtxt.AppendLine("D32.DATA_NO=D31.DATA_NO")
            SQLtxt.AppendLine("WHERE")
            ' The posted-flag condition is the same as on the sales side: only KEIJO_FL ='1'
            ' purchase slips are included.
            SQLtxt.AppendLine("D31.KEIJO_FL ='" & 1 & "' AND ")
            SQLtxt.AppendLine("D31.DEN_YMD ='" & EscapeSql(PI_Kikan) & "' AND")
            If PI_TokJigyou <> "" Then
                ' The business filter is applied to the purchase header's JIGYOU_CD, and is
                ' skipped when PI_TokJigyou is empty.
                SQLtxt.AppendLine("D31.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            SQLtxt.AppendLine("D32.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            ' Grouping by the one filtered date gives either one row or an empty table.
            SQLtxt.AppendLine("GROUP BY D31.DEN_YMD")
            ' Any failure returns -255 with the purchase-specific message. PO_ds may still hold
            ' whatever the adapter put into it.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "本日仕入実績の読み込みに失敗しました"
                Exit Try
            End If
            TodaySir_Jisseki = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上目標データ抽出
    '　引数：
    '          　 PI_tuki  ： 月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonth_Uri_Moku(ByVal PI_Tuki As String,
                                     ByVal PI_TokJigyou As String,
                                     ByRef PO_ds As DataSet, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Sums one month column of the budget table chosen by m_Joken.TaisyoYosan. There is no
        ' SETL_YMD or URI_ARA_FL condition, so budgets of every period are added together, and the
        ' result has one row per JIGYOU_CD and URI_ARA_FL pair rather than a single total.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonth_Uri_Moku = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT")
            ' PI_Tuki becomes part of a column name, so "4" selects TUKI_YSN_4. It must be a month
            ' number for which such a column exists. The sum is multiplied by 1000 here, as in
            ' ToMonth_Uri_Mokukin and ToMonth_Uri_Mokuarari. A stored 250
            ' therefore becomes 250,000 here and there.
            SQLtxt.AppendLine("SUM(TUKI_YSN_" & PI_Tuki & ") * 1000 AS MOKUKIN")
            SQLtxt.AppendLine("FROM ")

            ' Each branch writes its own FROM, WHERE and GROUP BY. Only these three values add a
            ' table, so the statement needs m_Joken.TaisyoYosan to match one of them.
            Select Case m_Joken.TaisyoYosan
                Case enmTaisyoYosan.Toksk
                    SQLtxt.AppendLine("M91_TOKSK_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
                    ' The company condition on the master table sits in the ON clause. A master
                    ' row from another company therefore fails to join instead of removing the
                    ' budget row.
                    SQLtxt.AppendLine(" YSN.TOKSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    ' The business code comes from the customer master, not from the budget row.
                    ' An empty PI_TokJigyou keeps every business.
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M32.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    ' This WHERE test on M32 also discards budget rows that found no customer
                    ' master, because a NULL SIYO_KBN is not equal to 1.
                    SQLtxt.AppendLine(" M32.SIYO_KBN =1 AND")
                    SQLtxt.AppendLine(" YSN.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
                    ' Rows are split by business and by URI_ARA_FL, so the amount and margin
                    ' budgets come back as separate rows.
                    SQLtxt.AppendLine("GROUP BY M32.JIGYOU_CD, YSN.URI_ARA_FL")
                Case enmTaisyoYosan.Tanto
                    ' Staff budgets reach a business only through two joins: first from the staff
                    ' master to its BUKA_CD, then from M28 to JIGYOU_CD. A staff member with no
                    ' matching M28 row has a NULL JIGYOU_CD.
                    SQLtxt.AppendLine("M93_TANTO_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
                    SQLtxt.AppendLine(" YSN.TAN_CD = M29.TAN_CD AND M29.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("LEFT JOIN M28_BUKA AS M28 ON ")
                    SQLtxt.AppendLine(" M28.BUKA_CD = M29.BUKA_CD AND M28.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        ' The business filter tests M28, so when it is given, staff with no M28
                        ' row are excluded.
                        SQLtxt.AppendLine(" M28.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    ' The usage flag is taken from the staff master M29, not from M28.
                    SQLtxt.AppendLine(" M29.SIYO_KBN =1 AND")
                    SQLtxt.AppendLine(" YSN.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
                    SQLtxt.AppendLine("GROUP BY M28.JIGYOU_CD, YSN.URI_ARA_FL")
                Case enmTaisyoYosan.Item
                    ' Product budgets join M52 on HIN_CD, and both the business code and the usage
                    ' flag are taken from the product master.
                    SQLtxt.AppendLine("M95_HIN_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
                    SQLtxt.AppendLine(" YSN.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M52.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M52.SIYO_KBN =1 AND")
                    SQLtxt.AppendLine(" YSN.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
                    SQLtxt.AppendLine("GROUP BY M52.JIGYOU_CD, YSN.URI_ARA_FL")
            End Select

            ' On failure the message is the general budget-read message that the other budget
            ' functions also use.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "予算データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonth_Uri_Moku = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上目標金額データ抽出
    '　引数：
    '          　　　 PI_Setl_Ymd  ： 実績予算決算期間
    '          　 PI_tuki  ： 月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonth_Uri_Mokukin(ByVal PI_Setl_Ymd As String,
                                     ByVal PI_Tuki As String,
                                     ByVal PI_TokJigyou As String,
                                     ByRef PO_ds As DataSet, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' Returns the amount budget (URI_ARA_FL =0) for month PI_Tuki in period PI_Setl_Ymd,
        ' scaled by 1000 as MOKUKIN. Unlike ToMonth_Uri_Moku, each branch stops after its
        ' usage-flag condition, and a shared tail adds the flag, period and company conditions.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonth_Uri_Mokukin = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT")
            ' The month number is placed in the column name unchanged. The month column name and
            ' the scaling follow the note on ToMonth_Uri_Moku.
            SQLtxt.AppendLine("SUM(TUKI_YSN_" & PI_Tuki & ") * 1000 AS MOKUKIN")
            SQLtxt.AppendLine("FROM ")

            ' Each case ends its WHERE part with an open AND. The shared lines that follow the End
            ' Select complete the statement, so a new case must end the same way.
            Select Case m_Joken.TaisyoYosan
                Case enmTaisyoYosan.Toksk
                    SQLtxt.AppendLine("M91_TOKSK_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
                    SQLtxt.AppendLine(" YSN.TOKSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M32.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    ' This condition ends in AND on purpose, because the URI_ARA_FL condition
                    ' appended after the End Select continues the chain.
                    SQLtxt.AppendLine(" M32.SIYO_KBN =1 AND")
                Case enmTaisyoYosan.Tanto
                    SQLtxt.AppendLine("M93_TANTO_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
                    SQLtxt.AppendLine(" YSN.TAN_CD = M29.TAN_CD AND M29.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("LEFT JOIN M28_BUKA AS M28 ON ")
                    SQLtxt.AppendLine(" M28.BUKA_CD = M29.BUKA_CD AND M28.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M28.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M29.SIYO_KBN =1 AND")
                Case enmTaisyoYosan.Item
                    SQLtxt.AppendLine("M95_HIN_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
                    SQLtxt.AppendLine(" YSN.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M52.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M52.SIYO_KBN =1 AND")
            End Select
            ' Keeps only rows whose URI_ARA_FL is 0. ToMonth_Uri_Mokuarari runs the same query
            ' with 1 instead.
            SQLtxt.AppendLine(" YSN.URI_ARA_FL =0 AND")
            ' Limits the sum to one budget period. Without this condition every stored period for
            ' the month would be added together.
            SQLtxt.AppendLine(" YSN.SETL_YMD ='" & EscapeSql(PI_Setl_Ymd) & "' AND")
            SQLtxt.AppendLine(" YSN.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            ' URI_ARA_FL is already fixed to one value, so this grouping gives at most one row. If
            ' no budget rows match, the caller gets an empty table, not 0.
            SQLtxt.AppendLine(" GROUP BY YSN.URI_ARA_FL")

            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "予算データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonth_Uri_Mokukin = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上目標粗利データ抽出
    '　引数：
    '          　　　 PI_Setl_Ymd  ： 実績予算決算期間
    '          　 PI_tuki  ： 月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonth_Uri_Mokuarari(ByVal PI_Setl_Ymd As String,
                                     ByVal PI_Tuki As String,
                                     ByVal PI_TokJigyou As String,
                                     ByRef PO_ds As DataSet, _
                                     ByRef PO_ErrMsg As String) As Integer
        ' The same query as ToMonth_Uri_Mokukin except for the output column name and the flag
        ' value. Budget rows with URI_ARA_FL =1 are summed for one month and one period.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonth_Uri_Mokuarari = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT")
            ' The column is named ARARI instead of MOKUKIN. Callers must read it under that name
            ' even though it is built the same way.
            SQLtxt.AppendLine("SUM(TUKI_YSN_" & PI_Tuki & ") * 1000 AS ARARI")
            SQLtxt.AppendLine("FROM ")

            Select Case m_Joken.TaisyoYosan
                Case enmTaisyoYosan.Toksk
                    SQLtxt.AppendLine("M91_TOKSK_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
                    SQLtxt.AppendLine(" YSN.TOKSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M32.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M32.SIYO_KBN =1 AND")
                Case enmTaisyoYosan.Tanto
                    SQLtxt.AppendLine("M93_TANTO_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
                    SQLtxt.AppendLine(" YSN.TAN_CD = M29.TAN_CD AND M29.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("LEFT JOIN M28_BUKA AS M28 ON ")
                    SQLtxt.AppendLine(" M28.BUKA_CD = M29.BUKA_CD AND M28.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M28.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M29.SIYO_KBN =1 AND")
                Case enmTaisyoYosan.Item
                    SQLtxt.AppendLine("M95_HIN_YOSAN AS YSN ")
                    SQLtxt.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
                    SQLtxt.AppendLine(" YSN.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")
                    SQLtxt.AppendLine("WHERE ")
                    If PI_TokJigyou <> "" Then
                        SQLtxt.AppendLine(" M52.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "' AND")
                    End If
                    SQLtxt.AppendLine(" M52.SIYO_KBN =1 AND")
            End Select
            ' The flag value 1 is the only condition that separates this margin budget from the
            ' amount budget.
            SQLtxt.AppendLine(" YSN.URI_ARA_FL =1 AND")
            SQLtxt.AppendLine(" YSN.SETL_YMD ='" & EscapeSql(PI_Setl_Ymd) & "' AND")
            SQLtxt.AppendLine(" YSN.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            SQLtxt.AppendLine(" GROUP BY YSN.URI_ARA_FL")

            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "予算データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonth_Uri_Mokuarari = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上実績データ抽出(月通算)
    '　引数：
    '          　 PI_Gessyo    ： 処理月の初め
    '          　 PI_Getumatu  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonthUri_Jisseki(ByVal PI_Gessyo As String,
                                       ByVal PI_Getumatu As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Totals posted sales, cost, margin and margin rate between PI_Gessyo and PI_Getumatu.
        ' With no GROUP BY, an aggregate query always returns exactly one row, so an empty range
        ' yields a single row of zeros.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonthUri_Jisseki = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            ' The columns and their zero handling are the same as in TodayUri_Jisseki. Only the
            ' date range and the missing DEN_YMD column differ.
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0)AS ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.GEN_ZEIOFF),0) AS GEN_ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0) - ISNULL(SUM(D12.GEN_ZEIOFF),0) AS ARARI,")
            SQLtxt.AppendLine("ISNULL((SUM(D12.ZEIOFF) - SUM(D12.GEN_ZEIOFF))/ NULLIF (SUM(D12.ZEIOFF),0)*100,0) AS ARARIRITU")
            SQLtxt.AppendLine("FROM D12_URI_BD AS D12")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD AND")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO")
            SQLtxt.AppendLine("WHERE ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            ' Both bounds are inclusive. PI_Getumatu must therefore be the last day to include,
            ' not the first day of the next month, or that day's slips would also be counted.
            SQLtxt.AppendLine("D11.DEN_YMD >='" & EscapeSql(PI_Gessyo) & "' AND D11.DEN_YMD <='" & EscapeSql(PI_Getumatu) & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            ' The company condition closes the chain here as in every other query. Nothing follows
            ' it, because this query has no GROUP BY.
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")

            ' On failure the function returns -255 with the sales-read message. The single summary
            ' row is only usable when the result is 0.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonthUri_Jisseki = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：仕入実績データ抽出(月通算)
    '　引数：
    '          　 PI_Gessyo    ： 処理月の初め
    '          　 PI_Getumatu  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　 PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonthSir_Jisseki(ByVal PI_Gessyo As String,
                                       ByVal PI_Getumatu As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Sums posted purchase amounts over the inclusive range PI_Gessyo to PI_Getumatu. It
        ' always returns one row, which holds 0 when no slip falls in the range.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonthSir_Jisseki = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            ' Only the tax-excluded purchase total is produced. Any margin against sales has to be
            ' worked out by the caller from the separate sales query.
            SQLtxt.AppendLine("ISNULL(SUM(D32.ZEIOFF),0)AS ZEIOFF")
            SQLtxt.AppendLine("FROM D32_SIR_BD AS D32")
            SQLtxt.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON")
            SQLtxt.AppendLine("D32.KAISYA_CD=D31.KAISYA_CD AND")
            SQLtxt.AppendLine("D32.DATA_NO=D31.DATA_NO")
            SQLtxt.AppendLine("WHERE")
            SQLtxt.AppendLine("D31.KEIJO_FL ='" & 1 & "' AND ")
            ' The closing quote of the first literal ends it, so the missing space before AND
            ' still gives valid SQL. Both ends of the range are included.
            SQLtxt.AppendLine("D31.DEN_YMD >='" & EscapeSql(PI_Gessyo) & "'AND D31.DEN_YMD <='" & EscapeSql(PI_Getumatu) & "' AND")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D31.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            ' Every purchase detail row is limited to gstrKaiCd. This is the last condition, with
            ' no trailing AND.
            SQLtxt.AppendLine("D32.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonthSir_Jisseki = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上実績データ抽出(昨年通算)
    '　引数：
    '          　 PI_ZenGessyo    ： 処理月の初め
    '          　 PI_ZenGetumatu  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonthUri_Zennen(ByVal PI_ZenGessyo As String,
                                       ByVal PI_ZenGetumatu As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' The SQL is the same as in ToMonthUri_Jisseki. Only the caller's choice of range in
        ' PI_ZenGessyo and PI_ZenGetumatu makes it a comparison period. The result is one row of
        ' totals, which are zero if nothing matches.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonthUri_Zennen = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0)AS ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.GEN_ZEIOFF),0) AS GEN_ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0) - ISNULL(SUM(D12.GEN_ZEIOFF),0) AS ARARI,")
            SQLtxt.AppendLine("ISNULL((SUM(D12.ZEIOFF) - SUM(D12.GEN_ZEIOFF))/ NULLIF (SUM(D12.ZEIOFF),0)*100,0) AS ARARIRITU")
            SQLtxt.AppendLine("FROM D12_URI_BD AS D12")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD AND")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO")
            SQLtxt.AppendLine("WHERE ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            ' The range is inclusive at both ends, just as in the current-period query. This keeps
            ' the two periods comparable when their bounds are given in the same form.
            SQLtxt.AppendLine("D11.DEN_YMD >='" & EscapeSql(PI_ZenGessyo) & "' AND D11.DEN_YMD <='" & EscapeSql(PI_ZenGetumatu) & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")

            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonthUri_Zennen = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：仕入実績データ抽出(昨年通算)
    '　引数：
    '          　 PI_ZenGessyo    ： 処理月の初め
    '          　 PI_ZenGetumatu  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToMonthSir_Zennen(ByVal PI_ZenGessyo As String,
                                       ByVal PI_ZenGetumatu As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Works like ToMonthSir_Jisseki but over the caller's comparison range. It returns one row
        ' holding the purchase total, which is 0 when the range is empty.
        Dim SQLtxt As New System.Text.StringBuilder

        ToMonthSir_Zennen = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            SQLtxt.AppendLine("ISNULL(SUM(D32.ZEIOFF),0)AS ZEIOFF")
            SQLtxt.AppendLine("FROM D32_SIR_BD AS D32")
            SQLtxt.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON")
            SQLtxt.AppendLine("D32.KAISYA_CD=D31.KAISYA_CD AND")
            SQLtxt.AppendLine("D32.DATA_NO=D31.DATA_NO")
            SQLtxt.AppendLine("WHERE")
            SQLtxt.AppendLine("D31.KEIJO_FL ='" & 1 & "' AND ")
            ' Both bounds are inclusive. The range is taken from PI_ZenGessyo and PI_ZenGetumatu
            ' exactly as passed.
            SQLtxt.AppendLine("D31.DEN_YMD >='" & EscapeSql(PI_ZenGessyo) & "'AND D31.DEN_YMD <='" & EscapeSql(PI_ZenGetumatu) & "' AND")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D31.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            SQLtxt.AppendLine("D32.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Try
            End If
            ToMonthSir_Zennen = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：売上実績データ抽出(年間)
    '　引数：
    '          　 PI_FromYmd    ： 処理月の初め
    '          　 PI_Kikan  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToYearUri_Jisseki(ByVal PI_FromYmd As String,
                                       ByVal PI_Kikan As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Totals posted sales, cost, margin and margin rate from PI_FromYmd up to and including
        ' PI_Kikan. Like the monthly queries, it has no GROUP BY and so always returns one row.
        Dim SQLtxt As New System.Text.StringBuilder

        ToYearUri_Jisseki = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT")
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0)AS ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.GEN_ZEIOFF),0) AS GEN_ZEIOFF,")
            SQLtxt.AppendLine("ISNULL(SUM(D12.ZEIOFF),0) - ISNULL(SUM(D12.GEN_ZEIOFF),0) AS ARARI,")
            SQLtxt.AppendLine("ISNULL((SUM(D12.ZEIOFF) - SUM(D12.GEN_ZEIOFF))/ NULLIF (SUM(D12.ZEIOFF),0)*100,0) AS ARARIRITU")
            SQLtxt.AppendLine("FROM D12_URI_BD AS D12")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD AND")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO")
            SQLtxt.AppendLine("WHERE ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            ' PI_Kikan is used here as the inclusive upper bound. In TodayUri_Jisseki the same
            ' parameter name is a single exact date.
            SQLtxt.AppendLine("D11.DEN_YMD >='" & EscapeSql(PI_FromYmd) & "' AND D11.DEN_YMD <='" & EscapeSql(PI_Kikan) & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND")
            End If
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "'")

            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            ToYearUri_Jisseki = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：仕入実績データ抽出(年間)
    '　引数：
    '          　 PI_FromYmd    ： 処理月の初め
    '          　 PI_Kikan  ： 処理月の最後
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PO_ds  　　　： データセット 
    '        　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function ToYearSir_Jisseki(ByVal PI_FromYmd As String,
                                       ByVal PI_Kikan As String, _
                                     ByVal PI_TokJigyou As String,
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer
        ' Totals posted purchases from PI_FromYmd through PI_Kikan into a single ZEIOFF row, which
        ' is 0 when nothing falls in the range.
        Dim SQLtxt As New System.Text.StringBuilder

        ToYearSir_Jisseki = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            ' The trailing spaces on these lines make no difference to the SQL, because AppendLine
            ' already separates each fragment with a line break.
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("ISNULL(SUM(D32.ZEIOFF),0)AS ZEIOFF ")
            SQLtxt.AppendLine("FROM D32_SIR_BD AS D32 ")
            SQLtxt.AppendLine("LEFT JOIN D31_SIR_HD AS D31 ON ")
            SQLtxt.AppendLine("D32.KAISYA_CD=D31.KAISYA_CD AND ")
            SQLtxt.AppendLine("D32.DATA_NO=D31.DATA_NO ")
            SQLtxt.AppendLine("WHERE ")
            SQLtxt.AppendLine("D31.KEIJO_FL ='" & 1 & "' AND ")
            ' The range is inclusive. The business filter and the company condition follow as in
            ' the other purchase queries.
            SQLtxt.AppendLine("D31.DEN_YMD >='" & EscapeSql(PI_FromYmd) & "'AND D31.DEN_YMD <='" & EscapeSql(PI_Kikan) & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D31.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND ")
            End If
            SQLtxt.AppendLine("D32.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Try
            End If
            ToYearSir_Jisseki = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function
    '***************************************************************
    '　機能：得意先別ベスト抽出
    '　引数：　 PI_FromYmd    ： 抽出始年月
    '          　 PI_ToYmd  ： 抽出終年月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PI_Sort  ： 年間金額　true,粗利 false
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function Toksk_Best(ByVal PI_FromYmd As String, _
                                 ByVal PI_ToYmd As String, _
                                 ByVal PI_TokJigyou As String, _
                                 ByVal PI_Sort As Boolean, _
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Ranks customers by sales amount or by gross margin over an inclusive date range. Amounts
        ' are returned in thousands, and customers whose chosen measure is zero are left out.
        Dim SQLtxt As New System.Text.StringBuilder

        Toksk_Best = -255


        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("TOKSK_RM, ")
            SQLtxt.AppendLine("TOKSK_CD, ")
            SQLtxt.AppendLine("TOKSK_NEN_KIN, ")
            SQLtxt.AppendLine("GEN_ZEIOFF, ")
            SQLtxt.AppendLine("ARARI ")
            SQLtxt.AppendLine("FROM ( ")
            ' The inner query produces one total per customer. The outer query only filters and
            ' sorts, which lets the WHERE refer to the computed aliases.
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("M32.TOKSK_RM, ")
            SQLtxt.AppendLine("M32.TOKSK_CD, ")
            '千円単位で表示をするため1000で割る
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 AS TOKSK_NEN_KIN, ")
            SQLtxt.AppendLine("SUM(GEN_ZEIOFF)/1000 AS GEN_ZEIOFF, ")
            ' Each sum is divided before the subtraction. For example, sales of 5,000,000 and cost
            ' of 3,000,000 give 5000 - 3000 = 2000 in ARARI.
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 - SUM(GEN_ZEIOFF)/1000 AS ARARI ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine("D12_URI_BD AS D12 ")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO AND ")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD ")
            ' The customer comes from the slip header, so every detail line of a slip counts
            ' toward the header's customer. Sales with no matching master row are grouped under a
            ' NULL code and name.
            SQLtxt.AppendLine("LEFT JOIN M32_TOKSK AS M32 ON ")
            SQLtxt.AppendLine("D11.TOKSK_CD=M32.TOKSK_CD AND ")
            SQLtxt.AppendLine("D11.KAISYA_CD=M32.KAISYA_CD ")
            ' Both range bounds are inclusive. The posted-flag condition follows, and then the
            ' optional business condition.
            SQLtxt.AppendLine("WHERE D11.DEN_YMD >= '" & EscapeSql(PI_FromYmd) & "' AND D11.DEN_YMD <= '" & EscapeSql(PI_ToYmd) & "' AND ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND ")
            End If
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            ' The name is grouped together with the code so that it can be selected. A customer
            ' whose name differs between rows would appear once for each name.
            SQLtxt.AppendLine("GROUP BY M32.TOKSK_CD,M32.TOKSK_RM ")
            SQLtxt.AppendLine(") AS TOK ")
            ' Only the measure used for sorting must be non-zero. A customer with sales but zero
            ' margin is still listed when ranking by amount.
            SQLtxt.AppendLine("WHERE ")
            ' True ranks by the sales amount, and False ranks by gross margin. The same flag also
            ' chooses the ORDER BY below, so the filter and the sort always use the same column.
            If PI_Sort = True Then
                SQLtxt.AppendLine("TOKSK_NEN_KIN <> 0 ")
            Else
                SQLtxt.AppendLine("ARARI <> 0 ")
            End If
            ' Sorted from largest to smallest. Rows with equal values have no defined order among
            ' themselves.
            If PI_Sort = True Then
                SQLtxt.AppendLine("ORDER BY TOKSK_NEN_KIN DESC ")
            Else
                SQLtxt.AppendLine("ORDER BY ARARI DESC ")
            End If
            ' On failure PO_ds may be incomplete, and callers must check for the -255 result.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            Toksk_Best = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '***************************************************************
    '　機能：品目別ベスト抽出
    '　引数：　 PI_FromYmd    ： 抽出始年月
    '          　 PI_ToYmd  ： 抽出終年月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PI_Sort  ： 年間金額　true,粗利 false
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function Hin_Best(ByVal PI_FromYmd As String, _
                                 ByVal PI_ToYmd As String, _
                                 ByVal PI_TokJigyou As String, _
                                 ByVal PI_Sort As Boolean, _
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Ranks products the same way Toksk_Best ranks customers: totals in thousands, with zero
        ' rows removed and the rest sorted descending by amount or margin.
        Dim SQLtxt As New System.Text.StringBuilder

        Hin_Best = -255


        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("HIN_RM, ")
            SQLtxt.AppendLine("HIN_CD, ")
            SQLtxt.AppendLine("HIN_NEN_KIN, ")
            SQLtxt.AppendLine("GEN_ZEIOFF, ")
            SQLtxt.AppendLine("ARARI ")
            SQLtxt.AppendLine("FROM ( ")
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("M52.HIN_RM, ")
            SQLtxt.AppendLine("M52.HIN_CD, ")
            '千円単位で表示をするため1000で割る
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 AS HIN_NEN_KIN, ")
            SQLtxt.AppendLine("SUM(GEN_ZEIOFF)/1000 AS GEN_ZEIOFF, ")
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 - SUM(GEN_ZEIOFF)/1000 AS ARARI ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine("D12_URI_BD AS D12 ")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO AND ")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD ")
            ' Products are joined through the detail line's HIN_CD, not through the header. One
            ' slip can therefore add to several products.
            SQLtxt.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            SQLtxt.AppendLine("D12.HIN_CD=M52.HIN_CD AND ")
            SQLtxt.AppendLine("D12.KAISYA_CD=M52.KAISYA_CD ")
            SQLtxt.AppendLine("WHERE D11.DEN_YMD >= '" & EscapeSql(PI_FromYmd) & "' AND D11.DEN_YMD <= '" & EscapeSql(PI_ToYmd) & "' AND ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND ")
            End If
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            ' Grouping by code and name gives one row per product master entry. Detail lines with
            ' no master row are gathered under NULL.
            SQLtxt.AppendLine("GROUP BY M52.HIN_CD, M52.HIN_RM ")
            SQLtxt.AppendLine(" ) AS HIN ")
            SQLtxt.AppendLine("WHERE ")
            ' The same PI_Sort value picks both the non-zero filter and the sort column below.
            If PI_Sort = True Then
                SQLtxt.AppendLine("HIN_NEN_KIN <> 0  ")
            Else
                SQLtxt.AppendLine("ARARI <> 0  ")
            End If
            If PI_Sort = True Then
                SQLtxt.AppendLine("ORDER BY HIN_NEN_KIN DESC")
            Else
                SQLtxt.AppendLine("ORDER BY ARARI DESC")
            End If
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If
            Hin_Best = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function


    '***************************************************************
    '　機能：担当者別ベスト抽出
    '　引数：　 PI_FromYmd    ： 抽出始年月
    '          　 PI_ToYmd  ： 抽出終年月
    '         　 PI_TokJigyou  ： 対象事業
    '          　 PI_Sort  ： 年間金額　true,粗利 false
    '          　 PO_ds  　　　： データセット 
    '        　　PO_ErrMsg    ： エラーメッセージ
    '　戻値：  0:成功   -255:失敗
    '***************************************************************
    Public Function Tan_Best(ByVal PI_FromYmd As String, _
                                 ByVal PI_ToYmd As String, _
                                 ByVal PI_TokJigyou As String, _
                                 ByVal PI_Sort As Boolean, _
                                 ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' Ranks staff members the same way as the other ranking functions, using the TAN_CD on the
        ' slip header.
        Dim SQLtxt As New System.Text.StringBuilder

        Tan_Best = -255


        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0

            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("TAN_RM, ")
            SQLtxt.AppendLine("TAN_CD, ")
            SQLtxt.AppendLine("TAN_NEN_KIN, ")
            SQLtxt.AppendLine("GEN_ZEIOFF, ")
            SQLtxt.AppendLine("ARARI ")
            SQLtxt.AppendLine("FROM ( ")
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine("M29.TAN_RM, ")
            SQLtxt.AppendLine("M29.TAN_CD, ")
            '千円単位で表示をするため1000で割る
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 AS TAN_NEN_KIN, ")
            SQLtxt.AppendLine("SUM(GEN_ZEIOFF)/1000 AS GEN_ZEIOFF, ")
            SQLtxt.AppendLine("SUM(ZEIOFF)/1000 - SUM(GEN_ZEIOFF)/1000 AS ARARI ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine("D12_URI_BD AS D12 ")
            SQLtxt.AppendLine("LEFT JOIN D11_URI_HD AS D11 ON ")
            SQLtxt.AppendLine("D12.DATA_NO=D11.DATA_NO AND ")
            SQLtxt.AppendLine("D12.KAISYA_CD=D11.KAISYA_CD ")
            ' Staff are matched through the header's TAN_CD. Every detail line of a slip counts
            ' toward that one person, and slips with no matching M29 row are grouped under NULL.
            SQLtxt.AppendLine("LEFT JOIN M29_TANTO AS M29 ON ")
            SQLtxt.AppendLine("D11.TAN_CD=M29.TAN_CD AND ")
            SQLtxt.AppendLine("D11.KAISYA_CD=M29.KAISYA_CD ")
            SQLtxt.AppendLine("WHERE D11.DEN_YMD >= '" & EscapeSql(PI_FromYmd) & "' AND D11.DEN_YMD <= '" & EscapeSql(PI_ToYmd) & "' AND ")
            SQLtxt.AppendLine("D11.KEIJO_FL ='" & 1 & "' AND ")
            If PI_TokJigyou <> "" Then
                SQLtxt.AppendLine("D11.JIGYOU_CD ='" & EscapeSql(PI_TokJigyou) & "'" & vbTab & "AND ")
            End If
            SQLtxt.AppendLine("D12.KAISYA_CD ='" & EscapeSql(gstrKaiCd) & "' ")
            ' The result has one row per staff code and name pair, before the outer filter removes
            ' zero totals.
            SQLtxt.AppendLine("GROUP BY M29.TAN_CD, M29.TAN_RM ")
            SQLtxt.AppendLine(" ) AS TAN ")
            SQLtxt.AppendLine("WHERE ")
            ' When ranking by margin, a staff member whose sales and cost cancel out to zero is
            ' left out.
            If PI_Sort = True Then
                SQLtxt.AppendLine("TAN_NEN_KIN <> 0 ")
            Else
                SQLtxt.AppendLine("ARARI <> 0 ")
            End If
            If PI_Sort = True Then
                SQLtxt.AppendLine("ORDER BY TAN_NEN_KIN DESC ")
            Else
                SQLtxt.AppendLine("ORDER BY ARARI DESC ")
            End If
            ' The message here is worded slightly differently from the other ranking functions.
            ' Callers that compare message text should take this into account.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データ読み込みに失敗しました"
                Exit Try
            End If
            Tan_Best = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    '****************************************************************
    '処理概要：汎用件数月日マスターからの決算月を抽出
    '引数（I/O)：PI_Setl_Ymd        実績決算期
    '            PI_KijunYmdMatu   消費税基準年（1以外）
    '            PO_MonthTuki      何月（1～12）
    '            PO_ErrMsg         エラーメッセージ
    '戻り値：  0:成功   -255:失敗
    '****************************************************************
    Public Function GenHANB_NDO(ByVal PI_Setl_Ymd As String, _
                             ByVal PI_KijunYmdMatu As String, _
                             ByRef PO_MonthTuki As String, _
                             ByRef PO_ErrMsg As String) As Integer

        ' Reads the twelve MON_SIMYMD values for period PI_Setl_Ymd and reports which position,
        ' from 1 to 12, holds the converted PI_KijunYmdMatu. The function returns the position as
        ' text in PO_MonthTuki, not the month's calendar number.
        Dim strSQL As New System.Text.StringBuilder

        GenHANB_NDO = -255
        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine("MON_SIMYMD_1, ")
            strSQL.AppendLine("MON_SIMYMD_2, ")
            strSQL.AppendLine("MON_SIMYMD_3, ")
            strSQL.AppendLine("MON_SIMYMD_4, ")
            strSQL.AppendLine("MON_SIMYMD_5, ")
            strSQL.AppendLine("MON_SIMYMD_6, ")
            strSQL.AppendLine("MON_SIMYMD_7, ")
            strSQL.AppendLine("MON_SIMYMD_8, ")
            strSQL.AppendLine("MON_SIMYMD_9, ")
            strSQL.AppendLine("MON_SIMYMD_10, ")
            strSQL.AppendLine("MON_SIMYMD_11, ")
            strSQL.AppendLine("MON_SIMYMD_12 ")
            strSQL.AppendLine("FROM C02_HANB_NDO ")
            strSQL.AppendLine("WHERE ")
            ' Exactly one row is expected for the period and company. Only the first row is read
            ' even if there are more.
            strSQL.AppendLine("SETL_YMD ='" & EscapeSql(PI_Setl_Ymd) & "' AND KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' ")

            ' This DataSet is local, because the function only needs a single number from it and
            ' returns nothing else.
            Dim ds = New DataSet
            If gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "") < 0 Then
                '失敗
                PO_ErrMsg = "予算データの読み込みに失敗しました"
                Exit Try
            End If

            ' The list keeps the columns in order 1 to 12, so a value's index in the list gives
            ' its column number.
            Dim list = New List(Of String)
            Dim dr As DataRow

            '月の順番をリストに追加する(決算月がわかる)
            list.Clear()
            ' If the period has no row, Rows(0) throws. The exception is caught and the function
            ' returns -255 with the exception text.
            dr = ds.Tables(0).Rows(0)
            ' A NULL column arrives as DBNull. CStr throws on that value, which ends the function
            ' through the Catch with -255.
            list.Add(CStr(dr.Item("MON_SIMYMD_1")))
            list.Add(CStr(dr.Item("MON_SIMYMD_2")))
            list.Add(CStr(dr.Item("MON_SIMYMD_3")))
            list.Add(CStr(dr.Item("MON_SIMYMD_4")))
            list.Add(CStr(dr.Item("MON_SIMYMD_5")))
            list.Add(CStr(dr.Item("MON_SIMYMD_6")))
            list.Add(CStr(dr.Item("MON_SIMYMD_7")))
            list.Add(CStr(dr.Item("MON_SIMYMD_8")))
            list.Add(CStr(dr.Item("MON_SIMYMD_9")))
            list.Add(CStr(dr.Item("MON_SIMYMD_10")))
            list.Add(CStr(dr.Item("MON_SIMYMD_11")))
            list.Add(CStr(dr.Item("MON_SIMYMD_12")))
            ' PI_KijunYmdMatu is passed ByVal, so assigning the converted value here changes only
            ' the local copy. The caller's variable is not affected.
            PI_KijunYmdMatu = Com06_DDto99(PI_KijunYmdMatu)
            ' IndexOf uses exact string equality and returns the first match, or -1 if there is
            ' none. If the value matches MON_SIMYMD_4, the index is 3 and PO_MonthTuki is "4".
            ' With no match the result is -1 + 1, giving "0".
            Dim monthIndex As Integer = list.IndexOf(PI_KijunYmdMatu)
            '0オリジナル
            PO_MonthTuki = CStr(monthIndex + 1)

            ' 0 is only reached after PO_MonthTuki has been set. On every failure path the
            ' caller's PO_MonthTuki is left unchanged.
            GenHANB_NDO = 0
        Catch ex As Exception
            ' As in the query functions, the message names this method by using frame 0 of the
            ' stack trace.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>条件</summary>
    Public Structure Joken
        ''' <summary>処理期間</summary>
        Public Kikan As String
        ''' <summary>対象予算指定</summary>
        Public TaisyoYosan As enmTaisyoYosan
        ''' <summary>対象特殊事業</summary>
        Public BusinessCode As String

        ''' <summary>初期化処理</summary>
        Public Sub Initialize()
            ' Joken is a Structure, so Initialize resets only the variable it is called on. A copy
            ' taken before the call keeps its old values.
            Me.Kikan = ""
            ' The budget target defaults to staff (Tanto), which selects the M93/M29/M28 branch in
            ' the budget queries.
            Me.TaisyoYosan = enmTaisyoYosan.Tanto
            ' Whether BusinessCode is filled depends on gunyKNSK_INIT_JIGYOU. When it equals
            ' LoginJigyou, the field is set to gstrInpJigyou. Otherwise it stays empty, which the
            ' query functions treat as no business filter when the value is passed to them.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                Me.BusinessCode = gstrInpJigyou
            Else
                Me.BusinessCode = ""
            End If
        End Sub
    End Structure

    ''' <summary>対象予算(売上,粗利)指定</summary>
    Public Enum enmTaisyoYosan As Integer
        ''' <summary>得意先（TOKSK_CD,TOKSJ_CD)</summary>
        Toksk = 0
        ''' <summary>担当者(TAN_CD)</summary>
        Tanto = 1
        ''' <summary>品目（HIN_CD)</summary>
        Item = 2
    End Enum
End Module
