' Builds the data for a collection schedule report per billing customer, grouped by GRP_CD and
' JIGYOU_CD. GetData runs three base queries built by SubMakeSql0, SubMakeSql and SubMakeSql_ZEN.
' For each customer it then finds the latest closing date and the receipts posted after it, and
' merges these into working tables where TOTALKIN = SEIQ_ZAN − KIN − KAISYU_GAI. Each row is
' handed to GetOneKaisyu and InsertKaisyuYoteiDataToDB, whose dtSIME_YMD argument is later read
' for collection dates and per-method amounts. Rows with a positive balance are sorted, split into
' one table per GRP_CD/JIGYOU_CD run when m_Joken.Kind is 0, and given subtotal rows. Results go
' into the caller's PO_ds; the return is 0 on success, or -255 with PO_ErrMsg set.
Imports System.Text

Partial Module CollectionScheduleReport

    ''' <summary>
    ''' PO_ds receives the result tables and is expected to hold no tables on entry, since later
    ''' steps address the result as PO_ds.Tables(0). PO_ErrMsg is cleared at the start and carries
    ''' the failure text. Every early exit goes through Exit Try, so FunRtn keeps -255 unless the
    ''' end of the Try block is reached.
    ''' </summary>
    Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Each builder takes one fragment from its SubMake function and is run once: strLSql fills
        ' table 0 of dsSIME_YMD, strRSql fills table 0 of dsNYUSIMEGO, and strKSql fills table 0
        ' of dsZENNYUSIME.
        Dim strLSql As New System.Text.StringBuilder()          'SQL文用

        Dim strRSql As New StringBuilder()

        Dim strKSql As New StringBuilder()

        Dim strDenYMDSql As String
        Dim strSIME_YMD_Sql As String
        Dim strNYUSIME_Sql As String
        Dim strNYUSIMEGO_Sql As String

        Dim intRet As Integer

        ' The total arrays are indexed 0 TOTALKIN, 1 SEIQ_ZAN, 2 KIN, 3 KAISYU_GAI, 4 FURIKOMI, 5
        ' GENKIN, 6 TEGATA, 9 SONOTA. GoukeiW holds one table's sums for its group subtotal and is
        ' later reused for the company total. TTotalW runs across tables and is emptied whenever
        ' JIGYOU_CD changes, which gives the office subtotal.
        Dim GoukeiW(0 To 9) As Decimal
        Dim TotalW(0 To 9) As Decimal
        Dim TTotalW(0 To 9) As Decimal

        ''リターン値
        Dim FunRtn As Integer = -255                                  ' 関数戻り値

        ' Several of these datasets gain extra tables inside loops. Each result is given a
        ' distinct name built from "SEQSK" plus loop indexes, so results do not land in the same
        ' table.
        Dim dsNYUSIME As DataSet
        Dim dsNYUSIMEGO As DataSet
        Dim dsSIME_YMD As DataSet
        Dim dsZANSIME_YMD As DataSet
        Dim dsZENNYUSIME As DataSet

        Dim strSeqsk As String
        Dim StrKai_dKAI As String


        Dim strSimeZenZan As String
        Dim strNextSiwakeNo As String
        ' One instance is reused for every row handed to GetOneKaisyu and
        ' InsertKaisyuYoteiDataToDB in the write loop further down.
        Dim typKaisyu As CLS_M23_Kaisyu.gtypKaisyu
        typKaisyu = New CLS_M23_Kaisyu.gtypKaisyu

        Dim StrNyuGoKeiYmd As String
        Dim StrNyuGoKeiSeqsk As String

        Dim StrNyuKyotenCd As String

        ' インスタンス生成 ----------------------------------------
        _collectionRecord = New CLS_M23_Kaisyu(gcnnMain)

        Try
            '********************************************************************************
            '    担当者・営業所別得意先データの作成
            '********************************************************************************

            PO_ErrMsg = ""

            '    取得するデータ項目のＳＱＬ文作成
            strLSql.Append(SubMakeSql0(PO_ErrMsg))
            ' SubMakeSql0 reports failure by leaving text in PO_ErrMsg, which was just cleared, so
            ' any text here means stop.
            If PO_ErrMsg <> "" Then Exit Try

            '    請求先データの読み込み
            dsSIME_YMD = New DataSet

            ' A negative return from ExecuteAdapter is treated as failure. Table 0 of dsSIME_YMD
            ' is the customer master for the report; later lookups read SEQSK_CD, JIGYOU_CD,
            ' JIGYOU_RM, TOKSK_RM, EIG_TNT_CD, TAN_RM, SIME_YMD1, KAISYU_CD1 and TEGATA_SITE from
            ' it.
            If gcnnMain.ExecuteAdapter(strLSql.ToString(), dsSIME_YMD, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "得意先データの読み込みに失敗しました"
                Exit Try
            End If

            strRSql.Append(SubMakeSql(PO_ErrMsg))
            If PO_ErrMsg <> "" Then Exit Try

            dsNYUSIMEGO = New DataSet

            ' Table 0 of dsNYUSIMEGO is the source of KAISYU_GAI per SEQSK_CD (see the Select
            ' further down). Per-customer tables and the merged table are added to this dataset
            ' later, so this result must stay the first table.
            If gcnnMain.ExecuteAdapter(strRSql.ToString(), dsNYUSIMEGO, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                Exit Try
            End If
            strKSql.Append(SubMakeSql_ZEN(PO_ErrMsg))
            If PO_ErrMsg <> "" Then Exit Try

            dsZENNYUSIME = New DataSet

            ' Table 0 of dsZENNYUSIME supplies the previous-period SIME_YMD and SEIQ_ZAN. These
            ' are used when a customer's latest closing date is not after m_Joken.ZenYoteiGessyo.
            If gcnnMain.ExecuteAdapter(strKSql.ToString(), dsZENNYUSIME, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                Exit Try
            End If

            ' For each customer row, this fetches from R13_KAISYU_YOTEI the latest closing date on
            ' or before m_Joken.ZenYoteiMatu, with its balance; ORDER BY SIME_YMD DESC plus TOP 1
            ' keeps only the newest. A customer with no such closing date gets an empty table and
            ' so drops out of the report. Single quotes in values are doubled before being placed
            ' in the SQL.
            For i = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                ' ＳＱＬ文の作成
                strSIME_YMD_Sql = " " &
 "SELECT TOP 1 " &
  "SEQSK_CD,SIME_YMD,SEIQ_ZAN " &
  "FROM  " &
  "R13_KAISYU_YOTEI AS YOT " &
  "WHERE SEQSK_CD='" & CStr(dsSIME_YMD.Tables(0).Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'" &
  " AND SIME_YMD <= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "'  " &
  "GROUP BY SEQSK_CD,SIME_YMD,SEIQ_ZAN " &
  "ORDER BY SEQSK_CD,SIME_YMD DESC "

                ' Result tables are named "SEQSK0", "SEQSK1" and so on, so each query gets its own
                ' table in dsSIME_YMD beside the master table 0.
                strSeqsk = "SEQSK" & CStr(i)

                ' TK_Sql is assigned here but not declared in this method; after the loop it holds
                ' the last query run.
                TK_Sql = strSIME_YMD_Sql

                If gcnnMain.ExecuteAdapter(TK_Sql, dsSIME_YMD, strSeqsk) < 0 Then
                    PO_ErrMsg = "請求締日の読み込みに失敗しました"
                    Exit Try
                End If

            Next

            ' TokSiteTbl flattens the per-customer results into one table of SEQSK_CD, SIME_YMD
            ' and SEIQ_ZAN. It holds at most one row per row of table 0, and every later stage
            ' iterates over it.
            Dim TokSiteTbl As New DataTable("dtTKTbl")

            TokSiteTbl.Columns.Add("SEQSK_CD", GetType(String))
            TokSiteTbl.Columns.Add("SIME_YMD", GetType(String))
            TokSiteTbl.Columns.Add("SEIQ_ZAN", GetType(Decimal))

            ' Starts at 1 to skip the master table 0; tables 1 onward are the per-customer results
            ' from the loop above, in the same order.
            For i = 1 To dsSIME_YMD.Tables.Count - 1
                If dsSIME_YMD.Tables(i).Rows.Count > 0 Then
                    For k = 0 To dsSIME_YMD.Tables(i).Rows.Count - 1

                        Dim addTokRow As DataRow
                        addTokRow = TokSiteTbl.NewRow()
                        addTokRow("SEQSK_CD") = dsSIME_YMD.Tables(i).Rows(k).Item("SEQSK_CD")
                        addTokRow("SIME_YMD") = dsSIME_YMD.Tables(i).Rows(k).Item("SIME_YMD")
                        addTokRow("SEIQ_ZAN") = dsSIME_YMD.Tables(i).Rows(k).Item("SEIQ_ZAN")

                        TokSiteTbl.Rows.Add(addTokRow)

                    Next

                End If

            Next

            '締め日データ

            Dim dtSIME_YMD As DataTable
            ' dtNYUSIME starts as an empty table without columns and is replaced only by a
            ' reference to dtNYUSIMEGO once a receipt total row is copied. With no receipts at
            ' all, its zero row count makes every KIN default to 0.
            Dim dtNYUSIME As DataTable
            Dim dtNYUSIMEGO As DataTable

            Dim StrKyotenCd As String

            dsZANSIME_YMD = New DataSet
            dsNYUSIME = New DataSet

            dtNYUSIME = New DataTable()

            dtSIME_YMD = New DataTable("dt_KAISYU")

            dtNYUSIMEGO = New DataTable("NYUSIMEGO")

            ' dtNYUSIMEGO collects the receipt totals for all customers. Its SIME_YMD is the
            ' schedule closing date the receipts were counted after, and it is later matched
            ' against TokSiteTbl's SIME_YMD.
            dtNYUSIMEGO.Columns.Add("SEQSK_CD", GetType(String))
            dtNYUSIMEGO.Columns.Add("KIN", GetType(Decimal))
            dtNYUSIMEGO.Columns.Add("SIME1", GetType(String))
            dtNYUSIMEGO.Columns.Add("SIME_YMD", GetType(String))

            ''請求残高表の順位分繰り返す

            For i = 0 To TokSiteTbl.Rows.Count - 1

                ''請求残表の順位ごとに、
                ''一覧条件に合う、入金データの締め日のテーブルを作る

                strDenYMDSql = ""
                StrNyuKyotenCd = ""
                StrNyuGoKeiYmd = ""
                StrNyuKyotenCd = ""

                ' For this customer, list the distinct receipt closing dates of receipts whose
                ' DEN_YMD is after the customer's latest schedule closing date. The inner loop
                ' runs once for each date listed.
                strDenYMDSql = strDenYMDSql & "SELECT "
                strDenYMDSql = strDenYMDSql & " DISTINCT SIME_YMD,SEQSK_CD "
                strDenYMDSql = strDenYMDSql & " FROM D71_NYUKN_HD  "
                strDenYMDSql = strDenYMDSql & " LEFT JOIN D72_NYUKN_BD AS NYB ON "
                strDenYMDSql = strDenYMDSql & " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO"

                ' The company code filter sits in the LEFT JOIN's ON clause, so it limits which
                ' detail rows join rather than which header rows are returned.
                strDenYMDSql = strDenYMDSql & "  AND  NYB.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                strDenYMDSql = strDenYMDSql & " WHERE SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"

                ''入金締め日の条件は、システム日付。ただし、締め後は請求締め日必須なので、請求残高のみ対象

                If MDL_LU19_Main.m_Joken.ReceiptType = "1" Then
                    ' ReceiptType "1" caps receipt dates at m_Joken.ZenYoteiMatu; any other value
                    ' caps them at today's date formatted yyyyMMdd. The same switch is repeated in
                    ' each receipt query below, so all of them must change together.
                    strDenYMDSql = strDenYMDSql & " AND DEN_YMD > '" & Replace(CStr(TokSiteTbl.Rows(i).Item("SIME_YMD")), "'", "''") & "' AND DEN_YMD<= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "' "
                Else
                    strDenYMDSql = strDenYMDSql & " AND DEN_YMD > '" & Replace(CStr(TokSiteTbl.Rows(i).Item("SIME_YMD")), "'", "''") & "' AND DEN_YMD<= '" & Format(Now, "yyyyMMdd") & "' "
                End If

                strDenYMDSql = strDenYMDSql & " ORDER BY SIME_YMD DESC  "

                ' dsZANSIME_YMD is read by position i in the inner loop, not by this name, so
                ' exactly one table must be added per iteration, in order.
                strSeqsk = "SEQSK" & CStr(i)

                SIME_YMD_Sql = strDenYMDSql
                If gcnnMain.ExecuteAdapter(SIME_YMD_Sql, dsZANSIME_YMD, strSeqsk) < 0 Then
                    PO_ErrMsg = "請求締日の読み込みに失敗しました"
                    Exit Try
                End If

                ''請求得意先でとに、入金締め日分、繰り返して漏れがないかチェックする入れる
                ''(入金締め日より後にある回収予定情報)

                For m = 0 To dsZANSIME_YMD.Tables(i).Rows.Count - 1
                    ' Runs once per receipt closing date found above. The SQL built below depends
                    ' only on customer row i and the report conditions; m varies only the result
                    ' table name.
                    strNYUSIME_Sql = ""

                    ' Sums receipt amounts per receipt closing date and schedule closing date,
                    ' keeping pairs where the receipt closing date is after a schedule closing
                    ' date on or before ZenYoteiMatu. TOP 1 with the descending ORDER BY keeps the
                    ' latest pair. Only whether a row comes back is used, to gate the aggregate
                    ' query below.
                    strNYUSIME_Sql = strNYUSIME_Sql & "SELECT TOP 1"
                    strNYUSIME_Sql = strNYUSIME_Sql & "  D71_NYUKN_HD.SEQSK_CD, "
                    strNYUSIME_Sql = strNYUSIME_Sql & " ISNULL(SUM(KIN),0) AS KIN,"
                    strNYUSIME_Sql = strNYUSIME_Sql & " D71_NYUKN_HD.SIME_YMD AS SIME1, " ''入金データの方の締め日、残高表の締め日より後にある回収予定を探す
                    strNYUSIME_Sql = strNYUSIME_Sql & " SIME.SIME_YMD AS SIME_YMD "
                    strNYUSIME_Sql = strNYUSIME_Sql & " FROM D71_NYUKN_HD "
                    strNYUSIME_Sql = strNYUSIME_Sql & " LEFT JOIN D72_NYUKN_BD AS NYB ON  "
                    strNYUSIME_Sql = strNYUSIME_Sql & " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO AND "
                    strNYUSIME_Sql = strNYUSIME_Sql & " D71_NYUKN_HD.KAISYA_CD = NYB.KAISYA_CD "

                    ''回収予定略

                    strNYUSIME_Sql = strNYUSIME_Sql & " LEFT JOIN" & "(SELECT "
                    strNYUSIME_Sql = strNYUSIME_Sql & " DISTINCT YOT.SIME_YMD,YOT.SEQSK_CD  "
                    strNYUSIME_Sql = strNYUSIME_Sql & " FROM R13_KAISYU_YOTEI AS YOT "
                    strNYUSIME_Sql = strNYUSIME_Sql & " WHERE YOT.SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"
                    strNYUSIME_Sql = strNYUSIME_Sql & " AND YOT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                    strNYUSIME_Sql = strNYUSIME_Sql & " AND SIME_YMD <= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "') AS SIME ON SIME.SEQSK_CD = D71_NYUKN_HD.SEQSK_CD "
                    '回収予定略

                    strNYUSIME_Sql = strNYUSIME_Sql & " WHERE "

                    If m_Joken.ReceiptType = "1" Then
                        strNYUSIME_Sql = strNYUSIME_Sql & " DEN_YMD<= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "' "
                    Else
                        strNYUSIME_Sql = strNYUSIME_Sql & " DEN_YMD<= '" & Format(Now, "yyyyMMdd") & "' "
                    End If

                    strNYUSIME_Sql = strNYUSIME_Sql & " AND D71_NYUKN_HD.SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"
                    ''入金締め日より後にある回収予定情報
                    strNYUSIME_Sql = strNYUSIME_Sql & " AND D71_NYUKN_HD.SIME_YMD > SIME.SIME_YMD "

                    strNYUSIME_Sql = strNYUSIME_Sql & " AND D71_NYUKN_HD.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                    strNYUSIME_Sql = strNYUSIME_Sql & " GROUP BY D71_NYUKN_HD.SEQSK_CD,D71_NYUKN_HD.SIME_YMD,SIME.SIME_YMD "

                    strNYUSIME_Sql = strNYUSIME_Sql & " ORDER BY D71_NYUKN_HD.SIME_YMD DESC,SIME_YMD DESC "

                    ' This name is also used to read the result back just below.
                    strSeqsk = "SEQSK" & CStr(i) & "NYUSIME" & CStr(m)

                    NYUSIME_Sql = strNYUSIME_Sql

                    If gcnnMain.ExecuteAdapter(NYUSIME_Sql, dsNYUSIME, strSeqsk) < 0 Then
                        PO_ErrMsg = "請求締日の読み込みに失敗しました"
                        Exit Try
                    End If

                    ''集計用テーブル

                    StrNyuGoKeiSeqsk = "SEQSK" & CStr(i) & "NYUSIME" & CStr(m)


                    ' The aggregate query runs only when the probe found a receipt closing date
                    ' after a schedule closing date. Otherwise this customer contributes no KIN
                    ' row.
                    If dsNYUSIME.Tables(StrNyuGoKeiSeqsk).Rows.Count >= 1 Then

                        strNYUSIMEGO_Sql = ""

                        ' Inner query SIME2 lists each schedule closing date of this customer that
                        ' has receipts with a later receipt closing date. The outer query then
                        ' sums the KIN of receipts after that date, one row per SEQSK_CD and
                        ' SIME2. Example: with schedule closing dates A before B and receipts
                        ' closed after B totalling 30000, the row for B has KIN 30000.
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & "SELECT "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " D71_1.SEQSK_CD, "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " ISNULL(SUM(NYB.KIN),0) AS KIN,"
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " SIME2.SIME2 AS SIME_YMD "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " FROM D71_NYUKN_HD AS D71_1 "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " LEFT JOIN D72_NYUKN_BD AS NYB ON  "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " NYB.DATA_NO = D71_1.DATA_NO AND "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " D71_1.KAISYA_CD = NYB.KAISYA_CD "

                        ''集計用テーブル

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " INNER JOIN" & "(SELECT "

                        ''回収予定略

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & "  D71_2.SEQSK_CD, "                            ''得意先コードでｉｆの条件を比べても良い気がする
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " ISNULL(SUM(KIN),0) AS KIN,"
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " SIME.SIME_YMD AS SIME2 "                              ''得意先コードでｉｆの条件を比べても良い気がする
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " FROM D71_NYUKN_HD AS D71_2 "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " LEFT JOIN D72_NYUKN_BD AS NYB ON  "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " NYB.DATA_NO = D71_2.DATA_NO AND "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " D71_2.KAISYA_CD = NYB.KAISYA_CD "

                        ''回収予定略

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " LEFT JOIN" & "(SELECT "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " DISTINCT YOT.SIME_YMD,YOT.SEQSK_CD  "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " FROM R13_KAISYU_YOTEI AS YOT "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " WHERE YOT.SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND YOT.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND SIME_YMD <= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "') AS SIME ON SIME.SEQSK_CD = D71_2.SEQSK_CD "
                        '回収予定略

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " WHERE "

                        If m_Joken.ReceiptType = "1" Then
                            strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " DEN_YMD<= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "' "
                        Else
                            strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " DEN_YMD<= '" & Format(Now, "yyyyMMdd") & "' "
                        End If


                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND D71_2.SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND D71_2.SIME_YMD > SIME.SIME_YMD "

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " GROUP BY D71_2.SEQSK_CD,SIME.SIME_YMD ) AS SIME2 ON SIME2.SEQSK_CD = D71_1.SEQSK_CD "
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " WHERE  "
                        If m_Joken.ReceiptType = "1" Then
                            strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & "  DEN_YMD<= '" & Replace(m_Joken.ZenYoteiMatu, "'", "''") & "' "
                        Else
                            strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " DEN_YMD<= '" & Format(Now, "yyyyMMdd") & "' "
                        End If

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND D71_1.SEQSK_CD='" & CStr(TokSiteTbl.Rows(i).Item("SEQSK_CD")).Trim.Replace("'", "''") & "'"

                        ' Both the receipt closing date and the receipt date must be after SIME2.
                        ' A receipt dated on or before the schedule closing date is therefore left
                        ' out even if it was closed later.
                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND D71_1.SIME_YMD > SIME2.SIME2  AND DEN_YMD > SIME2.SIME2  "

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " AND D71_1.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

                        strNYUSIMEGO_Sql = strNYUSIMEGO_Sql & " GROUP BY D71_1.SEQSK_CD,SIME2.SIME2 "

                        ' Same name as the probe table, but it goes into dsNYUSIMEGO, where it
                        ' stays apart from table 0 (the SubMakeSql result).
                        strSeqsk = "SEQSK" & CStr(i) & "NYUSIME" & CStr(m)

                        NYUSIMEGO_Sql = strNYUSIMEGO_Sql

                        If gcnnMain.ExecuteAdapter(NYUSIMEGO_Sql, dsNYUSIMEGO, strSeqsk) < 0 Then
                            PO_ErrMsg = "請求締日の読み込みに失敗しました"
                            Exit Try
                        End If

                        ''残高データの残高が0円の時

                        If dsNYUSIMEGO.Tables(strSeqsk).Rows.Count > 0 Then

                            ' Copies each aggregate row into dtNYUSIMEGO. The query can run again
                            ' for another m of the same customer and add the same rows again. The
                            ' KIN lookup further down stops at the first match, so a repeated row
                            ' does not change the amount taken.
                            For k = 0 To dsNYUSIMEGO.Tables(strSeqsk).Rows.Count - 1

                                Dim addNYUSIMEGORow As DataRow
                                addNYUSIMEGORow = dtNYUSIMEGO.NewRow()
                                addNYUSIMEGORow("SEQSK_CD") = dsNYUSIMEGO.Tables(strSeqsk).Rows(k).Item("SEQSK_CD")
                                addNYUSIMEGORow("KIN") = dsNYUSIMEGO.Tables(strSeqsk).Rows(k).Item("KIN")
                                addNYUSIMEGORow("SIME_YMD") = dsNYUSIMEGO.Tables(strSeqsk).Rows(k).Item("SIME_YMD")
                                dtNYUSIMEGO.Rows.Add(addNYUSIMEGORow)
                                ' Assigns the reference, not a copy: dtNYUSIME and dtNYUSIMEGO
                                ' become the same table, so rows added later are visible through
                                ' both.
                                dtNYUSIME = dtNYUSIMEGO

                            Next
                        End If
                    End If
                Next
            Next


            ''順位を見るテーブルを作る
            ''締め残高に入れる

            Dim dtNYUSIME_YOTEITbl2 As New DataTable("dtTKYOTTbl")


            ' Per TokSiteTbl row, dtNYUSIME_YOTEITbl2 joins the master attributes, the current and
            ' previous closing balances, the receipt total and TEGATA_SITE.
            dtNYUSIME_YOTEITbl2.Columns.Add("JIGYOU_CD", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("JIGYOU_RM", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SEQSK_CD", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SEQSK_RM", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("GRP_CD", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("GRP_RM", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SIME_YMD1", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("KAISYU_CD1", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SIME_YMD", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("KAISYU_SYU_FL", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtNYUSIME_YOTEITbl2.Columns.Add("SIME_YMD_ZEN", GetType(String))
            dtNYUSIME_YOTEITbl2.Columns.Add("SEIQ_ZAN_ZEN", GetType(Decimal))
            dtNYUSIME_YOTEITbl2.Columns.Add("KIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl2.Columns.Add("TEGATA_SITE", GetType(Decimal))


            ''得意先コードが同じもの

            For x = 0 To TokSiteTbl.Rows.Count - 1

                Dim addKaisyuRow As DataRow
                addKaisyuRow = dtNYUSIME_YOTEITbl2.NewRow()

                ' Each lookup scans table 0 for the first row with the same SEQSK_CD. Non-matching
                ' rows set the default, and the match overwrites it and exits. If nothing matches,
                ' the default remains; if table 0 has no rows, the column stays DBNull.
                For y = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("JIGYOU_CD") = dsSIME_YMD.Tables(0).Rows(y).Item("JIGYOU_CD")

                        Exit For
                    Else
                        addKaisyuRow("JIGYOU_CD") = ""
                    End If
                Next

                For y2 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y2).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("JIGYOU_RM") = dsSIME_YMD.Tables(0).Rows(y2).Item("JIGYOU_RM")
                        Exit For
                    Else
                        addKaisyuRow("JIGYOU_RM") = ""
                    End If
                Next


                addKaisyuRow("SEQSK_CD") = TokSiteTbl.Rows(x).Item("SEQSK_CD")

                For y3 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y3).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("SEQSK_RM") = dsSIME_YMD.Tables(0).Rows(y3).Item("TOKSK_RM")
                        Exit For
                    Else
                        addKaisyuRow("SEQSK_RM") = ""
                    End If
                Next

                For y4 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y4).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        ' GRP_CD and GRP_RM are filled from the master's EIG_TNT_CD and TAN_RM
                        ' columns.
                        addKaisyuRow("GRP_CD") = dsSIME_YMD.Tables(0).Rows(y4).Item("EIG_TNT_CD")
                        Exit For
                    Else
                        addKaisyuRow("GRP_CD") = ""
                    End If
                Next

                For y5 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y5).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("GRP_RM") = dsSIME_YMD.Tables(0).Rows(y5).Item("TAN_RM")
                        Exit For
                    Else
                        addKaisyuRow("GRP_RM") = ""
                    End If
                Next


                ' SIME_YMD1 later decides whether a row is handed to GetOneKaisyu; rows where it
                ' is the string "0" are not.
                For y6 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y6).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("SIME_YMD1") = dsSIME_YMD.Tables(0).Rows(y6).Item("SIME_YMD1")

                        Exit For
                    Else
                        addKaisyuRow("SIME_YMD1") = ""
                    End If
                Next


                ' KAISYU_CD1 is the collection method code later passed to GetOneKaisyu together
                ' with TOTALKIN.
                For y7 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y7).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("KAISYU_CD1") = dsSIME_YMD.Tables(0).Rows(y7).Item("KAISYU_CD1")
                        Exit For
                    Else
                        addKaisyuRow("KAISYU_CD1") = ""
                    End If
                Next


                ' These are the latest closing date and balance found for this customer in
                ' R13_KAISYU_YOTEI.
                addKaisyuRow("SIME_YMD") = TokSiteTbl.Rows(x).Item("SIME_YMD")
                addKaisyuRow("SEIQ_ZAN") = TokSiteTbl.Rows(x).Item("SEIQ_ZAN")

                ' Previous-period values: with no matching row both become 0, the date being
                ' stored as the string "0" in a String column. If dsZENNYUSIME has no table, both
                ' stay DBNull.
                If dsZENNYUSIME.Tables.Count >= 1 Then
                    For y8 = 0 To dsZENNYUSIME.Tables(0).Rows.Count - 1

                        If CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) = CStr(dsZENNYUSIME.Tables(0).Rows(y8).Item("SEQSK_CD")) Then
                            addKaisyuRow("SIME_YMD_ZEN") = dsZENNYUSIME.Tables(0).Rows(y8).Item("SIME_YMD")
                            addKaisyuRow("SEIQ_ZAN_ZEN") = dsZENNYUSIME.Tables(0).Rows(y8).Item("SEIQ_ZAN")
                            Exit For
                        Else
                            addKaisyuRow("SIME_YMD_ZEN") = 0
                            addKaisyuRow("SEIQ_ZAN_ZEN") = 0
                        End If
                    Next

                End If

                ' KIN must match both customer and closing date, so it is the receipt total
                ' counted after exactly this latest closing date. With no aggregate rows anywhere,
                ' it is 0.
                If dtNYUSIME.Rows.Count >= 1 Then

                    For y9 = 0 To dtNYUSIME.Rows.Count - 1

                        If CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) = CStr(dtNYUSIME.Rows(y9).Item("SEQSK_CD")) _
                        And CStr(TokSiteTbl.Rows(x).Item("SIME_YMD")) = CStr(dtNYUSIME.Rows(y9).Item("SIME_YMD")) Then

                            addKaisyuRow("KIN") = dtNYUSIME.Rows(y9).Item("KIN")
                            Exit For
                        Else
                            addKaisyuRow("KIN") = 0
                        End If
                    Next

                Else

                    addKaisyuRow("KIN") = 0
                End If


                ' Defaults to 0 when the customer is not found in table 0.
                For y11 = 0 To dsSIME_YMD.Tables(0).Rows.Count - 1
                    If CStr(dsSIME_YMD.Tables(0).Rows(y11).Item("SEQSK_CD")) = CStr(TokSiteTbl.Rows(x).Item("SEQSK_CD")) Then

                        addKaisyuRow("TEGATA_SITE") = dsSIME_YMD.Tables(0).Rows(y11).Item("TEGATA_SITE")
                        Exit For
                    Else
                        addKaisyuRow("TEGATA_SITE") = 0
                    End If
                Next

                dtNYUSIME_YOTEITbl2.Rows.Add(addKaisyuRow)

            Next

            ' The merged table is appended after the per-customer tables, so table 0 of
            ' dsNYUSIMEGO is still the SubMakeSql result read just below.
            dsNYUSIMEGO.Tables.Add(dtNYUSIME_YOTEITbl2)

            '    合計行に件数を表示するために退避する

            Dim dtNYUSIME_YOTEITbl As New DataTable("dtTbl")

            ' dtNYUSIME_YOTEITbl adds KAISYU_YMD, KAISYU_GAI and TOTALKIN to the merged columns.
            ' KAISYU_YMD is blanked here and filled only in the next copy, from dtSIME_YMD.
            dtNYUSIME_YOTEITbl.Columns.Add("GRP_CD", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("GRP_RM", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("JIGYOU_CD", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("JIGYOU_RM", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("KAISYU_YMD", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SIME_YMD1", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("KAISYU_CD1", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SEQSK_CD", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SEQSK_RM", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SIME_YMD", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtNYUSIME_YOTEITbl.Columns.Add("SIME_YMD_ZEN", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("SEIQ_ZAN_ZEN", GetType(Decimal))
            dtNYUSIME_YOTEITbl.Columns.Add("KIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl.Columns.Add("KAISYU_GAI", GetType(Decimal))
            dtNYUSIME_YOTEITbl.Columns.Add("TOTALKIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl.Columns.Add("KAISYU_SYU_FL", GetType(String))
            dtNYUSIME_YOTEITbl.Columns.Add("TEGATA_SITE", GetType(String))

            For x = 0 To dtNYUSIME_YOTEITbl2.Rows.Count - 1


                Dim addKaisyuRow As DataRow
                addKaisyuRow = dtNYUSIME_YOTEITbl.NewRow()

                addKaisyuRow("GRP_CD") = dtNYUSIME_YOTEITbl2.Rows(x).Item("GRP_CD")
                addKaisyuRow("GRP_RM") = dtNYUSIME_YOTEITbl2.Rows(x).Item("GRP_RM")
                addKaisyuRow("JIGYOU_CD") = dtNYUSIME_YOTEITbl2.Rows(x).Item("JIGYOU_CD")
                addKaisyuRow("JIGYOU_RM") = dtNYUSIME_YOTEITbl2.Rows(x).Item("JIGYOU_RM")
                addKaisyuRow("KAISYU_YMD") = ""

                addKaisyuRow("SIME_YMD1") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SIME_YMD1")
                addKaisyuRow("KAISYU_CD1") = dtNYUSIME_YOTEITbl2.Rows(x).Item("KAISYU_CD1")

                addKaisyuRow("SEQSK_CD") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SEQSK_CD")
                addKaisyuRow("SEQSK_RM") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SEQSK_RM")

                addKaisyuRow("SIME_YMD") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SIME_YMD")
                addKaisyuRow("SEIQ_ZAN") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SEIQ_ZAN")

                addKaisyuRow("SIME_YMD_ZEN") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SIME_YMD_ZEN")
                addKaisyuRow("SEIQ_ZAN_ZEN") = dtNYUSIME_YOTEITbl2.Rows(x).Item("SEIQ_ZAN_ZEN")

                addKaisyuRow("KIN") = dtNYUSIME_YOTEITbl2.Rows(x).Item("KIN")

                ' KAISYU_GAI defaults to 0 and is replaced by the value in the first SubMakeSql
                ' row with the same SEQSK_CD, if there is one.
                addKaisyuRow("KAISYU_GAI") = 0

                Dim findrows() As DataRow

                ' The customer code has its quotes doubled because Select takes a filter
                ' expression string.
                findrows = dsNYUSIMEGO.Tables(0).Select("SEQSK_CD = '" & Replace(CStr(dtNYUSIME_YOTEITbl2.Rows(x).Item("SEQSK_CD")), "'", "''") & "'")

                If findrows.Length > 0 Then
                    addKaisyuRow("KAISYU_GAI") = findrows(0)("KAISYU_GAI")

                End If

                addKaisyuRow("TOTALKIN") = 0

                addKaisyuRow("KAISYU_SYU_FL") = dtNYUSIME_YOTEITbl2.Rows(x).Item("KAISYU_SYU_FL")
                addKaisyuRow("TEGATA_SITE") = dtNYUSIME_YOTEITbl2.Rows(x).Item("TEGATA_SITE")

                dtNYUSIME_YOTEITbl.Rows.Add(addKaisyuRow)
            Next

            For k = 0 To dtNYUSIME_YOTEITbl.Rows.Count - 1

                ' Outstanding amount = billed balance − receipts after closing − KAISYU_GAI.
                ' Example: SEIQ_ZAN 100000, KIN 30000 and KAISYU_GAI 5000 give TOTALKIN 65000.
                ' CDec on a DBNull value throws, and the Catch turns that into an error message.
                dtNYUSIME_YOTEITbl.Rows(k).Item("TOTALKIN") = CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN")) - CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("KIN")) - CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("KAISYU_GAI"))

            Next


            ''締め日後の残高がないものを未回収として表示する
            For k = 0 To dtNYUSIME_YOTEITbl.Rows.Count - 1

                ' This is a string comparison, so it orders correctly only for date strings of the
                ' same format and length. When the latest closing date is on or before
                ' m_Joken.ZenYoteiGessyo, the row falls back to the previous-period date and
                ' balance, and TOTALKIN is recomputed from them.
                If CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD")) <= m_Joken.ZenYoteiGessyo Then

                    dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD") = dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD_ZEN")
                    dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN") = dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN_ZEN")

                    ' A row whose SEQSK_CD repeats the previous row's gets "-" as its date and
                    ' zero amounts. Its TOTALKIN becomes 0 − 0 − 0 = 0, so the TOTALKIN > 0 filter
                    ' later drops it.
                    If k >= 1 Then
                        If CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("SEQSK_CD")) = CStr(dtNYUSIME_YOTEITbl.Rows(k - 1).Item("SEQSK_CD")) Then
                            dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD") = "-"
                            dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN") = 0
                            dtNYUSIME_YOTEITbl.Rows(k).Item("KIN") = 0
                            dtNYUSIME_YOTEITbl.Rows(k).Item("KAISYU_GAI") = 0
                        End If
                    End If


                    ' Missing values become 0 or "" so that the subtraction below does not hit
                    ' DBNull in these columns.
                    If IsDBNull(dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN")) Then
                        dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN") = 0
                    End If
                    If IsDBNull(dtNYUSIME_YOTEITbl.Rows(k).Item("KIN")) Then
                        dtNYUSIME_YOTEITbl.Rows(k).Item("KIN") = 0
                    End If
                    If IsDBNull(dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD")) Then
                        dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD") = ""
                    End If


                    dtNYUSIME_YOTEITbl.Rows(k).Item("TOTALKIN") = CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("SEIQ_ZAN")) - CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("KIN")) - CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("KAISYU_GAI"))

                End If

            Next

            ' For each row whose SIME_YMD1 is not the string "0", GetOneKaisyu resolves collection
            ' method KAISYU_CD1 for amount TOTALKIN into typKaisyu. InsertKaisyuYoteiDataToDB then
            ' takes the row. A "" left by an unmatched lookup also passes this test. Any nonzero
            ' return ends the method with -255.
            For k = 0 To dtNYUSIME_YOTEITbl.Rows.Count - 1

                If CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD1")) <> "0" Then

                    intRet = _collectionRecord.GetOneKaisyu(dtNYUSIME_YOTEITbl.Rows(k).Item("KAISYU_CD1"), dtNYUSIME_YOTEITbl.Rows(k).Item("TOTALKIN"), typKaisyu, PO_ErrMsg)
                    If intRet <> 0 Then
                        ' Code 15 gets a message saying that no collection/payment method entry
                        ' covers this code and amount. For other codes, PO_ErrMsg is left as
                        ' GetOneKaisyu set it.
                        If intRet = 15 Then
                            PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf _
                            & "回収予定データを作成できません。" & vbCrLf _
                            & "（回収方法コード[" & CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("KAISYU_CD1")) _
                            & "]　対象金額[" & CStr(CDec(dtNYUSIME_YOTEITbl.Rows(k).Item("TOTALKIN"))) & "]）" & vbCrLf _
                            & vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf _
                            & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf _
                            & "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        Exit Try
                    End If
                    '    回収レコードの書き込み（一覧のレコードも一緒に書き込む）


                    intRet = InsertKaisyuYoteiDataToDB(gstrKaiCd,
                                                    CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("SEQSK_CD")),
                                                    CStr(dtNYUSIME_YOTEITbl.Rows(k).Item("SIME_YMD")),
                                                    dtNYUSIME_YOTEITbl.Rows(k).Item("TOTALKIN"),
                                                    typKaisyu,
                                                    False,
                                                    dtSIME_YMD,
                                                    PO_ErrMsg,
                                                    0)
                    ' dtSIME_YMD is created empty in this method and is handed out only in this
                    ' call. The breakdown below reads KAISYU_YMD, KAISYU_SYU_FL, FURIKOMI, GENKIN,
                    ' TEGATA and SONOTA from it.
                    If intRet <> 0 Then
                        Exit Try
                    End If
                End If
            Next

            ''開始行・・・

            Dim dtNYUSIME_YOTEITbl0 As New DataTable("dtKAISYUTbl")

            ' dtNYUSIME_YOTEITbl0 drops the previous-period columns and adds one amount column per
            ' collection method type.
            dtNYUSIME_YOTEITbl0.Columns.Add("GRP_CD", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("GRP_RM", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("JIGYOU_CD", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("JIGYOU_RM", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("KAISYU_YMD", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("SIME_YMD1", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("KAISYU_CD1", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("SEQSK_CD", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("SEQSK_RM", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("SIME_YMD", GetType(String))
            dtNYUSIME_YOTEITbl0.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("KIN", GetType(Decimal))

            dtNYUSIME_YOTEITbl0.Columns.Add("KAISYU_GAI", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("TOTALKIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("FURIKOMI", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("GENKIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("TEGATA", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("SONOTA", GetType(Decimal))
            dtNYUSIME_YOTEITbl0.Columns.Add("TEGATA_SITE", GetType(String))


            For x = 0 To dtNYUSIME_YOTEITbl.Rows.Count - 1

                Dim addKaisyuRow As DataRow
                addKaisyuRow = dtNYUSIME_YOTEITbl0.NewRow()

                addKaisyuRow("GRP_CD") = dtNYUSIME_YOTEITbl.Rows(x).Item("GRP_CD")
                addKaisyuRow("GRP_RM") = dtNYUSIME_YOTEITbl.Rows(x).Item("GRP_RM")
                addKaisyuRow("JIGYOU_CD") = dtNYUSIME_YOTEITbl.Rows(x).Item("JIGYOU_CD")
                addKaisyuRow("JIGYOU_RM") = dtNYUSIME_YOTEITbl.Rows(x).Item("JIGYOU_RM")


                ' KAISYU_YMD is taken from the first dtSIME_YMD row of the same customer, whatever
                ' that row's closing date.
                For y = 0 To dtSIME_YMD.Rows.Count - 1
                    If CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")) = CStr(dtSIME_YMD.Rows(y).Item("SEQSK_CD")) Then

                        addKaisyuRow("KAISYU_YMD") = dtSIME_YMD.Rows(y).Item("KAISYU_YMD")
                        Exit For
                    Else
                        addKaisyuRow("KAISYU_YMD") = ""
                    End If
                Next

                addKaisyuRow("SIME_YMD1") = dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD1")
                addKaisyuRow("KAISYU_CD1") = dtNYUSIME_YOTEITbl.Rows(x).Item("KAISYU_CD1")

                addKaisyuRow("SEQSK_CD") = dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")
                addKaisyuRow("SEQSK_RM") = dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_RM")
                addKaisyuRow("SIME_YMD") = dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD")
                addKaisyuRow("SEIQ_ZAN") = dtNYUSIME_YOTEITbl.Rows(x).Item("SEIQ_ZAN")
                addKaisyuRow("KIN") = dtNYUSIME_YOTEITbl.Rows(x).Item("KIN")

                addKaisyuRow("KAISYU_GAI") = dtNYUSIME_YOTEITbl.Rows(x).Item("KAISYU_GAI")

                addKaisyuRow("TOTALKIN") = dtNYUSIME_YOTEITbl.Rows(x).Item("TOTALKIN")

                ' Each method column takes the first dtSIME_YMD row that matches customer, closing
                ' date and the given KAISYU_SYU_FL value, otherwise 0. An empty dtSIME_YMD leaves
                ' the column DBNull, which the next loop turns into 0.
                For y = 0 To dtSIME_YMD.Rows.Count - 1
                    If CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")) = CStr(dtSIME_YMD.Rows(y).Item("SEQSK_CD")) And CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD")) = CStr(dtSIME_YMD.Rows(y).Item("SIME_YMD")) And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) = "Furikomi" Then
                        addKaisyuRow("FURIKOMI") = CDec(dtSIME_YMD.Rows(y).Item("FURIKOMI"))
                        Exit For
                    Else
                        addKaisyuRow("FURIKOMI") = 0
                    End If
                Next

                For y = 0 To dtSIME_YMD.Rows.Count - 1
                    If CStr(dtSIME_YMD.Rows(y).Item("SEQSK_CD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")) And CStr(dtSIME_YMD.Rows(y).Item("SIME_YMD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD")) And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) = "Genkin" Then
                        addKaisyuRow("GENKIN") = CDec(dtSIME_YMD.Rows(y).Item("GENKIN"))
                        Exit For
                    Else
                        addKaisyuRow("GENKIN") = 0
                    End If
                Next

                For y = 0 To dtSIME_YMD.Rows.Count - 1
                    If CStr(dtSIME_YMD.Rows(y).Item("SEQSK_CD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")) And CStr(dtSIME_YMD.Rows(y).Item("SIME_YMD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD")) And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) = "Tegata" Then
                        addKaisyuRow("TEGATA") = CDec(dtSIME_YMD.Rows(y).Item("TEGATA"))
                        Exit For
                    Else
                        addKaisyuRow("TEGATA") = 0
                    End If
                Next

                For y = 0 To dtSIME_YMD.Rows.Count - 1
                    ' SONOTA takes the first matching row whose KAISYU_SYU_FL is none of
                    ' "Furikomi", "Genkin" or "Tegata".
                    If CStr(dtSIME_YMD.Rows(y).Item("SEQSK_CD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SEQSK_CD")) And CStr(dtSIME_YMD.Rows(y).Item("SIME_YMD")) = CStr(dtNYUSIME_YOTEITbl.Rows(x).Item("SIME_YMD")) And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) <> "Furikomi" And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) <> "Genkin" And CStr(dtSIME_YMD.Rows(y).Item("KAISYU_SYU_FL")) <> "Tegata" Then
                        addKaisyuRow("SONOTA") = CDec(dtSIME_YMD.Rows(y).Item("SONOTA"))
                        Exit For
                    Else
                        addKaisyuRow("SONOTA") = 0
                    End If
                Next

                addKaisyuRow("TEGATA_SITE") = dtNYUSIME_YOTEITbl.Rows(x).Item("TEGATA_SITE")

                dtNYUSIME_YOTEITbl0.Rows.Add(addKaisyuRow)
            Next

            '    空の部分はゼロにする
            For j = 0 To dtNYUSIME_YOTEITbl0.Rows.Count - 1
                ' Zeroes method amounts left DBNull because dtSIME_YMD had no rows to scan.
                If IsDBNull(dtNYUSIME_YOTEITbl0.Rows(j).Item("FURIKOMI")) Then
                    dtNYUSIME_YOTEITbl0.Rows(j).Item("FURIKOMI") = 0
                End If
                If IsDBNull(dtNYUSIME_YOTEITbl0.Rows(j).Item("GENKIN")) Then
                    dtNYUSIME_YOTEITbl0.Rows(j).Item("GENKIN") = 0
                End If
                If IsDBNull(dtNYUSIME_YOTEITbl0.Rows(j).Item("TEGATA")) Then
                    dtNYUSIME_YOTEITbl0.Rows(j).Item("TEGATA") = 0
                End If
                If IsDBNull(dtNYUSIME_YOTEITbl0.Rows(j).Item("SONOTA")) Then
                    dtNYUSIME_YOTEITbl0.Rows(j).Item("SONOTA") = 0
                End If
            Next

            ''開始行終わり

            ''開始行が0円のものを削除する。

            Dim dtNYUSIME_YOTEITbl1 As New DataTable("dtKAISYUTbl2")

            ' dtNYUSIME_YOTEITbl1 has exactly 17 columns in this order. The subtotal rows added
            ' later through Rows.Add with 17 positional values depend on it, with the "＊…計＊" label
            ' landing in SEQSK_CD.
            dtNYUSIME_YOTEITbl1.Columns.Add("GRP_CD", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("GRP_RM", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("JIGYOU_CD", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("JIGYOU_RM", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("KAISYU_YMD", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("SEQSK_CD", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("SEQSK_RM", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("SIME_YMD", GetType(String))
            dtNYUSIME_YOTEITbl1.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("KIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("KAISYU_GAI", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("TOTALKIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("FURIKOMI", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("GENKIN", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("TEGATA", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("SONOTA", GetType(Decimal))
            dtNYUSIME_YOTEITbl1.Columns.Add("TEGATA_SITE", GetType(String))

            For l = 0 To dtNYUSIME_YOTEITbl0.Rows.Count - 1

                ' Keeps only rows with a positive outstanding amount. Zero and negative balances
                ' are dropped, including the repeated rows zeroed earlier.
                If CDec(dtNYUSIME_YOTEITbl0.Rows(l).Item("TOTALKIN")) > 0 Then

                    Dim copyRow As DataRow
                    copyRow = dtNYUSIME_YOTEITbl1.NewRow()

                    copyRow("GRP_CD") = dtNYUSIME_YOTEITbl0.Rows(l).Item("GRP_CD")
                    copyRow("GRP_RM") = dtNYUSIME_YOTEITbl0.Rows(l).Item("GRP_RM")
                    copyRow("JIGYOU_CD") = dtNYUSIME_YOTEITbl0.Rows(l).Item("JIGYOU_CD")
                    copyRow("JIGYOU_RM") = dtNYUSIME_YOTEITbl0.Rows(l).Item("JIGYOU_RM")
                    copyRow("KAISYU_YMD") = dtNYUSIME_YOTEITbl0.Rows(l).Item("KAISYU_YMD")
                    copyRow("SEQSK_CD") = dtNYUSIME_YOTEITbl0.Rows(l).Item("SEQSK_CD")
                    copyRow("SEQSK_RM") = dtNYUSIME_YOTEITbl0.Rows(l).Item("SEQSK_RM")
                    copyRow("SIME_YMD") = dtNYUSIME_YOTEITbl0.Rows(l).Item("SIME_YMD")
                    copyRow("SEIQ_ZAN") = dtNYUSIME_YOTEITbl0.Rows(l).Item("SEIQ_ZAN")
                    copyRow("KIN") = dtNYUSIME_YOTEITbl0.Rows(l).Item("KIN")
                    copyRow("KAISYU_GAI") = dtNYUSIME_YOTEITbl0.Rows(l).Item("KAISYU_GAI")
                    copyRow("TOTALKIN") = dtNYUSIME_YOTEITbl0.Rows(l).Item("TOTALKIN")
                    copyRow("FURIKOMI") = dtNYUSIME_YOTEITbl0.Rows(l).Item("FURIKOMI")
                    copyRow("GENKIN") = dtNYUSIME_YOTEITbl0.Rows(l).Item("GENKIN")
                    copyRow("TEGATA") = dtNYUSIME_YOTEITbl0.Rows(l).Item("TEGATA")
                    copyRow("SONOTA") = dtNYUSIME_YOTEITbl0.Rows(l).Item("SONOTA")
                    copyRow("TEGATA_SITE") = dtNYUSIME_YOTEITbl0.Rows(l).Item("TEGATA_SITE")

                    dtNYUSIME_YOTEITbl1.Rows.Add(copyRow)
                End If

            Next


            For x = 0 To dtNYUSIME_YOTEITbl1.Rows.Count - 1

                ''回収予定の回収日を変える
                If CStr(dtNYUSIME_YOTEITbl1.Rows(x).Item("KAISYU_YMD")) <> "" Then
                    ' Moves the collection date into the forecast month. With the positions used
                    ' here (month at 5–6, year and month at 1–6, day at 7–8), a date whose month
                    ' differs from m_Joken.ForecastYmd's takes ForecastYmd's year and month and
                    ' keeps its own day. Only the month is compared, so a date in the same month
                    ' of another year stays as it is.
                    If Com06_SubStr(CStr(dtNYUSIME_YOTEITbl1.Rows(x).Item("KAISYU_YMD")), 5, 2) <> Com06_SubStr(CStr(m_Joken.ForecastYmd), 5, 2) Then
                        dtNYUSIME_YOTEITbl1.Rows(x).Item("KAISYU_YMD") = CStr(Com06_SubStr(CStr(m_Joken.ForecastYmd), 1, 6)) & CStr(Com06_SubStr(CStr(dtNYUSIME_YOTEITbl1.Rows(x).Item("KAISYU_YMD")), 7, 2))
                    End If
                End If
            Next

            Dim array() As DataRow               ' 配列
            ' Sorting by JIGYOU_CD, GRP_CD and KAISYU_YMD puts the rows of one GRP_CD/JIGYOU_CD
            ' pair next to each other. The table split below needs this, because it cuts wherever
            ' consecutive codes change. Clone on the array copies only the row references.
            array = dtNYUSIME_YOTEITbl1.Select(Nothing, " JIGYOU_CD , GRP_CD , KAISYU_YMD").Clone()

            Dim KaisyutableName As New DataTable()       ' データテーブル
            ' Clone copies the schema without rows; ImportRow then fills the table in sorted
            ' order.
            KaisyutableName = dtNYUSIME_YOTEITbl1.Clone()
            For Each drow As DataRow In array
                KaisyutableName.ImportRow(drow)
            Next

            ' When two adjacent rows share SEQSK_CD and the later one carries a KAISYU_GAI whose
            ' string is not "0", the earlier row's KAISYU_GAI is zeroed and its TOTALKIN
            ' recomputed, so the amount is deducted once. Example: two rows, each with SEIQ_ZAN
            ' 80000, KIN 20000 and KAISYU_GAI 5000; the first row's TOTALKIN goes from 55000 to
            ' 60000.
            For n = 0 To KaisyutableName.Rows.Count - 1
                If n >= 1 Then
                    If CStr(KaisyutableName.Rows(n).Item("SEQSK_CD")) = CStr(KaisyutableName.Rows(n - 1).Item("SEQSK_CD")) Then
                        If CStr(KaisyutableName.Rows(n).Item("KAISYU_GAI")) <> "0" Then

                            KaisyutableName.Rows(n - 1).Item("KAISYU_GAI") = 0
                            KaisyutableName.Rows(n - 1).Item("TOTALKIN") = CDec(KaisyutableName.Rows(n - 1).Item("SEIQ_ZAN")) - CDec(KaisyutableName.Rows(n - 1).Item("KIN"))

                        End If
                    End If
                End If
            Next

            ' From here on the sorted table is PO_ds.Tables(0). When Kind is not 0, it stays the
            ' only table.
            PO_ds.Tables.Add(KaisyutableName)

            ' 帳票呼出しのとき

            If m_Joken.Kind = 0 Then

                ' Kind 0 splits the sorted table into one table per consecutive GRP_CD/JIGYOU_CD
                ' run. The "＆" sentinel values make the first row open a run unless its codes
                ' equal them.
                Dim strsggrpname_Rmn As String
                Dim strsggrpname_rm As String
                Dim strsggrpname_cdn As String
                Dim strjigyou_rm As String

                strsggrpname_Rmn = "＆＆＆＆＆＆＆＆＆＆"
                strsggrpname_rm = ""
                strsggrpname_cdn = "＆＆＆＆＆＆＆＆＆＆"
                strjigyou_rm = ""


                Dim nwdt_tbl2 As DataTable
                ' The loop index is advanced inside the While to consume a run, then stepped back
                ' by one so that the For's own increment lands on the first row of the next run.
                ' New tables are appended after table 0, which stays the combined source until it
                ' is removed.
                For n = 0 To PO_ds.Tables(0).Rows.Count - 1
                    If strsggrpname_Rmn <> CStr(PO_ds.Tables(0).Rows(n).Item("GRP_CD")) Or strsggrpname_cdn <> CStr(PO_ds.Tables(0).Rows(n).Item("JIGYOU_CD")) Then

                        nwdt_tbl2 = PO_ds.Tables(0).Clone

                        strsggrpname_Rmn = CStr(PO_ds.Tables(0).Rows(n).Item("GRP_CD"))
                        strsggrpname_rm = CStr(PO_ds.Tables(0).Rows(n).Item("GRP_RM"))
                        strsggrpname_cdn = CStr(PO_ds.Tables(0).Rows(n).Item("JIGYOU_CD"))

                        ' Appending the run's first row index keeps table names unique within
                        ' PO_ds, even when two runs share GRP_RM and JIGYOU_RM.
                        strjigyou_rm = CStr(PO_ds.Tables(0).Rows(n).Item("JIGYOU_RM")) & CStr(n)

                        While strsggrpname_Rmn = CStr(PO_ds.Tables(0).Rows(n).Item("GRP_CD")) And strsggrpname_cdn = CStr(PO_ds.Tables(0).Rows(n).Item("JIGYOU_CD"))

                            nwdt_tbl2.ImportRow(PO_ds.Tables(0).Rows(n))
                            n = n + 1
                            If n >= PO_ds.Tables(0).Rows.Count Then Exit While
                        End While
                        nwdt_tbl2.TableName = strsggrpname_rm & strjigyou_rm
                        PO_ds.Tables.Add(nwdt_tbl2)
                        n = n - 1
                    End If
                Next
                ' Removes the combined table, so PO_ds holds only the per-run tables, in sorted
                ' order.
                PO_ds.Tables.RemoveAt(0)
            End If

            ' For each result table, three steps run in order. If its JIGYOU_CD differs from the
            ' previous table's, the previous table gets the office subtotal from TTotalW, which is
            ' then reset. Next, the table gets its own group subtotal from GoukeiW, and then its
            ' customer rows are added into TTotalW. The last office's subtotal is added only in
            ' the Kind 0 block below.
            For i = 0 To PO_ds.Tables.Count - 1
                Dim dr As DataTable = PO_ds.Tables(i)

                If i >= 1 Then          ' 初めての行でない場合
                    If CStr(PO_ds.Tables(i).Rows(0).Item("JIGYOU_CD")) <> CStr(PO_ds.Tables(i - 1).Rows(0).Item("JIGYOU_CD")) Then

                        '＊事業所コード計処理
                        If PO_ds.Tables(i - 1).Rows.Count <> 0 Then

                            ' Values follow dtNYUSIME_YOTEITbl1's column order: SEIQ_ZAN, KIN,
                            ' KAISYU_GAI, TOTALKIN, then FURIKOMI, GENKIN, TEGATA, SONOTA. That is
                            ' why the indexes run 1, 2, 3, 0, 4, 5, 6, 9.
                            PO_ds.Tables(i - 1).Rows.Add(
                            CStr(PO_ds.Tables(i - 1).Rows(0).Item("GRP_CD")),
                            CStr(PO_ds.Tables(i - 1).Rows(0).Item("GRP_RM")),
                            CStr(PO_ds.Tables(i - 1).Rows(0).Item("JIGYOU_CD")),
                            CStr(PO_ds.Tables(i - 1).Rows(0).Item("JIGYOU_RM")),
                            "",
                             "＊" & CStr(PO_ds.Tables(i - 1).Rows(0).Item("JIGYOU_RM")) & "計＊",
                             "",
                             "",
                             TTotalW(1),
                             TTotalW(2),
                             TTotalW(3),
                             TTotalW(0),
                             TTotalW(4),
                             TTotalW(5),
                             TTotalW(6),
                             TTotalW(9),
                             ""
                             )

                            ''合計値クリア
                            TTotalW(0) = 0      '合計額
                            TTotalW(1) = 0      '請求額
                            TTotalW(2) = 0      '回収額
                            TTotalW(3) = 0      '回収額_対象外
                            TTotalW(4) = 0      '振込額
                            TTotalW(5) = 0      '現金額
                            TTotalW(6) = 0      '手形額
                            TTotalW(9) = 0      'その他額
                        End If
                    End If
                End If

                GoukeiW(0) = 0
                GoukeiW(1) = 0
                GoukeiW(2) = 0
                GoukeiW(3) = 0
                GoukeiW(4) = 0
                GoukeiW(5) = 0
                GoukeiW(6) = 0
                GoukeiW(7) = 0
                GoukeiW(8) = 0
                GoukeiW(9) = 0


                ' Sums every row of this table. At this point it holds only customer rows, because
                ' its own group subtotal is added afterwards.
                For j = 0 To dr.Rows.Count - 1
                    GoukeiW(0) += CDec(dr.Rows(j).Item("TOTALKIN"))   '合計額
                    GoukeiW(1) += CDec(dr.Rows(j).Item("SEIQ_ZAN"))   '請求額
                    GoukeiW(2) += CDec(dr.Rows(j).Item("KIN"))        '回収額
                    GoukeiW(3) += CDec(dr.Rows(j).Item("KAISYU_GAI")) '回収額_対象外
                    GoukeiW(4) += CDec(dr.Rows(j).Item("FURIKOMI"))   '振込額
                    GoukeiW(5) += CDec(dr.Rows(j).Item("GENKIN"))     '現金額
                    GoukeiW(6) += CDec(dr.Rows(j).Item("TEGATA"))     '手形額
                    GoukeiW(9) += CDec(dr.Rows(j).Item("SONOTA"))     'その他額
                Next


                If dr.Rows.Count <> 0 Then
                    '＊グループコード計処理
                    dr.Rows.Add(
                            CStr(dr.Rows(0).Item("GRP_CD")),
                            CStr(dr.Rows(0).Item("GRP_RM")),
                            CStr(dr.Rows(0).Item("JIGYOU_CD")),
                            CStr(dr.Rows(0).Item("JIGYOU_RM")),
                            "",
                            "＊" & CStr(dr.Rows(0).Item("GRP_RM")) & "計＊",
                            "",
                            "",
                            GoukeiW(1),
                            GoukeiW(2),
                            GoukeiW(3),
                            GoukeiW(0),
                            GoukeiW(4),
                            GoukeiW(5),
                            GoukeiW(6),
                            GoukeiW(9),
                            ""
                            )
                End If

                For p = 0 To dr.Rows.Count - 1

                    ' Subtotal rows carry a "＊…計＊" label in SEQSK_CD, and this test on its leading
                    ' part keeps them out of TTotalW. Example: two tables of one office with
                    ' TOTALKIN totals of 40000 and 25000 give an office subtotal of 65000.
                    If Com06_SubStr(CStr(dr.Rows(p).Item("SEQSK_CD")), 1, 2) <> "＊" Then

                        TTotalW(0) += CDec(dr.Rows(p).Item("TOTALKIN"))   '合計額
                        TTotalW(1) += CDec(dr.Rows(p).Item("SEIQ_ZAN"))   '請求額
                        TTotalW(2) += CDec(dr.Rows(p).Item("KIN"))        '回収額
                        TTotalW(3) += CDec(dr.Rows(p).Item("KAISYU_GAI")) '回収額_対象外
                        TTotalW(4) += CDec(dr.Rows(p).Item("FURIKOMI"))   '振込額
                        TTotalW(5) += CDec(dr.Rows(p).Item("GENKIN"))     '現金額
                        TTotalW(6) += CDec(dr.Rows(p).Item("TEGATA"))     '手形額
                        TTotalW(9) += CDec(dr.Rows(p).Item("SONOTA"))     'その他額

                    End If
                Next

            Next

            If m_Joken.Kind = 0 Then

                ' GoukeiW is reused here as the company-wide total over the customer rows of every
                ' table.
                GoukeiW(0) = 0      '合計額
                GoukeiW(1) = 0      '請求額
                GoukeiW(2) = 0      '回収額
                GoukeiW(3) = 0      '回収額_対象外
                GoukeiW(4) = 0      '振込額
                GoukeiW(5) = 0      '現金額
                GoukeiW(6) = 0      '手形額
                GoukeiW(9) = 0      'その他額

                '事業所合計

                Dim dtJbl2 As DataTable

                For i = 0 To PO_ds.Tables.Count - 1
                    dtJbl2 = PO_ds.Tables(i)
                    ' Empty tables are removed; the others add their non-subtotal rows to the
                    ' company total.
                    If dtJbl2.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(i)
                    Else
                        For j = 0 To dtJbl2.Rows.Count - 1
                            If Com06_SubStr(CStr(dtJbl2.Rows(j).Item("SEQSK_CD")), 1, 2) <> "＊" Then

                                GoukeiW(0) += CDec(dtJbl2.Rows(j).Item("TOTALKIN"))   '合計額
                                GoukeiW(1) += CDec(dtJbl2.Rows(j).Item("SEIQ_ZAN"))   '請求額
                                GoukeiW(2) += CDec(dtJbl2.Rows(j).Item("KIN"))        '回収額
                                GoukeiW(3) += CDec(dtJbl2.Rows(j).Item("KAISYU_GAI")) '回収額_対象外
                                GoukeiW(4) += CDec(dtJbl2.Rows(j).Item("FURIKOMI"))   '振込額
                                GoukeiW(5) += CDec(dtJbl2.Rows(j).Item("GENKIN"))     '現金額
                                GoukeiW(6) += CDec(dtJbl2.Rows(j).Item("TEGATA"))     '手形額
                                GoukeiW(9) += CDec(dtJbl2.Rows(j).Item("SONOTA"))     'その他額

                            End If
                        Next
                    End If
                    '最後の行に会社計と全社計を足します。
                    If i = PO_ds.Tables.Count - 1 Then
                        ' On the last table, two rows are appended in this order: the remaining
                        ' office subtotal (TTotalW, reset at the last JIGYOU_CD change), then the
                        ' company total labelled with gstrKaiRyk.
                        dtJbl2.Rows.Add(
                            CStr(dtJbl2.Rows(0).Item("GRP_CD")),
                            CStr(dtJbl2.Rows(0).Item("GRP_RM")),
                            CStr(dtJbl2.Rows(0).Item("JIGYOU_CD")),
                            CStr(dtJbl2.Rows(0).Item("JIGYOU_RM")),
                            "",
                            "＊" & CStr(dtJbl2.Rows(0).Item("JIGYOU_RM")) & "計＊",
                            "",
                            "",
                            TTotalW(1),
                            TTotalW(2),
                            TTotalW(3),
                            TTotalW(0),
                            TTotalW(4),
                            TTotalW(5),
                            TTotalW(6),
                            TTotalW(9),
                            ""
                            )

                        dtJbl2.Rows.Add(
                            CStr(dtJbl2.Rows(0).Item("GRP_CD")),
                            CStr(dtJbl2.Rows(0).Item("GRP_RM")),
                            CStr(dtJbl2.Rows(0).Item("JIGYOU_CD")),
                            CStr(dtJbl2.Rows(0).Item("JIGYOU_RM")),
                            "",
                            "＊" & CStr(gstrKaiRyk) & "計＊",
                            "",
                            "",
                            GoukeiW(1),
                            GoukeiW(2),
                            GoukeiW(3),
                            GoukeiW(0),
                            GoukeiW(4),
                            GoukeiW(5),
                            GoukeiW(6),
                            GoukeiW(9),
                            ""
                            )

                    End If
                Next
            End If

            ' Reached only when no step left the Try block early.
            FunRtn = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message adds the declaring type and
            ' the name GetData after the exception text. FunRtn stays -255.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        ' Returns 0 on success and -255 on any failure, with PO_ErrMsg describing the failure.
        Return FunRtn

        ''関数抜け
    End Function

End Module
