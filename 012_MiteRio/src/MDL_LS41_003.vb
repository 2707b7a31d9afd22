''' <summary>
''' Builds the data for a purchase trend table, with three rows per supplier or product: prior-year
''' amounts, current amounts and the year-on-year ratio, each with one column per closing month plus
''' a total and an average. GetData_Suii drives the sequence: GetMainList loads the item rows from
''' SQL built by MakeSql_Sirsk or MakeSql_Hin, and SetGetujiKin fills the months through GetJisseki
''' and its two query builders before deriving totals and ratios. Items with no amounts may then be
''' dropped, the table may be split per group, and AddGoukeiGyo appends total rows. All steps read
''' the shared conditions in m_Joken and report progress through m_frmSyori, and amounts are kept as
''' formatted text that later steps parse back with CDec. The code relies on the SQL ordering by
''' BNR_CD, CD, KOUMOKU_CD to keep each item's rows adjacent in the order prior-year, current,
''' ratio.
''' </summary>
Module MDL_LS41_003
    '================================================================================
    '*	機能：	仕入推移表　データを取得する
    '*
    '*	引数：　I/  Dataset
    '*		：　IO/ エラーメッセージ
    '*
    '*	戻値：　０             ：取得 ok
    '*		：マイナス     ：エラー
    '*
    '================================================================================
    Public Function GetData_Suii(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code, and only the final assignment after the last cancel check
        ' replaces it with 0, so every Exit Try below returns -255 with the reason in PO_ErrMsg.
        GetData_Suii = -255

        Try
            PO_ErrMsg = ""

            '棒グラフの初期化
            m_frmSyori.SetBarValue(1, 0, 0)

            'メイン一覧の取得
            If GetMainList(PO_ds, PO_ErrMsg) < 0 Then Exit Try

            ' Names the single result table; when a split happens below, this table is removed
            ' again once group tables exist.
            PO_ds.Tables(0).TableName = "全社"

            ' DoEvents lets the progress form process a pending cancel click before CancelClicked
            ' is read; a cancel leaves the return value at -255 with a stop message.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '月次金額の設定
            If SetGetujiKin(PO_ds.Tables(0), PO_ErrMsg) < 0 Then Exit Try

            ' Same cancel point, here after the monthly amounts, totals and ratios are filled;
            ' cancelling discards the partly built data set.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '金額がすべて0の場合は除外（項目単位）
            m_frmSyori.SetBarValue(1, 0, 0)

            ' NOT_ZERO was set by SuiiTyousei_JissekiMokuhyo during SetGetujiKin, so this filter
            ' must run after it; an item is dropped when both its prior-year and current rows
            ' still carry 0, meaning every month was zero or missing.
            If m_Joken.SubJokenSuii.Jogai_All0 = True Then

                ' intLoopCnt always points at the first row of an item's triple, and the loop
                ' stops once fewer than three rows remain from that position.
                Dim intLoopCnt As Integer = 0

                'LOOP
                Do While intLoopCnt <= PO_ds.Tables(0).Rows.Count - 3
                    '仕入実績＋前年実績
                    If CInt(PO_ds.Tables(0).Rows(intLoopCnt + 1)("NOT_ZERO")) = 0 And
                       CInt(PO_ds.Tables(0).Rows(intLoopCnt + 0)("NOT_ZERO")) = 0 Then

                        ' Removing at the same index three times deletes the whole triple because
                        ' later rows shift down; the cursor stays put so the next item is tested
                        ' at the same position, e.g. with rows 0-5 and triple 0-2 empty, old rows
                        ' 3-5 become 0-2 and are checked next.
                        For intJ As Integer = 1 To 3
                            PO_ds.Tables(0).Rows.RemoveAt(intLoopCnt)
                        Next
                    Else
                        ' A kept item moves the cursor to the next item's first row.
                        intLoopCnt += 3
                    End If

                Loop

            End If

            ' Cancel point after the zero filter; the split below has not yet run.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            'ソート種（1:分類、2:担当者、0:なし）によって他のテーブル（分類、担当者単位）を作成する
            If m_Joken.SubJokenSuii.SortType <> SuiiSortType.None Then

                ' Sentinel meaning no previous code: ten copies of one fixed character, which the
                ' first row's BNR_CD is expected not to equal, so that row opens the first group.
                Const コード_なし As String = ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06) & ChrW(&HFF06)

                Dim strBefBnrCd As String = コード_なし
                Dim strBnrNm As String = ""
                Dim tblTmp As DataTable

                ' Splits table 0 into one table per run of equal BNR_CD values; since the SQL
                ' sorts by BNR_CD first, each run is a whole group. The source table 全社 is removed
                ' afterwards only when at least one group table was added, so an empty table 0
                ' survives as the only table.
                For i As Integer = 0 To PO_ds.Tables(0).Rows.Count - 1

                    ' True at every group start, because the inner loop below leaves i on a row
                    ' with a different code.
                    If strBefBnrCd <> CStr(PO_ds.Tables(0).Rows(i)("BNR_CD")) Then

                        ' Clone copies only the schema, including the month, GOUKEI and HEIKIN
                        ' columns, so each group table starts empty.
                        tblTmp = PO_ds.Tables(0).Clone

                        strBefBnrCd = CStr(PO_ds.Tables(0).Rows(i)("BNR_CD"))
                        strBnrNm = CStr(PO_ds.Tables(0).Rows(i)("BNR_NM"))

                        ' Copies rows while the code stays the same, advancing the outer loop
                        ' index itself; the Exit While prevents reading past the last row.
                        While strBefBnrCd = CStr(PO_ds.Tables(0).Rows(i)("BNR_CD"))

                            'データテーブルコピー
                            tblTmp.ImportRow(PO_ds.Tables(0).Rows(i))

                            i = i + 1
                            If i >= PO_ds.Tables(0).Rows.Count Then Exit While

                        End While

                        ' Table names in a DataSet must be unique, so a BNR_NM already taken by
                        ' another group gets its code appended.
                        If PO_ds.Tables.Contains(strBnrNm) Then
                            ' Example: two groups both named A with codes 01 and 02 give tables A
                            ' and A(02); a group named 全社 also gets its code appended, because
                            ' that table still exists at this point.
                            strBnrNm = strBnrNm & "(" & strBefBnrCd & ")"
                        End If
                        tblTmp.TableName = strBnrNm
                        PO_ds.Tables.Add(tblTmp)
                        ' The inner loop left i on the next group's first row or past the end;
                        ' stepping back one lets Next i land on that row instead of skipping it.
                        i = i - 1

                    End If

                Next i

                '全社を削除
                If PO_ds.Tables.Count > 1 Then PO_ds.Tables.RemoveAt(0)

            End If

            ' Cancel point after the optional split, before totals are appended.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '合計行
            If PO_ds.Tables(0).Rows.Count <> 0 Then

                ' Runs only when table 0 has rows, because AddGoukeiGyo copies its first three
                ' rows as templates; after a split, table 0 is the first group table.
                If AddGoukeiGyo(PO_ds, PO_ErrMsg) < 0 Then Exit Try

            End If

            ' Last cancel point; passing it is the only way to reach the success code.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            GetData_Suii = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is the current method, so the message adds this
            ' module's type and method name after the exception text; the other functions use the
            ' same pattern to name themselves.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With
        End Try

    End Function

    '-----------------------------------------------------------------------------
    '	機能：	メイン一覧の取得
    '	引数：　IO/ データセット
    '		：　IO/ エラーメッセージ
    '	戻値：　0:正常、マイナス:エラー
    '-----------------------------------------------------------------------------
    Private Function GetMainList(ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String = ""
        Dim ERR_ As Com01Def.Com01Err
        GetMainList = -255

        Try

            PO_ErrMsg = ""

            ' The aggregation target picks the builder, and with it whether CD holds supplier or
            ' product codes, which GetJisseki later matches against the amount query.
            Select Case m_Joken.Syukei

                Case SyukeiTaisyo.Sirsk

                    strSQL = MakeSql_Sirsk()

                Case SyukeiTaisyo.Hin

                    strSQL = MakeSql_Hin()

            End Select

            ' Fills PO_ds with one table whose rows come in triples per item, ordered by BNR_CD,
            ' CD, KOUMOKU_CD, with NOT_ZERO at 0 and no amounts yet.
            ERR_ = gcnnMain.ExecuteAdapter(strSQL, PO_ds, "")

            If ERR_ < 0 Then
                PO_ErrMsg = "コード、略名などの取得に失敗しました"
                GoTo Ext
            ElseIf ERR_ = Com01Def.Com01Err.Inv Then
                GetMainList = 0
                GoTo Ext
            End If

            With PO_ds.Tables(0)

                ' Adds one text column per closing month, TUKI_1 to TUKI_n with n =
                ' monSimYmd.Count (12 months give TUKI_1 to TUKI_12); amounts are stored as
                ' formatted strings, so later sums parse them back with CDec.
                For i As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    .Columns.Add(New DataColumn("TUKI_" & CStr(i + 1), Type.GetType("System.String")))
                Next

                ' GOUKEI and HEIKIN hold the row total and the average, or percentage text on a
                ' ratio row.
                .Columns.Add(New DataColumn("GOUKEI", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("HEIKIN", Type.GetType("System.String")))

            End With

            GetMainList = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With
        End Try

Ext:
    End Function

    '-----------------------------------------------------------------------------
    '	機能：	各項目　月次金額の設定
    '	引数：　I/  メインテーブル
    '		：　IO/ エラーメッセージ
    '	戻値：　0:正常、マイナス:エラー
    '-----------------------------------------------------------------------------
    Private Function SetGetujiKin(ByRef PO_MainTbl As DataTable, _
                                  ByRef PO_ErrMsg As String) As Integer

        SetGetujiKin = -255   'エラー

        Try

            ' DataTable.Select returns the table's own rows, so GetJisseki writes month amounts
            ' straight into the current-year rows and then the prior-year rows; ratio rows get no
            ' amounts here.
            PO_ErrMsg = ""

            '仕入実績取得
            If GetJisseki(Suii_DataType.KonSir, _
                          PO_MainTbl.Select("KOUMOKU_CD = " & "'" & CStr(Suii_KoumokuType.KonJisseki) & "'"), _
                          PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '前年実績取得
            If GetJisseki(Suii_DataType.ZenSir, _
                          PO_MainTbl.Select("KOUMOKU_CD = " & "'" & CStr(Suii_KoumokuType.ZenJisseki) & "'"), _
                          PO_ErrMsg) < 0 Then
                Exit Try
            End If

            ' One pass in table order: each item's prior-year and current rows precede its ratio
            ' row, so their blanks are zeroed and their GOUKEI and HEIKIN are computed before the
            ' ratio row reads them.
            For intRowCnt As Integer = 0 To PO_MainTbl.Rows.Count - 1

                Dim Koumoku_Type As Suii_KoumokuType = CType(CInt(PO_MainTbl.Rows(intRowCnt)("KOUMOKU_CD")), Suii_KoumokuType)

                Select Case Koumoku_Type

                    Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki
                        '推移表調整　各項目
                        SuiiTyousei_JissekiMokuhyo(PO_MainTbl.Rows(intRowCnt))

                    ' intRowCnt - 2 and intRowCnt - 1 are this item's prior-year and current rows;
                    ' this indexing relies on the triple ordering from the SQL.
                    Case Suii_KoumokuType.ZennenHi
                        '推移表調整　前年費
                        SuiiTyousei_Zennenhi(PO_MainTbl.Rows(intRowCnt - 2), _
                                            PO_MainTbl.Rows(intRowCnt - 1), _
                                            PO_MainTbl.Rows(intRowCnt))

                        '未対象
                    Case Else
                        ' Any other item code is left untouched.
                        Continue For

                End Select

            Next intRowCnt

            SetGetujiKin = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With
        End Try

    End Function

    '-----------------------------------------------------------------------------
    '	機能：	合計行の追加
    '	引数：　IO/ データセット
    '		：　IO/ エラーメッセージ
    '	戻値：　0:正常、マイナス:エラー
    '-----------------------------------------------------------------------------
    Private Function AddGoukeiGyo(ByRef PO_ds As DataSet, _
                                  ByRef PO_ErrMsg As String) As Integer

        'ソート種（1:分類、2:担当者単位）の会社計　格納テーブル
        Dim tbl_gokeikaisya As DataTable

        AddGoukeiGyo = -255   'エラー

        Try

            PO_ErrMsg = ""

            '各項目計の格納テーブル
            Dim tblKoumokuGokei As DataTable = PO_ds.Tables(0).Clone

            ' The company table starts empty with table 0's schema and collects the total rows of
            ' every group table.
            tbl_gokeikaisya = PO_ds.Tables(0).Clone

            ' Takes table 0's first three rows, one per item type in triple order, as templates
            ' for the total rows; CD is replaced with a fixed filler so the totals do not carry
            ' the template item's code.
            For intIdx As Integer = 0 To 3 - 1
                tblKoumokuGokei.ImportRow(PO_ds.Tables(0).Rows(intIdx))
                tblKoumokuGokei.Rows(intIdx)("CD") = ChrW(&H3000) & ChrW(&H3000)
            Next

            Dim gokeiKingaku() As Decimal

            ' Works on every table in the set: the single 全社 table, or each group table after a
            ' split. For each one, the three template rows are refilled with that table's sums and
            ' appended to it.
            For intTableCnt As Integer = 0 To PO_ds.Tables.Count - 1

                For intRowCnt As Integer = 0 To tblKoumokuGokei.Rows.Count - 1

                    Dim Koumoku_Type As Suii_KoumokuType = CType(CInt(tblKoumokuGokei.Rows(intRowCnt)("KOUMOKU_CD")), Suii_KoumokuType)
                    ' ReDim gives a fresh zeroed array of monSimYmd.Count + 1 elements for each
                    ' type, so sums never carry over between types or tables; only indexes 0 to
                    ' Count - 1 are used.
                    ReDim gokeiKingaku(m_Joken.SubJokenSuii.monSimYmd.Count)

                    Select Case Koumoku_Type

                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki

                            ' This runs before the current table's total rows are imported, so
                            ' earlier totals are never summed again.
                            Dim aryDtRow() As DataRow = PO_ds.Tables(intTableCnt).Select("KOUMOKU_CD = " & "'" & CStr(Koumoku_Type) & "'")
                            Dim strCol As String

                            For alldtIDX As Integer = 0 To aryDtRow.Length - 1
                                '月別
                                For iIDX As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                    strCol = "TUKI_" & CStr(iIDX + 1)
                                    ' CDec parses the formatted text back: for example '1,200' and
                                    ' '300' in month 1 sum to 1500, written below as '1,500'.
                                    gokeiKingaku(iIDX) += CDec(aryDtRow(alldtIDX)(strCol))
                                Next iIDX
                            Next alldtIDX

                            '月別
                            For iIDX As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                strCol = "TUKI_" & CStr(iIDX + 1)
                                ' Sums use the same '#,##0' text as item rows; the per-item
                                ' routine called next fills GOUKEI, HEIKIN and NOT_ZERO from them.
                                tblKoumokuGokei.Rows(intRowCnt)(strCol) = Format(gokeiKingaku(iIDX), "#,##0")
                            Next iIDX

                            '推移表調整　各項目
                            SuiiTyousei_JissekiMokuhyo(tblKoumokuGokei.Rows(intRowCnt))

                            Continue For

                        ' The ratio total is derived from the two total rows just computed above
                        ' it, not by summing item ratios.
                        Case Suii_KoumokuType.ZennenHi
                            '推移表調整　前年費
                            SuiiTyousei_Zennenhi(tblKoumokuGokei.Rows(intRowCnt - 2), _
                                                 tblKoumokuGokei.Rows(intRowCnt - 1), _
                                                 tblKoumokuGokei.Rows(intRowCnt))

                            Continue For

                        Case Else

                            Continue For

                    End Select

                Next intRowCnt

                '項目別金額合計をマージする
                For intLoopCnt As Integer = 0 To tblKoumokuGokei.Rows.Count - 1
                    ' Labels each total row with its table's group, taken from the table's first
                    ' row; a group named X gets RM X計. When SortType is None, the SQL gives BNR_CD
                    ' and BNR_NM as empty strings.
                    tblKoumokuGokei.Rows(intLoopCnt)("BNR_CD") = CStr(PO_ds.Tables(intTableCnt).Rows(0)("BNR_CD"))
                    tblKoumokuGokei.Rows(intLoopCnt)("BNR_NM") = CStr(PO_ds.Tables(intTableCnt).Rows(0)("BNR_NM"))
                    tblKoumokuGokei.Rows(intLoopCnt)("RM") = CStr(PO_ds.Tables(intTableCnt).Rows(0)("BNR_NM")) & "計"
                    ' ImportRow appends a copy, so the template rows stay in tblKoumokuGokei and
                    ' are overwritten for the next table.
                    PO_ds.Tables(intTableCnt).ImportRow(tblKoumokuGokei.Rows(intLoopCnt))

                    'ソート種（1:分類、2:担当者単位）の場合は、会社計（金額合計格納テーブル）へデータをコピー
                    If m_Joken.SubJokenSuii.SortType <> SuiiSortType.None Then
                        ' Collects one total triple per group table for the company table.
                        tbl_gokeikaisya.ImportRow(tblKoumokuGokei.Rows(intLoopCnt))
                    End If


                Next intLoopCnt

            Next intTableCnt

            'ソート種（1:分類、2:担当者単位）の場合は、会社計を追加
            If m_Joken.SubJokenSuii.SortType <> SuiiSortType.None Then

                ' Moves each group's code into CD and relabels BNR_CD as 会社計, so each group total
                ' appears as an item row in the company table; BNR_NM gets a single filler
                ' character.
                For i As Integer = 0 To tbl_gokeikaisya.Rows.Count - 1
                    tbl_gokeikaisya.Rows(i)("CD") = tbl_gokeikaisya.Rows(i)("BNR_CD")
                    tbl_gokeikaisya.Rows(i)("BNR_CD") = "会社計"
                    tbl_gokeikaisya.Rows(i)("BNR_NM") = ChrW(&H3000)
                Next i

                Dim aryDtRow() As DataRow
                Dim strCol As String

                ' Second summation, over the group totals collected in tbl_gokeikaisya, producing
                ' the grand total; the template rows are reused once more.
                For intRowCnt As Integer = 0 To tblKoumokuGokei.Rows.Count - 1

                    Dim Koumoku_Type As Suii_KoumokuType = CType(CInt(tblKoumokuGokei.Rows(intRowCnt)("KOUMOKU_CD")), Suii_KoumokuType)
                    ReDim gokeiKingaku(m_Joken.SubJokenSuii.monSimYmd.Count)

                    Select Case Koumoku_Type

                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki

                            ' At this point the table holds only group total rows, because the
                            ' grand total rows are imported after this loop.
                            aryDtRow = tbl_gokeikaisya.Select("KOUMOKU_CD = " & "'" & CStr(Koumoku_Type) & "'")

                            For alldtIDX As Integer = 0 To aryDtRow.Length - 1
                                '月別
                                For iIDX As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                    strCol = "TUKI_" & CStr(iIDX + 1)
                                    gokeiKingaku(iIDX) += CDec(aryDtRow(alldtIDX)(strCol))
                                Next iIDX
                            Next alldtIDX

                            '月別
                            For iIDX As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                strCol = "TUKI_" & CStr(iIDX + 1)
                                tblKoumokuGokei.Rows(intRowCnt)(strCol) = Format(gokeiKingaku(iIDX), "#,##0")
                            Next iIDX

                            '推移表調整　各項目
                            SuiiTyousei_JissekiMokuhyo(tblKoumokuGokei.Rows(intRowCnt))

                            Continue For

                        ' As above, the grand ratio comes from the grand prior-year and current
                        ' totals just filled.
                        Case Suii_KoumokuType.ZennenHi
                            '推移表調整　前年費
                            SuiiTyousei_Zennenhi(tblKoumokuGokei.Rows(intRowCnt - 2), _
                                                 tblKoumokuGokei.Rows(intRowCnt - 1), _
                                                 tblKoumokuGokei.Rows(intRowCnt))

                            Continue For

                        Case Else

                            Continue For

                    End Select

                Next intRowCnt

                For intLoopCnt As Integer = 0 To tblKoumokuGokei.Rows.Count - 1

                    ' Row 0 was relabelled above, so the grand total rows get BNR_CD 会社計, the
                    ' filler name, and RM 全社計.
                    tblKoumokuGokei.Rows(intLoopCnt)("BNR_CD") = CStr(tbl_gokeikaisya.Rows(0)("BNR_CD"))
                    tblKoumokuGokei.Rows(intLoopCnt)("BNR_NM") = CStr(tbl_gokeikaisya.Rows(0)("BNR_NM"))
                    tblKoumokuGokei.Rows(intLoopCnt)("RM") = "全社計"
                    tbl_gokeikaisya.ImportRow(tblKoumokuGokei.Rows(intLoopCnt))

                Next intLoopCnt

                '会社計テーブルをデータセットに追加する
                tbl_gokeikaisya.TableName = "会社計"
                ' Added after the group tables, the company table holds three rows per group
                ' followed by the grand total triple.
                PO_ds.Tables.Add(tbl_gokeikaisya)

            End If

            AddGoukeiGyo = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With
        End Try

    End Function

    '-----------------------------------------------------------------------------
    '	機能：	メイン取得用
    '	引数：　なし
    '	戻値：　SQL文
    '-----------------------------------------------------------------------------
    Private Function MakeSql_Sirsk() As String

        Dim bufSQL As New System.Text.StringBuilder
        Dim bufSQL_Union As New System.Text.StringBuilder

        bufSQL.Length = 0
        bufSQL.AppendLine("SELECT * FROM (")

        bufSQL_Union.Length = 0

        ' Emits one SELECT per item type from ZenJisseki through ZennenHi, joined by UNION, so
        ' every supplier that passes the filters yields one row per type.
        For i As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.ZennenHi

            If bufSQL_Union.Length <> 0 Then bufSQL_Union.AppendLine(" UNION ")

            bufSQL_Union.AppendLine("(SELECT ")
            bufSQL_Union.AppendLine(" 0 AS NOT_ZERO, ")

            ' BNR_CD and BNR_NM drive the later split: supplier classification 1 for SirBnr, the
            ' M29_TANTO entry for EIG_TNT_CD for SirTan, and empty strings otherwise, which puts
            ' every row in one group.
            Select Case m_Joken.SubJokenSuii.SortType

                Case SuiiSortType.SirBnr
                    bufSQL_Union.AppendLine(" M.SIRSK_BNR_CD1 AS BNR_CD, ")
                    ' IsNull supplies a fixed filler character when the LEFT JOIN finds no master
                    ' row, so BNR_NM is never NULL for the later CStr and table naming.
                    bufSQL_Union.AppendLine(" IsNull(BNR.SIRSK_BNR_NM, '" & ChrW(&H3000) & "') AS BNR_NM, ")

                Case SuiiSortType.SirTan
                    bufSQL_Union.AppendLine(" M.EIG_TNT_CD AS BNR_CD, ")
                    bufSQL_Union.AppendLine(" IsNull(BNR.TAN_RM, '" & ChrW(&H3000) & "') AS BNR_NM, ")

                Case Else
                    bufSQL_Union.AppendLine(" '' AS BNR_CD, ")
                    bufSQL_Union.AppendLine(" '' AS BNR_NM, ")

            End Select

            bufSQL_Union.AppendLine(" M.SIRSK_CD AS CD, ")
            bufSQL_Union.AppendLine(" M.SIRSK_RM AS RM, ")
            bufSQL_Union.AppendLine(" '仕入' AS SIR_NM, ")

            ' CStr of the enum yields its numeric value, so KOUMOKU_CD is a numeric literal that
            ' the rest of the module reads back with CInt.
            bufSQL_Union.AppendLine(CStr(i) & " AS KOUMOKU_CD, ")

            Select Case i

                Case Suii_KoumokuType.ZenJisseki
                    bufSQL_Union.AppendLine("'前年実績' AS KOUMOKU_NM ")

                Case Suii_KoumokuType.KonJisseki
                    bufSQL_Union.AppendLine("'仕入実績' AS KOUMOKU_NM ")

                Case Suii_KoumokuType.ZennenHi
                    bufSQL_Union.AppendLine("'前年比' AS KOUMOKU_NM ")

            End Select

            bufSQL_Union.AppendLine("FROM ")
            bufSQL_Union.AppendLine(" M42_SIRSK AS M ")

            Select Case m_Joken.SubJokenSuii.SortType

                Case SuiiSortType.SirBnr
                    ' LEFT JOIN so suppliers without a matching classification or person record
                    ' are still listed.
                    bufSQL_Union.AppendLine("LEFT JOIN M41_SIRSK_BNR AS BNR ON " & _
                                            " BNR.SIRSK_BNR_KBN = '1' AND BNR.SIRSK_BNR_CD = M.SIRSK_BNR_CD1 AND BNR.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

                Case SuiiSortType.SirTan
                    bufSQL_Union.AppendLine("LEFT JOIN M29_TANTO AS BNR ON " & _
                                            " BNR.TAN_CD = M.EIG_TNT_CD AND BNR.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            End Select

            ' Each optional filter ends in AND and the company condition always closes the WHERE,
            ' so filters can be combined freely without tracking which comes first.
            bufSQL_Union.AppendLine("WHERE ")

            If m_Joken.SirskBnrCd1 <> "" Then
                bufSQL_Union.AppendLine(" M.SIRSK_BNR_CD1 ='" & SqlStr(m_Joken.SirskBnrCd1) & "' AND ")
            End If

            If m_Joken.SubJokenSuii.SirTanCd <> "" Then
                bufSQL_Union.AppendLine(" M.EIG_TNT_CD ='" & SqlStr(m_Joken.SubJokenSuii.SirTanCd) & "' AND ")
            End If

            ' With Jisya set to Nasi, suppliers whose SIRSK_SYUBETU is '1' are left out; the
            ' amount query applies the same condition.
            If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
                bufSQL_Union.AppendLine(" M.SIRSK_SYUBETU <> '1' AND ")
            End If

            bufSQL_Union.AppendLine(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            bufSQL_Union.AppendLine(") ")

        Next i

        bufSQL.AppendLine(bufSQL_Union.ToString())

        bufSQL.AppendLine(") AS A ")
        ' Later steps depend on this ordering: BNR_CD groups the split, and each item's three rows
        ' sit together in KOUMOKU_CD order.
        bufSQL.AppendLine("ORDER BY BNR_CD ASC, CD ASC, KOUMOKU_CD ASC ")

        MakeSql_Sirsk = bufSQL.ToString()

    End Function

    '-----------------------------------------------------------------------------
    '	機能：	メイン取得用
    '	引数：　なし
    '	戻値：　SQL文
    '-----------------------------------------------------------------------------
    Private Function MakeSql_Hin() As String

        Dim bufSQL As New System.Text.StringBuilder
        Dim bufSQL_Union As New System.Text.StringBuilder

        bufSQL.Length = 0
        bufSQL.AppendLine("SELECT * FROM (")

        bufSQL_Union.Length = 0

        ' Same triple-per-item shape as MakeSql_Sirsk, but over products in M52_HIN.
        For i As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.ZennenHi

            If bufSQL_Union.Length <> 0 Then bufSQL_Union.AppendLine(" UNION ")

            bufSQL_Union.AppendLine("(SELECT ")
            bufSQL_Union.AppendLine(" 0 AS NOT_ZERO, ")

            ' Only HinBnr produces groups, from product classification 1; any other SortType,
            ' including the supplier ones, leaves BNR_CD empty, so a split yields a single table.
            Select Case m_Joken.SubJokenSuii.SortType

                Case SuiiSortType.HinBnr
                    bufSQL_Union.AppendLine(" M.HIN_BNR_CD1 AS BNR_CD, ")
                    bufSQL_Union.AppendLine(" IsNull(BNR1.HIN_BNR_NM, '" & ChrW(&H3000) & "') AS BNR_NM, ")


                Case Else
                    bufSQL_Union.AppendLine(" '' AS BNR_CD, ")
                    bufSQL_Union.AppendLine(" '' AS BNR_NM, ")

            End Select

            bufSQL_Union.AppendLine(" M.HIN_CD AS CD, ")
            bufSQL_Union.AppendLine(" M.HIN_RM AS RM, ")
            bufSQL_Union.AppendLine(" '仕入' AS SIR_NM, ")

            bufSQL_Union.AppendLine(CStr(i) & " AS KOUMOKU_CD, ")

            Select Case i

                Case Suii_KoumokuType.ZenJisseki
                    bufSQL_Union.AppendLine("'前年実績' AS KOUMOKU_NM ")

                Case Suii_KoumokuType.KonJisseki
                    bufSQL_Union.AppendLine("'仕入実績' AS KOUMOKU_NM ")

                Case Suii_KoumokuType.ZennenHi
                    bufSQL_Union.AppendLine("'前年比' AS KOUMOKU_NM ")

            End Select

            bufSQL_Union.AppendLine("FROM ")
            bufSQL_Union.AppendLine(" M52_HIN AS M ")

            Select Case m_Joken.SubJokenSuii.SortType

                Case SuiiSortType.HinBnr
                    bufSQL_Union.AppendLine("LEFT JOIN M51_HIN_BNR AS BNR1 ON " & _
                                            " BNR1.HIN_BNR_KBN = '1' AND BNR1.HIN_BNR_CD = M.HIN_BNR_CD1 AND BNR1.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            End Select

            bufSQL_Union.AppendLine("WHERE ")

            ' Only the product classification and the company code filter the product list; the
            ' person and Jisya conditions appear only in the amount query, so listed products can
            ' end up with no amounts.
            If m_Joken.HinBnrCd1 <> "" Then
                bufSQL_Union.AppendLine(" M.HIN_BNR_CD1 ='" & SqlStr(m_Joken.HinBnrCd1) & "' AND ")
            End If

            bufSQL_Union.AppendLine(" M.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            bufSQL_Union.AppendLine(") ")

        Next i

        bufSQL.AppendLine(bufSQL_Union.ToString())

        bufSQL.AppendLine(") AS A ")
        bufSQL.AppendLine("ORDER BY BNR_CD ASC, CD ASC, KOUMOKU_CD ASC ")

        MakeSql_Hin = bufSQL.ToString()

    End Function


    '-----------------------------------------------------------------------------
    '	機能：	実績の取得
    '	引数：　I/  　　データ種別（0:当月、1:前月）
    '		：　IO/ 対象集計行
    '		：　IO/ エラーメッセージ
    '	戻値：　0:正常、マイナス:異常
    '-----------------------------------------------------------------------------
    Private Function GetJisseki(ByVal PI_DataType As Suii_DataType, _
                                 ByRef PO_MainRows() As DataRow, _
                                 ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As String = ""
        Dim ds As DataSet = Nothing
        Dim strCD As String
        Dim strTuki As String
        Dim intRet As Integer

        GetJisseki = -255

        Try

            PO_ErrMsg = ""

            ' No rows of this type means nothing to fill, and this counts as success.
            If PO_MainRows.Length = 0 Then
                GetJisseki = 0
                Exit Try
            End If

            Dim SetTuki_FR As String
            Dim SetTuki_TO As String

            ' The query range runs from the first to the last entry of the chosen closing-date
            ' list, so each list is taken to be in ascending order; an empty list makes Item(0)
            ' throw, and the catch reports it.
            If PI_DataType = Suii_DataType.KonSir Then

                SetTuki_FR = CStr(m_Joken.SubJokenSuii.monSimYmd.Item(0))
                SetTuki_TO = CStr(m_Joken.SubJokenSuii.monSimYmd.Item(m_Joken.SubJokenSuii.monSimYmd.Count - 1))
            Else
                SetTuki_FR = CStr(m_Joken.SubJokenSuii.zenSimYmd.Item(0))
                SetTuki_TO = CStr(m_Joken.SubJokenSuii.zenSimYmd.Item(m_Joken.SubJokenSuii.zenSimYmd.Count - 1))
            End If

            '仕入
            Select Case m_Joken.Syukei

                Case SyukeiTaisyo.Sirsk

                    strSQL = MakeSqlJisseki_Sirsk(PI_DataType, SetTuki_FR, SetTuki_TO)

                Case SyukeiTaisyo.Hin

                    strSQL = MakeSqlJisseki_Hin(PI_DataType, SetTuki_FR, SetTuki_TO)

            End Select


            ds = New DataSet()

            ' The result has one row per code and closing month, with the summed amount in KIN.
            intRet = gcnnMain.ExecuteAdapter(strSQL, ds, "")

            If intRet < 0 Then
                PO_ErrMsg = "実績の取得に失敗しました(" & CStr(PI_DataType) & ")"
                Exit Try
            End If

            '月次金額　格納
            For intRow As Integer = 0 To PO_MainRows.Length - 1

                strCD = CStr(PO_MainRows(intRow)("CD"))

                ' The filter runs on the in-memory result, so each main row picks up only its own
                ' code's monthly sums.
                Dim aryJisseki() As DataRow = ds.Tables(0).Select("CD = '" & strCD & "'")

                ' Month index n fills TUKI_(n+1); prior-year data uses the n-th entry of
                ' zenSimYmd, so that list needs at least as many entries as monSimYmd.
                For intCntTuki As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1 '1～24回分だけ

                    '月度選択
                    If PI_DataType = Suii_DataType.KonSir Then
                        strTuki = CStr(m_Joken.SubJokenSuii.monSimYmd.Item(intCntTuki))
                    Else
                        strTuki = CStr(m_Joken.SubJokenSuii.zenSimYmd.Item(intCntTuki))
                    End If

                    For j As Integer = 0 To aryJisseki.Length - 1

                        ' Closing dates are compared as strings; a month with no purchases finds
                        ' no row, and its cell stays empty until SuiiTyousei_JissekiMokuhyo sets
                        ' it to 0.
                        If CStr(aryJisseki(j).Item("MON_SIMYMD")) = strTuki Then
                            PO_MainRows(intRow)("TUKI_" & CStr(intCntTuki + 1)) = Format(CDec(aryJisseki(j).Item("KIN")), "#,##0")
                            Exit For
                        End If

                    Next j

                Next intCntTuki

            Next intRow

            ' Disposed here on success; the Finally block disposes it only when an error or early
            ' exit left it set.
            ds.Dispose()
            ds = Nothing

            GetJisseki = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & .GetMethod().ReflectedType.ToString() & vbNewLine & .GetMethod().Name
            End With
        Finally
            If ds Is Nothing = False Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try

    End Function

    '-----------------------------------------------------------------------------
    '	機能：	データ取得用
    '	引数：　I/  　　データ種別（0:当月、1:前月）
    '		：　I/  月次締日（自）
    '		：　I/  月次締日（至）
    '	戻値：　SQL文
    '-----------------------------------------------------------------------------
    Private Function MakeSqlJisseki_Sirsk(ByVal PI_DataType As Suii_DataType, _
                                    ByVal PI_MonSimYmdFr As String, _
                                    ByVal PI_MonSimYmdTo As String) As String

        Dim bufSQL As New System.Text.StringBuilder

        bufSQL.Length = 0

        ' Sums SB.ZEIOFF per supplier and closing month over purchase header and detail rows,
        ' grouped by SH.SIRSK_CD and SH.MON_SIMYMD.
        bufSQL.AppendLine(" SELECT ")
        bufSQL.AppendLine(" SH.SIRSK_CD AS CD, ")
        bufSQL.AppendLine(" SH.MON_SIMYMD, ")
        bufSQL.AppendLine(" SUM(SB.ZEIOFF) AS KIN, ")
        bufSQL.AppendLine(" '" & SqlStr(gstrInpMan) & "' ")

        bufSQL.AppendLine("FROM ")
        bufSQL.AppendLine(" D31_SIR_HD AS SH ")
        bufSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        bufSQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        ' Detail rows whose slip type has ZEIDEN_FL = 1 are excluded through this inner join
        ' condition.
        bufSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        bufSQL.AppendLine(" DN.ZEIDEN_FL <> 1 AND ")
        bufSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        ' The supplier master join serves the classification, person and Jisya filters; a header
        ' without a master row is dropped from the sums.
        bufSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        bufSQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        'WHERE 
        bufSQL.AppendLine("WHERE")
        ' Only headers with KEIJO_FL = 1 count.
        bufSQL.AppendLine(" SH.KEIJO_FL = 1 AND ")

        ' BETWEEN on the closing-date strings is inclusive at both ends, covering the first
        ' through the last entry of the chosen list.
        bufSQL.AppendLine(" (SH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")

        '伝票事業所(入力がある場合）
        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then
            bufSQL.Append(" SH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")
        End If

        If m_Joken.SirskBnrCd1 <> "" Then
            bufSQL.AppendLine(" SK.SIRSK_BNR_CD1 = '" & SqlStr(m_Joken.SirskBnrCd1) & "' AND ")
        End If

        If m_Joken.SubJokenSuii.SirTanCd <> "" Then
            bufSQL.AppendLine(" SK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.SirTanCd) & "' AND ")
        End If

        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            bufSQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND ")

        End If

        ' As in the item query, the trailing company condition closes the chain of ANDs.
        bufSQL.AppendLine(" SH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        bufSQL.AppendLine(" GROUP BY SH.SIRSK_CD, SH.MON_SIMYMD ")

        MakeSqlJisseki_Sirsk = bufSQL.ToString()

    End Function


    '-----------------------------------------------------------------------------
    '	機能：	データ取得用
    '	引数：　I/  　　データ種別（0:当月、1:前月）
    '		：　I/  月次締日（自）
    '		：　I/  月次締日（至）
    '	戻値：　SQL文
    '-----------------------------------------------------------------------------
    Private Function MakeSqlJisseki_Hin(ByVal PI_DataType As Suii_DataType, _
                                        ByVal PI_MonSimYmdFr As String, _
                                        ByVal PI_MonSimYmdTo As String) As String

        Dim bufSQL As New System.Text.StringBuilder

        bufSQL.Length = 0

        ' Same sums as MakeSqlJisseki_Sirsk, but keyed by the detail row's product code, so CD
        ' matches the product codes from MakeSql_Hin.
        bufSQL.AppendLine(" SELECT ")
        bufSQL.AppendLine(" SB.HIN_CD AS CD, ")
        bufSQL.AppendLine(" SH.MON_SIMYMD, ")
        bufSQL.AppendLine(" SUM(SB.ZEIOFF) AS KIN, ")
        bufSQL.AppendLine(" '" & SqlStr(gstrInpMan) & "' ")

        bufSQL.AppendLine("FROM ")
        bufSQL.AppendLine(" D31_SIR_HD AS SH ")
        bufSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
        bufSQL.AppendLine(" SB.DATA_NO = SH.DATA_NO AND SB.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
        bufSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        bufSQL.AppendLine(" DN.ZEIDEN_FL <> 1 AND ")
        bufSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        ' The product master join serves the HIN_BNR_CD1 filter, and the supplier master join the
        ' person and Jisya filters.
        bufSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        bufSQL.AppendLine(" HN.HIN_CD = SB.HIN_CD AND HN.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        bufSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON ")
        bufSQL.AppendLine(" SK.SIRSK_CD = SH.SIRSK_CD AND SK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        'WHERE 
        bufSQL.AppendLine("WHERE")
        bufSQL.AppendLine(" SH.KEIJO_FL = 1 AND ")

        '条件
        bufSQL.AppendLine(" (SH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")

        '伝票事業所(入力がある場合）
        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then
            bufSQL.Append(" SH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")
        End If


        '仕入・品
        If m_Joken.HinBnrCd1 <> "" Then
            bufSQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlStr(m_Joken.HinBnrCd1) & "' AND ")
        End If
        '仕入・先
        If m_Joken.SubJokenSuii.SirTanCd <> "" Then
            bufSQL.AppendLine(" SK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.SirTanCd) & "' AND ")
        End If


        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            bufSQL.AppendLine(" SK.SIRSK_SYUBETU <> '1' AND ")
        End If

        bufSQL.AppendLine(" SH.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

        bufSQL.AppendLine(" GROUP BY SB.HIN_CD, SH.MON_SIMYMD ")

        MakeSqlJisseki_Hin = bufSQL.ToString()

    End Function


    '-----------------------------------------------------------------------------
    '	機能：	推移表調整　各項目
    '	引数：　IO/  項目データ行
    '	戻値：　なし
    '	備考：　1:ブランクの場合0を
    '		：　2:データが存在し、合計値が0でない場合、フラグを立てる
    '-----------------------------------------------------------------------------
    Private Sub SuiiTyousei_JissekiMokuhyo(ByRef PO_Row As DataRow)

        Dim tanka As Decimal
        Dim gokei As Decimal = 0
        Dim strCol As String

        ' Turns missing or blank months into '0' so that later CDec calls on this row, including
        ' those in SuiiTyousei_Zennenhi and AddGoukeiGyo, never meet an empty cell.
        For i As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1     '1～24回分だけ

            strCol = "TUKI_" & CStr(i + 1)

            If IsDBNull(PO_Row(strCol)) = True Then
                PO_Row(strCol) = "0"
            Else
                If CStr(PO_Row(strCol)) = "" Then
                    PO_Row(strCol) = "0"
                End If
            End If

            gokei += CDec(PO_Row(strCol))

            'データがあるフラグ（0以外に指定）
            If CDec(PO_Row(strCol)) <> 0 Then
                ' NOT_ZERO is only ever set to 1 here, never back to 0, so a row keeps the flag
                ' once any month is nonzero.
                PO_Row("NOT_ZERO") = 1
            End If

        Next

        PO_Row("GOUKEI") = Format(gokei, "#,##0")

        ' The average divides by every month, including zero months, and is rounded in Down mode
        ' to whole units: 1,000 over 12 months is 83.33 and becomes 83. With an empty month list
        ' the Decimal division throws.
        tanka = gokei / m_Joken.SubJokenSuii.monSimYmd.Count
        tanka = COM07_RoundDecimal(tanka, 0, Com07_RoundKbn.Down, False)

        PO_Row("HEIKIN") = Format(tanka, "#,##0")

    End Sub

    '-----------------------------------------------------------------------------
    '	機能：	推移表調整　前年費
    '	引数：　I/  　前年実績行
    '		：　I/  　仕入実績行
    '		：　IO/  　前年比行
    '	戻値：　なし
    '	備考：　1:前年実績が0の場合は、ブランク
    '-----------------------------------------------------------------------------
    Private Sub SuiiTyousei_Zennenhi(ByRef PI_ZenRow As DataRow, _
                                     ByRef PI_KonRow As DataRow, _
                                     ByRef PO_Row As DataRow)

        Dim Wari As Decimal
        Dim strCol As String

        ' Expects both input rows to have gone through SuiiTyousei_JissekiMokuhyo already, so
        ' their months, GOUKEI and HEIKIN are numeric text.
        For i As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1     '1～24回分だけ

            strCol = "TUKI_" & CStr(i + 1)

            If IsDBNull(PI_ZenRow(strCol)) = True Then
                PO_Row(strCol) = ""
            Else
                ' A zero prior-year month gives a blank cell instead of dividing by zero.
                If CDec(PI_ZenRow(strCol)) = 0 Then
                    PO_Row(strCol) = ""
                Else

                    'まず計算
                    Wari = CDec(PI_KonRow(strCol)) / CDec(PI_ZenRow(strCol)) * 100
                    ' Current over prior times 100, cut to two decimals in Down mode: 1,500
                    ' against 1,200 gives 125, printed as '125.00%'.
                    Wari = COM07_RoundDecimal(Wari, 2, Com07_RoundKbn.Down, False)   '2 は小数第二位
                    PO_Row(strCol) = Format(Wari, "#,##0.00") & "%"

                End If
            End If

        Next

        '合計
        If CDec(PI_ZenRow("GOUKEI")) = 0 Then
            PO_Row("GOUKEI") = ""
        Else
            Wari = CDec(PI_KonRow("GOUKEI")) / CDec(PI_ZenRow("GOUKEI")) * 100
            Wari = COM07_RoundDecimal(Wari, 2, Com07_RoundKbn.Down, False)   '2 は小数第二位
            PO_Row("GOUKEI") = Format(Wari, "#,##0.00") & "%"

        End If

        If CDec(PI_ZenRow("HEIKIN")) = 0 Then
            PO_Row("HEIKIN") = ""
        Else
            Wari = CDec(PI_KonRow("HEIKIN")) / CDec(PI_ZenRow("HEIKIN")) * 100
            Wari = COM07_RoundDecimal(Wari, 2, Com07_RoundKbn.Down, False)   '2 は小数第二位
            PO_Row("HEIKIN") = Format(Wari, "#,##0.00") & "%"

        End If

    End Sub

    '-----------------------------------------------------------------------------
    '	機能：	SQL文字列値のエスケープ
    '	引数：　I/  値
    '	戻値：　単一引用符を二重化した値
    '-----------------------------------------------------------------------------
    Private Function SqlStr(ByVal PI_Value As String) As String

        ' Doubles every single quote, e.g. a'b becomes a''b, so the value stays inside the quoted
        ' SQL literal it is pasted into.
        SqlStr = Replace(PI_Value, "'", "''")

    End Function


End Module
