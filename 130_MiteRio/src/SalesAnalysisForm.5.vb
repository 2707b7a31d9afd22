' Builds the 推移表 tabs from the first table of _dataSet. Its rows are sorted so that each code's
' metric rows sit together in groups of five (sales or gross profit alone) or ten (both). Each
' group is pivoted into a per-month DataTable stored in m_dsSuii. Whenever the code CD changes, a
' new tab page and chart are created and appended to m_Chart in the same order. A second pass
' binds table j to the chart on tab j and adds series by column position. The flags KoumokuUri and
' KoumokuAra decide row grouping, table columns, series and colours, so these steps must stay in
' agreement.
Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

#Region "関数　推移表===================================================================================="
    ''' <summary>
    ''' グラフオブジェクトセット
    ''' </summary>
    Private Function SetChartSuii(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the final assignment after both passes is reached; any exception jumps
        ' to Catch and the caller gets this value with PO_ErrMsg filled.
        SetChartSuii = -255

        ' tbl_1 receives all source rows in sorted order, while tbl_2 is rebuilt for every group
        ' and holds only that group's five or ten rows.
        Dim tbl_1 As New DataTable
        Dim tbl_2 As New DataTable

        ' Replaced by a new table for each group, so each group's table ends up in m_dsSuii as a
        ' separate object.
        Dim dtlChart As New DataTable

        ' Incremented once per group and turned into the table name, so tables are named "0", "1",
        ' "2" and so on in creation order.
        Dim cntRow As Integer = -1
        ' One reusable record that collects a single month's values for the current group before
        ' they are copied into a row of dtlChart.
        Dim row As typSuiiChart
        row = New typSuiiChart
        Dim tabCtl As Integer = 0
        ' The 1-based month number: it selects column TUKI_i and entry i-1 of monSimYmd, and it is
        ' reset to 1 for every group.
        Dim i As Integer = 1
        ' Declared outside the group loop, so it keeps the previous group's RM text until the
        ' current group's RM column is reached.
        Dim pKoumoku As String = ""

        Dim chart_Suii As System.Windows.Forms.DataVisualization.Charting.Chart
        Dim chartArea_Suii As System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim legend_Suii As System.Windows.Forms.DataVisualization.Charting.Legend
        Dim series_Suii As System.Windows.Forms.DataVisualization.Charting.Series

        chart_Suii = New System.Windows.Forms.DataVisualization.Charting.Chart
        chartArea_Suii = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        legend_Suii = New System.Windows.Forms.DataVisualization.Charting.Legend
        series_Suii = New System.Windows.Forms.DataVisualization.Charting.Series

        Try

            ' Cleared up front so the caller sees an empty message when the method succeeds.
            PO_ErrMsg = ""

            If _dataSet IsNot Nothing Then
                m_dsSuii.Dispose()
                m_dsSuii = Nothing
            End If

            ' The second pass reads tables by index, so m_dsSuii must hold only the tables added
            ' in this call.
            m_dsSuii = New DataSet

            tbl_1.Clear()
            tbl_2.Clear()
            row.Initialize()
            ' Pages are disposed from the last index down, because disposing a page removes it
            ' from TabPages and a forward loop would skip pages. Clear then empties whatever
            ' remains.
            For iTab As Integer = Me.tabSuii.TabPages.Count - 1 To 0 Step -1
                Me.tabSuii.TabPages(iTab).Dispose()
            Next
            Me.tabSuii.TabPages.Clear()
            ' m_Chart is filled in step with the tabs, so index j must always be the chart on tab
            ' page j. Clearing it together with the tabs keeps that pairing.
            m_Chart.Clear()

            ' Clone copies only the schema, so tbl_1 starts empty with the source's columns, and
            ' the sorted rows are imported next.
            tbl_1 = _dataSet.Tables(0).Clone


            ' An empty filter selects every row. Sorting by CD, then URI_ARA_FL, then KOUMOKU_CD
            ' places each code's metric rows together, in the fixed order that the group loop
            ' reads by position.
            Dim rows() As DataRow = _dataSet.Tables(0).Select("", "CD ASC, URI_ARA_FL ASC, KOUMOKU_CD ASC ")
            Dim pCd As String                 'ブレイク用
            Dim cntKei3 As Integer
            For iRow As Integer = 0 To rows.Length - 1
                tbl_1.ImportRow(rows(iRow))
            Next


            ' A sentinel that real codes are not expected to equal, so the first row always opens
            ' the first tab.
            pCd = "----------Dummy----------"


            ' Rows per group are ten when both sales and gross profit are chosen, otherwise five.
            ' For example, three codes with both chosen give 30 rows and group starts at j = 0, 10
            ' and 20.
            If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = True Then
                cntKei3 = 10
            Else
                cntKei3 = 5
            End If

            '商品グループでブレイク、オーナー情報で項目作成
            For j As Integer = 0 To tbl_1.Rows.Count - 1 Step cntKei3

                ' Reads from rows rather than tbl_1; both hold the same rows in the same order.
                ' Each code must own exactly one group: a code spanning two groups would add a
                ' table without a tab and shift the tab-to-table pairing used later.
                Dim row_1 As DataRow = rows(j)

                '商品グループブレイク
                If CType(row_1("CD"), String) <> pCd Then
                    ' Each new code gets its own tab, chart area, legend, series and chart. The
                    ' chart fills the tab and is appended to m_Chart at the same index as the tab.
                    Dim newTab As New System.Windows.Forms.TabPage

                    '   タブ追加
                    tabSuii.TabPages.Add(newTab)
                    ' The tab caption is the RM text of the group's first row.
                    newTab.Text = CType(row_1("RM"), String)   'タブ名称格納
                    tabCtl += 1

                    '新しいグラフを作る
                    chart_Suii = New System.Windows.Forms.DataVisualization.Charting.Chart
                    chartArea_Suii = New System.Windows.Forms.DataVisualization.Charting.ChartArea
                    legend_Suii = New System.Windows.Forms.DataVisualization.Charting.Legend
                    series_Suii = New System.Windows.Forms.DataVisualization.Charting.Series

                    chart_Suii.ChartAreas.Add(chartArea_Suii)
                    chart_Suii.Legends.Add(legend_Suii)
                    chart_Suii.Series.Add(series_Suii)
                    chart_Suii.Dock = DockStyle.Fill
                    m_Chart.Add(chart_Suii)
                    '新しいグラフをFormに追加する
                    Me.tabSuii.TabPages(Me.tabSuii.TabCount - 1).Controls.Add(chart_Suii)

                End If

                ' Remembered so that the next group opens a tab only when its code differs.
                pCd = CType(row_1("CD"), String)

                '月、項目作成
                For k As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    ' Takes the first four characters and characters five and six of the entry;
                    ' for example "202404" gives "2024" and "04", so the label is "2024年04月度".
                    row.Tuki = Strings.Left(m_Joken.SubJokenSuii.monSimYmd(k), 4) & "年" & Mid(m_Joken.SubJokenSuii.monSimYmd(k), 5, 2) & "月度"
                Next

                With m_Joken
                    ' Column 0 月 becomes the X value and column 1 名称 holds the group name. The
                    ' metric columns that follow sit at positions 2 to 6, or 2 to 11, and the
                    ' series pass maps them by that position.
                    dtlChart = New DataTable

                    dtlChart.Columns.Add("月", GetType(System.String))

                    dtlChart.Columns.Add("名称", GetType(System.String))

                    ' Exactly one flag set gives that measure's five columns; every other
                    ' combination takes the Else branch and gets all ten, sales first.
                    If .SubJokenSuii.KoumokuUri = True And .SubJokenSuii.KoumokuAra = False Then

                        dtlChart.Columns.Add("売上_前年実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_当月実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_前年比", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_目標額", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_達成率", GetType(System.Decimal))

                    ElseIf .SubJokenSuii.KoumokuUri = False And .SubJokenSuii.KoumokuAra = True Then
                        dtlChart.Columns.Add("粗利_前年実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_当月実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_前年比", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_目標額", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_達成率", GetType(System.Decimal))

                    Else
                        dtlChart.Columns.Add("売上_前年実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_当月実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_前年比", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_目標額", GetType(System.Decimal))
                        dtlChart.Columns.Add("売上_達成率", GetType(System.Decimal))

                        dtlChart.Columns.Add("粗利_前年実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_当月実績", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_前年比", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_目標額", GetType(System.Decimal))
                        dtlChart.Columns.Add("粗利_達成率", GetType(System.Decimal))
                    End If
                End With

                ' Re-cloned for every group so the group's rows sit at indexes 0 to 4, or 0 to 9.
                ' The total row count must be a multiple of the group size, or rows(j + iAdd) runs
                ' past the end and the Catch takes over.
                tbl_2 = Me._dataSet.Tables(0).Clone

                If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = True Then
                    For iAdd As Integer = 0 To 9
                        tbl_2.ImportRow(rows(j + iAdd))
                    Next
                Else
                    For iAdd As Integer = 0 To 4
                        tbl_2.ImportRow(rows(j + iAdd))
                    Next
                End If

                i = 1
                ' Columns are walked in schema order, and a column is handled only when it is
                ' named TUKI_i for the current i. Month columns must therefore come in ascending
                ' order: if TUKI_2 came before TUKI_1, it would be passed before i reached 2, and
                ' that month and all later ones would be dropped.
                For icol As Integer = 0 To tbl_1.Columns.Count - 1

                    ' Both tables are clones of the same source, so column icol has the same name
                    ' in tbl_1 and tbl_2.
                    If tbl_2.Columns(icol).ColumnName = "RM" Then

                        ' The RM column must come before the TUKI_ columns for this group's name
                        ' to be used; otherwise pKoumoku still holds the previous group's name.
                        pKoumoku = CType(tbl_2.Rows(0)("RM"), String)

                    End If

                    ' Each match produces one chart row for month i; for example, TUKI_1 to
                    ' TUKI_12 with twelve monSimYmd entries yields twelve rows. monSimYmd needs at
                    ' least as many entries as there are TUKI_ columns.
                    If tbl_1.Columns(icol).ColumnName = "TUKI_" & CType(i, String) Then
                        row.Initialize()

                        row.Rm = pKoumoku
                        row.Tuki = Strings.Left(m_Joken.SubJokenSuii.monSimYmd(i - 1), 4) & "年" & Mid(m_Joken.SubJokenSuii.monSimYmd(i - 1), 5, 2) & "月度"

                        ' Row positions inside a group are: 0 previous-year actual, 1 current
                        ' actual, 2 year-over-year ratio, 3 target, 4 achievement rate. When both
                        ' measures are chosen, rows 5 to 9 repeat this layout for gross profit.
                        If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = False Then
                            ' An empty amount cell becomes 0, because Nothing converted to Decimal
                            ' is zero, so the bar is drawn at zero rather than left out.
                            If CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Zennen = CType(Nothing, Decimal)
                            Else
                                row.Uri_Zennen = CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            If CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Tougetu = CType(Nothing, Decimal)
                            Else
                                row.Uri_Tougetu = CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            ' Ratio cells are text with a percent sign, so "105.3%" becomes 105.3.
                            ' There is no empty-string branch here, so the cell must hold a number
                            ' or the conversion throws into the Catch.
                            row.Uri_Zennenhi = CType(Replace(CType(tbl_2.Rows(2)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            If CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Mokuhyo = CType(Nothing, Decimal)
                            Else
                                row.Uri_Mokuhyo = CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Uri_Tassei = CType(Replace(CType(tbl_2.Rows(4)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            ' Argument order must match the columns added above: 月, 名称, then the
                            ' five values in the same order.
                            dtlChart.Rows.Add(row.Tuki, _
                                           row.Rm, _
                                           row.Uri_Zennen, _
                                           row.Uri_Tougetu, _
                                           row.Uri_Zennenhi, _
                                           row.Uri_Mokuhyo, _
                                           row.Uri_Tassei)

                        ElseIf m_Joken.SubJokenSuii.KoumokuUri = False And m_Joken.SubJokenSuii.KoumokuAra = True Then
                            ' Uses the same five-row positions as the sales branch but stores them
                            ' in the gross-profit fields.
                            If CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Zennen = CType(Nothing, Decimal)
                            Else
                                row.Ara_Zennen = CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            If CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Tougetu = CType(Nothing, Decimal)
                            Else
                                row.Ara_Tougetu = CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Ara_Zennenhi = CType(Replace(CType(tbl_2.Rows(2)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            If CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Mokuhyo = CType(Nothing, Decimal)
                            Else
                                row.Ara_Mokuhyo = CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Ara_Tassei = CType(Replace(CType(tbl_2.Rows(4)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            dtlChart.Rows.Add(row.Tuki, _
                                           row.Rm, _
                                           row.Ara_Zennen, _
                                           row.Ara_Tougetu, _
                                           row.Ara_Zennenhi, _
                                           row.Ara_Mokuhyo, _
                                           row.Ara_Tassei)


                        Else
                            ' With all ten columns, rows 0 to 4 fill the sales fields and rows 5
                            ' to 9 fill the gross-profit fields of the same month.
                            If CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Zennen = CType(Nothing, Decimal)
                            Else
                                row.Uri_Zennen = CType(tbl_2.Rows(0)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            If CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Tougetu = CType(Nothing, Decimal)
                            Else
                                row.Uri_Tougetu = CType(tbl_2.Rows(1)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Uri_Zennenhi = CType(Replace(CType(tbl_2.Rows(2)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            If CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Uri_Mokuhyo = CType(Nothing, Decimal)
                            Else
                                row.Uri_Mokuhyo = CType(tbl_2.Rows(3)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Uri_Tassei = CType(Replace(CType(tbl_2.Rows(4)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            ' Row 5 starts the gross-profit block; this relies on the sort placing
                            ' each code's sales rows ahead of its gross-profit rows.
                            If CType(tbl_2.Rows(5)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Zennen = CType(Nothing, Decimal)
                            Else
                                row.Ara_Zennen = CType(tbl_2.Rows(5)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            If CType(tbl_2.Rows(6)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Tougetu = CType(Nothing, Decimal)
                            Else
                                row.Ara_Tougetu = CType(tbl_2.Rows(6)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Ara_Zennenhi = CType(Replace(CType(tbl_2.Rows(7)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            If CType(tbl_2.Rows(8)("TUKI_" & CType(i, String)), String) = "" Then
                                row.Ara_Mokuhyo = CType(Nothing, Decimal)
                            Else
                                row.Ara_Mokuhyo = CType(tbl_2.Rows(8)("TUKI_" & CType(i, String)), Decimal)
                            End If

                            row.Ara_Tassei = CType(Replace(CType(tbl_2.Rows(9)("TUKI_" & CType(i, String)), String), "%", ""), Decimal)

                            ' The twelve values follow the column order of the Else branch that
                            ' built dtlChart.
                            dtlChart.Rows.Add(row.Tuki, _
                                           row.Rm, _
                                           row.Uri_Zennen, _
                                           row.Uri_Tougetu, _
                                           row.Uri_Zennenhi, _
                                           row.Uri_Mokuhyo, _
                                           row.Uri_Tassei, _
                                           row.Ara_Zennen, _
                                           row.Ara_Tougetu, _
                                           row.Ara_Zennenhi, _
                                           row.Ara_Mokuhyo, _
                                           row.Ara_Tassei)

                        End If
                        ' Initialize is called after every stored month, as it was at the start,
                        ' so the next month begins from the same state as the first.
                        row.Initialize()

                        ' Later columns are now compared against TUKI_ with the next month number.
                        i += 1

                    End If

                Next

                cntRow += 1

                ' Table names must be unique within a DataSet, and the running counter gives each
                ' group a distinct name.
                dtlChart.TableName = CType(cntRow, String)

                ' Tables are added in group order, so table j belongs to group j and, when each
                ' code has one group, to tab j.
                m_dsSuii.Tables.Add(dtlChart)

                tbl_2.Clear()
            Next

            ' Holds the 名称 of the current tab's table, which is used for the chart title.
            Dim pTitle As String = ""

            '-------------------------------------------------------------
            ' '//  タブ単位でチャート作成
            '-------------------------------------------------------------
            For j As Integer = 0 To Me.tabSuii.TabPages.Count - 1   '//  タブページ単位

                '  タブ選択
                Me.tabSuii.TabPages(j).Select()

                ' Chart j in m_Chart is the one that was placed on tab j when the tab was created.
                Dim svbx As System.Windows.Forms.DataVisualization.Charting.Chart   '//  チャートビュー作成
                svbx = CType(m_Chart(j), System.Windows.Forms.DataVisualization.Charting.Chart)     '//  取得

                '//  クリア
                svbx.Series.Clear()

                '//  チャートへデータソース割り当て
                svbx.DataSource = m_dsSuii.Tables(j)

                '//  種類に応じた表示（凡例、項目名色分け、項目割当）
                For cols As Integer = 1 To m_dsSuii.Tables(j).Columns.Count - 1

                    ' Read from the first row, so the table must hold at least one month; an empty
                    ' table throws and ends in the Catch. The same value is read on every column
                    ' pass.
                    pTitle = m_dsSuii.Tables(j).Rows(0)("名称").ToString

                    Dim svsr As String  '//  項目名称

                    ' The column index selects the series. Column 1 (名称) adds nothing; amounts
                    ' become column series on the primary Y axis; the two ratios become line
                    ' series on the secondary axis, so percentages are not scaled against amounts.
                    ' Every series uses column 0 (月) as its X value.
                    If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = False Then
                        If cols = 2 Then
                            svsr = "売上_前年実績"

                            ' Each series is named after its column, so the colour section below
                            ' can look it up by the same text.
                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_前年実績").ColumnName

                        ElseIf cols = 3 Then
                            svsr = "売上_当月実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_当月実績").ColumnName

                        ElseIf cols = 4 Then
                            svsr = "売上_前年比"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_前年比").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        ElseIf cols = 5 Then
                            svsr = "売上_目標額"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_目標額").ColumnName

                        ElseIf cols = 6 Then
                            svsr = "売上_達成率"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_達成率").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        End If

                    ElseIf m_Joken.SubJokenSuii.KoumokuUri = False And m_Joken.SubJokenSuii.KoumokuAra = True Then
                        If cols = 2 Then
                            svsr = "粗利_前年実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_前年実績").ColumnName

                        ElseIf cols = 3 Then
                            svsr = "粗利_当月実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_当月実績").ColumnName

                        ElseIf cols = 4 Then
                            svsr = "粗利_前年比"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_前年比").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        ElseIf cols = 5 Then
                            svsr = "粗利_目標額"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_目標額").ColumnName

                        ElseIf cols = 6 Then
                            svsr = "粗利_達成率"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_達成率").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary
                        End If

                    Else
                        ' Both chosen, or neither: columns 2 to 6 map to sales and columns 7 to 11
                        ' to gross profit, in the order dtlChart was built.
                        If cols = 2 Then
                            svsr = "売上_前年実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_前年実績").ColumnName

                        ElseIf cols = 3 Then
                            svsr = "売上_当月実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_当月実績").ColumnName

                        ElseIf cols = 4 Then
                            svsr = "売上_前年比"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_前年比").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        ElseIf cols = 5 Then
                            svsr = "売上_目標額"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_目標額").ColumnName

                        ElseIf cols = 6 Then
                            svsr = "売上_達成率"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("売上_達成率").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        ElseIf cols = 7 Then
                            svsr = "粗利_前年実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_前年実績").ColumnName

                        ElseIf cols = 8 Then
                            svsr = "粗利_当月実績"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_当月実績").ColumnName

                        ElseIf cols = 9 Then
                            svsr = "粗利_前年比"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_前年比").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary

                        ElseIf cols = 10 Then
                            svsr = "粗利_目標額"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Column
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_目標額").ColumnName

                        ElseIf cols = 11 Then
                            svsr = "粗利_達成率"

                            svbx.Series.Add(svsr)
                            svbx.Series(svsr).ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
                            svbx.Series(svsr).XValueMember = m_dsSuii.Tables(j).Columns(0).ColumnName
                            svbx.Series(svsr).YValueMembers = m_dsSuii.Tables(j).Columns("粗利_達成率").ColumnName
                            svbx.Series(svsr).YAxisType = DataVisualization.Charting.AxisType.Secondary
                        End If

                    End If
                    ' An interval of 1 puts a label on every month of the X axis. This runs once
                    ' per column, but the value is the same each time.
                    svbx.ChartAreas.Item(0).AxisX.Interval = 1

                    ' Sets the number format for the primary (amount) Y axis labels; the secondary
                    ' axis keeps its default format.
                    svbx.ChartAreas.Item(0).AxisY.LabelStyle.Format = "#,##'"

                Next

                ' Draws an embossed frame around the whole chart.
                svbx.BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Emboss

                ' Titles are cleared and one empty title is added, so Titles(0) exists to receive
                ' the font and text.
                svbx.Titles.Clear()
                svbx.Titles.Add("")
                svbx.Titles(0).Font = New System.Drawing.Font( _
                                         "ＭＳ ゴシック", _
                                         14.0!, _
                                         CType( _
                                             (System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))

                ' A name of 計 marks the total group and gets the fixed total title; any other name
                ' is placed inside the brackets.
                If pTitle = "計" Then
                    svbx.Titles(0).Text = "推移表（合計）"
                Else
                    svbx.Titles(0).Text = "推移表（" & pTitle & "）"
                End If


                ' Series are looked up by name, so every name used here must have been added in
                ' the column loop; this holds because both steps branch on the same flags. Bars
                ' get embossed drawing and no markers. The ratio lines get contrasting colours:
                ' blue and red for sales, green and orange for gross profit.
                If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = False Then
                    svbx.Series("売上_前年実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("売上_当月実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("売上_目標額").MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                    svbx.Series("売上_前年実績").Color = Color.Coral
                    svbx.Series("売上_当月実績").Color = Color.Crimson
                    svbx.Series("売上_目標額").Color = Color.MediumPurple

                    svbx.Series("売上_前年比").Color = Color.Blue
                    svbx.Series("売上_達成率").Color = Color.Red

                    svbx.Series("売上_前年実績")("DrawingStyle") = "Emboss"
                    svbx.Series("売上_当月実績")("DrawingStyle") = "Emboss"
                    svbx.Series("売上_目標額")("DrawingStyle") = "Emboss"
                ElseIf m_Joken.SubJokenSuii.KoumokuUri = False And m_Joken.SubJokenSuii.KoumokuAra = True Then
                    svbx.Series("粗利_前年実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("粗利_当月実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("粗利_目標額").MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                    svbx.Series("粗利_前年実績").Color = Color.LightGreen
                    svbx.Series("粗利_当月実績").Color = Color.Teal
                    svbx.Series("粗利_目標額").Color = Color.Gold

                    svbx.Series("粗利_前年比").Color = Color.Green
                    svbx.Series("粗利_達成率").Color = Color.Orange

                    svbx.Series("粗利_前年実績")("DrawingStyle") = "Emboss"
                    svbx.Series("粗利_当月実績")("DrawingStyle") = "Emboss"
                    svbx.Series("粗利_目標額")("DrawingStyle") = "Emboss"
                Else
                    svbx.Series("売上_前年実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("売上_当月実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("売上_目標額").MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                    svbx.Series("粗利_前年実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("粗利_当月実績").MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                    svbx.Series("粗利_目標額").MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                    svbx.Series("売上_前年実績").Color = Color.Coral
                    svbx.Series("売上_当月実績").Color = Color.Crimson
                    svbx.Series("売上_目標額").Color = Color.MediumPurple

                    svbx.Series("売上_前年比").Color = Color.Blue
                    svbx.Series("売上_達成率").Color = Color.Red

                    svbx.Series("粗利_前年実績").Color = Color.LightGreen
                    svbx.Series("粗利_当月実績").Color = Color.Teal
                    svbx.Series("粗利_目標額").Color = Color.Gold

                    svbx.Series("粗利_前年比").Color = Color.Green
                    svbx.Series("粗利_達成率").Color = Color.Orange

                    svbx.Series("売上_前年実績")("DrawingStyle") = "Emboss"
                    svbx.Series("売上_当月実績")("DrawingStyle") = "Emboss"
                    svbx.Series("売上_目標額")("DrawingStyle") = "Emboss"

                    svbx.Series("粗利_前年実績")("DrawingStyle") = "Emboss"
                    svbx.Series("粗利_当月実績")("DrawingStyle") = "Emboss"
                    svbx.Series("粗利_目標額")("DrawingStyle") = "Emboss"

                End If

                ' The secondary axis carries the ratio lines, and its grey solid line and dashed
                ' grey grid set it apart from the primary amount axis.
                With svbx.ChartAreas.Item(0).AxisY2
                    .LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
                    .LabelStyle.ForeColor = Color.Gray
                    .MajorGrid.LineColor = Color.Gray
                    .LineColor = Color.Gray
                    .MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
                End With

                '  クリア
                svbx = Nothing

            Next


            ' Reached only after every tab has been bound and styled without an exception.
            SetChartSuii = 0

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this method, so below the exception text the message
            ' adds the type the method was reflected from and the method's name.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod.ReflectedType.ToString & vbCrLf & .GetMethod.Name
            End With
        End Try

    End Function

#End Region

End Class
