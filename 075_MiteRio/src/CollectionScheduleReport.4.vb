' Builds the DataSet for the actual-results print of the collection report by chaining SQL reads,
' in-memory work tables and subtotal passes inside GetDataJI. Five builder queries load customers,
' collection plans and payments, including customers without payments. Per-customer queries then
' find each customer's latest closing date at or before m_Joken.ZenYoteiMatu and the payments made
' after it. These results feed a chain of work tables that ends in one sorted detail table with
' running balances and rates. For ReportKind.Jisseki that table is split by group and office,
' subtotal rows are appended, and summary rates are computed last.
Option Strict Off
Option Explicit On

Partial Module CollectionScheduleReport

    '************************************************************************************************
    '* 機能      :実績明細データ作成(実績)処理
    '*
    '* 機能説明  :印刷用DataSet作成
    '*
    '* 備考 　  :
    '*
    '*　引数    :PO_Ds:返り値引数<DataSet>;作成したDataSet
    '*           :PO_ErrMsg:返り値引数(文字列);エラー時のエラーメッセージ
    '*
    '*           :返り値
    '*           :0 ;正常終了
    '*　         :-255 :エラー発生
    '*
    '*　作成      :2021/12/14
    '************************************************************************************************
    Function GetDataJI(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim buff As New Text.StringBuilder
        Dim sqlCensus As New Text.StringBuilder
        Dim sqlKaisyu As New Text.StringBuilder
        Dim sqlNyukin As New Text.StringBuilder
        Dim sqlNASHI As New Text.StringBuilder
        ' The result is preset to -255, so every GoTo EndProc and every caught exception returns
        ' the error value; only the last statement inside Try sets 0.
        GetDataJI = -255
        Dim CountSql As New Text.StringBuilder
        Dim sqlZENJI As New Text.StringBuilder
        Dim ds_DENKN As DataSet
        Dim ds_ZENKN As DataSet
        Dim ds_JI As DataSet
        Dim ds_KAISYU As DataSet
        Dim ds_NYUKIN As DataSet
        ' ds_JI, ds_KAISYU, ds_DENKN and ds_ZENKN grow by extra tables added in the loops below,
        ' so their table indexes and names matter; ds_NYUKIN and ds_NYUNASHI are read only at
        ' Tables(0).
        Dim ds_ZENJI, ds_NYUNASHI As DataSet

        ' Despite its name, sqlWHERE later holds the sort expression passed to DataTable.Select,
        ' not a WHERE clause.
        Dim sqlWHERE As String
        ' Declared here so the Catch clause binds to this existing local instead of introducing a
        ' new variable.
        Dim GetJIHen As System.Exception

        ' Each array has eight elements (indexes 0 to 7) mapped in order to TOTALKIN, GENKIN,
        ' KOGITTE, FURI, TEGATA, SONOTA, KIN and ZAN; KIN carries office sums across tables, while
        ' TotalKIN is reset per table and later reused for the company total.
        Dim TotalKIN(7), KAISYU_GAI(7), KIN(7) As Decimal

        ds_DENKN = Nothing
        ds_ZENKN = Nothing
        ds_JI = Nothing
        ds_KAISYU = Nothing
        ds_ZENJI = Nothing
        ds_NYUKIN = Nothing
        ds_NYUNASHI = Nothing


        ' Replaces the module-level _collectionRecord on every call, built over FK01.gcnnMain, the
        ' same connection every query here uses.
        _collectionRecord = New CLS_M23_Kaisyu(FK01.gcnnMain)

        Try
            ' Each SubMakeSql builder reports failure by filling PO_ErrMsg, so it has to start
            ' empty for the checks after each call to mean anything.
            PO_ErrMsg = ""

            '----------------------------------------
            'テータセット２の作成(回収データ)
            '----------------------------------------
            sqlCensus.Append(SubMakeSqlJ0(PO_ErrMsg))		'図4-5-7
            ' A non-empty message from the builder jumps straight to EndProc, leaving the -255
            ' result.
            If PO_ErrMsg <> "" Then
                GoTo EndProc
            End If
            ' Each DataSet is created just before its own query, so an early failure leaves the
            ' later ones Nothing.
            ds_JI = New DataSet
            ' ExecuteAdapter fills a table named by its third argument, and a negative return is
            ' treated as a read failure. ds_JI.Tables(0) becomes the customer list whose columns
            ' (SEQSK_CD, JIGYOU_CD, TOKSK_RM, EIG_TNT_CD, TAN_RM, SIME_YMD1, KAISYU_CD1,
            ' TEGATA_SITE) are read by name further down.
            If FK01.gcnnMain.ExecuteAdapter(sqlCensus.ToString, ds_JI, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "得意先データの読み込みに失敗しました"
                GoTo EndProc
            End If

            sqlKaisyu.Append(SubMakeSqlJI(PO_ErrMsg))		'図4-5-7
            If PO_ErrMsg <> "" Then
                GoTo EndProc
            End If
            ds_KAISYU = New DataSet
            ' ds_KAISYU.Tables(0) stays at index 0 even after more tables are appended to this
            ' DataSet, and the KAISYU_GAI lookup further down reads it there.
            If FK01.gcnnMain.ExecuteAdapter(sqlKaisyu.ToString, ds_KAISYU, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                GoTo EndProc
            End If

            '----------------------------------------
            'テータセット３の作成(前回回収分以降)
            '----------------------------------------

            sqlZENJI.Append(SubMakeSql_ZENJI(PO_ErrMsg))		'図4-5-7
            If PO_ErrMsg <> "" Then
                GoTo EndProc
            End If
            ds_ZENJI = New DataSet
            If FK01.gcnnMain.ExecuteAdapter(sqlZENJI.ToString, ds_ZENJI, "担当者別回収予定表") < 0 Then
                PO_ErrMsg = "回収予定データの読み込みに失敗しました"
                GoTo EndProc
            End If

            '----------------------------------------
            'テータセット４の作成(入金前回、今回データ)
            '----------------------------------------

            sqlNyukin.Append(SubMakeSqlNYU(PO_ErrMsg))		'図4-5-7
            If PO_ErrMsg <> "" Then
                GoTo EndProc
            End If
            ds_NYUKIN = New DataSet
            ' ds_NYUKIN.Tables(0) supplies one detail row per payment, with the per-method columns
            ' GENKIN, KOGITTE, FURI, TEGATA and SONOTA and the total KIN copied into the printed
            ' rows.
            If FK01.gcnnMain.ExecuteAdapter(sqlNyukin.ToString, ds_NYUKIN, "ds_NYU") < 0 Then
                PO_ErrMsg = "回収額データの読み込みに失敗しました"
                GoTo EndProc
            End If

            '----------------------------------------
            'テータセット５の作成(（実績なし）入金なし)
            '----------------------------------------

            sqlNASHI.Append(SubMakeSqlNYUNASHI(PO_ErrMsg))		'図4-5-7
            If PO_ErrMsg <> "" Then
                GoTo EndProc
            End If
            ds_NYUNASHI = New DataSet
            ' ds_NYUNASHI.Tables(0) lists customers that get a zero-payment row; its customer code
            ' is read from TOKSK_CD rather than SEQSK_CD.
            If FK01.gcnnMain.ExecuteAdapter(sqlNASHI.ToString, ds_NYUNASHI, "ds_NYUNASHI") < 0 Then
                PO_ErrMsg = "回収額データの読み込みに失敗しました"
                GoTo EndProc
            End If

            Dim Sql As String
            Dim TK_Sql As String
            Dim TKTBL_Name As String
            Dim SIME_YMD_Sql As String
            Dim SIMETBL_Name As String
            Dim NYUSIME_Sql As String
            Dim NYUSIMETBL_Name As String
            Dim NYUSIMEGO_Sql As String
            Dim NYUSIMEGOTBL_Name As String

            ' For every customer row, TOP 1 with ORDER BY SIME_YMD DESC picks the latest plan
            ' closing date not after m_Joken.ZenYoteiMatu, together with its SEIQ_ZAN. Each result
            ' is added to ds_JI as its own table, so Tables(1) onward follow the customer rows in
            ' order and may be empty.
            For sa = 0 To ds_JI.Tables(0).Rows.Count - 1
                TK_Sql = " " & _
                                "SELECT TOP 1  " & _
                                "SEQSK_CD,SIME_YMD,SEIQ_ZAN " & _
                                "FROM  " & _
                                "R13_KAISYU_YOTEI AS YOT " & _
                                "WHERE SEQSK_CD='" & EscapeSqlText(CStr(ds_JI.Tables(0).Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                " AND YOT.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                " AND SIME_YMD <= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "'  " & _
                                "GROUP BY SEQSK_CD,SIME_YMD,SEIQ_ZAN " & _
                                "ORDER BY SEQSK_CD,SIME_YMD DESC "                          '⑱
                ' Naming by loop index keeps each customer's result in a separate table; for
                ' example, the third customer row (sa = 2) goes to "SEQSK2".
                TKTBL_Name = "SEQSK" & sa
                'ExecuteAdapterでデータを取得
                TK_Sql = TK_Sql
                '＜作成されたSELECT文でテーブルの読込＞
                If FK01.gcnnMain.ExecuteAdapter(TK_Sql, ds_JI, TKTBL_Name) < 0 Then
                    ' Any failed per-customer read abandons the whole report, so a partial result
                    ' is never returned as success.
                    PO_ErrMsg = "請求締日の読み込みに失敗しました"
                    GoTo EndProc
                End If
            Next sa

            '********************************************************************************************************

            Dim dtTKTbl As New DataTable("dtTKTbl")

            'テーブル作成:ユーザークラス
            dtTKTbl.Columns.Add("SEQSK_CD", GetType(String))
            ' SIME_YMD is kept as text and is later compared as text, both inside SQL and against
            ' the SIME_YMD of dt_KAISYU.
            dtTKTbl.Columns.Add("SIME_YMD", GetType(String))
            dtTKTbl.Columns.Add("SEIQ_ZAN", GetType(Decimal))

            ' Index 0 is skipped because it is the customer list itself, and the per-customer
            ' tables are flattened into dtTKTbl. A customer with no closing date in range adds no
            ' row: with three customers where the second has none, dtTKTbl ends with two rows.
            For tk = 1 To ds_JI.Tables.Count - 1
                If ds_JI.Tables(tk).Rows.Count > 0 Then
                    For tk2 = 0 To ds_JI.Tables(tk).Rows.Count - 1
                        Dim NewRow As DataRow
                        NewRow = dtTKTbl.NewRow
                        NewRow("SEQSK_CD") = ds_JI.Tables(tk).Rows(tk2).Item("SEQSK_CD") '請求先コード
                        NewRow("SIME_YMD") = ds_JI.Tables(tk).Rows(tk2).Item("SIME_YMD") '売締締日
                        NewRow("SEIQ_ZAN") = ds_JI.Tables(tk).Rows(tk2).Item("SEIQ_ZAN") '請求残
                        dtTKTbl.Rows.Add(NewRow)
                    Next tk2
                End If
            Next tk

            '********************************************************************************************************

            ds_DENKN = New DataSet
            ' ds_DENKN gets one table per dtTKTbl row in loop order, which is why
            ' ds_DENKN.Tables(sa) below addresses the table just read; ds_ZENKN collects the
            ' existence checks.
            ds_ZENKN = New DataSet
            Dim ds_Work1 As New DataSet
            Dim ds_Work2 As New DataSet
            Dim dt_Tyo As New DataTable

            ' dt_KAISYU starts as an empty table without columns and is replaced only when a
            ' payment row is found, so its Rows.Count test further down reads 0 when nothing was
            ' found.
            Dim dt_KAISYU As New DataTable("dt_KAISYU")

            ' dt_NYUSIME gathers, per customer and per earlier plan closing date, the sum of
            ' payments made after that date.
            Dim dt_NYUSIME As New DataTable("NYUSIMEGO") 'ユーザークラス
            dt_NYUSIME.Columns.Add("SEQSK_CD", GetType(String))
            dt_NYUSIME.Columns.Add("KIN", GetType(Decimal))
            dt_NYUSIME.Columns.Add("SIME1", GetType(String))
            dt_NYUSIME.Columns.Add("SIME_YMD", GetType(String))

            ' For each customer with a closing date, this lists the distinct payment closing dates
            ' of payments slipped after that date; the list drives the inner loop.
            For sa = 0 To dtTKTbl.Rows.Count - 1
                SIME_YMD_Sql = ""
                SIME_YMD_Sql = SIME_YMD_Sql & "SELECT "
                SIME_YMD_Sql = SIME_YMD_Sql & " DISTINCT SIME_YMD,SEQSK_CD "
                SIME_YMD_Sql = SIME_YMD_Sql & " FROM D71_NYUKN_HD  "
                SIME_YMD_Sql = SIME_YMD_Sql & " LEFT JOIN D72_NYUKN_BD AS NYB ON "
                SIME_YMD_Sql = SIME_YMD_Sql & " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO"
                SIME_YMD_Sql = SIME_YMD_Sql & "  AND  NYB.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' "
                SIME_YMD_Sql = SIME_YMD_Sql & " WHERE SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'"
                ' The slip date must be strictly after the customer's closing date and no later
                ' than ZenYoteiMatu, so a payment dated on the closing date itself is excluded.
                SIME_YMD_Sql = SIME_YMD_Sql & " AND DEN_YMD > '" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SIME_YMD"))) & "' AND DEN_YMD<= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "' "
                SIME_YMD_Sql = SIME_YMD_Sql & " AND D71_NYUKN_HD.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' "
                SIME_YMD_Sql = SIME_YMD_Sql & " ORDER BY SIME_YMD DESC  "
                SIMETBL_Name = "SEQSK" & sa
                'ExecuteAdapterでデータを取得
                SIME_YMD_Sql = SIME_YMD_Sql
                '＜作成されたSELECT文でテーブルの読込＞
                If FK01.gcnnMain.ExecuteAdapter(SIME_YMD_Sql, ds_DENKN, SIMETBL_Name) < 0 Then
                    PO_ErrMsg = "請求締日の読み込みに失敗しました"
                    GoTo EndProc
                End If
                '********************************************************************************************************
                For st = 0 To ds_DENKN.Tables(sa).Rows.Count - 1
                    NYUSIME_Sql = ""
                    NYUSIME_Sql = NYUSIME_Sql & ""
                    NYUSIME_Sql = NYUSIME_Sql & "SELECT TOP 1"
                    ' TOP 1 returns the payment sum for the newest payment closing date that is
                    ' later than a plan closing date up to ZenYoteiMatu. The SIME subquery yields
                    ' one row per distinct plan closing date, so payment headers are paired with
                    ' each of them; the row count is used only as an existence check.
                    NYUSIME_Sql = NYUSIME_Sql & "  D71_NYUKN_HD.SEQSK_CD, " & _
                                            " ISNULL(SUM(KIN),0) AS KIN," & _
                                            " D71_NYUKN_HD.SIME_YMD AS SIME1, " & _
                                            " SIME.SIME_YMD AS SIME_YMD " & _
                                            " FROM D71_NYUKN_HD " & _
                                            " LEFT JOIN D72_NYUKN_BD AS NYB ON  " & _
                                            " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO " & _
                                            " AND NYB.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                            " LEFT JOIN(SELECT " & _
                                            " DISTINCT YOT.SIME_YMD,YOT.SEQSK_CD  " & _
                                            " FROM R13_KAISYU_YOTEI AS YOT " & _
                                            " WHERE YOT.SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                            " AND YOT.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                            " AND SIME_YMD <= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "') AS SIME ON SIME.SEQSK_CD = D71_NYUKN_HD.SEQSK_CD " & _
                                            " WHERE  " & _
                                            " DEN_YMD<= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "' " & _
                                            " AND D71_NYUKN_HD.SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                            " AND D71_NYUKN_HD.SIME_YMD > SIME.SIME_YMD " & _
                                            " GROUP BY D71_NYUKN_HD.SEQSK_CD,D71_NYUKN_HD.SIME_YMD,SIME.SIME_YMD " & _
                                            " ORDER BY D71_NYUKN_HD.SIME_YMD DESC,SIME_YMD DESC "
                    ' For sa = 2 and st = 0 the name is "SEQSK2NYUSIME0". The amount query below
                    ' reuses the same name without a clash, because its table goes into ds_KAISYU
                    ' rather than ds_ZENKN.
                    NYUSIMETBL_Name = "SEQSK" & sa & "NYUSIME" & st
                    'ExecuteAdapterでデータを取得
                    NYUSIME_Sql = NYUSIME_Sql
                    '＜作成されたSELECT文でテーブルの読込＞
                    If FK01.gcnnMain.ExecuteAdapter(NYUSIME_Sql, ds_ZENKN, NYUSIMETBL_Name) < 0 Then
                        PO_ErrMsg = "請求締日の読み込みに失敗しました"
                        GoTo EndProc
                    End If
                    ' The grouped amount query runs only when the existence check returned at
                    ' least one row.
                    If ds_ZENKN.Tables(NYUSIMETBL_Name).Rows.Count >= 1 Then

                        NYUSIMEGO_Sql = ""
                        NYUSIMEGO_Sql = NYUSIMEGO_Sql & ""
                        NYUSIMEGO_Sql = NYUSIMEGO_Sql & "SELECT "
                        ' The inner SIME2 table gives one row per earlier plan closing date for
                        ' which later-closing payments exist. The outer query then sums, per
                        ' customer and per such date, the payments whose own closing date and slip
                        ' date both fall after it. The result has one row per customer and closing
                        ' date, with KIN and that date as SIME_YMD.
                        NYUSIMEGO_Sql = NYUSIMEGO_Sql & " D71_NYUKN_HD.SEQSK_CD, " & _
                                                                " ISNULL(SUM(NYB.KIN),0) AS KIN," & _
                                                                " SIME2.SIME2 AS SIME_YMD " & _
                                                                " FROM D71_NYUKN_HD " & _
                                                                " LEFT JOIN D72_NYUKN_BD AS NYB ON  " & _
                                                                " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO AND" & _
                                                                " D71_NYUKN_HD.KAISYA_CD = NYB.KAISYA_CD " & _
                                                                " INNER JOIN(SELECT " & _
                                                                "  D71_NYUKN_HD.SEQSK_CD, " & _
                                                                " ISNULL(SUM(KIN),0) AS KIN," & _
                                                                " SIME.SIME_YMD AS SIME2 " & _
                                                                " FROM D71_NYUKN_HD " & _
                                                                " LEFT JOIN D72_NYUKN_BD AS NYB ON  " & _
                                                                " NYB.DATA_NO = D71_NYUKN_HD.DATA_NO AND" & _
                                                                " D71_NYUKN_HD.KAISYA_CD = NYB.KAISYA_CD " & _
                                                                " LEFT JOIN(SELECT " & _
                                                                " DISTINCT YOT.SIME_YMD,YOT.SEQSK_CD  " & _
                                                                " FROM R13_KAISYU_YOTEI AS YOT " & _
                                                                " WHERE YOT.SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                                                " AND YOT.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                                                " AND SIME_YMD <= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "') AS SIME ON SIME.SEQSK_CD = D71_NYUKN_HD.SEQSK_CD " & _
                                                                " WHERE  " & _
                                                                " DEN_YMD<= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "' " & _
                                                                " AND D71_NYUKN_HD.SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                                                " AND D71_NYUKN_HD.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                                                " AND D71_NYUKN_HD.SIME_YMD > SIME.SIME_YMD " & _
                                                                " GROUP BY D71_NYUKN_HD.SEQSK_CD,SIME.SIME_YMD ) AS SIME2 ON SIME2.SEQSK_CD = D71_NYUKN_HD.SEQSK_CD " & _
                                                                " WHERE  " & _
                                                                " DEN_YMD<= '" & EscapeSqlText(m_Joken.ZenYoteiMatu) & "' " & _
                                                                " AND D71_NYUKN_HD.SEQSK_CD='" & EscapeSqlText(CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")).Trim) & "'" & _
                                                                " AND D71_NYUKN_HD.SIME_YMD > SIME2.SIME2  AND DEN_YMD > SIME2.SIME2  " & _
                                                                " AND D71_NYUKN_HD.KAISYA_CD = '" & EscapeSqlText(FK01.gstrKaiCd) & "' " & _
                                                                " GROUP BY D71_NYUKN_HD.SEQSK_CD,SIME2.SIME2 "
                        NYUSIMEGOTBL_Name = "SEQSK" & sa & "NYUSIME" & st
                        'ExecuteAdapterでデータを取得
                        NYUSIMEGO_Sql = NYUSIMEGO_Sql
                        '＜作成されたSELECT文でテーブルの読込＞
                        If FK01.gcnnMain.ExecuteAdapter(NYUSIMEGO_Sql, ds_KAISYU, NYUSIMEGOTBL_Name) < 0 Then
                            PO_ErrMsg = "請求締日の読み込みに失敗しました"
                            GoTo EndProc
                        End If

                        ' Copies every returned row into dt_NYUSIME, whose SIME_YMD is the plan
                        ' closing date later matched against dtTKTbl.
                        If ds_KAISYU.Tables(NYUSIMEGOTBL_Name).Rows.Count > 0 Then
                            For tes = 0 To ds_KAISYU.Tables(NYUSIMEGOTBL_Name).Rows.Count - 1
                                Dim NewRow As DataRow
                                NewRow = dt_NYUSIME.NewRow
                                NewRow("SEQSK_CD") = ds_KAISYU.Tables(NYUSIMEGOTBL_Name).Rows(tes).Item("SEQSK_CD")
                                NewRow("KIN") = ds_KAISYU.Tables(NYUSIMEGOTBL_Name).Rows(tes).Item("KIN")
                                NewRow("SIME_YMD") = ds_KAISYU.Tables(NYUSIMEGOTBL_Name).Rows(tes).Item("SIME_YMD")
                                dt_NYUSIME.Rows.Add(NewRow)
                                ' DataTable is a reference type, so dt_KAISYU now points at
                                ' dt_NYUSIME itself rather than a copy, and rows added afterwards
                                ' are visible through both names.
                                dt_KAISYU = dt_NYUSIME
                            Next tes
                        End If
                    End If
                Next st
            Next sa

            '◇帳票ワークの作成

            'ワーク作成
            Dim dtTKYOTTbl As New DataTable("dtTKYOTTbl")

            ' dtTKYOTTbl combines each dtTKTbl row with the customer attributes from
            ' ds_JI.Tables(0) and the payments since its closing date, giving one output row per
            ' dtTKTbl row.
            dtTKYOTTbl.Columns.Add("JIGYOU_CD", GetType(String))
            dtTKYOTTbl.Columns.Add("JIGYOU_RM", GetType(String))
            dtTKYOTTbl.Columns.Add("SEQSK_CD", GetType(String))
            dtTKYOTTbl.Columns.Add("SEQSK_RM", GetType(String))
            dtTKYOTTbl.Columns.Add("GRP_CD", GetType(String))
            dtTKYOTTbl.Columns.Add("GRP_RM", GetType(String))
            dtTKYOTTbl.Columns.Add("SIME_YMD1", GetType(String))
            dtTKYOTTbl.Columns.Add("KAISYU_CD1", GetType(String))
            dtTKYOTTbl.Columns.Add("SIME_YMD", GetType(String))
            dtTKYOTTbl.Columns.Add("KAISYU_SYU_FL", GetType(String))
            dtTKYOTTbl.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtTKYOTTbl.Columns.Add("KIN", GetType(Decimal))
            dtTKYOTTbl.Columns.Add("TEGATA_SITE", GetType(Decimal))

            For sa = 0 To dtTKTbl.Rows.Count - 1
                Dim NewRow As DataRow
                NewRow = dtTKYOTTbl.NewRow
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    ' Each of these scans takes the first customer row with the same SEQSK_CD. The
                    ' Else branch writes the default on every miss, but a match overwrites it
                    ' before Exit For, so the column ends as the matched value, or as "" when no
                    ' row matches.
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("JIGYOU_CD") = ds_JI.Tables(0).Rows(s).Item("JIGYOU_CD")
                        Exit For

                    Else
                        NewRow("JIGYOU_CD") = ""
                    End If
                Next s
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("JIGYOU_RM") = ds_JI.Tables(0).Rows(s).Item("JIGYOU_RM")
                        Exit For
                    Else
                        NewRow("JIGYOU_RM") = ""
                    End If
                Next s
                NewRow("SEQSK_CD") = dtTKTbl.Rows(sa).Item("SEQSK_CD") '請求先コード
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        ' The printed customer name comes from TOKSK_RM, and the group code and
                        ' name below come from EIG_TNT_CD and TAN_RM.
                        NewRow("SEQSK_RM") = ds_JI.Tables(0).Rows(s).Item("TOKSK_RM")
                        Exit For
                    Else
                        NewRow("SEQSK_RM") = ""
                    End If
                Next s
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("GRP_CD") = ds_JI.Tables(0).Rows(s).Item("EIG_TNT_CD")
                        Exit For
                    Else
                        NewRow("GRP_CD") = ""
                    End If
                Next s
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("GRP_RM") = ds_JI.Tables(0).Rows(s).Item("TAN_RM")
                        Exit For
                    Else
                        NewRow("GRP_RM") = ""
                    End If
                Next s
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("SIME_YMD1") = ds_JI.Tables(0).Rows(s).Item("SIME_YMD1")
                        Exit For
                    Else
                        NewRow("SIME_YMD1") = ""
                    End If
                Next s
                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        NewRow("KAISYU_CD1") = ds_JI.Tables(0).Rows(s).Item("KAISYU_CD1")
                        Exit For
                    Else
                        NewRow("KAISYU_CD1") = ""
                    End If
                Next s
                NewRow("SIME_YMD") = dtTKTbl.Rows(sa).Item("SIME_YMD") '売締締日
                NewRow("SEIQ_ZAN") = dtTKTbl.Rows(sa).Item("SEIQ_ZAN") '請求残
                '当月入金
                If dt_KAISYU.Rows.Count >= 1 Then
                    For s = 0 To dt_KAISYU.Rows.Count - 1
                        If CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) = CStr(dt_KAISYU.Rows(s).Item("SEQSK_CD")) And CStr(dtTKTbl.Rows(sa).Item("SIME_YMD")) = CStr(dt_KAISYU.Rows(s).Item("SIME_YMD")) Then
                            NewRow("KIN") = dt_KAISYU.Rows(s).Item("KIN")
                            Exit For
                        Else
                            NewRow("KIN") = 0
                        End If
                    Next s
                Else
                    NewRow("KIN") = 0
                End If

                For s = 0 To ds_JI.Tables(0).Rows.Count - 1
                    If CStr(ds_JI.Tables(0).Rows(s).Item("SEQSK_CD")) = CStr(dtTKTbl.Rows(sa).Item("SEQSK_CD")) Then
                        ' TEGATA_SITE defaults to 0 rather than "" when the customer is missing
                        ' from the list.
                        NewRow("TEGATA_SITE") = ds_JI.Tables(0).Rows(s).Item("TEGATA_SITE")
                        Exit For
                    Else
                        NewRow("TEGATA_SITE") = 0
                    End If
                Next s
                dtTKYOTTbl.Rows.Add(NewRow)
            Next sa
            ' Appending here keeps ds_KAISYU.Tables(0) as the original plan query, which the
            ' KAISYU_GAI lookup below depends on.
            ds_KAISYU.Tables.Add(dtTKYOTTbl)
            'テーブル作成
            Dim dtTbl As New DataTable("dtTbl")

            ' dtTbl adds KAISYU_YMD, KAISYU_GAI and TOTALKIN to the work columns; KAISYU_YMD is
            ' written as "" for every row.
            dtTbl.Columns.Add("GRP_CD", GetType(String))
            dtTbl.Columns.Add("GRP_RM", GetType(String))
            dtTbl.Columns.Add("JIGYOU_CD", GetType(String))
            dtTbl.Columns.Add("JIGYOU_RM", GetType(String))
            dtTbl.Columns.Add("KAISYU_YMD", GetType(String))
            dtTbl.Columns.Add("SIME_YMD1", GetType(String))
            dtTbl.Columns.Add("KAISYU_CD1", GetType(String))
            dtTbl.Columns.Add("SEQSK_CD", GetType(String))
            dtTbl.Columns.Add("SEQSK_RM", GetType(String))
            dtTbl.Columns.Add("SIME_YMD", GetType(String))
            dtTbl.Columns.Add("SEIQ_ZAN", GetType(Decimal))
            dtTbl.Columns.Add("KIN", GetType(Decimal))
            dtTbl.Columns.Add("KAISYU_GAI", GetType(Decimal))
            dtTbl.Columns.Add("TOTALKIN", GetType(Decimal))
            dtTbl.Columns.Add("KAISYU_SYU_FL", GetType(String))
            dtTbl.Columns.Add("TEGATA_SITE", GetType(String))

            ' Builds one dtTbl row per dtTKYOTTbl row, in the same order.
            For tes = 0 To dtTKYOTTbl.Rows.Count - 1
                Dim NewRow As DataRow
                NewRow = dtTbl.NewRow
                NewRow("GRP_CD") = dtTKYOTTbl.Rows(tes).Item("GRP_CD") '営業担当者
                NewRow("GRP_RM") = dtTKYOTTbl.Rows(tes).Item("GRP_RM") '営業担当者
                NewRow("JIGYOU_CD") = dtTKYOTTbl.Rows(tes).Item("JIGYOU_CD") '事業所
                NewRow("JIGYOU_RM") = dtTKYOTTbl.Rows(tes).Item("JIGYOU_RM") '事業所
                NewRow("KAISYU_YMD") = "" '回収予定日
                NewRow("SIME_YMD1") = dtTKYOTTbl.Rows(tes).Item("SIME_YMD1") '締日
                NewRow("KAISYU_CD1") = dtTKYOTTbl.Rows(tes).Item("KAISYU_CD1") '回収方法
                NewRow("SEQSK_CD") = dtTKYOTTbl.Rows(tes).Item("SEQSK_CD") '請求先コード
                NewRow("SEQSK_RM") = dtTKYOTTbl.Rows(tes).Item("SEQSK_RM") '請求先コード
                NewRow("SIME_YMD") = dtTKYOTTbl.Rows(tes).Item("SIME_YMD") '売締締日
                NewRow("SEIQ_ZAN") = dtTKYOTTbl.Rows(tes).Item("SEIQ_ZAN") '請求残
                NewRow("KIN") = dtTKYOTTbl.Rows(tes).Item("KIN") '当月入金
                NewRow("KAISYU_GAI") = 0  '他の締日から回収
                Dim kouDr As DataRow()
                ' The filter is escaped with EscapeSqlText because DataTable.Select expressions
                ' also quote text with single quotes. The first matching plan row supplies
                ' KAISYU_GAI, and no match leaves the 0 set just above.
                kouDr = ds_KAISYU.Tables(0).Select("SEQSK_CD = '" & EscapeSqlText(CStr(dtTKYOTTbl.Rows(tes).Item("SEQSK_CD"))) & "'")
                If kouDr.Length > 0 Then
                    NewRow("KAISYU_GAI") = kouDr(0).Item("KAISYU_GAI") '他の締日から回収
                End If
                NewRow("TOTALKIN") = 0  '当月回収額計
                NewRow("KAISYU_SYU_FL") = dtTKYOTTbl.Rows(tes).Item("KAISYU_SYU_FL") '回収種類
                NewRow("TEGATA_SITE") = dtTKYOTTbl.Rows(tes).Item("TEGATA_SITE") '手形期間
                dtTbl.Rows.Add(NewRow)


            Next tes
            '当月回収額計の計算
            For tes = 0 To dtTbl.Rows.Count - 1
                ' The amount left to collect is the balance minus payments since the closing date
                ' minus KAISYU_GAI, for example 100000 - 30000 - 5000 = 65000.
                dtTbl.Rows(tes).Item("TOTALKIN") = CDec(dtTbl.Rows(tes).Item("SEIQ_ZAN")) - CDec(dtTbl.Rows(tes).Item("KIN")) - CDec(dtTbl.Rows(tes).Item("KAISYU_GAI"))
            Next tes

            '----------------------------------------
            'テータセット12の作成(回収額　データ)
            '----------------------------------------
            '各締日の回収データ取得

            'ワーク作成
            Dim dtKAISYUTbl As New DataTable("dtKAISYUTbl")

            ' dtKAISYUTbl is a narrower copy of dtTbl keyed by SEQSK_CD, used to look up TOTALKIN
            ' for each payment row.
            dtKAISYUTbl.Columns.Add("GRP_CD", GetType(String))
            dtKAISYUTbl.Columns.Add("GRP_RM", GetType(String))
            dtKAISYUTbl.Columns.Add("JIGYOU_CD", GetType(String))
            dtKAISYUTbl.Columns.Add("JIGYOU_RM", GetType(String))
            dtKAISYUTbl.Columns.Add("SEQSK_CD", GetType(String))
            dtKAISYUTbl.Columns.Add("SEQSK_RM", GetType(String))
            dtKAISYUTbl.Columns.Add("TOTALKIN", GetType(Decimal))
            For sa = 0 To dtTbl.Rows.Count - 1
                Dim NewRow As DataRow
                NewRow = dtKAISYUTbl.NewRow
                NewRow("GRP_CD") = dtTbl.Rows(sa).Item("GRP_CD")
                NewRow("GRP_RM") = dtTbl.Rows(sa).Item("GRP_RM")
                NewRow("JIGYOU_CD") = dtTbl.Rows(sa).Item("JIGYOU_CD")
                NewRow("JIGYOU_RM") = dtTbl.Rows(sa).Item("JIGYOU_RM")
                NewRow("SEQSK_CD") = dtTbl.Rows(sa).Item("SEQSK_CD")
                NewRow("SEQSK_RM") = dtTbl.Rows(sa).Item("SEQSK_RM")
                NewRow("TOTALKIN") = dtTbl.Rows(sa).Item("TOTALKIN") '当月割回収額計
                dtKAISYUTbl.Rows.Add(NewRow)
            Next sa


            '********************************************************************************
            '** 図4-5-7
            '** 実績印刷の場合以下の処理を行う
            '********************************************************************************

            '----------------------------------------
            'テータセット13の作成(実績データ　データ)
            '----------------------------------------
            '実績データ取得

            'ワーク作成
            Dim dtJISSEKITbl As New DataTable("dtJISSEKITbl")

            dtJISSEKITbl.Columns.Add("GRP_CD", GetType(String))
            dtJISSEKITbl.Columns.Add("GRP_RM", GetType(String))
            dtJISSEKITbl.Columns.Add("JIGYOU_CD", GetType(String))
            dtJISSEKITbl.Columns.Add("JIGYOU_RM", GetType(String))
            dtJISSEKITbl.Columns.Add("SEQSK_CD", GetType(String))
            dtJISSEKITbl.Columns.Add("SEQSK_RM", GetType(String))
            dtJISSEKITbl.Columns.Add("DEN_YMD", GetType(String))
            dtJISSEKITbl.Columns.Add("TOTALKIN", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("GENKIN", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("KOGITTE", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("FURI", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("TEGATA", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("SONOTA", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("KIN", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("ZAN", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("RITU", GetType(String))
            dtJISSEKITbl.Columns.Add("KINKEI", GetType(Decimal))
            dtJISSEKITbl.Columns.Add("TOTALKINKEI", GetType(Decimal))

            ' One detail row per payment row; TOTALKIN and TOTALKINKEI both come from dtKAISYUTbl
            ' for the same customer.
            For sa = 0 To ds_NYUKIN.Tables(0).Rows.Count - 1
                Dim NewRow As DataRow
                NewRow = dtJISSEKITbl.NewRow
                NewRow("GRP_CD") = ds_NYUKIN.Tables(0).Rows(sa).Item("EIG_TNT_CD") '営業担当者
                NewRow("GRP_RM") = ds_NYUKIN.Tables(0).Rows(sa).Item("TAN_RM") '営業担当者
                NewRow("JIGYOU_CD") = ds_NYUKIN.Tables(0).Rows(sa).Item("JIGYOU_CD") '事業所コード
                NewRow("JIGYOU_RM") = ds_NYUKIN.Tables(0).Rows(sa).Item("JIGYOU_RM") '事業所コード
                NewRow("SEQSK_CD") = ds_NYUKIN.Tables(0).Rows(sa).Item("SEQSK_CD") '請求先
                NewRow("SEQSK_RM") = ds_NYUKIN.Tables(0).Rows(sa).Item("TOKSK_RM") '請求先
                NewRow("DEN_YMD") = ds_NYUKIN.Tables(0).Rows(sa).Item("DEN_YMD") '伝票日付
                If dtKAISYUTbl.Rows.Count >= 1 Then
                    ' This scan runs backwards and stops at the last matching dtKAISYUTbl row,
                    ' while the TOTALKINKEI scan below runs forwards and stops at the first. If
                    ' one customer has two rows holding 50000 then 20000, TOTALKIN gets 20000 and
                    ' TOTALKINKEI gets 50000.
                    For s = dtKAISYUTbl.Rows.Count - 1 To 0 Step -1
                        If CStr(ds_NYUKIN.Tables(0).Rows(sa).Item("SEQSK_CD")) = CStr(dtKAISYUTbl.Rows(s).Item("SEQSK_CD")) Then
                            NewRow("TOTALKIN") = dtKAISYUTbl.Rows(s).Item("TOTALKIN") '当月の請求分回収額計（先頭行のみ）
                            Exit For
                        Else
                            NewRow("TOTALKIN") = 0 '当月の請求分回収額計（先頭行のみ）
                        End If
                    Next s
                ElseIf dtKAISYUTbl.Rows.Count = 0 Then
                    NewRow("TOTALKIN") = 0 '当月の請求分回収額計（先頭行のみ）
                End If

                NewRow("GENKIN") = ds_NYUKIN.Tables(0).Rows(sa).Item("GENKIN") '現金
                NewRow("KOGITTE") = ds_NYUKIN.Tables(0).Rows(sa).Item("KOGITTE") '小切手
                NewRow("FURI") = ds_NYUKIN.Tables(0).Rows(sa).Item("FURI") '振込
                NewRow("TEGATA") = ds_NYUKIN.Tables(0).Rows(sa).Item("TEGATA") '手形
                NewRow("SONOTA") = ds_NYUKIN.Tables(0).Rows(sa).Item("SONOTA") 'その他
                NewRow("KIN") = ds_NYUKIN.Tables(0).Rows(sa).Item("KIN") '当月の請求分回収額
                ' ZAN and RITU are placeholders here; both are recomputed after sorting.
                NewRow("ZAN") = 0  '実績分回収後の残高
                NewRow("RITU") = "0%"  '当月請求額を消込んだ率
                ' KINKEI starts as the row's own payment and becomes a running sum per customer
                ' after sorting.
                NewRow("KINKEI") = ds_NYUKIN.Tables(0).Rows(sa).Item("KIN") '当月の請求分回収額
                If dtKAISYUTbl.Rows.Count >= 1 Then
                    For s = 0 To dtKAISYUTbl.Rows.Count - 1
                        If CStr(ds_NYUKIN.Tables(0).Rows(sa).Item("SEQSK_CD")) = CStr(dtKAISYUTbl.Rows(s).Item("SEQSK_CD")) Then
                            NewRow("TOTALKINKEI") = dtKAISYUTbl.Rows(s).Item("TOTALKIN") '当月の請求分回収額計（先頭行のみ）
                            Exit For
                        Else
                            NewRow("TOTALKINKEI") = 0 '当月の請求分回収額計（先頭行のみ）
                        End If
                    Next s
                ElseIf dtKAISYUTbl.Rows.Count = 0 Then
                    NewRow("TOTALKINKEI") = 0 '当月の請求分回収額計（先頭行のみ）
                End If
                dtJISSEKITbl.Rows.Add(NewRow)

            Next sa
            '(2)入金後売上行追加
            '実績なし>>集計データは実績データの後ろにつける
            '
            '(A)
            '「今回予定」「残のみ」選択 且つ 請求額が０ じゃない則、表示

            For sa = 0 To ds_NYUNASHI.Tables(0).Rows.Count - 1
                Dim NewRow As DataRow
                NewRow = dtJISSEKITbl.NewRow
                NewRow("GRP_CD") = ds_NYUNASHI.Tables(0).Rows(sa).Item("EIG_TNT_CD") '営業担当者
                NewRow("GRP_RM") = ds_NYUNASHI.Tables(0).Rows(sa).Item("TAN_RM") '営業担当者
                NewRow("JIGYOU_CD") = ds_NYUNASHI.Tables(0).Rows(sa).Item("JIGYOU_CD") '事業所コード
                NewRow("JIGYOU_RM") = ds_NYUNASHI.Tables(0).Rows(sa).Item("JIGYOU_RM") '事業所コード
                NewRow("SEQSK_CD") = ds_NYUNASHI.Tables(0).Rows(sa).Item("TOKSK_CD") '請求先
                NewRow("SEQSK_RM") = ds_NYUNASHI.Tables(0).Rows(sa).Item("TOKSK_RM") '請求先
                NewRow("DEN_YMD") = "" '伝票日付
                '当月回収額計
                If dtKAISYUTbl.Rows.Count >= 1 Then
                    For s = dtKAISYUTbl.Rows.Count - 1 To 0 Step -1
                        If CStr(ds_NYUNASHI.Tables(0).Rows(sa).Item("TOKSK_CD")) = CStr(dtKAISYUTbl.Rows(s).Item("SEQSK_CD")) Then
                            NewRow("TOTALKIN") = dtKAISYUTbl.Rows(s).Item("TOTALKIN") '当月の請求分回収額計（先頭行のみ）
                            Exit For
                        Else
                            NewRow("TOTALKIN") = 0 '当月の請求分回収額計（先頭行のみ）
                        End If
                    Next s
                ElseIf dtKAISYUTbl.Rows.Count = 0 Then
                    NewRow("TOTALKIN") = 0 '当月の請求分回収額計（先頭行のみ）
                End If

                NewRow("GENKIN") = 0 '現金
                NewRow("KOGITTE") = 0 '小切手
                NewRow("FURI") = 0 '振込
                NewRow("TEGATA") = 0 '手形
                NewRow("SONOTA") = 0 'その他
                NewRow("KIN") = 0 '当月の請求分回収額
                NewRow("ZAN") = 0  '実績分回収後の残高
                NewRow("RITU") = "0%"  '当月請求額を消込んだ率
                NewRow("KINKEI") = 0 '当月の請求分回収額

                '当月回収額計
                If dtKAISYUTbl.Rows.Count >= 1 Then
                    For s = 0 To dtKAISYUTbl.Rows.Count - 1
                        If CStr(ds_NYUNASHI.Tables(0).Rows(sa).Item("TOKSK_CD")) = CStr(dtKAISYUTbl.Rows(s).Item("SEQSK_CD")) Then
                            NewRow("TOTALKINKEI") = dtKAISYUTbl.Rows(s).Item("TOTALKIN") '当月の請求分回収額計（先頭行のみ）
                            Exit For
                        Else
                            NewRow("TOTALKINKEI") = 0 '当月の請求分回収額計（先頭行のみ）
                        End If
                    Next s
                ElseIf dtKAISYUTbl.Rows.Count = 0 Then
                    NewRow("TOTALKINKEI") = 0 '当月の請求分回収額計（先頭行のみ）
                End If
                dtJISSEKITbl.Rows.Add(NewRow)
            Next sa
            '
            '回収額計が０以下の行を表示しない
            'ワーク作成
            Dim dtJISSEKITbl2 As New DataTable("dtJISSEKITbl2")

            dtJISSEKITbl2.Columns.Add("GRP_CD", GetType(String))
            dtJISSEKITbl2.Columns.Add("GRP_RM", GetType(String))
            dtJISSEKITbl2.Columns.Add("JIGYOU_CD", GetType(String))
            dtJISSEKITbl2.Columns.Add("JIGYOU_RM", GetType(String))
            dtJISSEKITbl2.Columns.Add("SEQSK_CD", GetType(String))
            dtJISSEKITbl2.Columns.Add("SEQSK_RM", GetType(String))
            dtJISSEKITbl2.Columns.Add("DEN_YMD", GetType(String))
            dtJISSEKITbl2.Columns.Add("TOTALKIN", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("GENKIN", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("KOGITTE", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("FURI", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("TEGATA", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("SONOTA", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("KIN", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("ZAN", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("RITU", GetType(String))
            dtJISSEKITbl2.Columns.Add("KINKEI", GetType(Decimal))
            dtJISSEKITbl2.Columns.Add("TOTALKINKEI", GetType(Decimal))

            For sa = 0 To dtJISSEKITbl.Rows.Count - 1
                ' Only rows with a positive TOTALKIN are copied. Customers with nothing left to
                ' collect, or without a dtKAISYUTbl match (TOTALKIN 0), are dropped from the
                ' print.
                If CDec(dtJISSEKITbl.Rows(sa).Item("TOTALKIN")) > 0 Then

                    Dim NewRow As DataRow
                    NewRow = dtJISSEKITbl2.NewRow
                    NewRow("GRP_CD") = dtJISSEKITbl.Rows(sa).Item("GRP_CD")
                    NewRow("GRP_RM") = dtJISSEKITbl.Rows(sa).Item("GRP_RM")
                    NewRow("JIGYOU_CD") = dtJISSEKITbl.Rows(sa).Item("JIGYOU_CD")
                    NewRow("JIGYOU_RM") = dtJISSEKITbl.Rows(sa).Item("JIGYOU_RM")
                    NewRow("SEQSK_CD") = dtJISSEKITbl.Rows(sa).Item("SEQSK_CD")
                    NewRow("SEQSK_RM") = dtJISSEKITbl.Rows(sa).Item("SEQSK_RM")
                    NewRow("DEN_YMD") = dtJISSEKITbl.Rows(sa).Item("DEN_YMD")
                    NewRow("TOTALKIN") = dtJISSEKITbl.Rows(sa).Item("TOTALKIN")
                    NewRow("GENKIN") = dtJISSEKITbl.Rows(sa).Item("GENKIN")
                    NewRow("KOGITTE") = dtJISSEKITbl.Rows(sa).Item("KOGITTE")
                    NewRow("FURI") = dtJISSEKITbl.Rows(sa).Item("FURI")
                    NewRow("TEGATA") = dtJISSEKITbl.Rows(sa).Item("TEGATA")
                    NewRow("SONOTA") = dtJISSEKITbl.Rows(sa).Item("SONOTA")
                    NewRow("KIN") = dtJISSEKITbl.Rows(sa).Item("KIN")
                    NewRow("ZAN") = dtJISSEKITbl.Rows(sa).Item("ZAN")
                    NewRow("RITU") = dtJISSEKITbl.Rows(sa).Item("RITU")
                    NewRow("KINKEI") = dtJISSEKITbl.Rows(sa).Item("KINKEI")
                    NewRow("TOTALKINKEI") = dtJISSEKITbl.Rows(sa).Item("TOTALKINKEI")

                    dtJISSEKITbl2.Rows.Add(NewRow)

                End If
            Next sa

            Dim tbl As DataTable

            '★ソート機能追加 11/23
            'ソートの条件
            sqlWHERE = " JIGYOU_CD,GRP_CD,SEQSK_CD "

            Dim strSelectResult() As DataRow
            ' Select with no filter returns all rows ordered by office, group and customer.
            ' Importing them into an empty clone of the schema gives tbl in that order, and the
            ' running-total passes rely on that order to find a customer's rows next to each
            ' other.
            strSelectResult = CType(dtJISSEKITbl2.Select(Nothing, sqlWHERE).Clone, DataRow())
            tbl = New DataTable()
            tbl = dtJISSEKITbl2.Clone
            For Each row As DataRow In strSelectResult
                tbl.ImportRow(row)
            Next
            '★ソート機能追加 11/23

            '計算

            For sa = 0 To tbl.Rows.Count - 1       'ROW分繰り返す(印刷行分)
                ' This first pass sets every row's ZAN to TOTALKIN minus its own KIN, for example
                ' 65000 - 20000 = 45000.
                tbl.Rows(sa).Item("ZAN") = CDec(tbl.Rows(sa).Item("TOTALKIN")) - CDec(tbl.Rows(sa).Item("KIN"))
            Next sa

            For sa = 0 To tbl.Rows.Count - 1       'ROW分繰り返す(印刷行分)
                ' RITU is KIN as a percentage of TOTALKIN, rounded to 0 decimals; for example,
                ' 25000 of 100000 gives "25%". A zero TOTALKIN gives "0%" instead of dividing by
                ' zero.
                If CDec(tbl.Rows(sa).Item("TOTALKIN")) <> 0 Then
                    '請求の回収額対請求額
                    tbl.Rows(sa).Item("RITU") = ToEffectiveDigit_Zero(CStr((CDec(tbl.Rows(sa).Item("KIN")) / CDec(tbl.Rows(sa).Item("TOTALKIN"))) * 100), 0) & "%"
                Else
                    tbl.Rows(sa).Item("RITU") = "0%"
                End If
            Next sa
            ' For consecutive rows of one customer, each row's TOTALKIN becomes the previous row's
            ' TOTALKIN minus the previous KIN, KINKEI accumulates, and only the last row keeps ZAN
            ' and RITU. With TOTALKIN 65000 and payments of 20000 then 19000, the second row gets
            ' TOTALKIN 45000, KINKEI 39000, ZAN 26000 and RITU "60%" (39000 of TOTALKINKEI 65000).
            ' The first row's ZAN becomes 0 and its RITU becomes "".
            For sa = 0 To tbl.Rows.Count - 1       'ROW分繰り返す(印刷行分)

                If sa >= 1 Then
                    If CStr(tbl.Rows(sa).Item("SEQSK_CD")) = CStr(tbl.Rows(sa - 1).Item("SEQSK_CD")) Then
                        '当月回収額計の計算（計）
                        tbl.Rows(sa).Item("TOTALKIN") = CDec(tbl.Rows(sa - 1).Item("TOTALKIN")) - CDec(tbl.Rows(sa - 1).Item("KIN"))
                        '当月の実績回収
                        tbl.Rows(sa).Item("KINKEI") = CDec(tbl.Rows(sa - 1).Item("KINKEI")) + CDec(tbl.Rows(sa).Item("KIN"))
                        '残(当月の回収額対請求額)
                        tbl.Rows(sa - 1).Item("ZAN") = 0
                        tbl.Rows(sa - 1).Item("RITU") = ""
                        tbl.Rows(sa).Item("ZAN") = CDec(tbl.Rows(sa).Item("TOTALKIN")) - CDec(tbl.Rows(sa).Item("KIN"))

                        '請求の回収額対請求額
                        If CDec(tbl.Rows(sa).Item("TOTALKINKEI")) <> 0 Then
                            tbl.Rows(sa).Item("RITU") = ToEffectiveDigit_Zero(CStr((CDec(tbl.Rows(sa).Item("KINKEI")) / CDec(tbl.Rows(sa).Item("TOTALKINKEI"))) * 100), 0) & "%"
                        Else
                            tbl.Rows(sa).Item("RITU") = "0%"
                        End If
                    End If
                End If
            Next
            ' This is a separate pass because the loop above reads the previous row's TOTALKIN,
            ' and zeroing it there would break the chain. Afterwards only a customer's first row
            ' carries TOTALKIN, so column sums count it once (65000 in the example above).
            For sa = 0 To tbl.Rows.Count - 1       'ROW分繰り返す(印刷行分)
                If sa >= 1 Then
                    If (CStr(tbl.Rows(sa).Item("SEQSK_CD")) = CStr(tbl.Rows(sa - 1).Item("SEQSK_CD"))) Then
                        tbl.Rows(sa).Item("TOTALKIN") = 0
                    End If
                End If
            Next

            ' The steps below treat PO_ds.Tables(0) as this table, so the caller's DataSet is
            ' expected to arrive without tables.
            PO_ds.Tables.Add(tbl)

            'MOD START  抜け漏れ機能追加（15/02/18）
            If m_Joken.Kind = ReportKind.Jisseki Then
                '営業担当でのPR
                Dim OldTanto As String = "＆＆＆＆＆＆＆＆＆＆"
                Dim OldTantoRyk As String = ""
                ' Like OldTanto, this starting value only has to differ from the first row's code,
                ' so that the first row opens a new group.
                Dim OldJiban As String = "＆＆＆＆＆＆＆＆＆＆"
                Dim OldJibanRyk As String = ""

                Dim dtDataTable As DataTable
                ' Splits the sorted rows into one table per run of equal GRP_CD and JIGYOU_CD,
                ' each a clone of the detail schema.
                For k As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1
                    If OldTanto <> CStr(PO_ds.Tables(0).Rows(k).Item("GRP_CD")) Or OldJiban <> CStr(PO_ds.Tables(0).Rows(k).Item("JIGYOU_CD")) Then
                        dtDataTable = PO_ds.Tables(0).Clone
                        OldTanto = CStr(PO_ds.Tables(0).Rows(k).Item("GRP_CD"))
                        OldTantoRyk = CStr(PO_ds.Tables(0).Rows(k).Item("GRP_RM"))
                        OldJiban = CStr(PO_ds.Tables(0).Rows(k).Item("JIGYOU_CD"))
                        ' Appending the index of the group's first row keeps table names unique
                        ' even when the same names recur; for example, group name A and office
                        ' name X starting at row 0 give "AX0".
                        OldJibanRyk = CStr(PO_ds.Tables(0).Rows(k).Item("JIGYOU_RM")) & k

                        ' The inner loop advances k itself, and Next k still increments it
                        ' afterwards, hence the k - 1 below. With rows 0-2 in one group and rows
                        ' 3-4 in the next, the inner loop leaves k = 3, the decrement makes it 2,
                        ' and Next k resumes at 3.
                        Do While OldTanto = CStr(PO_ds.Tables(0).Rows(k).Item("GRP_CD")) And OldJiban = CStr(PO_ds.Tables(0).Rows(k).Item("JIGYOU_CD"))
                            dtDataTable.ImportRow(PO_ds.Tables(0).Rows(k))
                            k = k + 1
                            If k >= PO_ds.Tables(0).Rows.Count Then
                                Exit Do
                            End If
                        Loop
                        dtDataTable.TableName = OldTantoRyk & OldJibanRyk
                        PO_ds.Tables.Add(dtDataTable)
                        k = k - 1
                    End If
                Next k

                ' Removing the unsplit table shifts the group tables to indexes 0 onward, in row
                ' order.
                PO_ds.Tables.RemoveAt(0)

            End If

            '計
            For ichi As Integer = 0 To PO_ds.Tables.Count - 1    'URIAGEsu分 LOOP

                ' For each table, an office subtotal is first closed onto the previous table when
                ' the office code changes. Then the group subtotal row is appended, and the
                ' table's detail rows are added to the office accumulators in KIN.
                Dim dtDataTable As DataTable = PO_ds.Tables(ichi)
                If ichi >= 1 Then
                    ' Reading Rows(0) relies on each group table holding at least one row, which
                    ' the split above ensures.
                    If CStr(PO_ds.Tables(ichi).Rows(0).Item("JIGYOU_CD")) = CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("JIGYOU_CD")) Then
                    Else
                        '下行に合計データを追加
                        If PO_ds.Tables(ichi - 1).Rows.Count = 0 Then
                        Else
                            ' Rows.Add takes values positionally in the column order of
                            ' dtJISSEKITbl2: four code and name columns, an empty SEQSK_CD, the
                            ' label in SEQSK_RM, an empty DEN_YMD, the eight amounts, then RITU,
                            ' KINKEI and TOTALKINKEI. Changing that column order would shift these
                            ' values.
                            PO_ds.Tables(ichi - 1).Rows.Add( _
                                                CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("GRP_CD")), _
                                                CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("GRP_RM")), _
                                                CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("JIGYOU_CD")), _
                                                CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("JIGYOU_RM")), _
                                                "", _
                                                "＊" & CStr(PO_ds.Tables(ichi - 1).Rows(0).Item("JIGYOU_RM")) & "計＊", _
                                                "", _
                                                KIN(0), _
                                                KIN(1), _
                                                KIN(2), _
                                                KIN(3), _
                                                KIN(4), _
                                                KIN(5), _
                                                KIN(6), _
                                                KIN(7), _
                                                "0%", _
                                                0, _
                                                0)
                            ' Cleared so the next office starts its own sum.
                            KIN(0) = 0
                            KIN(1) = 0
                            KIN(2) = 0
                            KIN(3) = 0
                            KIN(4) = 0
                            KIN(5) = 0
                            KIN(6) = 0
                            KIN(7) = 0
                        End If
                    End If
                End If

                'KINGAKU WO KUISAGERU
                TotalKIN(0) = 0
                ' The group accumulators restart for every table.
                TotalKIN(1) = 0
                TotalKIN(2) = 0
                TotalKIN(3) = 0
                TotalKIN(4) = 0
                TotalKIN(5) = 0
                TotalKIN(6) = 0
                TotalKIN(7) = 0

                ' The sums run before the group subtotal row is appended, so that row is not
                ' counted in its own total.
                For sa = 0 To dtDataTable.Rows.Count - 1       'ROW分繰り返す(印刷行分)

                    '当月回収額計（合計）
                    TotalKIN(0) = TotalKIN(0) + CDec(dtDataTable.Rows(sa).Item("TOTALKIN"))
                    '当月現金（合計）
                    TotalKIN(1) = TotalKIN(1) + CDec(dtDataTable.Rows(sa).Item("GENKIN"))
                    '当月小切手（合計）
                    TotalKIN(2) = TotalKIN(2) + CDec(dtDataTable.Rows(sa).Item("KOGITTE"))
                    '当月振込（合計）
                    TotalKIN(3) = TotalKIN(3) + CDec(dtDataTable.Rows(sa).Item("FURI"))
                    '当月手形（合計）
                    TotalKIN(4) = TotalKIN(4) + CDec(dtDataTable.Rows(sa).Item("TEGATA"))
                    '当月その他（合計）
                    TotalKIN(5) = TotalKIN(5) + CDec(dtDataTable.Rows(sa).Item("SONOTA"))
                    '計
                    TotalKIN(6) = TotalKIN(6) + CDec(dtDataTable.Rows(sa).Item("KIN"))
                    '残
                    TotalKIN(7) = TotalKIN(7) + CDec(dtDataTable.Rows(sa).Item("ZAN"))
                Next sa

                ' An empty table gets no subtotal row, which also avoids reading its Rows(0).
                If dtDataTable.Rows.Count = 0 Then
                Else

                    dtDataTable.Rows.Add( _
                                        CStr(dtDataTable.Rows(0).Item("GRP_CD")), _
                                        CStr(dtDataTable.Rows(0).Item("GRP_RM")), _
                                        CStr(dtDataTable.Rows(0).Item("JIGYOU_CD")), _
                                        CStr(dtDataTable.Rows(0).Item("JIGYOU_RM")), _
                                        "", _
                                        "＊" & CStr(dtDataTable.Rows(0).Item("GRP_RM")) & "計＊", _
                                        "", _
                                        TotalKIN(0), _
                                        TotalKIN(1), _
                                        TotalKIN(2), _
                                        TotalKIN(3), _
                                        TotalKIN(4), _
                                        TotalKIN(5), _
                                        TotalKIN(6), _
                                        TotalKIN(7), _
                                        "0%", _
                                        0, _
                                        0)
                End If

                '計（合計）
                For sa = 0 To dtDataTable.Rows.Count - 1       'ROW分繰り返す(印刷行分)
                    ' Rows for which Com06_SubStr(SEQSK_RM, 1, 2) gives "＊" are the "＊…計＊" summary
                    ' rows built here, so they are left out of the office sums.
                    If Com06_SubStr(CStr(dtDataTable.Rows(sa).Item("SEQSK_RM")), 1, 2) = "＊" Then
                    Else
                        '当月回収額計（合計）
                        KIN(0) = KIN(0) + CDec(dtDataTable.Rows(sa).Item("TOTALKIN"))
                        '当月現金（合計）
                        KIN(1) = KIN(1) + CDec(dtDataTable.Rows(sa).Item("GENKIN"))
                        '当月小切手（合計）
                        KIN(2) = KIN(2) + CDec(dtDataTable.Rows(sa).Item("KOGITTE"))
                        '当月振込（合計）
                        KIN(3) = KIN(3) + CDec(dtDataTable.Rows(sa).Item("FURI"))
                        '当月手形（合計）
                        KIN(4) = KIN(4) + CDec(dtDataTable.Rows(sa).Item("TEGATA"))
                        '当月その他（合計）
                        KIN(5) = KIN(5) + CDec(dtDataTable.Rows(sa).Item("SONOTA"))
                        '計
                        KIN(6) = KIN(6) + CDec(dtDataTable.Rows(sa).Item("KIN"))
                        '残
                        KIN(7) = KIN(7) + CDec(dtDataTable.Rows(sa).Item("ZAN"))
                    End If
                Next sa
            Next ichi    'URIAGEsu分 LOOP

            '最後に事業所計と会社計の行を追加
            If m_Joken.Kind = ReportKind.Jisseki Then

                '計
                TotalKIN(0) = 0
                ' TotalKIN is reused as the company-wide accumulator, so it is cleared after its
                ' per-table use above.
                TotalKIN(1) = 0
                TotalKIN(2) = 0
                TotalKIN(3) = 0
                TotalKIN(4) = 0
                TotalKIN(5) = 0
                TotalKIN(6) = 0
                TotalKIN(7) = 0

                ' Adds up the detail rows of every table for the company total. On the last table
                ' it also appends the last office subtotal from KIN, which the loop above never
                ' closes because no later table changes the office, then the company total
                ' labelled with FK01.gstrKaiRyk.
                For ichi As Integer = 0 To PO_ds.Tables.Count - 1    'URIAGEsu分 LOOP

                    Dim dtDataTable As DataTable = PO_ds.Tables(ichi)
                    '明細がなければtableを消す
                    If dtDataTable.Rows.Count = 0 Then
                        PO_ds.Tables.RemoveAt(ichi)
                    Else
                        'KINGAKU WO KUISAGERU
                        For sa = 0 To dtDataTable.Rows.Count - 1       'ROW分繰り返す(印刷行分)
                            ' Uses the same summary-row test as above, so group and office
                            ' subtotal rows are not counted again in the company total.
                            If Com06_SubStr(CStr(dtDataTable.Rows(sa).Item("SEQSK_RM")), 1, 2) = "＊" Then
                            Else
                                '当月回収額計（合計）
                                TotalKIN(0) = TotalKIN(0) + CDec(dtDataTable.Rows(sa).Item("TOTALKIN"))
                                '当月現金（合計）
                                TotalKIN(1) = TotalKIN(1) + CDec(dtDataTable.Rows(sa).Item("GENKIN"))
                                '当月小切手（合計）
                                TotalKIN(2) = TotalKIN(2) + CDec(dtDataTable.Rows(sa).Item("KOGITTE"))
                                '当月振込（合計）
                                TotalKIN(3) = TotalKIN(3) + CDec(dtDataTable.Rows(sa).Item("FURI"))
                                '当月手形（合計）
                                TotalKIN(4) = TotalKIN(4) + CDec(dtDataTable.Rows(sa).Item("TEGATA"))
                                '当月その他（合計）
                                TotalKIN(5) = TotalKIN(5) + CDec(dtDataTable.Rows(sa).Item("SONOTA"))
                                '計
                                TotalKIN(6) = TotalKIN(6) + CDec(dtDataTable.Rows(sa).Item("KIN"))
                                '残
                                TotalKIN(7) = TotalKIN(7) + CDec(dtDataTable.Rows(sa).Item("ZAN"))
                            End If
                        Next sa
                    End If
                    '明細があればROW'BOTTOM に計行を加える
                    If ichi = PO_ds.Tables.Count - 1 Then
                        '明細があればROW'BOTTOM に計行を加える
                        dtDataTable.Rows.Add( _
                                            CStr(dtDataTable.Rows(0).Item("GRP_CD")), _
                                            CStr(dtDataTable.Rows(0).Item("GRP_RM")), _
                                            CStr(dtDataTable.Rows(0).Item("JIGYOU_CD")), _
                                            CStr(dtDataTable.Rows(0).Item("JIGYOU_RM")), _
                                            "", _
                                            "＊" & CStr(dtDataTable.Rows(0).Item("JIGYOU_RM")) & "計＊", _
                                            "", _
                                            KIN(0), _
                                            KIN(1), _
                                            KIN(2), _
                                            KIN(3), _
                                            KIN(4), _
                                            KIN(5), _
                                            KIN(6), _
                                            KIN(7), _
                                            "0%", _
                                            0, _
                                            0)

                        '会社計
                        dtDataTable.Rows.Add( _
                                            CStr(dtDataTable.Rows(0).Item("GRP_CD")), _
                                            CStr(dtDataTable.Rows(0).Item("GRP_RM")), _
                                            CStr(dtDataTable.Rows(0).Item("JIGYOU_CD")), _
                                            CStr(dtDataTable.Rows(0).Item("JIGYOU_RM")), _
                                            "", _
                                            "＊" & FK01.gstrKaiRyk & "計＊", _
                                            "", _
                                            TotalKIN(0), _
                                            TotalKIN(1), _
                                            TotalKIN(2), _
                                            TotalKIN(3), _
                                            TotalKIN(4), _
                                            TotalKIN(5), _
                                            TotalKIN(6), _
                                            TotalKIN(7), _
                                            "0%", _
                                            0, _
                                            0)

                    End If

                Next ichi

            End If

            '合計行のRITUを計算する
            For sa = 0 To PO_ds.Tables.Count - 1
                ' Summary rows get their rate from their own summed KIN and TOTALKIN, replacing
                ' the "0%" set when they were added; for example, 39000 of 65000 gives "60%".
                ' Detail rows keep the rates computed earlier, and a zero TOTALKIN keeps "0%".
                For sb = 0 To PO_ds.Tables(sa).Rows.Count - 1
                    '合計行のRITUを額で割る
                    If Com06_SubStr(CStr(PO_ds.Tables(sa).Rows(sb).Item("SEQSK_RM")), 1, 2) = "＊" Then
                        If CDec(PO_ds.Tables(sa).Rows(sb).Item("TOTALKIN")) <> 0 Then
                            PO_ds.Tables(sa).Rows(sb).Item("RITU") = ToEffectiveDigit_Zero(CStr((CDec(PO_ds.Tables(sa).Rows(sb).Item("KIN")) / CDec(PO_ds.Tables(sa).Rows(sb).Item("TOTALKIN"))) * 100), 0) & "%"
                        Else
                            PO_ds.Tables(sa).Rows(sb).Item("RITU") = "0%"
                        End If
                    End If
                Next sb
            Next sa

            'MOD END  抜け漏れ機能追加（15/02/18）

            GetDataJI = 0
        Catch GetJIHen
            ' GetFrame(0) of a trace created here is this method, so the message shows the
            ' exception text, a blank line, the declaring type and the method name; the return
            ' value stays -255.
            Dim stkTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = GetJIHen.Message _
                        & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                        & stkTrace.GetMethod().ReflectedType.ToString _
                        & Chr(13) & Chr(10) _
                        & stkTrace.GetMethod().Name
        End Try

' Reached by GoTo from inside the Try as well as by normal completion; the function returns
' whatever GetDataJI holds at that point.
EndProc:
    End Function

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function EscapeSqlText(ByVal value As Object) As String
        ' Nothing becomes an empty string, so callers can concatenate the result without their own
        ' null check.
        If value Is Nothing Then
            Return ""
        End If
        ' Doubling each apostrophe keeps it literal inside a quoted SQL or DataTable.Select
        ' string; for example, ab'c becomes ab''c.
        Return CStr(value).Replace("'", "''")
    End Function

    '--------------------------------------------------------------------------------
    '数値文字列を小数PI_Keta桁に四捨五入した文字列にする(数値でなければ"0")
    Private Function ToEffectiveDigit_Zero(ByVal PI_Value As String, ByVal PI_Keta As Integer) As String
        ' Non-numeric input returns "0" before any conversion, so CDec below is not handed
        ' non-numeric text.
        If Not IsNumeric(PI_Value) Then Return "0"
        ' Rounds to PI_Keta decimal places with COM07_RoundDecimal in the Com07_RoundKbn.UpDown
        ' mode. The callers here pass 0, so "25" comes back as "25" before "%" is appended.
        Return CStr(COM07_RoundDecimal(CDec(PI_Value), PI_Keta, Com07_RoundKbn.UpDown, False))
    End Function
End Module
