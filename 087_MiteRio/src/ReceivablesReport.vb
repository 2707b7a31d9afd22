''' <summary>
''' Builds a receivables summary for one close date. It clears and refills a per-terminal work table
''' with the billing codes to report, then reads prior balances, payments, payment adjustments,
''' sales and sales slip counts for those codes into the shared m_ds DataSet. Those tables are
''' merged on SEQSK_CD, and ZENZAN, KURIKOSI and KONZAN are derived into SummaryTable. Every query
''' takes its filters from the module-level gusrFK26_Joken and the FK01 company and terminal values,
''' and m_wkTblNm is only assigned inside FK26_GetData_Seqsk, so the work-table SQL builders depend
''' on that function setting it first. FK26_GetData_Meisai then loads sales and payment lines for
''' one billing code into DetailTable, ordered by slip date; both entry points return 0 on success
''' and -255 with a message otherwise.
''' </summary>
Module FK26

    ''' <summary>
    ''' Shared DataSet holding the named result tables (Zenkai, Nyukin, Tyosei, Uri, UriMaisu, and
    ''' later UriMeisai and NykMeisai); FK26_GetData_Seqsk disposes and replaces it on every call,
    ''' so detail tables from an earlier call do not survive a new summary read.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Work table name chosen from gusrFK26_Joken.PgId in FK26_GetData_Seqsk and spliced into every
    ''' SQL builder below, so those builders produce SQL against whichever table was last chosen.
    ''' </summary>
    Private m_wkTblNm As String

    ''' <summary>
    ''' Search conditions read directly by every SQL builder and by the summary calculation; callers
    ''' fill this before calling FK26_GetData_Seqsk or FK26_GetData_Meisai.
    ''' </summary>
    Public gusrFK26_Joken As Fk26Joken
    ''' <summary>
    ''' Output of FK26_GetData_Seqsk: one row per billing code, sorted by SEQSK_CD, after exclusion
    ''' rules; an empty table with no columns when the work table received no rows.
    ''' </summary>
    Public SummaryTable As DataTable
    ''' <summary>
    ''' Output of FK26_GetData_Meisai: sales and payment lines of one billing code, ordered by slip
    ''' date, slip number, data number and line number.
    ''' </summary>
    Public DetailTable As DataTable

    ''' <summary>
    ''' 抽出データの取得
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>0:正常、-255:エラー</returns>
    Public Function FK26_GetData_Seqsk(ByRef PO_ErrMsg As String) As Integer

        ' Row count reported back by RunSql; the code treats 0 after the INSERT as an empty work
        ' table.
        Dim lngRC As Integer
        Dim strSQL As String

        '戻り値初期化
        FK26_GetData_Seqsk = -255

        ' Each failure below sets PO_ErrMsg and uses Exit Try, which leaves the -255 set above as
        ' the result; only the two explicit assignments of 0 report success.
        Try

            ''==================================================
            '' 各種データのSELECT
            ''==================================================
            PO_ErrMsg = ""
            strSQL = ""

            '' DataSet初期化
            If m_ds Is Nothing = False Then
                ' Disposing and recreating the DataSet drops every table from a previous run, so
                ' the fixed table names used below can be filled again without clashing.
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            m_ds.Tables.Clear()

            ' ワーク・テーブル名設定
            Select Case gusrFK26_Joken.PgId
                ' LU11, LU14, DL18 and C30 each pick a work table, with C30 sharing the DL18
                ' table.
                Case "LU11"
                    m_wkTblNm = "WLU11_SEIQ_ITIRAN"
                Case "LU14"
                    m_wkTblNm = "WLU14_SEIQ_SUII"
                Case "DL18"
                    m_wkTblNm = "WDL18_SEIQ"
                Case "C30"
                    m_wkTblNm = "WDL18_SEIQ"
            End Select


            '' 初期化
            lngRC = 0

            ' ワーク削除
            If FK01.gcnnMain.RunSql("DELETE FROM " & m_wkTblNm & _
                    " WHERE TANID = '" & FK01.gstrTanmatu & "' AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ", lngRC) < 0 Then
                ' The DELETE above removes only rows with this terminal's TANID and this company's
                ' KAISYA_CD, so other terminals using the same work table keep their rows; a
                ' negative RunSql result aborts here.
                PO_ErrMsg = "ワークのクリアに失敗しました"
                Exit Try
            End If

            ' ワーク登録
            lngRC = 0
            ' Fills the work table with the billing codes to report plus their opening balance
            ' date and amount; every later query joins on these rows, so this step must come
            ' before them.
            strSQL = SubMakeSQL_InsertWk()
            If FK01.gcnnMain.RunSql(strSQL, lngRC) < 0 Then
                PO_ErrMsg = "ワークの更新に失敗しました"
                Exit Try
            End If

            '' ワーク件数がない場合
            If lngRC = 0 Then
                ' No billing codes matched, so the summary is returned as a fresh empty table with
                ' result 0 and none of the amount queries run.
                SummaryTable = New DataTable
                FK26_GetData_Seqsk = 0
                Exit Try
            End If

            ' 前残の取得
            strSQL = SubMakeSQL_SeiqRui_Zenkai()
            ' Zenkai is read first because it has one row per work-table row and carries the
            ' descriptive master columns; it becomes the base table that the later results are
            ' merged into.
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "Zenkai") < 0 Then
                PO_ErrMsg = "前残の取得に失敗しました"
                Exit Try
            End If

            ' 今回入金額の取得
            strSQL = SubMakeSQL_SeiqRui_Nyukin()
            ' Nyukin, Tyosei, Uri and UriMaisu each return rows only for billing codes that have
            ' matching records, so a code with no payments or sales is simply absent from these
            ' tables.
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "Nyukin") < 0 Then
                PO_ErrMsg = "今回入金額の取得に失敗しました"
                Exit Try
            End If

            ' 入金調整額の取得
            strSQL = SubMakeSQL_SeiqRui_Nyukin_Tyosei()
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "Tyosei") < 0 Then
                PO_ErrMsg = "入金調整額の取得に失敗しました"
                Exit Try
            End If

            ' 今回売上額の取得
            strSQL = SubMakeSQL_SeiqRui_Uri()
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "Uri") < 0 Then
                PO_ErrMsg = "今回売上額の取得に失敗しました"
                Exit Try
            End If

            ' 売上伝票枚数の取得
            strSQL = SubMakeSQL_SeiqRui_UriMaisu()
            If FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "UriMaisu") < 0 Then
                PO_ErrMsg = "売上伝票枚数の取得に失敗しました"
                Exit Try
            End If

            ''==================================================
            '' UNION処理
            ''==================================================
            With m_ds
                ' Case-sensitive comparison keeps billing codes that differ only in letter case as
                ' separate keys during the merges below.
                .Tables("Zenkai").CaseSensitive = True '大文字と小文字を区別する
                Dim pk(0) As DataColumn
                ' SEQSK_CD as primary key lets Merge match incoming rows to existing Zenkai rows
                ' and fill in their new columns instead of appending duplicates.
                pk(0) = .Tables("Zenkai").Columns("SEQSK_CD")
                .Tables("Zenkai").PrimaryKey = pk '主キーを設定

                ' Zenkaiテーブルに他テーブルデータをマージ
                .Tables("Zenkai").Merge(.Tables("Nyukin"))
                .Tables("Zenkai").Merge(.Tables("Tyosei"))
                .Tables("Zenkai").Merge(.Tables("Uri"))
                .Tables("Zenkai").Merge(.Tables("UriMaisu"))

                ' NULL値処理
                With .Tables("Zenkai")
                    ' Replaces the DBNull left by the merges with 0 so the CDec arithmetic and the
                    ' zero tests below never meet a null; ZENKAI and ST_SEZN_KIN need no such step
                    ' because their SQL already applies IsNull.
                    For i As Integer = 0 To .Rows.Count - 1
                        If IsDBNull(.Rows(i).Item("NYU_KIN")) = True Then .Rows(i).Item("NYU_KIN") = 0
                        If IsDBNull(.Rows(i).Item("NYU_TYOSEI")) = True Then .Rows(i).Item("NYU_TYOSEI") = 0
                        If IsDBNull(.Rows(i).Item("URI_KIN")) = True Then .Rows(i).Item("URI_KIN") = 0
                        If IsDBNull(.Rows(i).Item("IKKATUZEI")) = True Then .Rows(i).Item("IKKATUZEI") = 0
                        If IsDBNull(.Rows(i).Item("URI_MAISU")) = True Then .Rows(i).Item("URI_MAISU") = 0
                    Next
                End With

                ' 計算項目追加
                If gusrFK26_Joken.PgId = "LU14" Then
                    ' SIME_YMD is added only for LU14, and the loop below only writes it for LU14,
                    ' so the two checks must stay in step.
                    .Tables("Zenkai").Columns.Add("SIME_YMD", GetType(String))
                End If
                ' Computed columns are added after the merges so they are part of the schema
                ' cloned into SummaryTable.
                .Tables("Zenkai").Columns.Add("ZENZAN", GetType(Decimal))
                .Tables("Zenkai").Columns.Add("KURIKOSI", GetType(Decimal))
                .Tables("Zenkai").Columns.Add("KONZAN", GetType(Decimal))

            End With

            ' Clone copies only the schema, including the added columns and primary key, so rows
            ' are imported one by one in sorted order below.
            SummaryTable = m_ds.Tables("Zenkai").Clone
            SummaryTable.TableName = "Seqsk"

            ' 抽出条件を満たすデータ(除外したもの以外)を出力ワークに転写
            Dim drs() As DataRow
            drs = m_ds.Tables("Zenkai").Select("", "SEQSK_CD ASC")
            ' Worked example: ST_SEZN_KIN 10000, ZENKAI 5000, NYU_KIN 3000, URI_KIN 2000 gives
            ' ZENZAN 15000, KURIKOSI 12000 and KONZAN 14000, or KONZAN 2000 when gokeiUriOnly is
            ' set.
            For i As Integer = 0 To drs.Length - 1

                ' 締日
                If gusrFK26_Joken.PgId = "LU14" Then drs(i).Item("SIME_YMD") = gusrFK26_Joken.SimeYmd

                ' 前残
                drs(i).Item("ZENZAN") = CDec(drs(i).Item("ST_SEZN_KIN")) + CDec(drs(i).Item("ZENKAI"))

                ' 繰越残
                drs(i).Item("KURIKOSI") = CDec(drs(i).Item("ST_SEZN_KIN")) + CDec(drs(i).Item("ZENKAI")) - CDec(drs(i).Item("NYU_KIN"))

                ' 今回残
                If gusrFK26_Joken.gokeiUriOnly = True Then
                    ' With gokeiUriOnly the current balance is the current sales alone, ignoring
                    ' the carried-over balance.
                    drs(i).Item("KONZAN") = CDec(drs(i).Item("URI_KIN"))
                Else
                    drs(i).Item("KONZAN") = CDec(drs(i).Item("KURIKOSI")) + CDec(drs(i).Item("URI_KIN"))
                End If

                ' The computed values are written into the Zenkai row first and then copied, so
                ' SummaryTable receives the rows in SEQSK_CD order with all computed columns
                ' filled.
                SummaryTable.ImportRow(drs(i))
            Next

            ' 除外条件に合致するデータがあれば除外
            If gusrFK26_Joken.Jogai <> enmFk26Jogai.None Then
                Dim jBln As Boolean
                ' The loop runs backward so RemoveAt does not shift rows that have not yet been
                ' tested; forward iteration would skip the row after each removal.
                For i As Integer = SummaryTable.Rows.Count - 1 To 0 Step -1
                    With SummaryTable.Rows(i)

                        Select Case gusrFK26_Joken.Jogai
                            Case enmFk26Jogai.Uri_Nyk_Seq_Zero
                                ' Full-zero rule: a code is dropped only when sales, payments and
                                ' current balance are all zero; a code with 0 sales and 0 balance
                                ' but a payment of 500 is kept.
                                jBln = (CDec(.Item("URI_KIN")) = 0 AndAlso CDec(.Item("NYU_KIN")) = 0 AndAlso CDec(.Item("KONZAN")) = 0)

                            Case enmFk26Jogai.Uri_Seq_Zero
                                ' Drops codes with no sales and a zero current balance, regardless
                                ' of payments.
                                jBln = (CDec(.Item("URI_KIN")) = 0 AndAlso CDec(.Item("KONZAN")) = 0)

                            Case enmFk26Jogai.Uri_Zero
                                jBln = (CDec(.Item("URI_KIN")) = 0)

                            Case enmFk26Jogai.Seq_Zero
                                jBln = (CDec(.Item("KONZAN")) = 0)

                            Case Else
                                jBln = False

                        End Select

                        If jBln = True Then
                            ' Removal happens only after all computed columns exist, so the rules
                            ' can test KONZAN as well as the merged amounts.
                            SummaryTable.Rows.RemoveAt(i)
                        End If

                    End With
                Next
            End If


            ' Reached only when every step above succeeded, including the exclusion pass.
            FK26_GetData_Seqsk = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method, so the message ends with the
            ' declaring type and method name after the exception text.
            Dim stackTrace As StackTrace = New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                stackFrame.GetMethod().ReflectedType.ToString() & _
                vbCrLf & stackFrame.GetMethod().Name

        End Try

    End Function

    ''==============================================================
    '' ワークテーブルへのInsert文を作成する
    ''--------------------------------------------------------------
    Public Function SubMakeSQL_InsertWk() As String

        ' The day part (from index 6) and the month-day part (from index 4) of the converted close
        ' date are taken below; they are compared with the close-day and settlement month-day
        ' columns of M32_TOKSK.
        Dim strSQL As New Text.StringBuilder

        ' 条件日付 日
        Dim iSimeYmd As Integer = CInt(Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(6))

        ' 条件日付 月日
        Dim strKeKe_MD As String = Com06_DDto99(gusrFK26_Joken.SimeYmd).Substring(4)

        ' 曜日締判定用
        Dim iMST_MAX_DAY As Integer = -255

        '曜日
        Select Case GetWeekDay(CDate(Com06_DayFmt(Com06_99toDD(gusrFK26_Joken.SimeYmd))))
            ' The close date's weekday is mapped to one of the values 91 to 97, which is matched
            ' against SIME_YMD1 below; if GetWeekDay returns none of these strings the value stays
            ' -255.
            Case "(月)"
                iMST_MAX_DAY = 91
            Case "(火)"
                iMST_MAX_DAY = 92
            Case "(水)"
                iMST_MAX_DAY = 93
            Case "(木)"
                iMST_MAX_DAY = 94
            Case "(金)"
                iMST_MAX_DAY = 95
            Case "(土)"
                iMST_MAX_DAY = 96
            Case "(日)"
                iMST_MAX_DAY = 97
        End Select

        ' 初期化
        strSQL.Length = 0

        ' INSERT ... SELECT writes terminal, company, billing code and opening balance straight
        ' from the database, so no rows pass through the client.
        strSQL.AppendLine("INSERT INTO " & m_wkTblNm)
        strSQL.AppendLine(" (TANID, KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) ")
        strSQL.AppendLine("SELECT ")
        ' Every inserted row is stamped with this terminal and company, matching the DELETE done
        ' beforehand and the WHERE clauses of the later queries.
        strSQL.AppendLine(" '" & gstrTanmatu & "', '" & gstrKaiCd & "', ")

        ' 請求先
        strSQL.AppendLine(" Z1.SEQSK_CD,  ")

        ' When a billing code has no M63_SEQSK_ZAN row the balance date becomes eight spaces and
        ' the balance 0, so the later SEIQ_YMD > ST_SEZN_YMD comparisons get a non-null value.
        strSQL.AppendLine(" ISNULL(M63.ST_SEZN_YMD, SPACE(8)) AS ST_SEZN_YMD, ")
        strSQL.AppendLine(" ISNULL(M63.ST_SEZN_KIN, 0) AS ST_SEZN_KIN ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" (")

        ' 得意先別請求テーブル
        strSQL.AppendLine("SELECT ")
        ' Z1 collapses the two union branches by SEQSK_CD, so a code found both in the customer
        ' master and in billing records appears once; DENPYO_CNT is summed but not inserted.
        strSQL.AppendLine(" Z2.SEQSK_CD, ")
        strSQL.AppendLine(" SUM(Z2.DENPYO_CNT) AS DENPYO_CNT ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" (")

        ' 得意先マスタからのデータ
        strSQL.AppendLine(" (")
        strSQL.AppendLine("SELECT ")
        ' First branch: customers that bill themselves (SEQSK_CD = TOKSK_CD), are in use, and
        ' close on this date by day, weekday value or settlement month-day; each gets a zero slip
        ' count.
        strSQL.AppendLine(" M32.SEQSK_CD, ")
        strSQL.AppendLine(" 0 AS DENPYO_CNT ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" M32_TOKSK AS M32 ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" M32.SEQSK_CD = M32.TOKSK_CD AND ")
        strSQL.AppendLine(" M32.SIYO_KBN = " & genmSiyoKbn.SiyoOn & " AND ")
        ' 掛 and 前受 customers, as the billing close (LU10) selects them.
        strSQL.AppendLine(" M32.GENKAKE_FL IN (" & genmGenKakeFl.Kake & ", " & genmGenKakeFl.Mae & ") AND ")
        strSQL.AppendLine(" M32.SIME_TYPE IN (" & genmSimeType.Tuki & ", " & genmSimeType.Syu & ") AND ")
        ' A code matches if any of its three close days equals the day part of the close date.
        strSQL.AppendLine(" ((M32.SIME_YMD1 = " & iSimeYmd & ") OR (M32.SIME_YMD2 = " & iSimeYmd & ") OR (M32.SIME_YMD3 = " & iSimeYmd & ")")

        ' Only SIME_YMD1 is checked against the weekday value.
        strSQL.AppendLine(" OR (M32.SIME_YMD1 = " & iMST_MAX_DAY & ") ")

        ' CHUKET_MD and HONKET_MD are compared as strings with the month-day part built above.
        strSQL.AppendLine(" OR (M32.CHUKET_MD = '" & strKeKe_MD & "')")
        strSQL.AppendLine(" OR (M32.HONKET_MD = '" & strKeKe_MD & "')) AND ")
        strSQL.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" )")
        ' UNION ALL keeps both branches' rows; the outer GROUP BY merges them per billing code.
        strSQL.AppendLine(" UNION ALL ")

        ' 売上
        strSQL.AppendLine(" (")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" R12.SEQSK_CD, ")
        ' Second branch: billing codes that have posted R12_SEIQ records dated exactly on the
        ' close date, so they are reported even when their master close day does not match.
        strSQL.AppendLine(" COUNT(R12.DATA_NO) AS DENPYO_CNT ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(" R12_SEIQ AS R12 ")
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("  (R12.SEQSK_CD = M32.TOKSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        ' KEIJO_FL = Sumi limits the count to posted records.
        strSQL.AppendLine(" R12.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" R12.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        strSQL.AppendLine(" M32.SIME_TYPE IN (" & genmSimeType.Tuki & ", " & genmSimeType.Syu & ") AND ")
        strSQL.AppendLine(" R12.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY ")
        ' Grouping by company and code gives one count per billing code for this company.
        strSQL.AppendLine(" R12.KAISYA_CD, R12.SEQSK_CD ")
        strSQL.AppendLine(" )")
        strSQL.AppendLine(" ) AS Z2")
        strSQL.AppendLine("GROUP BY ")
        strSQL.AppendLine(" Z2.SEQSK_CD ")

        strSQL.AppendLine(" ) AS Z1 ")
        ' The join back to M32_TOKSK on TOKSK_CD supplies the columns that the WHERE conditions
        ' built below filter on.
        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("  (M32.TOKSK_CD = Z1.SEQSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
        strSQL.AppendLine("  (M63.SEQSK_CD = Z1.SEQSK_CD AND M63.KAISYA_CD = '" & gstrKaiCd & "') ")
        If gusrFK26_Joken.onlyPreSime = True Then
            ' With onlyPreSime, the INNER JOIN keeps only billing codes that have a LU10_SEIQ row
            ' for the same office and company.
            strSQL.AppendLine(" INNER JOIN LU10_SEIQ AS LU10 ON ")
            strSQL.AppendLine("  (LU10.SEQSK_CD = M32.TOKSK_CD AND LU10.JIGYOU_CD = M32.JIGYOU_CD AND LU10.KAISYA_CD = '" & gstrKaiCd & "') ")
        End If
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        strSQL.AppendLine("  (M20.JIGYOU_CD = M32.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")

        ' Conditions are gathered separately so WHERE is emitted only when at least one exists;
        ' ReturnAnd puts " AND " before every condition after the first.
        Dim strJogai As New Text.StringBuilder
        strJogai.Length = 0

        With gusrFK26_Joken

            ' 発行区分
            Select Case .HakkoKbn

                ' Unissued keeps SEIQ_FL = 0, Already keeps SEIQ_FL = 1, and All adds no
                ' condition.
                Case enmFk26HakkoKbn.Unissued
                    strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.SEIQ_FL = 0 ")

                Case enmFk26HakkoKbn.Already
                    strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.SEIQ_FL = 1 ")

            End Select

            ' 不要請求書を含まない場合、
            If .FuyoFukumu = False Then
                ' Unless FuyoFukumu is set, customers whose SEK_PRN_FL is 0 are left out.
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.SEK_PRN_FL <> 0 ")
            End If

            ' 入金グループ区分
            If .NyukinGrpKbn <> "" Then
                ' Example: with only NyukinGrpKbn and TanCd set, strJogai becomes the group
                ' condition followed by " AND " and the staff condition.
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.NYUKIN_GRP_KBN = '" & Com06_ForSql(.NyukinGrpKbn, False) & "' ")
            End If

            '' WR連携分のみ
            If .WRRenkeiOnly = True Then
                ' Both conditions are appended, so WRRenkeiOnly requires a WR_USER_NAME that is
                ' neither empty nor '9'.
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.WR_USER_NAME <> '' ")
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.WR_USER_NAME <> '9' ")
            End If

            ' 請求先範囲
            'From
            If .SeqskCdFr <> "" Then
                ' Doubling single quotes keeps a code containing ' inside the string literal; an
                ' empty From or To leaves that side of the range open.
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_CD >= '" & Replace(.SeqskCdFr, "'", "''") & "' ")
            End If

            'To
            If .SeqskCdTo <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_CD <= '" & Replace(.SeqskCdTo, "'", "''") & "' ")
            End If

            ' 得意先分類コード_1
            If .TokskBnrCd1 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_BNR_CD1 = '" & Replace(.TokskBnrCd1, "'", "''") & "' ")
            End If

            ' 営業担当者コード
            If .TanCd <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.EIG_TNT_CD = '" & Replace(.TanCd, "'", "''") & "' ")
            End If

            ' 得意先区分_1
            If .TokskKbn1 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_KBN1 = '" & Replace(.TokskKbn1, "'", "''") & "' ")
            End If

            ' 得意先区分_2
            If .TokskKbn2 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_KBN2 = '" & Replace(.TokskKbn2, "'", "''") & "' ")
            End If

            ' 得意先区分_3
            If .TokskKbn3 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_KBN3 = '" & Replace(.TokskKbn3, "'", "''") & "' ")
            End If

            ' 得意先区分_4
            If .TokskKbn4 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_KBN4 = '" & Replace(.TokskKbn4, "'", "''") & "' ")
            End If

            ' 得意先区分_5
            If .TokskKbn5 <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.TOKSK_KBN5 = '" & Replace(.TokskKbn5, "'", "''") & "' ")
            End If

            ' 事業所コード
            If .JigyouCd <> "" Then
                strJogai.AppendLine(ReturnAnd(strJogai.ToString) & " M32.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' ")
            End If

        End With

        ' With no conditions the statement has no WHERE clause and inserts every code found by Z1
        ' and the joins.
        If strJogai.Length <> 0 Then
            strSQL.AppendLine("WHERE " & strJogai.ToString)
        End If

        ' The INSERT's SELECT is ordered by billing code.
        strSQL.AppendLine("ORDER BY ")
        strSQL.AppendLine(" Z1.SEQSK_CD ")

        SubMakeSQL_InsertWk = strSQL.ToString

    End Function

    ''WHERE ・AND 指定
    Public Function ReturnAnd(ByVal PI_Str As String) As String

        ' Returns "" only while the builder is still empty; once any condition has been appended,
        ' including its line break, each further condition gets " AND ".
        If PI_Str.Length = 0 Then
            ReturnAnd = ""
        Else
            ReturnAnd = " AND "
        End If

    End Function

    ''==============================================================
    '' 前残( = 前回残金 + 前回売上)の取得
    ''--------------------------------------------------------------

    Public Function SubMakeSQL_SeiqRui_Zenkai() As String

        Dim strSQL As New Text.StringBuilder

        ' 初期化
        strSQL.Length = 0

        ' メインSELECT文
        strSQL.AppendLine("SELECT ")
        ' One row per work-table row for this terminal and company; it is the base table the later
        ' results merge into and carries the names, codes and lookup labels used for display.
        strSQL.AppendLine(" WK2.SEQSK_CD, ")
        ' Codes with no earlier billing records get no A1 row, and IsNull turns the missing ZENKAI
        ' into 0.
        strSQL.AppendLine(" IsNull(A1.ZENKAI, 0) AS ZENKAI, ")
        strSQL.AppendLine(" WK2.ST_SEZN_YMD, ")
        strSQL.AppendLine(" WK2.ST_SEZN_KIN, ")
        strSQL.AppendLine(" M32.TOKSK_NM1 AS SEQSK_NM1, ")
        strSQL.AppendLine(" M32.TOKSK_NM2 AS SEQSK_NM2, ")
        strSQL.AppendLine(" M32.SEIQ_SIM_YMD, ")
        strSQL.AppendLine(" M32.SEIQ_FL, ")
        strSQL.AppendLine(" M32.NYUKIN_GRP_KBN, ")
        strSQL.AppendLine(" M32.EIG_TNT_CD, ")
        strSQL.AppendLine(" M32.TOKSK_BNR_CD1, ")
        strSQL.AppendLine(" M32.TIKU_CD, ")
        strSQL.AppendLine(" M32.TAX_PROC_FL, ")
        strSQL.AppendLine(" M32.WR_USER_NAME, ")
        strSQL.AppendLine(" KS.KAISYU_MON_1 AS KAISYU_MON_1, ")
        strSQL.AppendLine(" KS.KAISYU_DAY_1 AS KAISYU_DAY_1, ")
        strSQL.AppendLine(" IsNull(M29.TAN_NM, '') AS TAN_NM, ")
        strSQL.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
        strSQL.AppendLine(" IsNull(M31.TOKSK_BNR_NM, '') AS TOKSK_BNR_NM1, ")
        strSQL.AppendLine(" IsNull(M27.TIKU_NM, '') AS TIKU_NM ")

        '' 前回残・前回売上
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK2 ")

        strSQL.AppendLine(" INNER JOIN M32_TOKSK AS M32 ON ")
        strSQL.AppendLine("  (M32.TOKSK_CD = WK2.SEQSK_CD AND M32.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS M63 ON ")
        strSQL.AppendLine("  (M63.SEQSK_CD = WK2.SEQSK_CD AND M63.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS M29 ON ")
        strSQL.AppendLine("  (M29.TAN_CD = M32.EIG_TNT_CD AND M29.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
        strSQL.AppendLine("  (M20.JIGYOU_CD = M32.JIGYOU_CD AND M20.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M31_TOKSK_BNR AS M31 ON ")
        strSQL.AppendLine("  (M31.TOKSK_BNR_KBN = '1' AND M31.TOKSK_BNR_CD = M32.TOKSK_BNR_CD1 AND M31.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS M27 ON ")
        strSQL.AppendLine("  (M27.TIKU_CD = M32.TIKU_CD AND M27.KAISYA_CD = '" & gstrKaiCd & "') ")
        ' Only LINE_NO 1 of the collection master is joined, so this join adds at most one row per
        ' customer for a given KAISYU_CD and LINE_NO.
        strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS KS ON KS.KAISYU_CD = M32.KAISYU_CD1 AND KS.LINE_NO = 1 AND KS.KAISYA_CD = '" & gstrKaiCd & "' ")

        '-- 前残 --------------------------------------------
        strSQL.AppendLine(" LEFT JOIN (")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        ' Per record, IsNull(ZEIOFF + IKKATUZEI, 0) makes a record with either part null
        ' contribute 0 rather than nulling the whole sum.
        strSQL.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS ZENKAI  ")
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        ' The window is strictly after the opening balance date and strictly before the close
        ' date, so records on the close date itself go to the current-period queries instead.
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD < '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        ' DN.GENKAKE_FL = Kake limits the prior amount to records whose slip type is flagged Kake
        ' in C06_DENKU.
        strSQL.AppendLine(" DN.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")
        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")
        ' A1 is aggregated per billing code before the join, so the outer query keeps exactly one
        ' row per work-table row.
        strSQL.AppendLine(") AS A1 ON ")
        strSQL.AppendLine("  (A1.SEQSK_CD  = WK2.SEQSK_CD) ")

        strSQL.AppendLine("WHERE ")
        ' Filters to this terminal's and company's work rows, the same rows written by the INSERT.
        strSQL.AppendLine(" WK2.TANID = '" & gstrTanmatu & "' AND WK2.KAISYA_CD = '" & gstrKaiCd & "' ")

        SubMakeSQL_SeiqRui_Zenkai = strSQL.ToString

    End Function

    ''==============================================================
    '' 今回入金額の取得
    ''--------------------------------------------------------------

    Public Function SubMakeSQL_SeiqRui_Nyukin() As String

        Dim strSQL As New Text.StringBuilder

        ' 初期化
        strSQL.Length = 0

        ' メインSELECT文
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD,  ")
        ' The sum is negated, so posted type-6 records summing to -3000 give NYU_KIN 3000, which
        ' the summary subtracts when computing KURIKOSI.
        strSQL.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS NYU_KIN  ")

        ' From
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")

        ' 今回入金額　＊入金データから取得
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")
        ' Both conditions must hold: the record is dated exactly on the close date and also after
        ' the opening balance date.
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

        '-- 入金のデータ区分が「6」のデータ
        strSQL.AppendLine(" RUI.DEN_BNR_CD = '6' AND ")
        ' Only records whose C06_DENKU row has GENKAKE_FL = Kake count as payments here.
        strSQL.AppendLine(" DN.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")

        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Nyukin = strSQL.ToString

    End Function

    ''==============================================================
    '' 入金調整額の取得
    ''--------------------------------------------------------------

    Public Function SubMakeSQL_SeiqRui_Nyukin_Tyosei() As String

        Dim strSQL As New Text.StringBuilder

        ' 初期化
        strSQL.Length = 0

        ' メインSELECT文
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD,  ")
        ' Adjustments are negated the same way as payments and land in NYU_TYOSEI after the merge.
        strSQL.AppendLine(" (SUM(IsNull(RUI.ZEIOFF + RUI.ZEI, 0)) * -1) AS NYU_TYOSEI  ")

        ' From
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")

        ' 入金調整額　＊入金データから取得
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        ' This query has no C06_DENKU join, so adjustments are selected by slip code alone,
        ' without a GENKAKE_FL test.
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

        ' Only records with one of these three slip codes count as adjustments.
        strSQL.AppendLine(" (RUI.DENKU_CD IN ( '617', '618', '689')) AND ")

        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Nyukin_Tyosei = strSQL.ToString

    End Function

    ''==============================================================
    '' 今回売上額の取得
    ''--------------------------------------------------------------

    Public Function SubMakeSQL_SeiqRui_Uri() As String

        Dim strSQL As New Text.StringBuilder

        ' 初期化
        strSQL.Length = 0

        ' メインSELECT文
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        ' URI_KIN includes IKKATUZEI, so a record with ZEIOFF 1000 and IKKATUZEI 100 adds 1100 to
        ' URI_KIN and 100 to IKKATUZEI.
        strSQL.AppendLine(" SUM(IsNull(RUI.ZEIOFF + RUI.IKKATUZEI, 0)) AS URI_KIN, ")
        strSQL.AppendLine(" SUM(IsNull(RUI.IKKATUZEI, 0)) AS IKKATUZEI ")

        ' From
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")

        ' 今回売上額　＊売上データから取得
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON ")
        strSQL.AppendLine("  (DN.DENKU_CD = RUI.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
        ' The same Kake filter as the prior-amount query, so sales and prior amounts cover the
        ' same kind of record.
        strSQL.AppendLine(" DN.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")

        '-- 売上のデータ区分が「5」
        strSQL.AppendLine(" (RUI.DEN_BNR_CD = '5' OR ")
        ' Besides data class '5', records with these two slip codes are counted as sales; the slip
        ' count query below uses the same three-way condition so counts match the amounts.
        strSQL.AppendLine("  RUI.DENKU_CD = '961' OR ")
        strSQL.AppendLine("  RUI.DENKU_CD = '991') AND ")

        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD ")

        SubMakeSQL_SeiqRui_Uri = strSQL.ToString

    End Function

    ''==============================================================
    '' 売上伝票枚数の取得
    ''--------------------------------------------------------------
    Public Function SubMakeSQL_SeiqRui_UriMaisu() As String

        Dim strSQL As New Text.StringBuilder

        ' 初期化
        strSQL.Length = 0

        ' メインSELECT文
        strSQL.AppendLine("SELECT A.SEQSK_CD, COUNT(*) AS URI_MAISU FROM ")
        ' The inner query groups by billing code and DATA_NO, so the outer COUNT(*) counts
        ' distinct slips, not lines: three lines on one slip and two on another give URI_MAISU 2.
        strSQL.AppendLine("(")
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" WK.SEQSK_CD, ")
        strSQL.AppendLine(" DATA_NO ")

        ' From
        strSQL.AppendLine("FROM ")
        strSQL.AppendLine(m_wkTblNm & " AS WK ")

        ' 今回売上伝票　＊売上データから取得
        strSQL.AppendLine(" LEFT JOIN R12_SEIQ AS RUI ON ")
        strSQL.AppendLine("  (RUI.SEQSK_CD = WK.SEQSK_CD AND RUI.KAISYA_CD = '" & gstrKaiCd & "') ")
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(" RUI.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD > WK.ST_SEZN_YMD AND ")
        strSQL.AppendLine(" RUI.SEIQ_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")

        '-- 伝票分類が5（売上伝票）
        strSQL.AppendLine(" (RUI.DEN_BNR_CD = '5' OR ")
        strSQL.AppendLine("  RUI.DENKU_CD = '961' OR ")
        strSQL.AppendLine("  RUI.DENKU_CD = '991') AND ")

        strSQL.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
        ' Unlike the sales amount query, there is no C06_DENKU join here, so the slip count does
        ' not test GENKAKE_FL.
        strSQL.AppendLine("GROUP BY WK.SEQSK_CD, RUI.DATA_NO ")
        strSQL.AppendLine(") AS A ")
        ' One row per billing code with at least one matching slip; codes with none become 0 in
        ' the null pass of FK26_GetData_Seqsk.
        strSQL.AppendLine("GROUP BY SEQSK_CD ")

        SubMakeSQL_SeiqRui_UriMaisu = strSQL.ToString

    End Function


    ''' <summary>
    ''' Loads the line detail for one billing code: sales lines first, then payment lines, both into
    ''' m_ds, then combines and re-sorts them into DetailTable; returns 0 on success and -255 when
    ''' either read fails or an exception occurs.
    ''' </summary>
    Public Function FK26_GetData_Meisai(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        ' 戻り値初期化
        FK26_GetData_Meisai = -255

        Try
            ' 初期化
            PO_ErrMsg = ""

            ' 売上明細取得
            If GetData_UriMeisai(PI_SeqskCd, PO_ErrMsg) < 0 Then Exit Try

            ' 入金明細取得
            If GetData_NykMeisai(PI_SeqskCd, PO_ErrMsg) < 0 Then Exit Try

            ' dt takes the sales table's schema; the payment query returns the same column names
            ' in the same order, padding sales-only fields with '' or 0, so its rows import into
            ' this schema.
            Dim dt As DataTable = m_ds.Tables("UriMeisai").Clone

            ' Rows are imported rather than added so the original tables stay unchanged and the
            ' same DataRow is never owned by two tables.
            For i As Integer = 0 To m_ds.Tables("UriMeisai").Rows.Count - 1
                dt.ImportRow(m_ds.Tables("UriMeisai").Rows(i))
            Next

            For i As Integer = 0 To m_ds.Tables("NykMeisai").Rows.Count - 1
                dt.ImportRow(m_ds.Tables("NykMeisai").Rows(i))
            Next

            ' DetailTable gets the combined schema only; rows are added below in sorted order.
            DetailTable = dt.Clone
            DetailTable.TableName = "Meisai"

            Dim drs() As DataRow

            ' Sorting the combined rows interleaves sales and payments by slip date, then slip
            ' number, data number and line number; DEN_BNR_CD '5' or '6' tells the two sources
            ' apart.
            drs = dt.Select("", "DEN_YMD ASC, DEN_NO ASC, DATA_NO ASC, LINE_NO ASC ")

            For i As Integer = 0 To drs.Length - 1
                DetailTable.ImportRow(drs(i))
            Next

            ' 正常終了
            FK26_GetData_Meisai = 0

        Catch ex As Exception
            Dim stackTrace As StackTrace = New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                stackFrame.GetMethod().ReflectedType.ToString() & _
                vbCrLf & stackFrame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 売上明細を取得
    ''' </summary>
    ''' <param name="PI_SeqskCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetData_UriMeisai(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Reads posted sales lines whose header has the given billing code and the close date as
        ' SIME_YMD, joining customer, slip-code, tax-class and customer print-name masters; the
        ' result replaces any earlier UriMeisai table in m_ds.
        Dim strSQL As New Text.StringBuilder

        ' 戻り値初期化
        GetData_UriMeisai = -255

        Try
            ' 初期化
            PO_ErrMsg = ""

            ' 初期化
            strSQL.Length = 0


            strSQL.AppendLine("SELECT ")
            ' The constant '5' marks each row as a sales line once it is combined with payment
            ' lines.
            strSQL.AppendLine(" '5' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.TOKSK_NM1, ")
            strSQL.AppendLine(" H.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.TOKSK_RM, ")

            strSQL.AppendLine(" B.JYU_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.HIN_NM1, ")
            strSQL.AppendLine(" B.KIKAKU, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.TANI_NM, ")
            strSQL.AppendLine(" B.TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" B.ZEIOFF, ")
            strSQL.AppendLine(" B.IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" IsNull(B.ZEIRIT, 0) AS ZEIRIT, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")

            ' The customer-specific print code and names come from M09_TOKSK_HIN_INSATU when one
            ' exists for this customer and item, otherwise empty strings.
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2 ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ( ZE.ZEIBUN = " & genmZeibun.Uri & " OR ZE.ZEIBUN = " & genmZeibun.Uri & ") ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            ' The billing code is quoted with single quotes doubled, like the range filters in the
            ' work-table builder.
            strSQL.AppendLine(" H.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND  ")
            strSQL.AppendLine(" H.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
            strSQL.AppendLine(" DN.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")

            ' Lines with slip code '591' are left out of the sales detail.
            strSQL.AppendLine(" B.DENKU_CD <> '591' AND ")

            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This ORDER BY matches the in-memory sort in FK26_GetData_Meisai, whose sort is what
            ' decides DetailTable's final order.
            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DEN_NO ASC, H.DATA_NO ASC, B.LINE_NO ASC ")

            Try
                ' Dropping the table from an earlier call means UriMeisai holds only this billing
                ' code's lines; Remove throws when the table does not exist, and the empty Catch
                ' absorbs that first-time case.
                m_ds.Tables.Remove("UriMeisai")

            Catch ex As Exception

            End Try

            ' A negative adapter result sets the message and leaves -255 as the result.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "UriMeisai") < 0 Then
                PO_ErrMsg = "売上明細データの読み込みに失敗しました"
                Exit Try
            End If

            ' 正常終了
            GetData_UriMeisai = 0

        Catch ex As Exception
            Dim stackTrace As StackTrace = New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                stackFrame.GetMethod().ReflectedType.ToString() & _
                vbCrLf & stackFrame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' 入金明細データを取得
    ''' </summary>
    ''' <param name="PI_SeqskCd"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetData_NykMeisai(ByVal PI_SeqskCd As String, ByRef PO_ErrMsg As String) As Integer

        ' Reads payment lines for the given billing code and close date, shaped into the same
        ' columns as the sales detail so both can share one table; the result replaces any earlier
        ' NykMeisai table in m_ds.
        Dim strSQL As New Text.StringBuilder

        ' 戻り値初期化
        GetData_NykMeisai = -255

        Try

            ' 初期化
            PO_ErrMsg = ""

            ' 初期化
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            ' The constant '6' marks each row as a payment line in the combined detail.
            strSQL.AppendLine(" '6' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_NM1, ")
            strSQL.AppendLine(" TK.TOKSK_NM2, ")
            strSQL.AppendLine(" TK.TOKSK_RM, ")

            ' Sales-only columns are filled with '' or 0 so the column list lines up with the
            ' sales query.
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" '' AS HIN_CD, ")
            ' The item name column shows the slip-code short name followed by the bank account
            ' name, each empty when its master row is missing.
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') + ' ' + IsNull(KZ.KOZA_NM, '') AS HIN_NM1, ")
            strSQL.AppendLine(" '' AS KIKAKU, ")
            strSQL.AppendLine(" 0 AS SUR, ")
            strSQL.AppendLine(" '' AS TANI_NM, ")
            strSQL.AppendLine(" 0 AS TANKA, ")
            strSQL.AppendLine(" B.KIN, ")
            strSQL.AppendLine(" 0 AS ZEIOFF, ")
            strSQL.AppendLine(" 0 AS IKKATUZEI, ")
            strSQL.AppendLine(" B.BIKOU, ")
            strSQL.AppendLine(" IsNull(B.ZEIRIT, 0) AS ZEIRIT, ")
            strSQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            strSQL.AppendLine(" '' AS OUTHIN_CD, ")
            strSQL.AppendLine(" '' AS OUTHIN_NM1, ")
            strSQL.AppendLine(" '' AS OUTHIN_NM2 ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D71_NYUKN_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D72_NYUKN_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ( ZE.ZEIBUN = " & genmZeibun.Uri & " OR ZE.ZEIBUN = " & genmZeibun.Uri & ") ")
            strSQL.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON KZ.KOZA_CD = B.KOZA_CD AND KZ.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Payment headers are selected by billing code, close date, Kake slip type and
            ' company.
            strSQL.AppendLine(" H.SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND  ")
            strSQL.AppendLine(" H.SIME_YMD = '" & Com06_DDto99(gusrFK26_Joken.SimeYmd) & "' AND ")
            strSQL.AppendLine(" DN.GENKAKE_FL = " & genmGenKakeFl.Kake & " AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" H.DEN_YMD ASC, H.DEN_NO ASC, H.DATA_NO ASC, B.LINE_NO ASC ")

            Try
                ' As with UriMeisai, the earlier table is removed and the exception thrown when
                ' none exists is ignored.
                m_ds.Tables.Remove("NykMeisai")

            Catch ex As Exception

            End Try

            ' A negative adapter result leaves -255 and a payment-specific message.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "NykMeisai") < 0 Then
                PO_ErrMsg = "入金明細データの読み込みに失敗しました"
                Exit Try
            End If

            ' 正常終了
            GetData_NykMeisai = 0

        Catch ex As Exception
            Dim stackTrace As StackTrace = New StackTrace
            Dim stackFrame As StackFrame = stackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & _
                stackFrame.GetMethod().ReflectedType.ToString() & _
                vbCrLf & stackFrame.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Invoice issue filter used by SubMakeSQL_InsertWk: All adds no condition, Unissued keeps
    ''' SEIQ_FL = 0 and Already keeps SEIQ_FL = 1.
    ''' </summary>
    Public Enum enmFk26HakkoKbn

        All 'すべて
        Unissued '未　請求書未発行
        Already '済　請求書発行済

    End Enum

    ''' <summary>
    ''' Exclusion rule applied to SummaryTable after the balances are computed; None skips the
    ''' removal pass, and each other value names the zero conditions a row must meet to be removed.
    ''' </summary>
    Public Enum enmFk26Jogai
        None
        Seq_Zero                 '請求額ゼロの請求先
        Uri_Zero                 '売上額ゼロの請求先
        Uri_Seq_Zero             '売上なし請求書ゼロ
        Uri_Nyk_Seq_Zero         '全ゼロ

    End Enum

    ''' <summary>
    ''' Search conditions shared by all queries in this module; empty strings mean that filter is
    ''' not applied, and PgId selects the work table.
    ''' </summary>
    Public Structure Fk26Joken

        Public PgId As String
        Public SimeYmd As String
        Public HakkoKbn As enmFk26HakkoKbn
        Public onlyPreSime As Boolean
        Public WRRenkeiOnly As Boolean
        Public gokeiUriOnly As Boolean
        Public FuyoFukumu As Boolean
        Public NyukinGrpKbn As String
        Public SeqskCdFr As String
        Public SeqskCdTo As String
        Public TokskBnrCd1 As String
        Public TanCd As String
        Public TokskKbn1 As String
        Public TokskKbn2 As String
        Public TokskKbn3 As String
        Public TokskKbn4 As String
        Public TokskKbn5 As String
        Public JigyouCd As String
        Public Jogai As enmFk26Jogai

        ''' <summary>
        ''' Resets every field to its no-filter value: empty strings, All, None and False, so a
        ''' reused structure carries no conditions from an earlier search.
        ''' </summary>
        Public Sub Initialize()

            PgId = ""
            SimeYmd = ""
            HakkoKbn = enmFk26HakkoKbn.All
            onlyPreSime = False
            WRRenkeiOnly = False
            gokeiUriOnly = False
            FuyoFukumu = False
            NyukinGrpKbn = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
            TokskBnrCd1 = ""
            TanCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            JigyouCd = ""
            Jogai = enmFk26Jogai.None

        End Sub

    End Structure


End Module
