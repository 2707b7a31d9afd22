' Loads the list of billing customers for a closing run into m_Result. MakeSqlRead_from_Mst and
' MakeSqlRead_from_Denpyo each build a sub-query from the form's filter controls. The first picks
' customers from the customer master by closing schedule, and the second picks customers with
' posted sales slips dated on the closing date. MakeSqlRead wraps both in a UNION ALL, removes
' duplicates, and joins the master, balance, staff, department and collection-method names.
' ReadData runs the builders in that order, executes the combined query and copies each result row
' into one m_Result element. Every builder returns 0 on success, or -255 with PO_ErrMsg set.
Partial Public Class FRM_LU10_001
    Inherits FRM_COM01_001

    '=========================================================================================
    '機  能  データの読み込み
    '           
    '返  送  0=正常、15=該当データ無し、-255=異常
    '引  数  PO_ErrMsg   - OUT:メッセージ書式
    '=========================================================================================
    Private Function ReadData(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the whole read finishes (0) or the adapter reports Inv (15), so every
        ' early GoTo leaves the failure code in place.
        Dim nRtn As Integer = -255
        Dim nDb As Com01Def.Com01Err

        Dim strSql_Mst As String = ""           'マスタから取得するデータのSQL
        Dim strSql_Denpyo As String = ""        '伝票から取得するデータのSQL
        Dim strSql As String = ""               '全持ってくるデータを取得するためのSQL
        Dim ds As DataSet = Nothing

        Try

            PO_ErrMsg = ""
            ' Cleared first so that a failed or empty-handed call leaves m_Result as Nothing
            ' instead of the previous run's rows.
            m_Result = Nothing

            'マスタから取得するデータのSQLを作成する
            If MakeSqlRead_from_Mst(strSql_Mst, PO_ErrMsg) <> 0 Then
                ' The builder has already filled PO_ErrMsg, so the method only jumps out with
                ' -255.
                GoTo PROC_EXIT
            End If

            '伝票から取得するデータのSQLを作成する
            If MakeSqlRead_from_Denpyo(strSql_Denpyo, PO_ErrMsg) <> 0 Then
                ' MakeSqlRead embeds both strings verbatim, so both builders must succeed before
                ' it runs.
                GoTo PROC_EXIT
            End If

            '全持ってくるデータを取得するためのSQLを作成する
            If MakeSqlRead(strSql_Mst, strSql_Denpyo, strSql, PO_ErrMsg) <> 0 Then
                GoTo PROC_EXIT
            End If
            ds = New DataSet()
            ' ExecuteAdapter fills ds from the combined query, and only Tables(0) is read below.
            nDb = gcnnMain.ExecuteAdapter(strSql, ds, "")
            If nDb <> Com01Def.Com01Err.Ok Then
                ' Inv is the only non-Ok result turned into 15 (no matching data), and it leaves
                ' PO_ErrMsg empty. Any other result gets the fixed read-failure message.
                If nDb = Com01Def.Com01Err.Inv Then
                    nRtn = 15
                    GoTo PROC_EXIT
                Else
                    PO_ErrMsg = "売上データ、得意先マスタの読み込みに失敗しました。"
                    GoTo PROC_EXIT
                End If
            End If

            ' One element per result row. For zero rows, ReDim with upper bound -1 gives an empty
            ' array rather than Nothing.
            ReDim m_Result(ds.Tables(0).Rows.Count - 1)
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dRow As DataRow
                dRow = ds.Tables(0).Rows(i)

                ' Rows arrive ordered by SEQSK_CD, so m_Result keeps the customers in code order.
                With m_Result(i)
                    '構造体の初期化
                    .Initialize()
                    .SEQSK_CD = CType(dRow.Item("SEQSK_CD"), String).Trim()
                    ' The name and remark come from the M32 row whose TOKSK_CD equals the billing
                    ' code, that is, the billing customer's own master row.
                    .SEQSK_NM1 = CType(dRow.Item("TOKSK_NM1"), String).Trim()
                    .SEQSK_NM2 = CType(dRow.Item("TOKSK_NM2"), String).Trim()
                    .SEQSK_RM = CType(dRow.Item("TOKSK_RM"), String).Trim()
                    ' These two columns are ISNULL-defaulted in the query. A customer without an
                    ' M63 row gets SPACE(8), which Trim turns into "", and 0 for the amount.
                    .ST_SEZN_YMD = CType(dRow.Item("ST_SEZN_YMD"), String).Trim()
                    .ST_SEZN_KIN = CType(dRow.Item("ST_SEZN_KIN"), Decimal)
                    .TIKU_CD = CType(dRow.Item("TIKU_CD"), String).Trim()
                    ' The flag columns are cast straight to their enums. VB does not check the
                    ' number against the enum's members, so an unlisted value is kept as it is.
                    .KNG_HSU_FL = CType(dRow.Item("KNG_HSU_FL"), genmKngHsuFl)
                    .EIG_TNT_CD = CType(dRow.Item("EIG_TNT_CD"), String).Trim()
                    .TOKSK_BNR_CD1 = CType(dRow.Item("TOKSK_BNR_CD1"), String).Trim()
                    .TAX_PROC_FL = CType(dRow.Item("TAX_PROC_FL"), genmTaxProcFl)
                    .TAX_HSU_FL = CType(dRow.Item("TAX_HSU_FL"), genmTaxHsuFl)
                    .SEIQ_SIM_YMD = CType(dRow.Item("SEIQ_SIM_YMD"), String).Trim()
                    Dim tmpDate As Date = CType(dRow.Item("SIME_TIME"), Date)
                    ' InvariantInfo keeps the "/" and ":" separators fixed whatever the machine's
                    ' culture is, and HH gives a 24-hour, two-digit hour, so 9:05 becomes "09:05".
                    .SIME_TIME = tmpDate.ToString("yyyy/MM/dd HH:mm", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    .SEIQ_KAKUTEI_YMD = CType(dRow.Item("SEIQ_KAKUTEI_YMD"), String).Trim
                    .KAKUTEI_TIME = CType(dRow.Item("KAKUTEI_TIME"), String).Trim
                    .SIME_GO_HENKO_FL = CType(dRow.Item("SIME_GO_HENKO_FL"), Integer)
                    .NYUKIN_GRP_KBN = CType(dRow.Item("NYUKIN_GRP_KBN"), String).Trim
                    .CNTER = CType(dRow.Item("CNTER"), Integer)

                    'フィールドの変数ではなく、メインのSQLから取得する変数を書き込む
                    .M29_BUKA_CD = CType(dRow.Item("M29_BUKA_CD"), String).Trim()
                    ' The query reaches M28 only through M29, so this is "" whenever the sales
                    ' rep, or the rep's department, has no master row.
                    .M28_JIGYOU_CD = CType(dRow.Item("M28_JIGYOU_CD"), String).Trim()

                    'メインのSQLから取得する変数を書き込む(締日チェック引数)
                    With .SimeYmdChkArgs
                        .SIME_TYPE = CType(dRow.Item("SIME_TYPE"), genmSimeType)
                        ' Closing days 1 to 3 go into indices 1 to 3, and the column name is built
                        ' by appending ii. Index 0 of these arrays is not filled here.
                        For ii As Integer = 1 To 3
                            ' The numeric closing day goes through Integer and is then left-padded
                            ' to two digits, so 5 becomes "05" and 25 stays "25".
                            .SIME_YMD(ii) = CType(CType(dRow.Item("SIME_YMD" & ii), Integer), String).PadLeft(2, "0"c)
                            .KAISYU_CD(ii) = CType(dRow.Item("KAISYU_CD" & ii), String).Trim()
                            .KAISYU_NM(ii) = CType(dRow.Item("KAISYU_NM" & ii), String).Trim()
                        Next
                        ' Index 0 holds the mid-settlement (CHUKET) month-day, collection code and
                        ' name. Index 1 holds the final (HONKET) ones.
                        .KET_MD(0) = CType(dRow.Item("CHUKET_MD"), String).Trim()
                        .KET_KAISYU_CD(0) = CType(dRow.Item("CHUKET_KAISYU_CD"), String).Trim()
                        .KET_KAISYU_NM(0) = CType(dRow.Item("CHUKET_KAISYU_NM"), String).Trim()
                        .KET_MD(1) = CType(dRow.Item("HONKET_MD"), String).Trim()
                        .KET_KAISYU_CD(1) = CType(dRow.Item("HONKET_KAISYU_CD"), String).Trim()
                        .KET_KAISYU_NM(1) = CType(dRow.Item("HONKET_KAISYU_NM"), String).Trim()
                    End With

                End With
            Next

            ' Reached only after every row has been copied.
            nRtn = 0

' PROC_EXIT sits inside the Try just before Catch, so each GoTo leaves the block normally and
' Finally still disposes the DataSet.
PROC_EXIT:
        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the running method itself, so the message ends with
            ' the declaring class and "ReadData".
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so they cannot replace the return code or message
            ' already set.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                'Do Nothing
            End Try
        End Try

        Return nRtn

    End Function

    '===================================================================================================
    '機  能  データを読み込むためのSQLを作成する(フィールドの変数からではなくSQL用変数から書き込む)
    '引  数  PI_SqlFromMst  - IN:マスタから取得するSQL
    '        PI_SqlFromDenpyo - IN:伝票から取得するSQL
    '        PO_Sql         - OUT:SQL書式
    '        PO_ErrMsg      - OUT:エラーメッセージ
    '戻り値  0    = 正常
    '      - 255  = 異常
    '===================================================================================================
    Private Function MakeSqlRead(ByVal PI_SqlFromMst As String, ByVal PI_SqlFromDenpyo As String, ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        ' Becomes 0 only once the full text has been built.
        Dim nRtn As Integer = -255

        Dim buf As New System.Text.StringBuilder

        Try

            PO_Sql = ""
            PO_ErrMsg = ""
            buf.Length = 0

            ' ReadData looks up every column and alias here by name, so renaming one needs the
            ' matching change in ReadData.
            buf.AppendLine("SELECT ")
            buf.AppendLine(" Z1.SEQSK_CD, ")
            buf.AppendLine(" M32.TOKSK_NM1, M32.TOKSK_NM2, M32.TOKSK_RM, ")
            buf.AppendLine(" M32.TIKU_CD, M32.SIME_TYPE, ")
            buf.AppendLine(" M32.SIME_YMD1, M32.KAISYU_CD1, ")
            buf.AppendLine(" M32.SIME_YMD2, M32.KAISYU_CD2, ")
            buf.AppendLine(" M32.SIME_YMD3, M32.KAISYU_CD3, ")
            buf.AppendLine(" M32.CHUKET_MD, M32.CHUKET_KAISYU_CD, ")
            buf.AppendLine(" M32.HONKET_MD, M32.HONKET_KAISYU_CD, ")
            buf.AppendLine(" M32.KNG_HSU_FL, ")
            buf.AppendLine(" M32.EIG_TNT_CD, M32.TOKSK_BNR_CD1, ")
            buf.AppendLine(" M32.TAX_PROC_FL, M32.TAX_HSU_FL, ")
            buf.AppendLine(" M32.SEIQ_SIM_YMD, ")
            buf.AppendLine(" M32.SIME_TIME, ")
            buf.AppendLine(" M32.SEIQ_KAKUTEI_YMD, ")
            buf.AppendLine(" M32.KAKUTEI_TIME, ")
            buf.AppendLine(" M32.SIME_GO_HENKO_FL, ")
            buf.AppendLine(" M32.NYUKIN_GRP_KBN, ")
            buf.AppendLine(" M32.CNTER, ")
            ' M63 is LEFT JOINed, so customers without a balance row still appear, with SPACE(8)
            ' and 0 instead of NULL.
            buf.AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")
            buf.AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN, ")
            buf.AppendLine(" ISNULL(M29.BUKA_CD, '') AS M29_BUKA_CD, ")
            buf.AppendLine(" ISNULL(M28.JIGYOU_CD, '') AS M28_JIGYOU_CD, ")
            ' Each collection name falls back to '' when its code has no M23 row with LINE_NO 1.
            buf.AppendLine(" ISNULL(M23_1.KAISYU_NM, '') AS KAISYU_NM1, ")
            buf.AppendLine(" ISNULL(M23_2.KAISYU_NM, '') AS KAISYU_NM2, ")
            buf.AppendLine(" ISNULL(M23_3.KAISYU_NM, '') AS KAISYU_NM3, ")
            buf.AppendLine(" ISNULL(M23_C.KAISYU_NM, '') AS CHUKET_KAISYU_NM, ")
            buf.AppendLine(" ISNULL(M23_H.KAISYU_NM, '') AS HONKET_KAISYU_NM ")
            buf.AppendLine("FROM ")
            buf.AppendLine(" (")


            ' Z2 stacks the master-picked and slip-picked rows. GROUP BY reduces them to one row
            ' per company and billing code, so a customer found by both routes appears once.
            buf.AppendLine("SELECT ")
            buf.AppendLine(" Z2.KAISYA_CD, Z2.SEQSK_CD ")
            buf.AppendLine("FROM ")
            buf.AppendLine(" (")
            buf.AppendLine(" (")

            ' Inserted as-is. UNION ALL needs both sub-queries to return exactly KAISYA_CD and
            ' SEQSK_CD, in that order.
            buf.AppendLine(PI_SqlFromMst)

            buf.AppendLine(" )")
            buf.AppendLine(" UNION ALL ")
            buf.AppendLine(" (")

            buf.AppendLine(PI_SqlFromDenpyo)

            buf.AppendLine(" )")
            buf.AppendLine(" ) AS Z2")
            buf.AppendLine("GROUP BY ")
            buf.AppendLine(" Z2.KAISYA_CD, Z2.SEQSK_CD ")

            buf.AppendLine(" ) AS Z1 ")

            ' The INNER JOIN drops any collected billing code that has no M32 row whose TOKSK_CD
            ' equals it.
            buf.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
            buf.AppendLine("  (Z1.KAISYA_CD = M32.KAISYA_CD AND ")
            buf.AppendLine("   Z1.SEQSK_CD = M32.TOKSK_CD) ")

            buf.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
            buf.AppendLine("  (Z1.KAISYA_CD = M63.KAISYA_CD AND ")
            buf.AppendLine("   Z1.SEQSK_CD = M63.SEQSK_CD) ")

            buf.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M29.KAISYA_CD AND ")
            buf.AppendLine("   M32.EIG_TNT_CD = M29.TAN_CD) ")

            ' M28 is joined on M29's columns, so the business code is found only when the rep's
            ' M29 row exists.
            buf.AppendLine(" LEFT JOIN M28_BUKA AS M28 ON ")
            buf.AppendLine("  (M29.KAISYA_CD = M28.KAISYA_CD AND ")
            buf.AppendLine("   M29.BUKA_CD = M28.BUKA_CD) ")

            ' M23 is joined five times, once per collection-code slot, and each join is limited to
            ' the LINE_NO 1 row of that code.
            buf.AppendLine(" LEFT JOIN M23_KAISYU AS M23_1 ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M23_1.KAISYA_CD AND ")
            buf.AppendLine("   M32.KAISYU_CD1 = M23_1.KAISYU_CD AND ")
            buf.AppendLine("   M23_1.LINE_NO = 1) ")

            buf.AppendLine(" LEFT JOIN M23_KAISYU AS M23_2 ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M23_2.KAISYA_CD AND ")
            buf.AppendLine("   M32.KAISYU_CD2 = M23_2.KAISYU_CD AND ")
            buf.AppendLine("   M23_2.LINE_NO = 1) ")

            buf.AppendLine(" LEFT JOIN M23_KAISYU AS M23_3 ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M23_3.KAISYA_CD AND ")
            buf.AppendLine("   M32.KAISYU_CD3 = M23_3.KAISYU_CD AND ")
            buf.AppendLine("   M23_3.LINE_NO = 1) ")

            buf.AppendLine(" LEFT JOIN M23_KAISYU AS M23_C ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M23_C.KAISYA_CD AND ")
            buf.AppendLine("   M32.CHUKET_KAISYU_CD = M23_C.KAISYU_CD AND ")
            buf.AppendLine("   M23_C.LINE_NO = 1) ")

            buf.AppendLine(" LEFT JOIN M23_KAISYU AS M23_H ON ")
            buf.AppendLine("  (M32.KAISYA_CD = M23_H.KAISYA_CD AND ")
            buf.AppendLine("   M32.HONKET_KAISYU_CD = M23_H.KAISYU_CD AND ")
            buf.AppendLine("   M23_H.LINE_NO = 1) ")

            'ソート順
            buf.AppendLine("ORDER BY ")
            buf.AppendLine(" Z1.SEQSK_CD ")

            PO_Sql = buf.ToString

            nRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return nRtn

    End Function

    '===================================================================================================
    '機  能  データを読み込むためのSQLを作成する(マスタから取得するデータ)フィールドの変数から書き込む
    '引  数  PO_Sql         - OUT:SQL書式
    '        PO_ErrMsg      - OUT:エラーメッセージ
    '戻り値  0    = 正常
    '      - 255  = 異常
    '===================================================================================================
    Private Function MakeSqlRead_from_Mst(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255
        Dim buf As New System.Text.StringBuilder
        Try

            PO_Sql = ""
            PO_ErrMsg = ""
            buf.Length = 0

            buf.Append("SELECT ").AppendLine()
            buf.Append(" M32.KAISYA_CD, M32.SEQSK_CD ").AppendLine()
            buf.Append("FROM ").AppendLine()
            buf.Append(" M32_TOKSK AS M32 ").AppendLine()

            buf.Append("WHERE ").AppendLine()
            ' Keeps only master rows that are their own billing destination. Because of this, the
            ' TOKSK_CD range filters below act on the billing code as well.
            buf.Append(" M32.SEQSK_CD = M32.TOKSK_CD AND ").AppendLine()
            buf.Append(" M32.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ").AppendLine()
            ' The cash/credit flag is limited to the Kake and Mae values, and the enum members are
            ' concatenated into the text as their numbers.
            buf.Append(" M32.GENKAKE_FL IN (" & genmGenKakeFl.Kake & ", " & genmGenKakeFl.Mae & ") AND ").AppendLine()             '2006.05.12
            ' The closing type comes from m_nSimeType. The slip route applies the same condition,
            ' so both routes agree.
            buf.Append(" M32.SIME_TYPE = " & m_nSimeType & " AND ").AppendLine()

            Select Case m_nSimeType

                Case genmSimeType.Syu
                    buf.Append(" (").AppendLine()
                    ' For the weekly type, SIME_YMD1 is compared with a fixed code chosen by the
                    ' weekday of the entered closing date: Monday gives 91 through Saturday 96,
                    ' and Sunday falls to Case Else and gives 97.
                    Select Case txtSimeYmd.Value.Value.DayOfWeek
                        Case DayOfWeek.Monday
                            buf.Append("(M32.SIME_YMD1 = 91)").AppendLine()
                        Case DayOfWeek.Tuesday
                            buf.Append("(M32.SIME_YMD1 = 92)").AppendLine()
                        Case DayOfWeek.Wednesday
                            buf.Append("(M32.SIME_YMD1 = 93)").AppendLine()
                        Case DayOfWeek.Thursday
                            buf.Append("(M32.SIME_YMD1 = 94)").AppendLine()
                        Case DayOfWeek.Friday
                            buf.Append("(M32.SIME_YMD1 = 95)").AppendLine()
                        Case DayOfWeek.Saturday
                            buf.Append("(M32.SIME_YMD1 = 96)").AppendLine()
                        Case Else
                            buf.Append("(M32.SIME_YMD1 = 97)").AppendLine()
                    End Select
                    ' A customer also matches when its mid or final settlement month-day equals
                    ' characters 5 to 8 of the converted closing date, compared as strings.
                    buf.Append(" OR (M32.CHUKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')").AppendLine()
                    buf.Append(" OR (M32.HONKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')").AppendLine()
                    buf.Append(") AND ").AppendLine()

                Case Else
                    buf.Append(" (").AppendLine()
                    ' For any other type, characters 7 to 8 of the converted date go through CInt,
                    ' so "05" becomes 5. That number is compared with each of the three
                    ' closing-day columns, and any match, or a month-day match, selects the
                    ' customer.
                    buf.Append("(M32.SIME_YMD1 = " & CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ") OR ").AppendLine()
                    buf.Append("(M32.SIME_YMD2 = " & CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ") OR ").AppendLine()   '2007.10.23
                    buf.Append("(M32.SIME_YMD3 = " & CInt(Com06_DDto99(txtSimeYmd.Text).Substring(6, 2)) & ")").AppendLine()
                    buf.Append(" OR (M32.CHUKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')").AppendLine()        '2005.04.06
                    buf.Append(" OR (M32.HONKET_MD = '" & Com06_DDto99(txtSimeYmd.Text).Substring(4, 4) & "')").AppendLine()
                    buf.Append(") AND ").AppendLine()

            End Select

            ' Each optional filter is added only when its control is not blank. Each one ends with
            ' " AND " so the next condition can follow, and single quotes are doubled inside the
            ' literal.
            If Trim(txtSeqskCd_Fr.Text) <> "" Then
                buf.Append(" M32.TOKSK_CD >= '" & txtSeqskCd_Fr.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtSeqskCd_To.Text) <> "" Then
                buf.Append(" M32.TOKSK_CD <= '" & txtSeqskCd_To.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskBnr.Text) <> "" Then
                buf.Append(" M32.TOKSK_BNR_CD1 = '" & txtTokskBnr.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            ' Index 0 of the business combo means no filter. Otherwise the code is taken from the
            ' selected item's Tag.
            If cboJigyou.SelectedIndex > 0 Then
                buf.Append(" M32.JIGYOU_CD = '" & Trim(CType(cboJigyou.SelectedItem.Tag, String)) & "' AND ").AppendLine()
            End If
            If Trim(txtTanCd.Text) <> "" Then
                buf.Append(" M32.EIG_TNT_CD = '" & txtTanCd.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            ' An entry with blank text means no filter, and otherwise the displayed text itself is
            ' compared.
            If Not cboNyukinGrpKbn.SelectedItem.Text.Trim() = "" Then
                buf.Append(" M32.NYUKIN_GRP_KBN = '" & Trim(cboNyukinGrpKbn.SelectedItem.Text) & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn1.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN1 = '" & txtTokskKbn1.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn2.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN2 = '" & txtTokskKbn2.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn3.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN3 = '" & txtTokskKbn3.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn4.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN4 = '" & txtTokskKbn4.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn5.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN5 = '" & txtTokskKbn5.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If

            ' When chkKaisyuOnly is unchecked, radMikakutei picks customers whose confirmation
            ' date is before the closing date, and otherwise those on or after it. This string
            ' comparison orders correctly only when both values share one fixed-width digit
            ' format. When chkKaisyuOnly is checked, no confirmation filter is added.
            If chkKaisyuOnly.Checked = False Then
                If radMikakutei.Checked = True Then
                    buf.Append(" M32.SEIQ_KAKUTEI_YMD < '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ").AppendLine()
                Else
                    buf.Append(" M32.SEIQ_KAKUTEI_YMD >= '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ").AppendLine()
                End If
            End If

            ' The company condition always comes last and has no AND, so it closes the chain that
            ' every earlier line leaves open.
            buf.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            PO_Sql = buf.ToString

            nRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return nRtn

    End Function

    '===================================================================================================
    '機  能  データを読み込むためのSQLを作成する(伝票から取得するデータ)フィールドの変数から書き込む
    '引  数  PO_Sql         - OUT:SQL書式
    '        PO_ErrMsg      - OUT:エラーメッセージ
    '戻り値  0    = 正常
    '      - 255  = 異常
    '===================================================================================================
    Private Function MakeSqlRead_from_Denpyo(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = -255
        Dim buf As New System.Text.StringBuilder
        Try

            PO_Sql = ""
            PO_ErrMsg = ""
            buf.Length = 0

            ' Picks customers with at least one posted Kake or Mae sales header whose SIME_YMD
            ' equals the converted closing date exactly. No closing-day match is needed, so this
            ' route finds customers the master route misses.
            buf.Append("SELECT ").AppendLine()
            buf.Append(" D11.KAISYA_CD, D11.SEQSK_CD ").AppendLine()
            buf.Append("FROM ").AppendLine()
            buf.Append(" D11_URI_HD AS D11 ").AppendLine()
            buf.Append(" INNER JOIN M32_TOKSK AS M32 ON ").AppendLine()
            buf.Append("  (D11.KAISYA_CD = M32.KAISYA_CD AND ").AppendLine()
            ' Joining M32 on the billing code lets the same master filters apply as in the master
            ' route.
            buf.Append("   D11.SEQSK_CD = M32.TOKSK_CD) ").AppendLine()
            buf.Append("WHERE ").AppendLine()
            buf.Append(" D11.GENKAKE_FL IN (" & genmGenKakeFl.Kake & ", " & genmGenKakeFl.Mae & ") AND ").AppendLine()            '2006.05.12
            buf.Append(" D11.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ").AppendLine()
            buf.Append(" D11.SIME_YMD = '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ").AppendLine()
            buf.Append(" M32.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ").AppendLine()
            buf.Append(" M32.SIME_TYPE = " & m_nSimeType & " AND ").AppendLine()
            ' A range on D11.SEQSK_CD here is the same as the master route's TOKSK_CD range,
            ' because that route requires SEQSK_CD = TOKSK_CD.
            If Trim(txtSeqskCd_Fr.Text) <> "" Then
                buf.Append(" D11.SEQSK_CD >= '" & txtSeqskCd_Fr.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtSeqskCd_To.Text) <> "" Then
                buf.Append(" D11.SEQSK_CD <= '" & txtSeqskCd_To.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskBnr.Text) <> "" Then
                buf.Append(" M32.TOKSK_BNR_CD1 = '" & txtTokskBnr.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If cboJigyou.SelectedIndex > 0 Then
                buf.Append(" M32.JIGYOU_CD = '" & Trim(CType(cboJigyou.SelectedItem.Tag, String)) & "' AND ").AppendLine()
            End If
            If Trim(txtTanCd.Text) <> "" Then
                buf.Append(" M32.EIG_TNT_CD = '" & txtTanCd.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Not cboNyukinGrpKbn.SelectedItem.Text.Trim() = "" Then
                buf.Append(" M32.NYUKIN_GRP_KBN = '" & Trim(cboNyukinGrpKbn.SelectedItem.Text) & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn1.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN1 = '" & txtTokskKbn1.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn2.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN2 = '" & txtTokskKbn2.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn3.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN3 = '" & txtTokskKbn3.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn4.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN4 = '" & txtTokskKbn4.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If
            If Trim(txtTokskKbn5.Text) <> "" Then
                buf.Append(" M32.TOKSK_KBN5 = '" & txtTokskKbn5.Text.Replace("'", "''") & "' AND ").AppendLine()
            End If

            ' Uses the same confirmation filter as the master route, so both branches select under
            ' the same conditions.
            If chkKaisyuOnly.Checked = False Then
                If radMikakutei.Checked = True Then
                    buf.Append(" M32.SEIQ_KAKUTEI_YMD < '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ").AppendLine()
                Else
                    buf.Append(" M32.SEIQ_KAKUTEI_YMD >= '" & Com06_DDto99(txtSimeYmd.Text) & "' AND ").AppendLine()
                End If
            End If

            buf.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Collapses many slips per customer into one row, and the outer GROUP BY in
            ' MakeSqlRead removes duplicates again across the union.
            buf.AppendLine("GROUP BY ")
            buf.AppendLine(" D11.KAISYA_CD, D11.SEQSK_CD ")
            PO_Sql = buf.ToString

            nRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        Return nRtn

    End Function

End Class
