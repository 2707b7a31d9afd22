' Builds the data for a monthly trend report as a DataSet of string-valued rows. GetData_Suii
' drives the whole run. GetMainList loads one row per code, section (sales or profit) and item
' through a MakeSql_* query. SetGetujiKin then fills the month columns from actual sales
' (GetJisseki with MakeSqlJisseki_*) and from budgets (GetYosan with MakeSqlYsn_*). Each code owns
' a fixed block of five rows per selected section, in the order previous-year actual, current
' actual, year-on-year ratio, target and achievement rate, and the later steps find related rows
' by fixed offsets inside that block. The SuiiTyousei_* procedures settle the amount rows before
' the ratio rows that divide them. Depending on m_Joken, all-zero codes are removed, rows are
' split into one table per BNR_CD group, and AddGoukeiGyo appends total blocks and a company-wide
' table.
Option Strict On
Option Explicit On

Imports MiteRio.FK01

''' <summary>
''' The procedures keep no state of their own. Everything they read comes from m_Joken, the progress
''' form m_frmSyori, the connection gcnnMain and the values gstrKaiCd and gstrInpMan, so every step
''' sees the same report conditions.
''' </summary>
Module SuiiReportBuilder

#Region " * 各種データ取得（修正）"

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : 推移データ取得
    '   返り値    : 0=正常、-255=異常
    '   機能説明  : 明細取得、金額設定、ゼロ行除外、分類別分割、計行追加
    '   備考      :
    '------------------------------------------------------------------------------
    Public Function GetData_Suii( _
     ByRef PO_ds As DataSet _
     , ByRef PO_ErrMsg As String _
     ) As Integer
        Const THIS_FUNCTION_NAME As String = "LU41_GetData_Suii"
        ' Starts as the failure code, so every GoTo ExitX taken before the final assignment
        ' returns -255; only running through all steps sets 0.
        Dim i_RtCd As Integer = -255

        Try

            ' Cleared first so that a caller checking PO_ErrMsg after a successful run finds it
            ' empty.
            PO_ErrMsg = ""

            ' Sets the bar on the shared progress form before the first step; the same call is
            ' made again before the zero-exclusion step.
            m_frmSyori.SetBarValue(1, 0, 0)

            '①明細Tbl取得
            If GetMainList(PO_ds, PO_ErrMsg) < 0 Then
                ' GetMainList has already written its own message into PO_ErrMsg, so this only
                ' leaves with the -255 code.
                GoTo ExitX
            End If
            ' The name matters when no split happens: with SortType ByCodeOrder, or when the split
            ' finds no rows, this single table 全社 is the whole report.
            PO_ds.Tables(0).TableName = "全社"

            ' Each checkpoint advances the progress form and lets Application.DoEvents process
            ' pending window messages so that a click on the cancel button can register. It then
            ' stops with a message if CancelClicked is set, leaving PO_ds in whatever partial
            ' state it had reached.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitX
            End If

            '②全部の金額取得
            If SetGetujiKin(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                ' SetGetujiKin writes amounts, totals, averages and ratios into the rows in place;
                ' on failure its own message stays in PO_ErrMsg.
                GoTo ExitX
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitX
            End If

            ' Sets the bar again before the zero-exclusion and split steps, which count on the
            ' second counter (CountUp(1)).
            m_frmSyori.SetBarValue(1, 0, 0)

            '全てゼロのコードを除外
            If m_Joken.SubJokenSuii.Jogai_All0 Then

                ' Index of the first row of the current code block. It advances only when a block
                ' is kept, because removing a block shifts the next block down to the same index.
                Dim i_RowIdx As Integer = 0

                ' With both sections selected, each code owns ten consecutive rows, sales first,
                ' because every MakeSql_* query sorts URI_ARA_FL ascending inside each code.
                If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                    '売上、粗利の10行で1コード
                    Do While i_RowIdx <= PO_ds.Tables(0).Rows.Count - 10
                        ' Offsets inside a ten-row block: 0 previous-year actual, 1 current actual
                        ' and 3 target for sales, and the same offsets plus 5 for profit. The loop
                        ' condition keeps a whole block in range; with 30 rows the last block
                        ' tested starts at 20.
                        Dim rowUriKon As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 1)
                        Dim rowUriZen As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 0)
                        Dim rowUriMok As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 3)
                        Dim rowAraKon As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 5 + 1)
                        Dim rowAraZen As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 5 + 0)
                        Dim rowAraMok As DataRow = PO_ds.Tables(0).Rows(i_RowIdx + 5 + 3)

                        ' NOT_ZERO was raised to 1 by SuiiTyousei_JissekiMokuhyo on any amount row
                        ' that had a non-zero month. A block is dropped only when all six amount
                        ' rows kept 0; the ratio rows at offsets 2, 4, 7 and 9 are not tested.
                        If CInt(rowUriKon.Item("NOT_ZERO")) = 0 _
                            And CInt(rowUriZen.Item("NOT_ZERO")) = 0 _
                            And CInt(rowUriMok.Item("NOT_ZERO")) = 0 _
                            And CInt(rowAraKon.Item("NOT_ZERO")) = 0 _
                            And CInt(rowAraZen.Item("NOT_ZERO")) = 0 _
                            And CInt(rowAraMok.Item("NOT_ZERO")) = 0 Then
                            ' Removing at the same index ten times deletes the whole block.
                            ' Example: 30 rows with the block at 10 all zero; rows 10 to 19 go,
                            ' the count becomes 20, and the loop tests index 10 again, which now
                            ' holds the third code.
                            For i_Loop As Integer = 1 To 10
                                PO_ds.Tables(0).Rows.RemoveAt(i_RowIdx)
                            Next i_Loop
                        Else
                            ' The block has some non-zero amount, so it is kept and the index
                            ' jumps to the next code.
                            i_RowIdx += 10
                        End If
                    Loop
                Else
                    '売上または粗利の5行で1コード
                    Do While i_RowIdx <= PO_ds.Tables(0).Rows.Count - 5
                        ' Single-section case: five rows per code, testing previous-year actual
                        ' (offset 0), current actual (1) and target (3).
                        If CInt(PO_ds.Tables(0).Rows(i_RowIdx + 1).Item("NOT_ZERO")) = 0 _
                            And CInt(PO_ds.Tables(0).Rows(i_RowIdx + 0).Item("NOT_ZERO")) = 0 _
                            And CInt(PO_ds.Tables(0).Rows(i_RowIdx + 3).Item("NOT_ZERO")) = 0 Then
                            ' Deletes the five rows of an all-zero code without moving the index,
                            ' so the next code is tested at the same position.
                            For i_Loop As Integer = 1 To 5
                                PO_ds.Tables(0).Rows.RemoveAt(i_RowIdx)
                            Next i_Loop
                        Else
                            ' The code has data, so the index moves past its five rows.
                            i_RowIdx += 5
                        End If
                    Loop
                End If

            End If

            ' Checkpoint after zero exclusion; cancelling here leaves the table with the zero
            ' codes already removed.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitX
            End If

            '分類ごとにテーブルを分割
            If m_Joken.SubJokenSuii.SortType <> SuiiSortType.ByCodeOrder Then

                ' BNR_CD of the group being collected. It starts at a fixed text, and each row's
                ' BNR_CD is compared with it to decide when a new group starts.
                Dim str_BnrCd As String = "＆＆＆＆＆＆＆＆＆＆"
                Dim str_BnrNm As String = ""
                ' Receives a new schema-only clone for each group, so every group table has the
                ' same columns as the source.
                Dim dtBnr As DataTable
                Dim i_RowIdx As Integer

                ' Groups are runs of equal BNR_CD. This works because every MakeSql_* query sorts
                ' by BNR_CD first, so all rows of a group, and all rows of a code, are
                ' consecutive.
                For i_RowIdx = 0 To PO_ds.Tables(0).Rows.Count - 1
                    If str_BnrCd <> CStr(PO_ds.Tables(0).Rows(i_RowIdx).Item("BNR_CD")) Then
                        ' Clone copies the columns, including TUKI_n, GOUKEI and HEIKIN added by
                        ' GetMainList, but no rows.
                        dtBnr = PO_ds.Tables(0).Clone
                        str_BnrCd = CStr(PO_ds.Tables(0).Rows(i_RowIdx).Item("BNR_CD"))
                        ' The group table is named after its first row's BNR_NM. Tables.Add raises
                        ' DuplicateNameException when that name is already in the DataSet, and the
                        ' Catch turns that into -255.
                        str_BnrNm = CStr(PO_ds.Tables(0).Rows(i_RowIdx).Item("BNR_NM"))

                        ' The inner loop copies the whole run; Exit Do at the end of the table
                        ' stops it before Rows(Count) would be read.
                        Do While str_BnrCd = CStr(PO_ds.Tables(0).Rows(i_RowIdx).Item("BNR_CD"))
                            dtBnr.ImportRow(PO_ds.Tables(0).Rows(i_RowIdx))
                            i_RowIdx += 1
                            If i_RowIdx >= PO_ds.Tables(0).Rows.Count Then
                                Exit Do
                            End If
                        Loop

                        ' When the query has no group column, BNR_CD and BNR_NM are both empty
                        ' text, so every row lands in one group.
                        dtBnr.TableName = str_BnrNm
                        ' Group tables are appended after 全社, so they keep the BNR_CD sort order.
                        PO_ds.Tables.Add(dtBnr)
                        ' Steps back one row because the For loop's Next adds one. Example: rows
                        ' 0-9 belong to group A and rows 10-19 to group B; the inner loop stops at
                        ' 10, this makes it 9, Next makes it 10, and B differs from A, so B's
                        ' table starts.
                        i_RowIdx -= 1
                    End If
                Next i_RowIdx

                ' Drops the source table 全社 once at least one group table exists, so Tables(0)
                ' becomes the first group. With no rows nothing was added and 全社 stays as the only
                ' table.
                If PO_ds.Tables.Count > 1 Then
                    PO_ds.Tables.RemoveAt(0)
                End If

            End If

            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitX
            End If

            '③計行追加
            If PO_ds.Tables(0).Rows.Count <> 0 Then
                ' AddGoukeiGyo builds its template from the first block of Tables(0), so it needs
                ' at least one full block and is skipped when that table is empty.
                If AddGoukeiGyo(PO_ds, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If
            End If

            ' Final checkpoint after the totals; cancelling here still returns -255 even though
            ' all data is built.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo ExitX
            End If

            ' Reached only when every step and every cancel check passed.
            i_RtCd = 0
ExitX:
            ' ExitX is shared by success and the early exits; i_RtCd decides which code the caller
            ' sees.
            Return i_RtCd
        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            ' The message joins the exception text with the type and method name from frame 0 of a
            ' new stack trace, which is this method; the return code is still -255.
            Return i_RtCd
        End Try

    End Function

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ① 明細Tbl取得
    '   返り値    : 0=正常、-255=異常
    '   機能説明  : *対象コード
    '   備考      :
    '------------------------------------------------------------------------------
    Private Function GetMainList( _
     ByRef PO_ds As DataSet _
     , ByRef PO_ErrMsg As String _
     ) As Integer

        ' Loads one row per code, section and item with no amounts yet, then adds the text columns
        ' that later steps fill. m_Joken.Aggregation chooses the query, and that query fixes the row
        ' order and the grouping key in BNR_CD.
        Const THIS_FUNCTION_NAME As String = "LU41_GetMainList"
        Dim str_SQL As String = ""
        Dim new_ErrCd As Com01Def.Com01Err
        ' Stays -255 on the query-failure path; the Inv path and the normal end set 0.
        Dim i_RtCd As Integer = -255

        Try

            ' Cleared so that a successful call leaves no earlier text behind.
            PO_ErrMsg = ""

            ' Every MakeSql_* builder returns the same columns (NOT_ZERO, BNR_CD, BNR_NM, CD, RM,
            ' URI_ARA_FL, URI_ARA_NM, KOUMOKU_CD, KOUMOKU_NM) in the same sort order, so the later
            ' steps do not depend on which one ran.
            Select Case m_Joken.Aggregation

                ' Customer list; BNR_CD is customer class 1 or the sales rep, depending on
                ' SortType.
                Case SyukeiTaisyo.Toksk
                    '"得意先"
                    str_SQL = MakeSql_Toksk()
                ' Parent customers only, that is, customers that some other customer names in
                ' SEQSK_CD.
                Case SyukeiTaisyo.Sequence
                    '"親得意先"
                    str_SQL = MakeSql_OyaToksk()
                ' Products; they can be grouped by product class 1.
                Case SyukeiTaisyo.Product
                    '"品番"
                    str_SQL = MakeSql_Hin()
                ' Product class-1 codes themselves, never grouped.
                Case SyukeiTaisyo.ProductCode
                    '"品番分類1"
                    str_SQL = MakeSql_HinBnr1()
                ' Sales reps; they can be grouped by department.
                Case SyukeiTaisyo.Tanto
                    '"担当"
                    str_SQL = MakeSql_Tanto()
                ' Departments; they can be grouped by office.
                Case SyukeiTaisyo.Buka
                    '"部門"
                    str_SQL = MakeSql_Buka()
                ' Offices, never grouped.
                Case SyukeiTaisyo.Business
                    '"事業所"
                    str_SQL = MakeSql_Jigyou()

            End Select

            ' ExecuteAdapter fills PO_ds with the list as Tables(0), which GetData_Suii then
            ' renames.
            new_ErrCd = gcnnMain.ExecuteAdapter(str_SQL, PO_ds, "")
            ' A negative code means the query failed; a fixed message replaces any text from the
            ' adapter.
            If new_ErrCd < 0 Then
                PO_ErrMsg = "コード、略名などの取得に失敗しました"
                GoTo ExitX
            ElseIf new_ErrCd = Com01Def.Com01Err.Inv Then
                i_RtCd = 0
                GoTo ExitX
            End If

            '外枠で作成する列を追加
            With PO_ds.Tables(0)

                ' One TUKI_n column per entry in monSimYmd, numbered from 1: three months give
                ' TUKI_1, TUKI_2 and TUKI_3. Every other method addresses these columns by looping
                ' to monSimYmd.Count, so that list has to keep the same length for the whole run.
                Dim i As Integer

                '月計---------------------------------------

                '月数繰り返し
                For i = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    ' Stored as strings because amounts are kept already formatted, such as
                    ' "1,234", and ratios as "125.00%"; CDec turns them back into numbers when
                    ' they are summed or divided.
                    .Columns.Add(New DataColumn("TUKI_" & CStr(i + 1) _
                                                 , System.Type.GetType("System.String")))
                Next i

                '合計---------------------------------------
                .Columns.Add(New DataColumn("GOUKEI" _
                                             , System.Type.GetType("System.String")))
                '平均---------------------------------------
                .Columns.Add(New DataColumn("HEIKIN" _
                                             , System.Type.GetType("System.String")))

            End With

            ' Success: the list now has its month, total and average columns, all still empty.
            i_RtCd = 0
ExitX:
            Return i_RtCd
        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            Return i_RtCd
        End Try

    End Function

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ②全部の金額取得
    '   返り値    : 0=正常、-255=異常
    '   機能説明  :
    '   備考      :
    '------------------------------------------------------------------------------
    Private Function SetGetujiKin( _
     ByRef PO_MainTbl As DataTable _
     , ByRef PO_ErrMsg As String _
     ) As Integer

        ' Fills all amount rows first and then computes every row's totals and ratios in a second
        ' pass.
        Const THIS_FUNCTION_NAME As String = "LU41_GetGetujiKin"
        ' Stays -255 unless the fill and the adjustment pass both finish.
        Dim i_RtCd As Integer = -255

        Try

            PO_ErrMsg = ""

            ' The rows returned by Select belong to PO_MainTbl, so values written into them by
            ' GetJisseki and GetYosan land directly in the main table.
            Dim rowMain() As DataRow

            '売上
            If m_Joken.SubJokenSuii.KoumokuUri = True Then

                '前年実績、売上実績------------------------------------------------------
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.KonJisseki) & "'")
                ' URI_ARA_FL 0 rows are the sales section. KonUri makes GetJisseki read the
                ' monSimYmd months, and makes the MakeSqlJisseki_* builders sum ZEIOFF.
                If GetJisseki(Suii_DataType.KonUri, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If
                ' The KOUMOKU_CD value goes into the filter as quoted text; the DataTable
                ' expression compares it with the column's value.
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.ZenJisseki) & "'")
                ' ZenUri reads the same sales amount over the zenSimYmd months into the same
                ' TUKI_n columns, so month n of last year sits under month n of this year.
                If GetJisseki(Suii_DataType.ZenUri, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If

                '予算------------------------------------------------------------------
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.Target) & "'")
                ' Target rows get budget amounts from the MakeSqlYsn_* builders, which GetYosan
                ' multiplies by 1000 before writing.
                If GetYosan(Suii_DataType.YsnUri, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If

            End If

            '粗利
            If m_Joken.SubJokenSuii.KoumokuAra = True Then

                '前年実績、売上実績------------------------------------------------------
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.KonJisseki) & "'")
                ' Profit section (URI_ARA_FL 1): ThisYearProfit makes the builders sum ZEIOFF
                ' minus GEN_ZEIOFF for each month of this year.
                If GetJisseki(Suii_DataType.ThisYearProfit, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.ZenJisseki) & "'")
                ' LastYearProfit uses the same profit formula over the zenSimYmd months.
                If GetJisseki(Suii_DataType.LastYearProfit, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If

                '予算------------------------------------------------------------------
                rowMain = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" _
                                         & CStr(Suii_KoumokuType.Target) & "'")
                ' BudgetProfit is not YsnUri, so the budget builders filter URI_ARA_FL = 1.
                If GetYosan(Suii_DataType.BudgetProfit, rowMain, PO_ErrMsg) < 0 Then
                    GoTo ExitX
                End If

            End If

            'データを微調整
            Dim rowZen As DataRow
            Dim rowKon As DataRow
            Dim rowYsn As DataRow

            Dim i_ZenRowIdx As Integer
            Dim i_KonRowIdx As Integer
            Dim i_YsnRowIdx As Integer
            Dim i_RowIdx As Integer

            ' A single pass in row order. Inside each block the amount rows at offsets 0, 1 and 3
            ' come before the ratio rows that read them, so every source row already holds "0" for
            ' blank months and has its GOUKEI and HEIKIN. Reversing the order would make CDec fail
            ' on DBNull or empty values in the ratio procedures.
            For i_RowIdx = 0 To PO_MainTbl.Rows.Count - 1

                ' KOUMOKU_CD is cast to the enum to pick a handler; a row whose code matches none
                ' of the cases is left unchanged.
                Select Case CType(PO_MainTbl.Rows(i_RowIdx).Item("KOUMOKU_CD"), _
                                  Suii_KoumokuType)

                    Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, _
                         Suii_KoumokuType.Target
                        ' Amount rows: blank months become 0, NOT_ZERO is raised if any month is
                        ' non-zero, and GOUKEI and HEIKIN are set.
                        SuiiTyousei_JissekiMokuhyo(PO_MainTbl.Rows(i_RowIdx))

                    Case Suii_KoumokuType.ZennenHi
                        ' Year-on-year row (offset 2): previous-year actual is two rows up and
                        ' current actual one row up. rowYsn here is the output row itself.
                        i_ZenRowIdx = i_RowIdx - 2
                        i_KonRowIdx = i_RowIdx - 1
                        rowZen = PO_MainTbl.Rows(i_ZenRowIdx)
                        rowKon = PO_MainTbl.Rows(i_KonRowIdx)
                        rowYsn = PO_MainTbl.Rows(i_RowIdx)
                        SuiiTyousei_Zennenhi(rowZen, rowKon, rowYsn)

                    Case Suii_KoumokuType.TasseiRitu
                        ' Achievement row (offset 4): going by the offsets, i-3 is the
                        ' current-actual row and i-1 the target row. They are passed in that order
                        ' as PI_KonRow and PI_YsnRow; rowZen is the output row.
                        i_YsnRowIdx = i_RowIdx - 3
                        i_KonRowIdx = i_RowIdx - 1
                        rowYsn = PO_MainTbl.Rows(i_YsnRowIdx)
                        rowKon = PO_MainTbl.Rows(i_KonRowIdx)
                        rowZen = PO_MainTbl.Rows(i_RowIdx)
                        SuiiTyousei_TasseiRitu(rowYsn, rowKon, rowZen)

                End Select

            Next i_RowIdx

            ' Every row now holds formatted amounts or ratio strings in all month, GOUKEI and
            ' HEIKIN columns.
            i_RtCd = 0
ExitX:
            Return i_RtCd
        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            Return i_RtCd
        End Try

    End Function

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ③会社計＆全社集計
    '   返り値    : 0=正常、-255=異常
    '   機能説明  :
    '   備考      :
    '------------------------------------------------------------------------------
    Private Function AddGoukeiGyo( _
     ByRef PO_ds As DataSet _
     , ByRef PO_ErrMsg As String _
     ) As Integer

        Const THIS_FUNCTION_NAME As String = "LU41_AddGoukeiGyo"
        ' Stays -255 if an exception occurs; the normal path returns 0 directly.
        Dim i_RtCd As Integer = -255

        Try

            PO_ErrMsg = ""

            ' dtWk holds one block of total rows and is reused for every table; dtGoukei gathers
            ' all group total blocks for the company table. Both are schema-only clones of
            ' Tables(0).
            Dim dtWk As DataTable = PO_ds.Tables(0).Clone
            Dim dtGoukei As DataTable = PO_ds.Tables(0).Clone

            '1コードの行数
            Dim i_Gyoukosuu As Integer
            ' The block size has to match the layout made by the MakeSql_* queries. Example: sales
            ' only gives the five rows 前年実績, 売上実績, 前年比, 目標 and 達成率.
            If m_Joken.SubJokenSuii.KoumokuUri = True And _
               m_Joken.SubJokenSuii.KoumokuAra = True Then
                '売上、粗利それぞれの前年実績、売上実績、前年比、目標、達成率　の計
                i_Gyoukosuu = 10
            Else
                '前年実績、売上実績、前年比、目標、達成率　の計
                i_Gyoukosuu = 5
            End If

            Dim i_RowIdx As Integer

            '計行のひな形を作成
            For i_RowIdx = 0 To i_Gyoukosuu - 1
                ' The template copies the first block of Tables(0), so KOUMOKU_CD, URI_ARA_FL and
                ' the labels come in block order. The month, GOUKEI and HEIKIN values copied here
                ' are all overwritten below.
                dtWk.ImportRow(PO_ds.Tables(0).Rows(i_RowIdx))
                ' Full-width spaces as CD, so a total block shows no code in the code column.
                dtWk.Rows(i_RowIdx).Item("CD") = "　　"
            Next i_RowIdx

            Dim i_Column As Integer
            Dim rowMain() As DataRow
            Dim str_Column As String
            Dim i_GetuIdx As Integer
            Dim i_RowIdxGoukei As Integer
            ' One running sum per month. ReDim resets it to zeros for each template row; it has
            ' one spare element beyond the last month.
            Dim dec_Goukei() As Decimal
            Dim evalType As Suii_KoumokuType
            Dim evalUraAra As Integer
            Dim i_RowIdxZenNenHi As Integer
            Dim i_RowIdxKon As Integer
            Dim rowGoukei As DataRow
            Dim rowZen As DataRow
            Dim rowKon As DataRow

            '各テーブルに計行を追加し
            '全社集計用にもコピーする
            For i_Column = 0 To PO_ds.Tables.Count - 1

                '1ブロックの行数分繰り返し
                For i_RowIdxGoukei = 0 To dtWk.Rows.Count - 1

                    ' The template row's item and section decide which rows of the table are
                    ' summed into it.
                    evalType = CType(dtWk.Rows(i_RowIdxGoukei).Item("KOUMOKU_CD"), _
                                     Suii_KoumokuType)
                    evalUraAra = CType(dtWk.Rows(i_RowIdxGoukei).Item("URI_ARA_FL"), _
                                       Integer)
                    ' The table index loop (named i_Column) runs once per table in PO_ds: once per
                    ' group table, or once over 全社 when no split happened. Inside it, template
                    ' rows are visited in block order, so ratio rows at offsets 2 and 4 (and 7 and
                    ' 9) read total rows already filled in this same pass.
                    ReDim dec_Goukei(m_Joken.SubJokenSuii.monSimYmd.Count)

                    Select Case evalType

                        '実績、予算の場合は「計」行作成
                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, _
                             Suii_KoumokuType.Target


                            '対象データ取得
                            rowMain = PO_ds.Tables(i_Column).Select( _
                                    "KOUMOKU_CD = '" & CStr(evalType) & "' AND URI_ARA_FL = " & _
                                    CStr(evalUraAra))

                            '集計
                            For i_RowIdx = 0 To rowMain.Length - 1

                                '月数繰り返し
                                For i_GetuIdx = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                                    str_Column = "TUKI_" & CStr(i_GetuIdx + 1)
                                    ' Month values are formatted strings such as "1,234" that CDec
                                    ' reads back. The sums are taken before this table's own total
                                    ' rows are imported, so a total never counts itself. Example:
                                    ' two codes with TUKI_1 "1,000" and "2,500" give 3,500.
                                    dec_Goukei(i_GetuIdx) += CDec(rowMain(i_RowIdx).Item(str_Column))

                                Next i_GetuIdx

                            Next i_RowIdx

                            '代入
                            '月数繰り返し
                            For i_GetuIdx = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                                str_Column = "TUKI_" & CStr(i_GetuIdx + 1)
                                ' Totals are written back in the same "#,##0" format as the detail
                                ' rows, so the ratio procedures can read them the same way.
                                dtWk.Rows(i_RowIdxGoukei).Item(str_Column) = _
                                    Format(dec_Goukei(i_GetuIdx), "#,##0")

                            Next i_GetuIdx

                            '合計、平均
                            SuiiTyousei_JissekiMokuhyo(dtWk.Rows(i_RowIdxGoukei))

                        ' Ratio of the totals, not a sum of per-code ratios. Example: a previous
                        ' total of 2,000 and a current total of 2,500 give "125.00%".
                        Case Suii_KoumokuType.ZennenHi

                            ' The same offsets as in the detail blocks: the previous-year total is
                            ' two rows up and the current total one row up.
                            i_RowIdxZenNenHi = i_RowIdxGoukei - 2
                            i_RowIdxKon = i_RowIdxGoukei - 1
                            rowZen = dtWk.Rows(i_RowIdxZenNenHi)
                            rowKon = dtWk.Rows(i_RowIdxKon)
                            rowGoukei = dtWk.Rows(i_RowIdxGoukei)
                            SuiiTyousei_Zennenhi(rowZen, rowKon, rowGoukei)

                        Case Suii_KoumokuType.TasseiRitu

                            ' The same pairing as in SetGetujiKin: the current-actual total three
                            ' rows up goes in as PI_KonRow, and the target total one row up as
                            ' PI_YsnRow.
                            i_RowIdxZenNenHi = i_RowIdxGoukei - 3
                            i_RowIdxKon = i_RowIdxGoukei - 1
                            rowZen = dtWk.Rows(i_RowIdxZenNenHi)
                            rowKon = dtWk.Rows(i_RowIdxKon)
                            rowGoukei = dtWk.Rows(i_RowIdxGoukei)
                            SuiiTyousei_TasseiRitu(rowZen, rowKon, rowGoukei)

                    End Select

                Next i_RowIdxGoukei

                ' Stamps the group's BNR_CD and BNR_NM, taken from the table's first row, on the
                ' totals so they print with their group. RM becomes the group name followed by 計.
                For i_RowIdxGoukei = 0 To dtWk.Rows.Count - 1

                    dtWk.Rows(i_RowIdxGoukei).Item("BNR_CD") _
                                = CStr(PO_ds.Tables(i_Column).Rows(0).Item("BNR_CD"))
                    dtWk.Rows(i_RowIdxGoukei).Item("BNR_NM") _
                                = CStr(PO_ds.Tables(i_Column).Rows(0).Item("BNR_NM"))
                    dtWk.Rows(i_RowIdxGoukei).Item("RM") _
                                = CStr(PO_ds.Tables(i_Column).Rows(0).Item("BNR_NM")) & "計"

                    ' ImportRow adds a copy, so reusing dtWk for the next table leaves the rows
                    ' already added unchanged.
                    PO_ds.Tables(i_Column).ImportRow(dtWk.Rows(i_RowIdxGoukei))
                    ' Group totals are collected only when tables were split by group; with
                    ' ByCodeOrder no company table is built.
                    If m_Joken.SubJokenSuii.SortType <> SuiiSortType.ByCodeOrder Then
                        dtGoukei.ImportRow(dtWk.Rows(i_RowIdxGoukei))
                    End If

                Next i_RowIdxGoukei

            Next i_Column

            '全社集計-----------------------
            If m_Joken.SubJokenSuii.SortType <> SuiiSortType.ByCodeOrder Then

                '全社計のコードを設定
                For i_RowIdxGoukei = 0 To dtGoukei.Rows.Count - 1

                    ' In dtGoukei each group's total block acts as one code: CD takes the group
                    ' code, BNR_CD becomes 会社計 and BNR_NM a full-width space, so the company table
                    ' reads like a detail table whose codes are groups.
                    dtGoukei.Rows(i_RowIdxGoukei).Item("CD") = dtGoukei.Rows(i_RowIdxGoukei).Item("BNR_CD")
                    dtGoukei.Rows(i_RowIdxGoukei).Item("BNR_CD") = "会社計"
                    dtGoukei.Rows(i_RowIdxGoukei).Item("BNR_NM") = "　"

                Next i_RowIdxGoukei

                '全社計を作成
                For i_RowIdxGoukei = 0 To dtWk.Rows.Count - 1

                    ' The same total logic as above, now summing the group total rows in dtGoukei.
                    ' The grand totals are imported only after this loop, so they are not counted
                    ' into themselves.
                    evalType = CType(dtWk.Rows(i_RowIdxGoukei).Item("KOUMOKU_CD"), _
                                     Suii_KoumokuType)
                    evalUraAra = CType(dtWk.Rows(i_RowIdxGoukei).Item("URI_ARA_FL"), _
                                       Integer)
                    ' The month sums are reset for each grand-total row.
                    ReDim dec_Goukei(m_Joken.SubJokenSuii.monSimYmd.Count)

                    Select Case evalType

                        '実績、予算の場合は「計」行作成
                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, _
                             Suii_KoumokuType.Target


                            '対象データ取得
                            rowMain = dtGoukei.Select( _
                                    "KOUMOKU_CD = '" & CStr(evalType) _
                                    & "' AND URI_ARA_FL = " & CStr(evalUraAra))

                            '集計
                            For i_RowIdx = 0 To rowMain.Length - 1

                                '月数繰り返し
                                For i_GetuIdx = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                                    str_Column _
                                        = "TUKI_" & CStr(i_GetuIdx + 1)
                                    ' Example: group totals of 3,500 and 1,200 in TUKI_1 give a
                                    ' company total of 4,700.
                                    dec_Goukei(i_GetuIdx) += CDec(rowMain(i_RowIdx) _
                                                .Item(str_Column))

                                Next i_GetuIdx

                            Next i_RowIdx

                            '代入
                            '月数繰り返し
                            For i_GetuIdx = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                                str_Column = "TUKI_" & CStr(i_GetuIdx + 1)
                                ' Grand totals are formatted like the detail rows before the ratio
                                ' rows below read them.
                                dtWk.Rows(i_RowIdxGoukei).Item(str_Column) = _
                                    Format(dec_Goukei(i_GetuIdx), "#,##0")

                            Next i_GetuIdx

                            '合計、平均
                            SuiiTyousei_JissekiMokuhyo(dtWk.Rows(i_RowIdxGoukei))

                        ' Company ratios are again computed from the summed amounts in dtWk, never
                        ' from the group ratio rows.
                        Case Suii_KoumokuType.ZennenHi

                            i_RowIdxZenNenHi = i_RowIdxGoukei - 2
                            i_RowIdxKon = i_RowIdxGoukei - 1
                            rowZen = dtWk.Rows(i_RowIdxZenNenHi)
                            rowKon = dtWk.Rows(i_RowIdxKon)
                            rowGoukei = dtWk.Rows(i_RowIdxGoukei)
                            SuiiTyousei_Zennenhi(rowZen, rowKon, rowGoukei)

                        Case Suii_KoumokuType.TasseiRitu

                            ' Current-actual total three rows up, target total one row up, as in
                            ' the group pass.
                            i_RowIdxZenNenHi = i_RowIdxGoukei - 3
                            i_RowIdxKon = i_RowIdxGoukei - 1
                            rowZen = dtWk.Rows(i_RowIdxZenNenHi)
                            rowKon = dtWk.Rows(i_RowIdxKon)
                            rowGoukei = dtWk.Rows(i_RowIdxGoukei)
                            SuiiTyousei_TasseiRitu(rowZen, rowKon, rowGoukei)

                    End Select

                Next i_RowIdxGoukei

                ' BNR_CD comes from dtGoukei's first row, which the renaming loop set to 会社計. RM
                ' 全社計 marks the grand-total block at the end of the company table.
                For i_RowIdx = 0 To dtWk.Rows.Count - 1

                    'コード設定
                    dtWk.Rows(i_RowIdx).Item("BNR_CD") _
                                = CStr(dtGoukei.Rows(0).Item("BNR_CD"))
                    dtWk.Rows(i_RowIdx).Item("BNR_NM") _
                                = CStr(dtGoukei.Rows(0).Item("BNR_NM"))
                    dtWk.Rows(i_RowIdx).Item("RM") _
                                = "全社計"

                    ' Imported after the group blocks, so the grand total is the last block of the
                    ' company table.
                    dtGoukei.ImportRow(dtWk.Rows(i_RowIdx))

                Next i_RowIdx

                ' The company table is added after every group table. A group table already named
                ' 会社計 would make Tables.Add raise DuplicateNameException, which the Catch turns
                ' into -255.
                dtGoukei.TableName = "会社計"
                PO_ds.Tables.Add(dtGoukei)

            End If

            i_RtCd = 0
            ' There is no ExitX label here: success returns at this point, and any exception
            ' returns -255 from the Catch.
            Return i_RtCd

        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            Return i_RtCd
        End Try

    End Function

#End Region 'テーブル取得

#Region " * SQL作成(*)"

    '************************************************************************************
    '*  機能     : SQL文字列値のエスケープ
    '*  パラメタ : PI_Value 値
    '*  機能説明 : 単一引用符を二重にする
    '*  備考     :
    '************************************************************************************
    Private Function SqlStr(ByVal PI_Value As String) As String

        ' Doubling single quotes keeps a value inside a quoted literal in both SQL and
        ' DataTable.Select filters; ab'c becomes ab''c. It does not add the outer quotes, so
        ' callers wrap the result themselves.
        Return Replace(PI_Value, "'", "''")

    End Function

    '************************************************************************************
    '*  機能     : Sql_Toksk作成
    '*  機能説明 : 得意先単独のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_Toksk() As String

        ' sbSql wraps the union built in sbSqlSelect, so one ORDER BY sorts the rows of all
        ' subselects.
        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        ' Pass 0 builds sales rows and pass 1 profit rows; a pass is skipped when its KoumokuUri
        ' or KoumokuAra flag is off.
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                ' Steps the enum from ZenJisseki through TasseiRitu and emits one SELECT per item,
                ' so each customer gets five rows per selected section.
                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    ' UNION goes between subselects only; the length test also covers a profit
                    ' pass that starts after a skipped sales pass.
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    sbSqlSelect.Append("(SELECT ")
                    ' Every row starts with NOT_ZERO 0; only SuiiTyousei_JissekiMokuhyo raises it,
                    ' and the zero-exclusion step reads it.
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' BNR_CD is the key GetData_Suii splits tables on: customer class 1 for
                    ' ByCustomerCode, the sales rep for TokTan, otherwise empty text so all rows
                    ' form one group. IsNull gives a full-width space when no name is found.
                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByCustomerCode
                            sbSqlSelect.Append(" M.TOKSK_BNR_CD1 AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.TOKSK_BNR_NM, '　') AS BNR_NM, ")
                        Case SuiiSortType.TokTan
                            sbSqlSelect.Append(" M.EIG_TNT_CD AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.TAN_RM, '　') AS BNR_NM, ")
                        Case Else
                            sbSqlSelect.Append(" '' AS BNR_CD, ")
                            sbSqlSelect.Append(" '' AS BNR_NM, ")
                    End Select

                    ' CD is the key that GetJisseki and GetYosan match against the CD column of
                    ' their own query results.
                    sbSqlSelect.Append(" M.TOKSK_CD AS CD, ")
                    sbSqlSelect.Append(" M.TOKSK_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    ' KOUMOKU_CD is emitted as a bare number, so ORDER BY sorts it numerically and
                    ' the rows of a code follow the enum order.
                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    ' KOUMOKU_NM is the printed label for each item row.
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M32_TOKSK AS M ")

                    ' The LEFT JOIN matches the BNR_NM choice above, so customers without a
                    ' matching class or rep are still listed.
                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByCustomerCode
                            sbSqlSelect.Append("LEFT JOIN M31_TOKSK_BNR AS BNR ON " _
                                               & " BNR.TOKSK_BNR_KBN = '1' AND BNR.TOKSK_BNR_CD = M.TOKSK_BNR_CD1 AND BNR.KAISYA_CD = M.KAISYA_CD ")
                        Case SuiiSortType.TokTan
                            sbSqlSelect.Append("LEFT JOIN M29_TANTO AS BNR ON " _
                                               & " BNR.TAN_CD = M.EIG_TNT_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                    End Select

                    sbSqlSelect.Append("WHERE ")

                    '得意先分類コード
                    If m_Joken.CustomerCodeFrom <> "" Then
                        ' Filters are appended as "condition AND ", and the company-code condition
                        ' always comes last, so the WHERE clause always ends in a complete
                        ' condition.
                        sbSqlSelect.Append(" M.TOKSK_BNR_CD1 ='" & SqlStr(m_Joken.CustomerCodeFrom) & "' AND ")
                    End If

                    '営業担当者コード
                    If m_Joken.SubJokenSuii.TokTanCd <> "" Then
                        ' The rep filter uses EIG_TNT_CD, the same column MakeSqlJisseki_Toksk
                        ' filters on, so the list and the amounts cover the same customers.
                        sbSqlSelect.Append(" M.EIG_TNT_CD ='" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
                    End If

                    '自社
                    If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
                        ' With BranchOutput Nasi, customers whose TOKSK_SYUBETU is '1' are left
                        ' out; the actuals query applies the same test.
                        sbSqlSelect.Append(" M.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
                    End If

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    ' The integer result of the addition is converted back to the enum, as Option
                    ' Strict On requires.
                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        ' This order makes each code's rows consecutive, sales before profit and items in enum
        ' order, which is the block layout the later steps rely on. Sorting by BNR_CD first keeps
        ' each group contiguous for the split.
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_OyaToksk作成
    '*  機能説明 : 親得意先のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_OyaToksk() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    ' DISTINCT together with the inner join to KO returns each parent customer
                    ' once, even when it has several children; a customer that no other customer
                    ' names in SEQSK_CD is not listed.
                    sbSqlSelect.Append("(SELECT DISTINCT ")
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByCustomerCode
                            ' Grouping columns come from the parent row M, the same row that
                            ' supplies CD and RM.
                            sbSqlSelect.Append(" M.TOKSK_BNR_CD1 AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.TOKSK_BNR_NM, '　') AS BNR_NM, ")
                        Case SuiiSortType.TokTan
                            sbSqlSelect.Append(" M.EIG_TNT_CD AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.TAN_RM, '　') AS BNR_NM, ")
                        Case Else
                            sbSqlSelect.Append(" '' AS BNR_CD, ")
                            sbSqlSelect.Append(" '' AS BNR_NM, ")
                    End Select

                    ' CD is the parent's own code; MakeSqlJisseki_OyaToksk groups slips by the
                    ' same parent code.
                    sbSqlSelect.Append(" M.TOKSK_CD AS CD, ")
                    sbSqlSelect.Append(" M.TOKSK_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    ' Item codes and labels follow the same sequence as in MakeSql_Toksk, so the
                    ' block layout is identical.
                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M32_TOKSK AS M ")
                    ' KO holds the children that point at M through SEQSK_CD. The join only
                    ' decides which M rows appear; none of KO's columns are selected.
                    sbSqlSelect.Append("INNER JOIN M32_TOKSK AS KO ON " _
                                       & " KO.SEQSK_CD = M.TOKSK_CD AND KO.KAISYA_CD = M.KAISYA_CD ")

                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByCustomerCode
                            sbSqlSelect.Append("LEFT JOIN M31_TOKSK_BNR AS BNR ON  BNR.TOKSK_BNR_KBN = '1'" _
                                    & " AND BNR.TOKSK_BNR_CD = M.TOKSK_BNR_CD1 AND BNR.KAISYA_CD = M.KAISYA_CD ")
                        Case SuiiSortType.TokTan
                            sbSqlSelect.Append("LEFT JOIN M29_TANTO AS BNR ON " _
                                    & " BNR.TAN_CD = M.EIG_TNT_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                    End Select

                    sbSqlSelect.Append("WHERE ")

                    '得意先分類コード
                    If m_Joken.CustomerCodeFrom <> "" Then
                        ' Class, rep and company-type filters test the parent row M, not its
                        ' children.
                        sbSqlSelect.Append(" M.TOKSK_BNR_CD1 ='" & SqlStr(m_Joken.CustomerCodeFrom) & "' AND ")
                    End If

                    '営業担当者コード
                    If m_Joken.SubJokenSuii.TokTanCd <> "" Then
                        sbSqlSelect.Append(" M.EIG_TNT_CD ='" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
                    End If

                    '自社
                    If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
                        sbSqlSelect.Append(" M.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
                    End If

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    ' Moves to the next item; the loop ends after TasseiRitu.
                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        ' The same ordering as the other list queries, so the zero-exclusion and total steps work
        ' unchanged.
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Hin作成
    '*  機能説明 : 品番のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_Hin() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    ' One subselect per section and item, each listing every matching product.
                    sbSqlSelect.Append("(SELECT ")
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' Only ByProductCode groups products, by class 1 (HIN_BNR_CD1); any other sort
                    ' type puts all products in one group.
                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByProductCode
                            sbSqlSelect.Append(" M.HIN_BNR_CD1 AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR1.HIN_BNR_NM, '　') AS BNR_NM, ")
                        Case Else
                            sbSqlSelect.Append(" '' AS BNR_CD, ")
                            sbSqlSelect.Append(" '' AS BNR_NM, ")
                    End Select

                    ' CD is the product code that MakeSqlJisseki_Hin groups line sales by.
                    sbSqlSelect.Append(" M.HIN_CD AS CD, ")
                    sbSqlSelect.Append(" M.HIN_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M52_HIN AS M ")

                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByProductCode
                            ' HIN_BNR_KBN '1' restricts the class master to class level 1,
                            ' matching HIN_BNR_CD1.
                            sbSqlSelect.Append("LEFT JOIN M51_HIN_BNR AS BNR1 ON " _
                                               & " BNR1.HIN_BNR_KBN = '1' AND BNR1.HIN_BNR_CD = M.HIN_BNR_CD1 AND BNR1.KAISYA_CD = M.KAISYA_CD ")
                    End Select

                    sbSqlSelect.Append("WHERE ")


                    '品番分類1コード
                    If m_Joken.ProductCodeFrom <> "" Then
                        ' ProductCodeFrom filters on the product's class-1 code, the same column
                        ' MakeSqlJisseki_Hin tests through HN.HIN_BNR_CD1.
                        sbSqlSelect.Append(" M.HIN_BNR_CD1 ='" & SqlStr(m_Joken.ProductCodeFrom) & "' AND ")
                    End If

                    ' 会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        ' Sorting by BNR_CD first keeps each product class in one contiguous run for the split.
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_HinBnr1作成
    '*  機能説明 : 品番分類１のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_HinBnr1() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    sbSqlSelect.Append("(SELECT ")
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' Class-1 rows are never grouped, so BNR_CD is always empty and every row
                    ' falls into one group.
                    sbSqlSelect.Append(" '' AS BNR_CD, ")
                    sbSqlSelect.Append(" '' AS BNR_NM, ")

                    ' Each listed code is itself a class-1 code, which is why
                    ' MakeSqlJisseki_HinBnr groups sales by HN.HIN_BNR_CD1.
                    sbSqlSelect.Append(" M.HIN_BNR_CD AS CD, ")
                    sbSqlSelect.Append(" M.HIN_BNR_NM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M51_HIN_BNR AS M ")

                    sbSqlSelect.Append("WHERE ")

                    ' HIN_BNR_KBN '1' limits the list to class-1 entries of the class master.
                    sbSqlSelect.Append(" M.HIN_BNR_KBN = '1' AND ")

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Tanto作成
    '*  機能説明 : 担当者のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_Tanto() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    sbSqlSelect.Append("(SELECT ")
                    ' Reps start with NOT_ZERO 0 like every other list.
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' Sort type Buka groups reps by department, with the department short name as
                    ' BNR_NM.
                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.Buka
                            sbSqlSelect.Append(" M.BUKA_CD AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.BUKA_RM, '　') AS BNR_NM, ")
                        Case Else
                            sbSqlSelect.Append(" '' AS BNR_CD, ")
                            sbSqlSelect.Append("'' AS BNR_NM, ")
                    End Select

                    ' CD is the rep code; MakeSqlJisseki_Tanto keys sales by the rep on the slip
                    ' header.
                    sbSqlSelect.Append(" M.TAN_CD AS CD, ")
                    sbSqlSelect.Append(" M.TAN_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M29_TANTO AS M ")

                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.Buka
                            ' The LEFT JOIN keeps reps whose department is not found; their BNR_NM
                            ' becomes a full-width space.
                            sbSqlSelect.Append("LEFT JOIN M28_BUKA AS BNR ON " _
                                               & " BNR.BUKA_CD = M.BUKA_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                    End Select

                    sbSqlSelect.Append("WHERE ")

                    '部門コード
                    If m_Joken.BukaCd <> "" Then
                        ' BukaCd filters reps by their own department, while MakeSqlJisseki_Tanto
                        ' filters slips by UH.BUKA_CD.
                        sbSqlSelect.Append(" M.BUKA_CD ='" & SqlStr(m_Joken.BukaCd) & "' AND ")
                    End If

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Buka作成
    '*  機能説明 : 部門のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_Buka() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    sbSqlSelect.Append("(SELECT ")
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' ByBusiness groups departments by office, with the office short name as
                    ' BNR_NM.
                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByBusiness
                            sbSqlSelect.Append(" M.JIGYOU_CD AS BNR_CD, ")
                            sbSqlSelect.Append(" IsNull(BNR.JIGYOU_RM, '　') AS BNR_NM, ")
                        Case Else
                            sbSqlSelect.Append(" '' AS BNR_CD, ")
                            sbSqlSelect.Append("'' AS BNR_NM, ")
                    End Select

                    ' CD is the department code, the key MakeSqlJisseki_Buka groups slips by.
                    sbSqlSelect.Append(" M.BUKA_CD AS CD, ")
                    sbSqlSelect.Append(" M.BUKA_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M28_BUKA AS M ")

                    Select Case m_Joken.SubJokenSuii.SortType
                        Case SuiiSortType.ByBusiness
                            sbSqlSelect.Append("LEFT JOIN M20_JIGYOUSYO AS BNR ON " _
                                               & " BNR.JIGYOU_CD = M.JIGYOU_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                    End Select

                    sbSqlSelect.Append("WHERE ")


                    '事業所コード
                    If m_Joken.BusinessCode <> "" Then
                        ' BusinessCode filters departments by their office.
                        sbSqlSelect.Append(" M.JIGYOU_CD ='" & SqlStr(m_Joken.BusinessCode) & "' AND ")
                    End If

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Jigyou作成
    '*  機能説明 : 事業所のクエリー
    '*  備考     :
    '************************************************************************************
    Private Function MakeSql_Jigyou() As String

        Dim sbSql As New System.Text.StringBuilder
        Dim sbSqlSelect As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        sbSqlSelect.Length = 0
        Dim i_LoopW As Integer   '0 = 売上、 1 = 粗利
        For i_LoopW = 0 To 1

            If i_LoopW = 0 _
                And m_Joken.SubJokenSuii.KoumokuUri = False Then
                '売上を集計に含めない

            ElseIf i_LoopW = 1 _
                And m_Joken.SubJokenSuii.KoumokuAra = False Then
                '粗利を集計に含めない

            Else

                Dim i_Loop As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki

                Do
                    If sbSqlSelect.Length <> 0 Then
                        sbSqlSelect.Append(" UNION ")
                    End If

                    sbSqlSelect.Append("(SELECT ")
                    sbSqlSelect.Append(" 0 AS NOT_ZERO, ")

                    ' Offices are never grouped, so BNR_CD stays empty.
                    sbSqlSelect.Append(" '' AS BNR_CD, ")
                    sbSqlSelect.Append(" '' AS BNR_NM, ")

                    ' CD is the office code, matching UH.JIGYOU_CD in MakeSqlJisseki_Jigyou.
                    sbSqlSelect.Append(" M.JIGYOU_CD AS CD, ")
                    sbSqlSelect.Append(" M.JIGYOU_RM AS RM, ")

                    If i_LoopW = 0 Then
                        sbSqlSelect.Append("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                    Else
                        sbSqlSelect.Append("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                    End If

                    sbSqlSelect.Append(CStr(i_Loop) & " AS KOUMOKU_CD, ")
                    Select Case i_Loop
                        Case Suii_KoumokuType.ZenJisseki
                            sbSqlSelect.Append("'前年実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.KonJisseki
                            sbSqlSelect.Append("'売上実績' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.ZennenHi
                            sbSqlSelect.Append("'前年比' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.Target
                            sbSqlSelect.Append("'目標' AS KOUMOKU_NM ")
                        Case Suii_KoumokuType.TasseiRitu
                            sbSqlSelect.Append("'達成率' AS KOUMOKU_NM ")
                    End Select

                    sbSqlSelect.Append("FROM ")
                    sbSqlSelect.Append(" M20_JIGYOUSYO AS M ")

                    ' No condition other than the company code, so every office of the company is
                    ' listed.
                    sbSqlSelect.Append("WHERE ")

                    '  会社コード
                    sbSqlSelect.Append(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                    sbSqlSelect.Append(") ")

                    i_Loop = CType(i_Loop + 1, Suii_KoumokuType)

                Loop Until i_Loop > Suii_KoumokuType.TasseiRitu

            End If

        Next

        sbSql.Append(sbSqlSelect)

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY BNR_CD ASC, CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")

        Return sbSql.ToString

    End Function

#End Region 'SQL作成


#Region "各種データ取得"

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ②実績取得
    '   返り値    : 0=正常、-255=異常
    '   機能説明  :
    '   備考      : *実績売上粗利データを取得
    '------------------------------------------------------------------------------
    Private Function GetJisseki( _
         ByVal PI_DataType As Suii_DataType _
       , ByRef PO_MainRows() As DataRow _
       , ByRef PO_ErrMsg As String _
       ) As Integer

        Const THIS_FUNCTION_NAME As String = "LU41_GetJisseki"
        Dim str_SQL As String = ""
        '売上・粗利一括取得用に使用
        Dim DS_Uri As DataSet = Nothing
        Dim i_RtCd As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With no rows to fill, for example when the main list is empty, it returns success
            ' without running a query.
            If PO_MainRows.Length = 0 Then
                i_RtCd = 0
                GoTo ExitX
            End If

            Dim str_MonSimYmdFr As String
            Dim str_MonSimYmdTo As String

            ' Current-year types (KonUri, ThisYearProfit) use monSimYmd and the others use
            ' zenSimYmd. The query range runs from the first entry to the last entry of the chosen
            ' list.
            If PI_DataType = Suii_DataType.KonUri _
                Or PI_DataType = Suii_DataType.ThisYearProfit Then
                '今年実績取得

                '自月～指定月(伝票日付（今年）)
                str_MonSimYmdFr = m_Joken.SubJokenSuii.monSimYmd(0)
                str_MonSimYmdTo = _
                    m_Joken.SubJokenSuii.monSimYmd(m_Joken.SubJokenSuii.monSimYmd.Count - 1)

            Else
                '前年実績取得

                '自月～指定月(伝票日付（前年）)
                str_MonSimYmdFr = m_Joken.SubJokenSuii.zenSimYmd(0)
                str_MonSimYmdTo = _
                    m_Joken.SubJokenSuii.zenSimYmd(m_Joken.SubJokenSuii.zenSimYmd.Count - 1)

            End If

            Dim str_Kikan As String
            Dim str_Cd As String

            ' Each MakeSqlJisseki_* builder returns CD, MON_SIMYMD and KIN per code and month,
            ' with CD meaning the same key as the main list for that aggregation.
            Select Case m_Joken.Aggregation

                Case SyukeiTaisyo.Toksk
                    '"得意先"
                    str_SQL = MakeSqlJisseki_Toksk(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.Sequence
                    '"親得意先"
                    str_SQL = MakeSqlJisseki_OyaToksk(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.Product
                    '"品番"
                    str_SQL = MakeSqlJisseki_Hin(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.ProductCode
                    '"品番分類1"
                    str_SQL = MakeSqlJisseki_HinBnr(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.Tanto
                    '"担当"
                    str_SQL = MakeSqlJisseki_Tanto(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.Buka
                    '"部門"
                    str_SQL = MakeSqlJisseki_Buka(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)
                Case SyukeiTaisyo.Business
                    '"事業所"
                    str_SQL = MakeSqlJisseki_Jigyou(PI_DataType, str_MonSimYmdFr, str_MonSimYmdTo)

            End Select

            ' A separate DataSet keeps the result apart from the report tables. The Finally block
            ' disposes it when an exit skips the Dispose call below.
            DS_Uri = New DataSet

            ' The failure message includes the numeric Suii_DataType, so the failing fetch can be
            ' told apart.
            If gcnnMain.ExecuteAdapter(str_SQL, DS_Uri, "") < 0 Then
                PO_ErrMsg = "実績の取得に失敗しました(" & CStr(PI_DataType) & ")"
                GoTo ExitX
            End If

            ' For each main row, the result rows are picked by CD with quotes escaped by SqlStr,
            ' then each report month is looked up by MON_SIMYMD. A month with no sales leaves
            ' TUKI_n as DBNull, which SuiiTyousei_JissekiMokuhyo later turns into 0.
            For i_RowIdxM As Integer = 0 To PO_MainRows.Length - 1

                '現在コード
                str_Cd = CStr(PO_MainRows(i_RowIdxM).Item("CD"))

                '売上
                Dim rowUri() As DataRow = DS_Uri.Tables(0).Select( _
                                                "CD = '" & SqlStr(str_Cd) & "'")
                '月数
                For i_GetuIdx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                    '計上月
                    If PI_DataType = Suii_DataType.KonUri _
                        Or PI_DataType = Suii_DataType.ThisYearProfit Then
                        '今年実績取得
                        '自月～指定月(伝票日付（今年）)
                        str_Kikan = m_Joken.SubJokenSuii.monSimYmd(i_GetuIdx)
                    Else
                        '前年実績取得
                        '自月～指定月(伝票日付（前年）)
                        str_Kikan = m_Joken.SubJokenSuii.zenSimYmd(i_GetuIdx)
                    End If

                    '計上月
                    For i_RowIdxUri As Integer = 0 To rowUri.Length - 1
                        ' Month n uses the same index into zenSimYmd as into monSimYmd, so
                        ' zenSimYmd needs at least as many entries as monSimYmd. The values are
                        ' compared as text, so the returned MON_SIMYMD has to be written exactly
                        ' like the list entry.
                        If CStr(rowUri(i_RowIdxUri).Item("MON_SIMYMD")) = str_Kikan Then

                            '結果に設定
                            PO_MainRows(i_RowIdxM).Item("TUKI_" & CStr(i_GetuIdx + 1)) _
                                    = Format(CDec(rowUri(i_RowIdxUri).Item("KIN")), "#,##0")

                            ' Every actuals query groups by its code and MON_SIMYMD, so at most
                            ' one row can match. KIN is formatted without decimals; 1234567.6
                            ' becomes "1,234,568".
                            Exit For

                        End If
                    Next i_RowIdxUri

                Next i_GetuIdx

            Next i_RowIdxM

            'Dispose
            DS_Uri.Dispose()
            ' Set to Nothing after disposal, so the Finally block does not dispose it a second
            ' time.
            DS_Uri = Nothing

            i_RtCd = 0
ExitX:
            Return i_RtCd

        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            Return i_RtCd
        Finally

            ' Runs on every exit; after the normal Dispose the reference is Nothing and nothing
            ' more happens.
            If Not DS_Uri Is Nothing Then

                'Dispose
                DS_Uri.Dispose()
                DS_Uri = Nothing

            End If

        End Try

    End Function

    '************************************************************************************
    '*  機能     : Sql_Toksk作成
    '*  機能説明 : 得意先単独のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_Toksk( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        ' Returns one row per customer and month, with the columns CD, MON_SIMYMD and KIN.
        sbSql.Append(" SELECT ")
        sbSql.Append(" UH.TOKSK_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            ' Sales types sum ZEIOFF, and profit types sum ZEIOFF minus GEN_ZEIOFF. Example: a
            ' line with ZEIOFF 10,000 and GEN_ZEIOFF 7,000 adds 10,000 to sales and 3,000 to
            ' profit.
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        ' The slip header UH is joined to its body lines UB by DATA_NO and company code.
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        ' Lines whose slip kind has ZEIDEN_FL 1 are excluded through this inner join.
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        ' TK supplies the customer attributes that the filters below test.
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        ' Only slips with KEIJO_FL 1 count, and only those whose MON_SIMYMD lies between the first
        ' and the last requested month.
        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")


        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            ' SlipBusinessCode filters by the office recorded on the slip header.
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '得意先分類コード
        If m_Joken.CustomerCodeFrom <> "" Then
            ' The class, rep and company-type filters match those of MakeSql_Toksk, so the amounts
            ' cover the same customers as the list.
            sbSql.Append(" TK.TOKSK_BNR_CD1 = '" & SqlStr(m_Joken.CustomerCodeFrom) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：得意先コード）
        sbSql.Append(" GROUP BY UH.TOKSK_CD, UH.MON_SIMYMD ")

        ' Grouping by UH.TOKSK_CD and month gives one row per customer per month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_OyaToksk作成
    '*  機能説明 : 親得意先のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_OyaToksk( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' CD is the parent customer's code, so sales of all its children add up in the parent's
        ' row.
        sbSql.Append(" TK.TOKSK_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        ' KO is the customer on the slip and TK its parent through KO.SEQSK_CD. The inner joins
        ' drop slips whose customer has no matching parent.
        sbSql.Append(" INNER JOIN M32_TOKSK AS KO ON ")
        sbSql.Append(" KO.TOKSK_CD = UH.TOKSK_CD AND KO.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = KO.SEQSK_CD AND TK.KAISYA_CD = KO.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")


        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '得意先分類コード
        If m_Joken.CustomerCodeFrom <> "" Then
            ' Class, rep and company-type filters test the parent TK, as MakeSql_OyaToksk does on
            ' its parent row.
            sbSql.Append(" TK.TOKSK_BNR_CD1 = '" & SqlStr(m_Joken.CustomerCodeFrom) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：得意先コード）
        sbSql.Append(" GROUP BY TK.TOKSK_CD, UH.MON_SIMYMD ")

        ' Grouped by parent and month, so one parent gets at most one row per month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Hin作成
    '*  機能説明 : 品番のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_Hin( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' Keyed by the product on each body line, so one slip can add to several products.
        sbSql.Append(" UB.HIN_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        ' HN is joined for the class-1 filter and TK for the customer filters; inner joins drop
        ' lines whose product or customer is not in the masters.
        sbSql.Append(" INNER JOIN M52_HIN AS HN ON ")
        sbSql.Append(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")

        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '品番分類１コード
        If m_Joken.ProductCodeFrom <> "" Then
            ' Filters on the product's class-1 code, like the ProductCodeFrom condition in
            ' MakeSql_Hin.
            sbSql.Append(" HN.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ProductCodeFrom) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：品番コード）
        sbSql.Append(" GROUP BY UB.HIN_CD, UH.MON_SIMYMD ")

        ' Grouped by product and month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_HinBnr1作成
    '*  機能説明 : 品番分類１のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_HinBnr( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' Sums sales per product class-1 code from the product master; this matches CD in
        ' MakeSql_HinBnr1, which lists class-1 codes.
        sbSql.Append(" HN.HIN_BNR_CD1 AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M52_HIN AS HN ON ")
        sbSql.Append(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")

        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：品番分類１コード）
        sbSql.Append(" GROUP BY HN.HIN_BNR_CD1, UH.MON_SIMYMD ")

        ' Grouping by HN.HIN_BNR_CD1 adds up all products of one class for each month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Tanto作成
    '*  機能説明 : 担当者のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_Tanto( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' Keyed by the rep on the slip header (UH.TAN_CD); the customer's EIG_TNT_CD only serves
        ' as a filter.
        sbSql.Append(" UH.TAN_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")


        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '部門コード
        If m_Joken.BukaCd <> "" Then
            ' BukaCd filters by the department recorded on the slip header.
            sbSql.Append(" UH.BUKA_CD = '" & SqlStr(m_Joken.BukaCd) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：担当者コード）
        sbSql.Append(" GROUP BY UH.TAN_CD, UH.MON_SIMYMD ")

        ' Grouped by the header rep and month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Buka作成
    '*  機能説明 : 部門のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_Buka( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' Keyed by the department on the slip header.
        sbSql.Append(" UH.BUKA_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")


        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '事業所コード
        If m_Joken.BusinessCode <> "" Then
            ' Both office filters test UH.JIGYOU_CD, so when both are set they have to be equal
            ' for any row to remain.
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.BusinessCode) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：部門コード）
        sbSql.Append(" GROUP BY UH.BUKA_CD, UH.MON_SIMYMD ")

        ' Grouped by the header department and month.
        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Jigyou作成
    '*  機能説明 : 事業所のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlJisseki_Jigyou( _
            ByVal PI_DataType As Suii_DataType _
            , ByVal PI_MonSimYmdFr As String _
            , ByVal PI_MonSimYmdTo As String _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append(" SELECT ")
        ' Keyed by the office on the slip header; SlipBusinessCode can narrow this to a single
        ' office.
        sbSql.Append(" UH.JIGYOU_CD AS CD, ")
        sbSql.Append(" UH.MON_SIMYMD, ")

        '金額
        If PI_DataType = Suii_DataType.KonUri _
            Or PI_DataType = Suii_DataType.ZenUri Then
            sbSql.Append(" SUM(UB.ZEIOFF) AS KIN, ")
        Else
            sbSql.Append(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")
        End If

        sbSql.Append(" '" & SqlStr(gstrInpMan) & "' ")

        sbSql.Append("FROM ")
        sbSql.Append(" D11_URI_HD AS UH ")
        sbSql.Append(" INNER JOIN D12_URI_BD AS UB ON ")
        sbSql.Append(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        sbSql.Append(" INNER JOIN C06_DENKU AS DN ON ")
        sbSql.Append(" DN.ZEIDEN_FL <> " & CStr(1) & " AND ")
        sbSql.Append(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        sbSql.Append(" INNER JOIN M32_TOKSK AS TK ON ")
        sbSql.Append(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        sbSql.Append("WHERE")

        '計上済
        sbSql.Append(" UH.KEIJO_FL = " & CStr(1) & " AND ")

        '計上月
        sbSql.Append(" (UH.MON_SIMYMD BETWEEN '" _
                                        & SqlStr(PI_MonSimYmdFr) & "' AND '" _
                                        & SqlStr(PI_MonSimYmdTo) & "') AND ")


        '伝票事業所
        If m_Joken.SubJokenSuii.SlipBusinessCode <> "" Then
            sbSql.Append(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.SlipBusinessCode) & "' AND ")
        End If

        '営業担当者コード
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then
            sbSql.Append(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
        End If

        '自社
        If m_Joken.SubJokenSuii.BranchOutput = JisyaSyuturyoku.Nasi Then
            sbSql.Append(" TK.TOKSK_SYUBETU <> '" & CStr(1) & "' AND ")
        End If

        '会社コード
        sbSql.Append(" UH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        '集計単位ID毎に（集計キー：事業所コード）
        sbSql.Append(" GROUP BY UH.JIGYOU_CD, UH.MON_SIMYMD ")

        ' Grouped by the header office and month.
        Return sbSql.ToString

    End Function

#End Region 'テーブル取得

#Region " * 予算取得"

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ④予算取得
    '   返り値    : 0=正常、-255=異常
    '   機能説明  :
    '   備考      : *予算売上粗利データを取得
    '------------------------------------------------------------------------------
    Private Function GetYosan( _
         ByVal PI_DataType As Suii_DataType _
       , ByRef PO_MainRows() As DataRow _
       , ByRef PO_ErrMsg As String _
       ) As Integer

        Const THIS_FUNCTION_NAME As String = "LU41_GetYosan"
        Dim str_SQL As String = ""
        '売上・粗利一括取得用に使用
        Dim DS_Uri As DataSet = Nothing
        Dim i_RtCd As Integer = -255

        Try
            PO_ErrMsg = ""

            ' With no rows to fill, it returns success without building a query.
            If PO_MainRows.Length = 0 Then
                i_RtCd = 0
                GoTo ExitX
            End If

            '対象期間計
            Dim str_Kikan As String
            Dim str_Cd As String

            ' The budget builders take only the data type; months, settlement dates and column
            ' numbers all come from m_Joken.
            Select Case m_Joken.Aggregation

                Case SyukeiTaisyo.Toksk
                    '"得意先"
                    str_SQL = MakeSqlYsn_Toksk(PI_DataType)
                Case SyukeiTaisyo.Sequence
                    '"親得意先"
                    str_SQL = MakeSqlYsn_OyaToksk(PI_DataType)
                Case SyukeiTaisyo.Product
                    '"品番"
                    str_SQL = MakeSqlYsn_Hin(PI_DataType)
                Case SyukeiTaisyo.ProductCode
                    '"品番分類1"
                    str_SQL = MakeSqlYsn_HinBnr1(PI_DataType)
                Case SyukeiTaisyo.Tanto
                    '"担当"
                    str_SQL = MakeSqlYsn_Tanto(PI_DataType)
                Case SyukeiTaisyo.Buka
                    '"部門"
                    str_SQL = MakeSqlYsn_Buka(PI_DataType)
                Case SyukeiTaisyo.Business
                    '"事業所"
                    str_SQL = MakeSqlYsn_Jigyou(PI_DataType)

            End Select

            ' The result stays in its own DataSet, which the Finally block disposes if the normal
            ' Dispose is skipped.
            DS_Uri = New DataSet

            'SQL実行
            If gcnnMain.ExecuteAdapter(str_SQL, DS_Uri, "") < 0 Then
                ' The failure message includes the numeric Suii_DataType, as in GetJisseki.
                PO_ErrMsg = "予算の取得に失敗しました(" & CStr(PI_DataType) & ")"
                GoTo ExitX
            End If

            '予算転送（千円単位なので千をかける）
            '月数
            For i_RowIdxM As Integer = 0 To PO_MainRows.Length - 1
                str_Cd = CStr(PO_MainRows(i_RowIdxM).Item("CD"))
                Dim rowUri() As DataRow = DS_Uri.Tables(0).Select( _
                                                "CD = '" & SqlStr(str_Cd) & "'")

                ' The loop counts setlYmd entries but reads monSimYmd and writes the TUKI_n
                ' columns with the same index, so the two lists need one entry per report month.
                For i_GetuIdx As Integer = 0 To m_Joken.SubJokenSuii.setlYmd.Count - 1
                    str_Kikan = m_Joken.SubJokenSuii.monSimYmd(i_GetuIdx)

                    For i_RowIdxY As Integer = 0 To rowUri.Length - 1
                        If CStr(rowUri(i_RowIdxY).Item("MON_SIMYMD")) = str_Kikan Then
                            ' Budget amounts are multiplied by 1000 before formatting; a stored
                            ' 1,250 becomes "1,250,000".
                            PO_MainRows(i_RowIdxM).Item("TUKI_" & CStr(i_GetuIdx + 1)) _
                                        = Format((CDec(rowUri(i_RowIdxY).Item("KIN")) * 1000), "#,##0")
                            ' Only the first matching row is used for a month.
                            Exit For
                        End If
                    Next i_RowIdxY
                Next i_GetuIdx

            Next i_RowIdxM

            'Dispose
            DS_Uri.Dispose()
            ' Set to Nothing so the Finally block skips a second Dispose.
            DS_Uri = Nothing

            i_RtCd = 0
ExitX:
            Return i_RtCd

        Catch ex As Exception
            '異常発生
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf _
                                    + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().ReflectedType.ToString() + vbCrLf _
                + CType(New System.Diagnostics.StackTrace().GetFrame(0), _
                System.Diagnostics.StackFrame).GetMethod().Name
            Return i_RtCd
        Finally

            If Not DS_Uri Is Nothing Then

                'Dispose
                DS_Uri.Dispose()
                DS_Uri = Nothing

            End If

        End Try

    End Function

    '************************************************************************************
    '*  機能     : Sql_Toksk作成
    '*  機能説明 : 得意先単独のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_Toksk( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        ' One subselect per report month, joined with UNION. Month i reads the budget row for
        ' settlement date setlYmd(i), takes its column TUKI_YSN_ followed by keikaTukisu(i), and
        ' labels it with monSimYmd(i) so GetYosan can match it. Example: keikaTukisu(0) = 4 reads
        ' TUKI_YSN_4.
        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            sbSql.Append(" TOKSK_CD AS CD, ")
            ' The month label is written as a quoted literal, so it returns as text for GetYosan's
            ' comparison.
            sbSql.Append(" '" & SqlStr(m_Joken.SubJokenSuii.monSimYmd(i_Keika)) & "' AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")

            sbSql.Append("FROM M91_TOKSK_YOSAN ")
            sbSql.Append("WHERE ")

            ' SETL_YMD picks the budget record of the settlement period this month belongs to.
            sbSql.Append(" SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            ' YsnUri reads sales budgets (URI_ARA_FL 0); any other type, here BudgetProfit, reads
            ' profit budgets.
            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        ' Sorting by code and month has no effect on matching, which searches by value.
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_OyaToksk作成
    '*  機能説明 : 親得意先のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_OyaToksk( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder
        sbSql.Length = 0
        ' The outer SUM per CD and month adds up the budgets of all customers that share a
        ' SEQSK_CD, giving each parent the total of its children.
        sbSql.Append("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            ' CD is the customer's SEQSK_CD, so a budget counts toward the parent named there, not
            ' toward the customer itself.
            sbSql.Append(" TK.SEQSK_CD AS CD, ")
            ' The month label is inserted as a bare literal; GetYosan compares the returned value
            ' as text through CStr.
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")

            sbSql.Append("FROM M91_TOKSK_YOSAN AS YSN ")
            sbSql.Append("INNER JOIN M32_TOKSK AS TK ON ")
            ' Links each budget row to its customer to read SEQSK_CD.
            sbSql.Append("TK.TOKSK_CD = YSN.TOKSK_CD AND TK.KAISYA_CD = YSN.KAISYA_CD ")

            sbSql.Append("WHERE ")

            sbSql.Append(" YSN.SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" YSN.URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" YSN.URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" YSN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("GROUP BY CD, MON_SIMYMD ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Hin作成
    '*  機能説明 : 品番のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_Hin( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            ' Budgets come per product straight from M95_HIN_YOSAN, with no outer SUM.
            sbSql.Append(" HIN_CD AS CD, ")
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")


            ' One row per product, period and section is returned for each month.
            sbSql.Append("FROM M95_HIN_YOSAN ")
            sbSql.Append("WHERE ")

            sbSql.Append(" SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_HinBnr1作成
    '*  機能説明 : 品番分類１のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_HinBnr1( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        ' Sums product budgets by the product's class-1 code taken from M52_HIN.
        sbSql.Append("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            sbSql.Append(" HN.HIN_BNR_CD1 AS CD, ")
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")

            sbSql.Append("FROM M95_HIN_YOSAN AS YSN ")
            sbSql.Append("INNER JOIN M52_HIN AS HN ON ")
            ' The inner join drops budget rows whose product is not in the product master.
            sbSql.Append("HN.HIN_CD = YSN.HIN_CD AND HN.KAISYA_CD = YSN.KAISYA_CD ")
            sbSql.Append("WHERE ")

            sbSql.Append(" YSN.SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" YSN.URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" YSN.URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" YSN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("GROUP BY CD, MON_SIMYMD ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Tanto作成
    '*  機能説明 : 担当者のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_Tanto( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        sbSql.Append("SELECT * FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            ' Rep budgets come straight from M93_TANTO_YOSAN, one row per rep and month.
            sbSql.Append(" TAN_CD AS CD, ")
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")

            sbSql.Append("FROM M93_TANTO_YOSAN ")
            sbSql.Append("WHERE ")

            sbSql.Append(" SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Buka作成
    '*  機能説明 : 部門のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_Buka( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        ' A department's budget is the sum of its reps' budgets, assigned through each rep's
        ' BUKA_CD.
        sbSql.Append("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            sbSql.Append(" TN.BUKA_CD AS CD, ")
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")

            sbSql.Append("FROM M93_TANTO_YOSAN AS YSN ")
            sbSql.Append("INNER JOIN M29_TANTO AS TN ON ")
            ' The inner join drops budget rows whose rep is not in M29_TANTO.
            sbSql.Append("TN.TAN_CD = YSN.TAN_CD AND TN.KAISYA_CD = YSN.KAISYA_CD ")

            sbSql.Append("WHERE ")

            sbSql.Append(" YSN.SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" YSN.URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" YSN.URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" YSN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("GROUP BY CD, MON_SIMYMD ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

    '************************************************************************************
    '*  機能     : Sql_Jigyou作成
    '*  機能説明 : 事業所のクエリー
    '*  備考     : 
    '************************************************************************************
    Private Function MakeSqlYsn_Jigyou( _
            ByVal PI_DataType As Suii_DataType _
            ) As String

        Dim sbSql As New System.Text.StringBuilder

        sbSql.Length = 0
        ' An office's budget sums rep budgets through rep, department and office. Reps without a
        ' matching department drop out of the inner joins.
        sbSql.Append("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        For i_Keika As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            If i_Keika <> 0 Then
                sbSql.Append("UNION ")
            End If

            sbSql.Append("(SELECT ")

            sbSql.Append(" BK.JIGYOU_CD AS CD, ")
            sbSql.Append(m_Joken.SubJokenSuii.monSimYmd(i_Keika) & " AS MON_SIMYMD, ")

            '金額
            sbSql.Append(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(i_Keika) & " AS KIN ")


            sbSql.Append("FROM M93_TANTO_YOSAN AS YSN ")
            sbSql.Append("INNER JOIN M29_TANTO AS TN ON ")
            sbSql.Append("TN.TAN_CD = YSN.TAN_CD AND TN.KAISYA_CD = YSN.KAISYA_CD ")
            sbSql.Append("INNER JOIN M28_BUKA AS BK ON ")
            ' The department row supplies JIGYOU_CD, the office code used as CD.
            sbSql.Append("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = TN.KAISYA_CD ")


            sbSql.Append("WHERE ")

            sbSql.Append(" YSN.SETL_YMD = '" _
                & SqlStr(m_Joken.SubJokenSuii.setlYmd(i_Keika)) & "' AND ")

            If PI_DataType = Suii_DataType.YsnUri Then
                '売上

                '売上粗利区分:売上
                sbSql.Append(" YSN.URI_ARA_FL = 0 AND ")

            Else
                '粗利

                '売上粗利区分:粗利
                sbSql.Append(" YSN.URI_ARA_FL = 1 AND ")

            End If

            sbSql.Append(" YSN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            sbSql.Append(") ")

        Next i_Keika

        sbSql.Append(") AS A ")
        sbSql.Append("GROUP BY CD, MON_SIMYMD ")
        sbSql.Append("ORDER BY CD, MON_SIMYMD ")

        Return sbSql.ToString

    End Function

#End Region 'テーブル取得

#Region "* 推移レポートデータ調整"

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ①実績・目標行の推移調整
    '   機能説明  : 空欄をゼロにし、合計と平均を設定
    '   備考      :
    '------------------------------------------------------------------------------
    Private Sub SuiiTyousei_JissekiMokuhyo(ByRef PO_Row As DataRow)

        ' Average per report month, kept as Decimal until it is formatted.
        Dim dec_WalkKin As Decimal '月平均金額
        Dim dec_Goukei As Decimal

        '月数繰り返し
        For i_GetuIdx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            Dim str_Column As String
            '変数準備
            str_Column = "TUKI_" & CStr(i_GetuIdx + 1)

            ' DBNull (no data for the month) and empty text both become "0", so the ratio
            ' procedures and later CDec calls can always read a number.
            If IsDBNull(PO_Row.Item(str_Column)) Then
                PO_Row.Item(str_Column) = "0"
            Else
                If CStr(PO_Row.Item(str_Column)) = "" Then
                    PO_Row.Item(str_Column) = "0"
                End If
            End If

            '計更新
            dec_Goukei += CDec(PO_Row.Item(str_Column))

            ' NOT_ZERO only moves from 0 to 1 here; a row keeps 0 when every month is zero, which
            ' is what the zero-exclusion step tests.
            If CDec(PO_Row.Item(str_Column)) <> 0 Then
                'ゼロ以外のデータがある場合・・・
                PO_Row.Item("NOT_ZERO") = 1

            End If

        Next i_GetuIdx

        '合計
        PO_Row.Item("GOUKEI") = Format(dec_Goukei, "#,##0")

        '平均
        dec_WalkKin = dec_Goukei / m_Joken.SubJokenSuii.monSimYmd.Count
        ' HEIKIN is the total divided by the number of report months, passed to COM07_RoundDecimal
        ' with 0 digits and Com07_RoundKbn.Down; 1,000 over 3 months gives 333.33… before that
        ' call. An empty monSimYmd would make the Decimal division raise DivideByZeroException.
        dec_WalkKin = CDec(COM07_RoundDecimal(dec_WalkKin, 0, Com07_RoundKbn.Down, False))

        ' Written in the same "#,##0" format as the month values so the ratio procedures can read
        ' it back with CDec.
        PO_Row.Item("HEIKIN") = Format(dec_WalkKin, "#,##0")

    End Sub

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ②前年比推移調整
    '   機能説明  :
    '   備考      :
    '------------------------------------------------------------------------------
    Private Sub SuiiTyousei_Zennenhi( _
        ByRef PI_ZenRow As DataRow _
        , ByRef PI_KonRow As DataRow _
        , ByRef PO_Row As DataRow _
        )

        Dim dec_wk As Decimal
        '月数繰り返し
        For i_GetuIdx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            Dim str_Column As String

            str_Column = "TUKI_" & CStr(i_GetuIdx + 1)

            ' A previous-year month that is DBNull or 0 gives an empty cell instead of a division.
            ' Otherwise the cell is current / previous × 100, passed to COM07_RoundDecimal with 2
            ' digits and shown with a percent sign; 1,500 against 1,200 gives "125.00%".
            If IsDBNull(PI_ZenRow.Item(str_Column)) Then
                PO_Row.Item(str_Column) = ""

            ElseIf CDec(PI_ZenRow.Item(str_Column)) = 0 Then
                PO_Row.Item(str_Column) = ""

            Else

                ' PI_KonRow has to be normalized already, because a DBNull or empty current value
                ' would make CDec throw; callers therefore run SuiiTyousei_JissekiMokuhyo on both
                ' source rows first.
                dec_wk = CDec(PI_KonRow.Item(str_Column)) / CDec(PI_ZenRow.Item(str_Column)) * 100
                dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
                PO_Row.Item(str_Column) = Format(dec_wk, "#,##0.00") & "%"

            End If

        Next i_GetuIdx

        ' GOUKEI and HEIKIN get the same ratio from the source rows' totals and averages, read
        ' with CDec. A zero previous total leaves the cell empty.
        If CDec(PI_ZenRow.Item("GOUKEI")) = 0 Then
            PO_Row.Item("GOUKEI") = ""
        Else
            dec_wk = CDec(PI_KonRow.Item("GOUKEI")) / CDec(PI_ZenRow.Item("GOUKEI")) * 100
            dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
            PO_Row.Item("GOUKEI") = Format(dec_wk, "#,##0.00") & "%"
        End If

        ' Ratio of the averages; with averages of 500 and 400 it gives "125.00%".
        If CDec(PI_ZenRow.Item("HEIKIN")) = 0 Then
            PO_Row.Item("HEIKIN") = ""
        Else
            dec_wk = CDec(PI_KonRow.Item("HEIKIN")) / CDec(PI_ZenRow.Item("HEIKIN")) * 100
            dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
            PO_Row.Item("HEIKIN") = Format(dec_wk, "#,##0.00") & "%"
        End If
    End Sub

    '------------------------------------------------------------------------------
    '   @(f)
    '   機能      : ③達成率推移調整
    '   機能説明  :
    '   備考      :
    '------------------------------------------------------------------------------
    Private Sub SuiiTyousei_TasseiRitu( _
        ByRef PI_KonRow As DataRow _
        , ByRef PI_YsnRow As DataRow _
        , ByRef PO_Row As DataRow _
        )

        Dim dec_wk As Decimal
        '月数繰り返し
        For i_GetuIdx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            Dim str_Column As String

            str_Column = "TUKI_" & CStr(i_GetuIdx + 1)

            ' The target has no DBNull test; it has to be normalized already. A zero target leaves
            ' the cell empty; otherwise the cell is actual / target × 100, so 900 against 1,000
            ' gives "90.00%".
            If CDec(PI_YsnRow.Item(str_Column)) = 0 Then
                PO_Row.Item(str_Column) = ""

            Else

                dec_wk = CDec(PI_KonRow.Item(str_Column)) / CDec(PI_YsnRow.Item(str_Column)) * 100
                dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
                PO_Row.Item(str_Column) = Format(dec_wk, "#,##0.00") & "%"

            End If

        Next i_GetuIdx

        ' Achievement on the totals: actual GOUKEI over target GOUKEI, empty when the target total
        ' is 0.
        If CDec(PI_YsnRow.Item("GOUKEI")) = 0 Then
            PO_Row.Item("GOUKEI") = ""
        Else
            dec_wk = CDec(PI_KonRow.Item("GOUKEI")) / CDec(PI_YsnRow.Item("GOUKEI")) * 100
            dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
            PO_Row.Item("GOUKEI") = Format(dec_wk, "#,##0.00") & "%"
        End If

        ' Achievement on the averages, with the same rounding and percent format as the month
        ' cells.
        If CDec(PI_YsnRow.Item("HEIKIN")) = 0 Then
            PO_Row.Item("HEIKIN") = ""
        Else
            dec_wk = CDec(PI_KonRow.Item("HEIKIN")) / CDec(PI_YsnRow.Item("HEIKIN")) * 100
            dec_wk = CDec(COM07_RoundDecimal(dec_wk, 2, Com07_RoundKbn.Down, False))
            PO_Row.Item("HEIKIN") = Format(dec_wk, "#,##0.00") & "%"
        End If
    End Sub

#End Region '* 推移レポートデータ調整

End Module
