' Builds an Excel budget-versus-actual report for the office picked in cboTokJigyou, using the
' AdvanceSoftware VBReport engine on a template sheet. A single function does the work in two
' phases. First it runs eleven BudgetQueries calls for today, the current month, the previous
' month, the same month a year earlier and the current year. Then, inside one With block on
' XlsxReport1, it fills marker cells with single values, percentages, twelve-month series with
' their totals and rates, and top-twenty rankings. The form-level period strings
' (strGessyo/strGetumatu, strZengetuGessyo/strZengetuGetumatu, strZenGessyo/strZenGetumatu,
' strFromYmd/strToYmd) are only read here, and m_ds is reassigned before query blocks. After each
' query, month or ranking row, m_frmSyori is updated and DoEvents runs so a cancel can stop the
' run. Cancel, query failure and exceptions all end in the Finally block, which closes the report
' and shows strMsg.
Imports System.Globalization
Imports AdvanceSoftware.VBReport

Partial Public Class FiscalPeriodForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 only after the whole sheet has been filled and Page.End/Report.End have run in the
    ''' normal path. Any Exit Function before that leaves the -255 set at the top. That covers a
    ''' user cancel, a BudgetQueries call returning a negative value, and an exception caught below.
    ''' Because the Finally block reports the message itself, a caller only needs the sign of the
    ''' result to know whether the report was produced.
    ''' </summary>
    Private Function PrintData() As Integer

        ' Holds the one message shown at the very end. It is the cancel text, the exception text
        ' built in Catch, or whatever the BudgetQueries calls leave in the variable they are
        ' handed. If it is still empty when Finally runs, no message box appears.
        Dim strMsg As String = ""
        ' Filter value taken from the selected combo item's Tag and passed unchanged to every
        ' BudgetQueries call in this method. The monthly, yearly and ranking figures therefore all
        ' describe the same selection.
        Dim strTOKSK_KBN As String = ""

        ' Results of the two "today" queries. Only row 0 is read, and an empty table is written
        ' out as zero.
        Dim dtToDayUri As DataTable
        Dim dtToDaySir As DataTable

        ' Current-month figures. Mokukin and Mokuarari are the month targets for sales and gross
        ' profit. Jisseki is the actual for strGessyo..strGetumatu, and _ZEN is the same query
        ' over the strZengetu range, used later for the month-over-month lines. Sir_Jisseki is
        ' purchases, and the _Zennen pair covers the strZen range.
        Dim dtToMonthUri_Mokukin As DataTable
        Dim dtToMonthUri_Mokuarari As DataTable
        Dim dtToMonthUri_Jisseki As DataTable
        Dim dtToMonthUri_ZEN As DataTable
        Dim dtToMonthSir_Jisseki As DataTable
        Dim dtToMonthUri_Zennen As DataTable
        Dim dtToMonthSir_Zennen As DataTable

        ' Totals over strFromYmd..strToYmd, the same range printed in the 当年期間 label and used by
        ' the yearly rankings.
        Dim dtToYearUri_Jisseki As DataTable
        Dim dtToYearSir_Jisseki As DataTable

        ' Scratch tables for the twelve-pass monthly loops. Each is reassigned on every pass, so
        ' after a loop only the last pass's table remains.
        Dim dtGetuMokukin As DataTable
        Dim dtGetuMokuarari As DataTable
        Dim dtGetuUriJisseki As DataTable
        Dim dtGetuSirJisseki As DataTable
        Dim dtZenNenMokukin As DataTable
        Dim dtZenNenMokuarari As DataTable
        Dim dtZenNenUriJisseki As DataTable
        Dim dtZenNenSirJisseki As DataTable

        ' Decimal scratch values for the percentage cells. Converting the table values to Decimal
        ' lets the divisions below run in Decimal arithmetic. decToMonthSir_ZEN is also reused to
        ' hold the prior-year sales and profit in the 前年比 blocks.
        Dim decToMonthUri_Mokukin As Decimal
        Dim decToMonthUri_Mokuarari As Decimal
        Dim decToMonthUri_Jisseki As Decimal
        Dim decToMonthSir_ZEN As Decimal

        ' Tables for the ranking section near the end. Later ranking blocks declare further locals
        ' of their own rather than reusing these three for every list.
        Dim dtTokskBest As DataTable
        Dim dtHinBest As DataTable
        Dim dtTanBest As DataTable

        ' Progress argument handed to m_frmSyori.CountUp. It stays 0 through the query phase and
        ' is set to 1 when the Excel output phase starts.
        Dim nRowCnt As Integer = 0

        ' Set before Try so that every Exit Function taken before the final assignment returns
        ' this failure value.
        PrintData = -255

        Try

            ' The Tag of the chosen combo item becomes the filter. If no item is selected,
            ' SelectedItem is Nothing and reading Tag throws NullReferenceException, which lands
            ' in the Catch below and ends the run with -255.
            strTOKSK_KBN = cboTokJigyou.SelectedItem.Tag

            Call FK04.FK04_GetComboSelectIndex(Me.cboTokJigyou, strTOKSK_KBN, True, -1, 0)

            ' A new DataSet is created before the query and its first table is read right after as
            ' that query's result. The same reset-then-read pattern repeats for each of the eleven
            ' queries in this phase.
            m_ds = New DataSet
            ' Today's sales, keyed by the text in txtKikan, which is also printed as the base date
            ' in the **基準日 cell. A negative return stops the run at once; strMsg keeps whatever
            ' the call left in it and Finally shows it.
            If BudgetQueries.TodayUri_Jisseki(Me.txtKikan.Text, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToDayUri = m_ds.Tables(0)
            ' After the first query the m_frmSyori bar is reset with INT_MAXCOUNT_GET as its first
            ' argument. Every later query in this phase advances it with CountUp(nRowCnt).
            m_frmSyori.SetBarValue(INT_MAXCOUNT_GET, 0, 0)

            ' DoEvents lets queued window messages run, including a click on m_frmSyori's cancel
            ' control, before CancelClicked is read. Without it, a click made during this long
            ' method could not be processed until the method had finished.
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                ' The cancel text reads "processing was aborted". Setting it here makes Finally
                ' show it, while the return value stays at -255.
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Today's purchases for the same txtKikan key. Only the ZEIOFF column of row 0 is used
            ' later.
            If BudgetQueries.TodaySir_Jisseki(Me.txtKikan.Text, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToDaySir = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Current-month sales target, found from gstrSetlYmd together with MonthTuki rather
            ' than from a date range. The monthly loop further down calls the same query with the
            ' month numbers "1" to "12" in place of MonthTuki.
            If BudgetQueries.ToMonth_Uri_Mokukin(gstrSetlYmd, MonthTuki, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthUri_Mokukin = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Current-month gross-profit target, using the same key pair as the sales target. Its
            ' ARARI column feeds the target profit cells, the profit achievement rate and the
            ' profit shortfall lines.
            If BudgetQueries.ToMonth_Uri_Mokuarari(gstrSetlYmd, MonthTuki, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthUri_Mokuarari = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Actual sales for the current month, strGessyo through strGetumatu, the same range
            ' printed in the 当月期間 label and used by the monthly rankings.
            If BudgetQueries.ToMonthUri_Jisseki(strGessyo, strGetumatu, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthUri_Jisseki = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' The same actual-sales query run over the strZengetuGessyo..strZengetuGetumatu range.
            ' The resulting table is compared with the current month in the 前月比 and 前月…との差 lines.
            If BudgetQueries.ToMonthUri_Jisseki(strZengetuGessyo, strZengetuGetumatu, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthUri_ZEN = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Actual purchases over the current-month range. Only ZEIOFF of row 0 is printed, as
            ' **当月実績仕入額.
            If BudgetQueries.ToMonthSir_Jisseki(strGessyo, strGetumatu, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthSir_Jisseki = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Sales for the strZenGessyo..strZenGetumatu range. Its ZEIOFF and ARARI values are
            ' the divisors in the 前年比 percentages and the subtrahends in the 前年…との差 lines.
            If BudgetQueries.ToMonthUri_Zennen(strZenGessyo, strZenGetumatu, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthUri_Zennen = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Purchases over the same prior-year range, printed as **前年同月仕入額.
            If BudgetQueries.ToMonthSir_Zennen(strZenGessyo, strZenGetumatu, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToMonthSir_Zennen = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Year sales over strFromYmd..strToYmd. Only row 0 is used, and its ratio column is
            ' printed as delivered rather than recomputed here.
            If BudgetQueries.ToYearUri_Jisseki(strFromYmd, strToYmd, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToYearUri_Jisseki = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            m_ds = New DataSet
            ' Year purchases over the same range. This is the last query of the fetch phase; the
            ' output phase follows the cancel check below.
            If BudgetQueries.ToYearSir_Jisseki(strFromYmd, strToYmd, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                Exit Function
            End If
            dtToYearSir_Jisseki = m_ds.Tables(0)
            Call m_frmSyori.CountUp(nRowCnt)

            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            '*** Excel出力 ***
            With XlsxReport1
                ' The output phase restarts the bar with INT_MAXCOUNT_OUT, and nRowCnt becomes 1
                ' for the CountUp calls that follow.
                m_frmSyori.SetBarValue(INT_MAXCOUNT_OUT, 0, 0)
                nRowCnt = 1

                ' The template path is the folder gstrXlsDirNm joined with m_ExcelTemplateNm using
                ' a backslash, so the folder value must not already end with one or the path gets
                ' a doubled separator.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Report.Start, File and Page.Start must run in this order before any Cell call.
                ' The matching Page.End and Report.End come at the end of the With block and again
                ' in Finally.
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)

                .Report.File()
                ' Every Cell write below goes to this single page, opened from sheet
                ' C_XLS_SHEET_NM under the name "1", until Page.End.
                .Page.Start(C_XLS_SHEET_NM, "1")

                .Page.Repeat(1, m_Design_PageRow)

                ' Cells are located by their marker text, such as "**会社コード". The two numbers are
                ' offsets from that marker; 0, 0 writes into the marker cell itself.
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd

                ' An empty combo text is printed as the whole-company label (全社); otherwise the
                ' office name shown in the combo follows the 事業所 prefix.
                If cboTokJigyou.Text = "" Then
                    .Cell("**事業所", 0, 0).Value = "事業所：全社"
                Else
                    .Cell("**事業所", 0, 0).Value = "事業所：" & cboTokJigyou.Text
                End If
                ' Characters 1–4, 5–6 and 7–8 of txtKikan become the year, month and day parts of
                ' the printed date, so an eight-digit yyyyMMdd value is expected. VB's Mid returns
                ' shorter or empty pieces rather than throwing when the text is too short.
                .Cell("**基準日", 0, 0).Value = Mid(Me.txtKikan.Text, 1, 4) & "年" & Mid(Me.txtKikan.Text, 5, 2) & "月" & Mid(Me.txtKikan.Text, 7, 2) & "日"

                ' Same character slicing applied to strGessyo and strGetumatu, joined with "～" to
                ' show the current-month range that the month queries and monthly rankings use.
                .Cell("**当月期間", 0, 0).Value = Mid(strGessyo, 1, 4) & "年" & Mid(strGessyo, 5, 2) & "月" & Mid(strGessyo, 7, 2) &
                                            "日～" & Mid(strGetumatu, 1, 4) & "年" & Mid(strGetumatu, 5, 2) & "月" & Mid(strGetumatu, 7, 2) & "日"

                ' Same slicing for strFromYmd and strToYmd, the range behind the year totals, the
                ' twelve-month series and the yearly rankings.
                .Cell("**当年期間", 0, 0).Value = Mid(strFromYmd, 1, 4) & "年" & Mid(strFromYmd, 5, 2) & "月" & Mid(strFromYmd, 7, 2) &
                                            "日～" & Mid(strToYmd, 1, 4) & "年" & Mid(strToYmd, 5, 2) & "月" & Mid(strToYmd, 7, 2) & "日】"

                ' Picks the note text by the target type in m_Joken.TaisyoYosan. The marker is the
                ' salesperson wording, and the customer (Toksk) and item (Item) cases overwrite it
                ' with their own wording. If TaisyoYosan matches none of the three cases, the cell
                ' is left as the template has it.
                Select Case m_Joken.TaisyoYosan

                    Case BudgetQueries.enmTaisyoYosan.Toksk
                        .Cell("**※目標額は担当者目標の集計値です。", 0, 0).Value = "※目標額は得意先目標の集計値です。"

                    Case BudgetQueries.enmTaisyoYosan.Tanto
                        .Cell("**※目標額は担当者目標の集計値です。", 0, 0).Value = "※目標額は担当者目標の集計値です。"

                    Case BudgetQueries.enmTaisyoYosan.Item
                        .Cell("**※目標額は担当者目標の集計値です。", 0, 0).Value = "※目標額は商品目標の集計値です。"

                End Select

                '••実績
                '••　本日実績売上額
                If dtToDayUri.Rows.Count = 0 Then
                    ' Each single-value cell in this run follows one rule: zero when the query
                    ' returned no rows, otherwise the named column of row 0. ZEIOFF is the amount,
                    ' ARARI the gross profit and ARARIRITU a rate taken straight from the query
                    ' result.
                    .Cell("**本日実績売上額", 0, 0).Value = Int(0)
                Else
                    .Cell("**本日実績売上額", 0, 0).Value = dtToDayUri.Rows(0)("ZEIOFF")

                End If
                '••　本日実績粗利額
                If dtToDayUri.Rows.Count = 0 Then
                    ' Gross profit for today comes from the same table as today's sales, so the
                    ' two cells are zero together when that query returned no rows.
                    .Cell("**本日実績粗利額", 0, 0).Value = Int(0)
                Else
                    .Cell("**本日実績粗利額", 0, 0).Value = dtToDayUri.Rows(0)("ARARI")

                End If
                '••　本日実績粗利率
                If dtToDayUri.Rows.Count = 0 Then
                    ' The today rate is copied as delivered in ARARIRITU, unlike the target rate
                    ' further down, which this method computes itself.
                    .Cell("**本日実績粗利率", 0, 0).Value = Int(0)
                Else
                    .Cell("**本日実績粗利率", 0, 0).Value = dtToDayUri.Rows(0)("ARARIRITU")

                End If
                '••　本日実績仕入額
                If dtToDaySir.Rows.Count = 0 Then
                    ' Today's purchases come from the separate purchases table. An empty result
                    ' there zeroes only this cell, not the sales cells above.
                    .Cell("**本日実績仕入額", 0, 0).Value = Int(0)
                Else
                    .Cell("**本日実績仕入額", 0, 0).Value = dtToDaySir.Rows(0)("ZEIOFF")

                End If
                '••　当月目標売上額
                If dtToMonthUri_Mokukin.Rows.Count = 0 Then
                    ' Writes the MOKUKIN value of the month target row, or zero when there is no
                    ' target row for this filter.
                    .Cell("**当月目標売上額", 0, 0).Value = Int(0)
                Else
                    .Cell("**当月目標売上額", 0, 0).Value = dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")
                End If
                '••　当月目標粗利額
                If dtToMonthUri_Mokuarari.Rows.Count = 0 Then
                    ' The target profit rate needs both target rows. When the profit-target table
                    ' is empty, both the amount and the rate become zero.
                    .Cell("**当月目標粗利額", 0, 0).Value = Int(0)
                    .Cell("**当月目標粗利率", 0, 0).Value = Int(0)
                Else
                    If dtToMonthUri_Mokukin.Rows.Count = 0 Then
                        ' A profit target row with no sales target row also zeroes both cells,
                        ' because there is no denominator for the rate.
                        .Cell("**当月目標粗利率", 0, 0).Value = Int(0)
                        .Cell("**当月目標粗利額", 0, 0).Value = Int(0)
                    Else
                        ' CDec makes the comparison in Decimal. A DBNull in MOKUKIN would raise
                        ' InvalidCastException here, which is caught by the outer Catch.
                        If CDec(dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")) = 0 Then

                            .Cell("**当月目標粗利率", 0, 0).Value = Int(0)
                        End If
                        ' The target profit amount is printed as delivered. The two Decimal copies
                        ' below exist only to compute the rate.
                        .Cell("**当月目標粗利額", 0, 0).Value = dtToMonthUri_Mokuarari.Rows(0)("ARARI")
                        decToMonthUri_Mokuarari = dtToMonthUri_Mokuarari.Rows(0)("ARARI")
                        decToMonthUri_Mokukin = dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")
                        If decToMonthUri_Mokukin = 0 Then
                            .Cell("**当月目標粗利率", 0, 0).Value = Int(0)
                        Else
                            ' Rate = target profit / target sales × 100. For example, a target
                            ' profit of 300 against a target of 1,500 gives 300 / 1,500 × 100 =
                            ' 20.
                            .Cell("**当月目標粗利率", 0, 0).Value = decToMonthUri_Mokuarari / decToMonthUri_Mokukin * 100
                        End If
                    End If
                End If
                '••　当月実績売上額
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    ' Actual sales for the current month (ZEIOFF), or zero when the range returned
                    ' no rows.
                    .Cell("**当月実績売上額", 0, 0).Value = Int(0)
                Else
                    .Cell("**当月実績売上額", 0, 0).Value = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")

                End If
                '••　当月実績粗利額
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    .Cell("**当月実績粗利額", 0, 0).Value = Int(0)
                Else
                    ' Actual gross profit for the current month from the same table. The 粗利目標達成率
                    ' and the 前年比/前月比 profit lines below read this ARARI again.
                    .Cell("**当月実績粗利額", 0, 0).Value = dtToMonthUri_Jisseki.Rows(0)("ARARI")

                End If
                '••　当月実績粗利率
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    .Cell("**当月実績粗利率", 0, 0).Value = Int(0)
                Else
                    ' The current-month profit rate is taken from the query, so it follows however
                    ' BudgetQueries computes ARARIRITU.
                    .Cell("**当月実績粗利率", 0, 0).Value = dtToMonthUri_Jisseki.Rows(0)("ARARIRITU")

                End If
                '••　当月実績仕入額
                If dtToMonthSir_Jisseki.Rows.Count = 0 Then
                    .Cell("**当月実績仕入額", 0, 0).Value = Int(0)
                Else
                    ' Purchases for the current month, a separate table, so this cell can be zero
                    ' while the sales cells have values.
                    .Cell("**当月実績仕入額", 0, 0).Value = dtToMonthSir_Jisseki.Rows(0)("ZEIOFF")

                End If
                '••　前年同月売上額
                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    .Cell("**前年同月売上額", 0, 0).Value = Int(0)
                Else
                    ' Prior-year same-month sales. The same ZEIOFF later becomes the denominator
                    ' of **売上前年比 and of the 前年同月比 summary line.
                    .Cell("**前年同月売上額", 0, 0).Value = dtToMonthUri_Zennen.Rows(0)("ZEIOFF")

                End If
                '••　前年同月粗利額
                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    .Cell("**前年同月粗利額", 0, 0).Value = Int(0)
                Else
                    ' Prior-year same-month gross profit, later used as the denominator of
                    ' **粗利前年比.
                    .Cell("**前年同月粗利額", 0, 0).Value = dtToMonthUri_Zennen.Rows(0)("ARARI")

                End If
                '••　前年同月粗利率
                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    .Cell("**前年同月粗利率", 0, 0).Value = Int(0)
                Else
                    ' Prior-year rate, copied straight from the query like the other ARARIRITU
                    ' cells.
                    .Cell("**前年同月粗利率", 0, 0).Value = dtToMonthUri_Zennen.Rows(0)("ARARIRITU")

                End If
                '••　前年同月仕入額
                If dtToMonthSir_Zennen.Rows.Count = 0 Then
                    .Cell("**前年同月仕入額", 0, 0).Value = Int(0)
                Else
                    ' Prior-year same-month purchases, printed only; no ratio in this section uses
                    ' them.
                    .Cell("**前年同月仕入額", 0, 0).Value = dtToMonthSir_Zennen.Rows(0)("ZEIOFF")

                End If
                '••　当年実績売上額
                If dtToYearUri_Jisseki.Rows.Count = 0 Then
                    .Cell("**当年実績売上額", 0, 0).Value = Int(0)
                Else
                    ' Year sales total over strFromYmd..strToYmd, or zero when no row came back.
                    .Cell("**当年実績売上額", 0, 0).Value = dtToYearUri_Jisseki.Rows(0)("ZEIOFF")

                End If
                '••　当年実績粗利額
                If dtToYearUri_Jisseki.Rows.Count = 0 Then
                    .Cell("**当年実績粗利額", 0, 0).Value = Int(0)
                Else
                    ' Year gross profit from the same year table.
                    .Cell("**当年実績粗利額", 0, 0).Value = dtToYearUri_Jisseki.Rows(0)("ARARI")

                End If
                '••　当年実績粗利率
                If dtToYearUri_Jisseki.Rows.Count = 0 Then
                    .Cell("**当年実績粗利率", 0, 0).Value = Int(0)
                Else
                    ' Year rate, copied from the query.
                    .Cell("**当年実績粗利率", 0, 0).Value = dtToYearUri_Jisseki.Rows(0)("ARARIRITU")

                End If
                '••　当年実績仕入額
                If dtToYearSir_Jisseki.Rows.Count = 0 Then
                    .Cell("**当年実績仕入額", 0, 0).Value = Int(0)
                Else
                    ' Year purchases, from the year purchases table.
                    .Cell("**当年実績仕入額", 0, 0).Value = dtToYearSir_Jisseki.Rows(0)("ZEIOFF")

                End If
                '・達成率目標
                '・　売上目標達成率
                If dtToMonthUri_Mokukin.Rows.Count = 0 Then
                    ' Achievement is zero both when there is no target row and when the target is
                    ' zero. This keeps Decimal division from hitting a zero divisor, which would
                    ' throw DivideByZeroException and abort the whole report through Catch.
                    .Cell("**売上目標達成率", 0, 0).Value = Int(0)
                ElseIf CDec(dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")) = 0 Then
                    .Cell("**売上目標達成率", 0, 0).Value = Int(0)

                Else
                    ' The actual is read from row 0 of the current-month actual table and the
                    ' target from row 0 of the target table.
                    decToMonthUri_Jisseki = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")
                    decToMonthUri_Mokukin = dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")
                    ' Achievement = actual / target × 100. For example, actual 1,200 against a
                    ' target of 1,500 gives 1,200 / 1,500 × 100 = 80.
                    .Cell("**売上目標達成率", 0, 0).Value = (decToMonthUri_Jisseki) / (decToMonthUri_Mokukin) * 100

                End If

                '・　粗利目標達成率
                If dtToMonthUri_Mokuarari.Rows.Count = 0 Then
                    ' The same guard is used for profit: no target-profit row or a zero target
                    ' profit prints zero instead of dividing.
                    .Cell("**粗利目標達成率", 0, 0).Value = Int(0)
                ElseIf CDec(dtToMonthUri_Mokuarari.Rows(0)("ARARI")) = 0 Then
                    .Cell("**粗利目標達成率", 0, 0).Value = Int(0)
                Else
                    decToMonthUri_Jisseki = dtToMonthUri_Jisseki.Rows(0)("ARARI")
                    decToMonthUri_Mokuarari = dtToMonthUri_Mokuarari.Rows(0)("ARARI")
                    ' For example, an actual profit of 240 against a target profit of 300 gives
                    ' 240 / 300 × 100 = 80.
                    .Cell("**粗利目標達成率", 0, 0).Value = (decToMonthUri_Jisseki) / (decToMonthUri_Mokuarari) * 100

                End If

                '・売上前年比
                '・　売上前年比
                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    ' The year-over-year sales ratio is zero when there is no prior-year row or
                    ' the prior-year sales are zero, since that value is the divisor.
                    .Cell("**売上前年比", 0, 0).Value = Int(0)
                ElseIf CDec(dtToMonthUri_Zennen.Rows(0)("ZEIOFF")) = 0 Then
                    .Cell("**売上前年比", 0, 0).Value = Int(0)
                Else
                    decToMonthUri_Jisseki = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")
                    decToMonthSir_ZEN = dtToMonthUri_Zennen.Rows(0)("ZEIOFF")
                    ' For example, 1,100 this month against 1,000 in the prior-year month gives
                    ' 1,100 / 1,000 × 100 = 110, so values above 100 mean growth.
                    .Cell("**売上前年比", 0, 0).Value = (decToMonthUri_Jisseki) / (decToMonthSir_ZEN) * 100
                End If
                '・　粗利前年比
                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    ' For the profit ratio the guard tests the prior-year ARARI, not ZEIOFF,
                    ' because ARARI is the divisor here.
                    .Cell("**粗利前年比", 0, 0).Value = Int(0)
                ElseIf CDec(dtToMonthUri_Zennen.Rows(0)("ARARI")) = 0 Then
                    .Cell("**粗利前年比", 0, 0).Value = Int(0)
                Else
                    decToMonthUri_Jisseki = dtToMonthUri_Jisseki.Rows(0)("ARARI")
                    decToMonthSir_ZEN = dtToMonthUri_Zennen.Rows(0)("ARARI")
                    ' For example, 220 this month against 200 a year earlier gives 220 / 200 × 100
                    ' = 110.
                    .Cell("**粗利前年比", 0, 0).Value = (decToMonthUri_Jisseki) / (decToMonthSir_ZEN) * 100
                End If

                '・月別売上当年目標
                m_ds = New DataSet()
                '月別売上目標
                Dim MokukinTuki1 As Decimal = 0, MokukinTuki2 As Decimal = 0, MokukinTuki3 As Decimal = 0, MokukinTuki4 As Decimal = 0, MokukinTuki5 As Decimal = 0, MokukinTuki6 As Decimal = 0,
                    MokukinTuki7 As Decimal = 0, MokukinTuki8 As Decimal = 0, MokukinTuki9 As Decimal = 0, MokukinTuki10 As Decimal = 0, MokukinTuki11 As Decimal = 0, MokukinTuki12 As Decimal = 0
                ' Fills the twelve current-year monthly sales targets. Each pass calls the target
                ' query with the month number, keeps the value in MokukinTuki1–12 for the rates
                ' and totals after all loops, and writes it to the next cell below the **月別当年売上目標
                ' marker.
                For i As Integer = 1 To 12
                    Dim strGetsu As String
                    strGetsu = ""
                    ' Assigning the Integer to a String gives "1" to "12" with no leading zero;
                    ' that text is the month argument in place of MonthTuki.
                    strGetsu = i
                    If BudgetQueries.ToMonth_Uri_Mokukin(gstrSetlYmd, strGetsu, strTOKSK_KBN, m_ds, strMsg) < 0 Then Exit Function
                    ' The For variable is shifted down to a zero-based index for the branches and
                    ' cell offsets and shifted back before Next. With i = 1, the query gets "1",
                    ' the value lands in MokukinTuki1 and offset 0, then i returns to 1 and Next
                    ' moves to 2.
                    i = i - 1
                    dtGetuMokukin = m_ds.Tables(0)
                    ' The If/ElseIf chain routes the result to the matching month variable.
                    ' Assigning Nothing to a Decimal stores 0D, so an empty result leaves zero
                    ' whether the branch writes Nothing or 0, and later totals simply skip that
                    ' month.
                    If i = 0 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki1 = Nothing
                        Else
                            MokukinTuki1 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 1 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki2 = Nothing
                        Else
                            MokukinTuki2 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 2 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki3 = Nothing
                        Else
                            MokukinTuki3 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 3 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki4 = 0
                        Else
                            MokukinTuki4 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 4 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki5 = Nothing
                        Else
                            MokukinTuki5 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 5 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki6 = Nothing
                        Else
                            MokukinTuki6 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 6 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki7 = Nothing
                        Else
                            MokukinTuki7 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 7 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki8 = Nothing
                        Else
                            MokukinTuki8 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 8 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki9 = Nothing
                        Else
                            MokukinTuki9 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 9 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki10 = Nothing
                        Else
                            MokukinTuki10 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki11 = Nothing
                        Else
                            MokukinTuki11 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 11 Then
                        If dtGetuMokukin.Rows.Count = 0 Then
                            MokukinTuki12 = Nothing
                        Else
                            MokukinTuki12 = dtGetuMokukin.Rows(i)("MOKUKIN")
                        End If
                    End If

                    ' Writes the same value to the series cell at vertical offset i, giving twelve
                    ' cells under one marker. An empty result writes zero.
                    If dtGetuMokukin.Rows.Count = 0 Then
                        .Cell("**月別当年売上目標", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別当年売上目標", 0, i).Value = dtGetuMokukin.Rows(i)("MOKUKIN")

                    End If

                    ' Restores the loop variable to its one-based value. Removing either this line
                    ' or the decrement above would make Next skip or repeat months.
                    i = i + 1
                    ' Progress advances once per month, and the cancel check after DoEvents can
                    ' stop the run between months.
                    Call m_frmSyori.CountUp(1)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' A new DataSet is created once, before the twelve profit-target calls.
                m_ds = New DataSet
                '月別売上粗利目標
                Dim MokuArari1 As Decimal = 0, MokuArari2 As Decimal = 0, MokuArari3 As Decimal = 0, MokuArari4 As Decimal = 0, MokuArari5 As Decimal = 0, MokuArari6 As Decimal = 0,
                     MokuArari7 As Decimal = 0, MokuArari8 As Decimal = 0, MokuArari9 As Decimal = 0, MokuArari10 As Decimal = 0, MokuArari11 As Decimal = 0, MokuArari12 As Decimal = 0
                ' Fills the twelve current-year monthly gross-profit targets the same way as the
                ' sales-target loop, but through ToMonth_Uri_Mokuarari and the ARARI column. The
                ' values go to MokuArari1–12 and under **月別当年粗利目標.
                For i As Integer = 1 To 12
                    Dim strGetsu_Mokuarari As String
                    strGetsu_Mokuarari = ""
                    ' The month number goes to the query as "1" to "12", the same text form used
                    ' for the sales targets.
                    strGetsu_Mokuarari = i
                    If BudgetQueries.ToMonth_Uri_Mokuarari(gstrSetlYmd, strGetsu_Mokuarari, strTOKSK_KBN, m_ds, strMsg) < 0 Then Exit Function
                    ' The same zero-based shift as in the sales-target loop: the query sees the
                    ' one-based month and the branches and cell offset see i - 1.
                    i = i - 1
                    dtGetuMokuarari = m_ds.Tables(0)
                    ' Routes ARARI into the matching MokuArari variable. An empty result stores 0D
                    ' because Nothing assigned to a Decimal is zero.
                    If i = 0 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari1 = Nothing
                        Else
                            MokuArari1 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 1 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari2 = Nothing
                        Else
                            MokuArari2 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 2 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari3 = Nothing
                        Else
                            MokuArari3 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 3 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari4 = 0
                        Else
                            MokuArari4 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 4 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari5 = Nothing
                        Else
                            MokuArari5 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 5 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari6 = Nothing
                        Else
                            MokuArari6 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 6 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari7 = Nothing
                        Else
                            MokuArari7 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 7 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari8 = Nothing
                        Else
                            MokuArari8 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 8 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari9 = Nothing
                        Else
                            MokuArari9 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 9 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari10 = Nothing
                        Else
                            MokuArari10 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari11 = Nothing
                        Else
                            MokuArari11 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 11 Then
                        If dtGetuMokuarari.Rows.Count = 0 Then
                            MokuArari12 = Nothing
                        Else
                            MokuArari12 = dtGetuMokuarari.Rows(i)("ARARI")
                        End If
                    End If

                    ' The series cell at offset i receives the month's target profit, or zero for
                    ' an empty result.
                    If dtGetuMokuarari.Rows.Count = 0 Then
                        .Cell("**月別当年粗利目標", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別当年粗利目標", 0, i).Value = dtGetuMokuarari.Rows(i)("ARARI")

                    End If

                    ' Puts the loop variable back to its one-based value so Next moves to the
                    ' following month.
                    i = i + 1

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next
                '月別売上実績
                Dim Jisseki1 As Decimal = 0, Jisseki2 As Decimal = 0, Jisseki3 As Decimal = 0, Jisseki4 As Decimal = 0, Jisseki5 As Decimal = 0, Jisseki6 As Decimal = 0,
                    Jisseki7 As Decimal = 0, Jisseki8 As Decimal = 0, Jisseki9 As Decimal = 0, Jisseki10 As Decimal = 0, Jisseki11 As Decimal = 0, Jisseki12 As Decimal = 0
                '月別売上粗利実績
                Dim JissekiArari1 As Decimal = 0, JissekiArari2 As Decimal = 0, JissekiArari3 As Decimal = 0, JissekiArari4 As Decimal = 0, JissekiArari5 As Decimal = 0, JissekiArari6 As Decimal = 0,
                    JissekiArari7 As Decimal = 0, JissekiArari8 As Decimal = 0, JissekiArari9 As Decimal = 0, JissekiArari10 As Decimal = 0, JissekiArari11 As Decimal = 0, JissekiArari12 As Decimal = 0

                ' The actual-sales loop walks the twelve months from strFromYmd. first is the
                ' range start as a yyyyMMdd string, dFirst1 is the same day as a Date for month
                ' arithmetic, and last is the range end built from first's year and month.
                m_ds = New DataSet
                Dim first As String = ""
                Dim last As String = ""
                Dim dFirst1 As Date
                first = strFromYmd
                dFirst1 = Com06_ToDate(strFromYmd, Com06.DATESTR_TYPE.YMD)
                ' last is produced by passing the first six characters of first (year and month)
                ' plus "99" to Com06_99toDD; the result is the end of the range handed to the
                ' query.
                last = Com06_99toDD(first.Substring(0, 6) & "99")
                ' This loop counts 0 to 11 directly, so i serves as both the branch selector and
                ' the cell offset without the shift used in the target loops.
                For i As Integer = 0 To 11

                    ' Only when Com06_DDto99(gstrSetlYmd) has "99" in characters 7–8 is last
                    ' rebuilt from first's year and month before the query. Otherwise the value
                    ' set before the loop or at the end of the previous pass is used.
                    If Com06_DDto99(gstrSetlYmd).Substring(6, 2) = "99" Then
                        '99にして月の範囲を取得
                        last = Com06_99toDD(first.Substring(0, 6) & "99")
                    End If

                    ' Each pass queries actual sales for one month range, first..last, with the
                    ' same office filter as the rest of the report.
                    If BudgetQueries.ToMonthUri_Jisseki(first, last, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                        Exit Function
                    End If

                    dtGetuUriJisseki = m_ds.Tables(0)
                    ' Both ZEIOFF and ARARI come from the same row, so Jisseki and JissekiArari
                    ' for a month are filled or zeroed together. These are the numerators of the
                    ' current-year achievement and year-over-year rates below.
                    If i = 0 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki1 = Nothing
                            JissekiArari1 = Nothing
                        Else
                            Jisseki1 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari1 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 1 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki2 = Nothing
                            JissekiArari2 = Nothing
                        Else
                            Jisseki2 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari2 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 2 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki3 = Nothing
                            JissekiArari3 = Nothing
                        Else
                            Jisseki3 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari3 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 3 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki4 = 0
                            JissekiArari4 = 0
                        Else
                            Jisseki4 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari4 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 4 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki5 = Nothing
                            JissekiArari5 = Nothing
                        Else
                            Jisseki5 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari5 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 5 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki6 = Nothing
                            JissekiArari6 = Nothing
                        Else
                            Jisseki6 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari6 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 6 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki7 = Nothing
                            JissekiArari7 = Nothing
                        Else
                            Jisseki7 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari7 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 7 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki8 = Nothing
                            JissekiArari8 = Nothing
                        Else
                            Jisseki8 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari8 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 8 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki9 = Nothing
                            JissekiArari9 = Nothing
                        Else
                            Jisseki9 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari9 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 9 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki10 = Nothing
                            JissekiArari10 = Nothing
                        Else
                            Jisseki10 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari10 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki11 = Nothing
                            JissekiArari11 = Nothing
                        Else
                            Jisseki11 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari11 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 11 Then
                        If dtGetuUriJisseki.Rows.Count = 0 Then
                            Jisseki12 = Nothing
                            JissekiArari12 = Nothing
                        Else
                            Jisseki12 = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                            JissekiArari12 = dtGetuUriJisseki.Rows(i)("ARARI")
                        End If
                    End If
                    ' The sales and profit series cells share the offset i, so column positions
                    ' line up month for month in the two marker rows.
                    If dtGetuUriJisseki.Rows.Count = 0 Then
                        .Cell("**月別当年売上実績", 0, i).Value = Int(0)
                        .Cell("**月別当年粗利実績", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別当年売上実績", 0, i).Value = dtGetuUriJisseki.Rows(i)("ZEIOFF")
                        .Cell("**月別当年粗利実績", 0, i).Value = dtGetuUriJisseki.Rows(i)("ARARI")

                    End If
                    ' AddMonths keeps the day of strFromYmd where the next month has it. Otherwise
                    ' it clamps to that month's last day, and the clamped day carries into later
                    ' passes.
                    dFirst1 = dFirst1.AddMonths(1)

                    ' InvariantInfo keeps the Gregorian calendar and ASCII digits regardless of
                    ' the user's culture, so first stays an eight-digit yyyyMMdd string that
                    ' Substring(0, 6) can slice.
                    first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                    ' Prepares last for the next pass from the newly advanced first, so the next
                    ' query covers the following calendar month.
                    last = Com06_99toDD(first.Substring(0, 6) & "99")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                '当月仕入高

                Dim SirJisseki1 As Decimal = 0, SirJisseki2 As Decimal = 0, SirJisseki3 As Decimal = 0, SirJisseki4 As Decimal = 0, SirJisseki5 As Decimal = 0, SirJisseki6 As Decimal = 0,
                    SirJisseki7 As Decimal = 0, SirJisseki8 As Decimal = 0, SirJisseki9 As Decimal = 0, SirJisseki10 As Decimal = 0, SirJisseki11 As Decimal = 0, SirJisseki12 As Decimal = 0
                ' The purchases loop resets first, last and dFirst1 to strFromYmd so it covers the
                ' same twelve months as the sales loop, and the twelve purchase cells line up with
                ' the sales cells.
                m_ds = New DataSet
                first = ""
                last = ""
                first = strFromYmd
                dFirst1 = Com06_ToDate(strFromYmd, Com06.DATESTR_TYPE.YMD)
                last = Com06_99toDD(first.Substring(0, 6) & "99")
                For i As Integer = 0 To 11

                    If Com06_DDto99(gstrSetlYmd).Substring(6, 2) = "99" Then
                        '99にして月の範囲を取得
                        last = Com06_99toDD(first.Substring(0, 6) & "99")
                    End If


                    ' Monthly purchases for first..last. Only ZEIOFF is stored, in SirJisseki1–12,
                    ' which later feed **月別仕入前年比 and the purchase total.
                    If BudgetQueries.ToMonthSir_Jisseki(first, last, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                        Exit Function
                    End If
                    dtGetuSirJisseki = m_ds.Tables(0)
                    ' Same routing as the sales loop, with one value per month. An empty result
                    ' leaves zero via Nothing → 0D.
                    If i = 0 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki1 = Nothing

                        Else
                            SirJisseki1 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 1 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki2 = Nothing
                        Else
                            SirJisseki2 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 2 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki3 = Nothing
                        Else
                            SirJisseki3 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 3 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki4 = Nothing
                        Else

                            SirJisseki4 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 4 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki5 = Nothing
                        Else
                            SirJisseki5 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 5 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki6 = Nothing
                        Else
                            SirJisseki6 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 6 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki7 = Nothing
                        Else
                            SirJisseki7 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 7 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki8 = Nothing
                        Else
                            SirJisseki8 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 8 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki9 = Nothing
                        Else
                            SirJisseki9 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 9 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki10 = Nothing
                        Else
                            SirJisseki10 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki11 = Nothing
                        Else
                            SirJisseki11 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 11 Then
                        If dtGetuSirJisseki.Rows.Count = 0 Then
                            SirJisseki12 = Nothing
                        Else
                            SirJisseki12 = dtGetuSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    End If


                    ' Writes the month's purchases under **月別当月仕入実績 at offset i, or zero.
                    If dtGetuSirJisseki.Rows.Count = 0 Then
                        .Cell("**月別当月仕入実績", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別当月仕入実績", 0, i).Value = dtGetuSirJisseki.Rows(i)("ZEIOFF")

                    End If
                    ' Moves the purchase window forward one month, with the same AddMonths and
                    ' invariant formatting rules as the sales loop.
                    dFirst1 = dFirst1.AddMonths(1)

                    first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                    last = Com06_99toDD(first.Substring(0, 6) & "99")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' Prior-year target loops start from a key derived from gstrSetlYmd moved back one
                ' year, instead of gstrSetlYmd itself.
                m_ds = New DataSet
                '月別前年売上目標
                Dim Zen_MokukinTuki1 As Decimal = 0, Zen_MokukinTuki2 As Decimal = 0, Zen_MokukinTuki3 As Decimal = 0, Zen_MokukinTuki4 As Decimal = 0, Zen_MokukinTuki5 As Decimal = 0, Zen_MokukinTuki6 As Decimal = 0,
                    Zen_MokukinTuki7 As Decimal = 0, Zen_MokukinTuki8 As Decimal = 0, Zen_MokukinTuki9 As Decimal = 0, Zen_MokukinTuki10 As Decimal = 0, Zen_MokukinTuki11 As Decimal = 0, Zen_MokukinTuki12 As Decimal = 0
                Dim Zen_strFromYmd As String = ""
                ' The key is turned into a Date with Com06_99toDD and Com06_ToDate, and then one
                ' year is subtracted. AddYears clamps a 29 February start to 28 February in a
                ' non-leap year.
                Dim Date1 As Date = Com06_ToDate(Com06_99toDD(gstrSetlYmd), Com06.DATESTR_TYPE.YMD)
                Date1 = Date1.AddYears(-1)
                ' The shifted date is formatted invariantly and passed through Com06_DDto99, and
                ' the result stands in for gstrSetlYmd in the two prior-year target loops.
                Zen_strFromYmd = Com06_DDto99(Date1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))

                ' Same one-based loop and zero-based shift as the current-year target loop,
                ' filling Zen_MokukinTuki1–12 and the **月別前年売上目標 series. These feed the prior-year
                ' achievement rates and the prior-year target total.
                For i As Integer = 1 To 12
                    Dim strGetsu_Zen As String
                    strGetsu_Zen = ""
                    strGetsu_Zen = i
                    If BudgetQueries.ToMonth_Uri_Mokukin(Zen_strFromYmd, strGetsu_Zen, strTOKSK_KBN, m_ds, strMsg) < 0 Then Exit Function
                    ' Shifts i down to the zero-based month index for the branches and the cell
                    ' offset.
                    i = i - 1

                    dtZenNenMokukin = m_ds.Tables(0)
                    ' Routes MOKUKIN into the matching prior-year month variable. An empty result
                    ' stores zero.
                    If i = 0 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki1 = Nothing
                        Else
                            Zen_MokukinTuki1 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 1 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki2 = Nothing
                        Else
                            Zen_MokukinTuki2 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 2 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki3 = Nothing
                        Else
                            Zen_MokukinTuki3 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 3 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki4 = 0
                        Else
                            Zen_MokukinTuki4 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 4 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki5 = Nothing
                        Else
                            Zen_MokukinTuki5 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 5 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki6 = Nothing
                        Else
                            Zen_MokukinTuki6 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 6 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki7 = Nothing
                        Else
                            Zen_MokukinTuki7 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 7 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki8 = Nothing
                        Else
                            Zen_MokukinTuki8 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 8 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki9 = Nothing
                        Else
                            Zen_MokukinTuki9 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 9 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki10 = Nothing
                        Else
                            Zen_MokukinTuki10 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki11 = Nothing
                        Else
                            Zen_MokukinTuki11 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    ElseIf i = 11 Then
                        If dtZenNenMokukin.Rows.Count = 0 Then
                            Zen_MokukinTuki12 = Nothing
                        Else
                            Zen_MokukinTuki12 = dtZenNenMokukin.Rows(i)("MOKUKIN")
                        End If
                    End If
                    ' Writes the prior-year month target at offset i, or zero.
                    If dtZenNenMokukin.Rows.Count = 0 Then
                        .Cell("**月別前年売上目標", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別前年売上目標", 0, i).Value = dtZenNenMokukin.Rows(i)("MOKUKIN")

                    End If
                    ' Restores i before Next so all twelve months are visited.
                    i = i + 1

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' A new DataSet is created before the twelve prior-year profit-target calls.
                m_ds = New DataSet
                '月別前年粗利目標
                Dim Zen_MokuArari1 As Decimal = 0, Zen_MokuArari2 As Decimal = 0, Zen_MokuArari3 As Decimal = 0, Zen_MokuArari4 As Decimal = 0, Zen_MokuArari5 As Decimal = 0, Zen_MokuArari6 As Decimal = 0,
                     Zen_MokuArari7 As Decimal = 0, Zen_MokuArari8 As Decimal = 0, Zen_MokuArari9 As Decimal = 0, Zen_MokuArari10 As Decimal = 0, Zen_MokuArari11 As Decimal = 0, Zen_MokuArari12 As Decimal = 0
                ' The prior-year counterpart of the current-year profit-target loop: ARARI goes
                ' into Zen_MokuArari1–12 and under **月別前年粗利目標. These are later the divisors of
                ' **月別粗利前年目標達成率.
                For i As Integer = 1 To 12
                    Dim strGetsu_Zen_Mokuarari As String
                    strGetsu_Zen_Mokuarari = ""
                    strGetsu_Zen_Mokuarari = i
                    If BudgetQueries.ToMonth_Uri_Mokuarari(Zen_strFromYmd, strGetsu_Zen_Mokuarari, strTOKSK_KBN, m_ds, strMsg) < 0 Then Exit Function
                    ' Same zero-based shift as the other target loops.
                    i = i - 1
                    dtZenNenMokuarari = m_ds.Tables(0)
                    If i = 0 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari1 = Nothing
                        Else
                            Zen_MokuArari1 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 1 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari2 = Nothing
                        Else
                            Zen_MokuArari2 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 2 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari3 = Nothing
                        Else
                            Zen_MokuArari3 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 3 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari4 = 0
                        Else
                            Zen_MokuArari4 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 4 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari5 = Nothing
                        Else
                            Zen_MokuArari5 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 5 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari6 = Nothing
                        Else
                            Zen_MokuArari6 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 6 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari7 = Nothing
                        Else
                            Zen_MokuArari7 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 7 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari8 = Nothing
                        Else
                            Zen_MokuArari8 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 8 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari9 = Nothing
                        Else
                            Zen_MokuArari9 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 9 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari10 = Nothing
                        Else
                            Zen_MokuArari10 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari11 = Nothing
                        Else
                            Zen_MokuArari11 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    ElseIf i = 11 Then
                        If dtZenNenMokuarari.Rows.Count = 0 Then
                            Zen_MokuArari12 = Nothing
                        Else
                            Zen_MokuArari12 = dtZenNenMokuarari.Rows(i)("ARARI")
                        End If
                    End If
                    ' Writes the prior-year profit target for the month at offset i, or zero.
                    If dtZenNenMokuarari.Rows.Count = 0 Then
                        .Cell("**月別前年粗利目標", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別前年粗利目標", 0, i).Value = dtZenNenMokuarari.Rows(i)("ARARI")

                    End If
                    ' Restores the one-based value so Next continues with the next month.
                    i = i + 1

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next


                '月別前年売上実績
                Dim Zen_Jisseki1 As Decimal = 0, Zen_Jisseki2 As Decimal = 0, Zen_Jisseki3 As Decimal = 0, Zen_Jisseki4 As Decimal = 0, Zen_Jisseki5 As Decimal = 0, Zen_Jisseki6 As Decimal = 0,
                    Zen_Jisseki7 As Decimal = 0, Zen_Jisseki8 As Decimal = 0, Zen_Jisseki9 As Decimal = 0, Zen_Jisseki10 As Decimal = 0, Zen_Jisseki11 As Decimal = 0, Zen_Jisseki12 As Decimal = 0
                '月別前年売上粗利実績
                Dim Zen_JissekiArari1 As Decimal = 0, Zen_JissekiArari2 As Decimal = 0, Zen_JissekiArari3 As Decimal = 0, Zen_JissekiArari4 As Decimal = 0, Zen_JissekiArari5 As Decimal = 0, Zen_JissekiArari6 As Decimal = 0,
                    Zen_JissekiArari7 As Decimal = 0, Zen_JissekiArari8 As Decimal = 0, Zen_JissekiArari9 As Decimal = 0, Zen_JissekiArari10 As Decimal = 0, Zen_JissekiArari11 As Decimal = 0, Zen_JissekiArari12 As Decimal = 0
                ' Prior-year monthly actuals start one year before strFromYmd and then advance
                ' month by month exactly like the current-year actual loop. Month k here therefore
                ' lines up with month k of the current-year series.
                m_ds = New DataSet
                first = ""
                last = ""
                first = strFromYmd
                Date1 = Com06_ToDate(strFromYmd, Com06.DATESTR_TYPE.YMD)
                ' AddYears(-1) moves the start back one year. A 29 February start would become 28
                ' February, and AddMonths continues from there.
                dFirst1 = Date1.AddYears(-1)
                ' The start is formatted invariantly so first is eight ASCII digits, and last is
                ' built from its year and month in the next line.
                first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                last = Com06_99toDD(first.Substring(0, 6) & "99")
                ' For each of the twelve prior-year months the query returns sales and profit.
                ' These fill Zen_Jisseki and Zen_JissekiArari, the divisors of the monthly 前年比
                ' rates and part of the prior-year totals.
                For i As Integer = 0 To 11

                    If Com06_DDto99(gstrSetlYmd).Substring(6, 2) = "99" Then
                        '99にして月の範囲を取得
                        last = Com06_99toDD(first.Substring(0, 6) & "99")
                    End If

                    ' Same actual-sales query as the current-year loop, applied to the shifted
                    ' first..last range.
                    If BudgetQueries.ToMonthUri_Jisseki(first, last, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                        Exit Function
                    End If
                    dtZenNenUriJisseki = m_ds.Tables(0)

                    ' ZEIOFF and ARARI from one row go into the paired prior-year variables. An
                    ' empty result zeroes both for that month.
                    If i = 0 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki1 = Nothing
                            Zen_JissekiArari1 = Nothing
                        Else
                            Zen_Jisseki1 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari1 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 1 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki2 = Nothing
                            Zen_JissekiArari2 = Nothing
                        Else
                            Zen_Jisseki2 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari2 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 2 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki3 = Nothing
                            Zen_JissekiArari3 = Nothing
                        Else
                            Zen_Jisseki3 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari3 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 3 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki4 = 0
                            Zen_JissekiArari4 = 0
                        Else
                            Zen_Jisseki4 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari4 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 4 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki5 = Nothing
                            Zen_JissekiArari5 = Nothing
                        Else
                            Zen_Jisseki5 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari5 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 5 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki6 = Nothing
                            Zen_JissekiArari6 = Nothing
                        Else
                            Zen_Jisseki6 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari6 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 6 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki7 = Nothing
                            Zen_JissekiArari7 = Nothing
                        Else
                            Zen_Jisseki7 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari7 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 7 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki8 = Nothing
                            Zen_JissekiArari8 = Nothing
                        Else
                            Zen_Jisseki8 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari8 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 8 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki9 = Nothing
                            Zen_JissekiArari9 = Nothing
                        Else
                            Zen_Jisseki9 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari9 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 9 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki10 = Nothing
                            Zen_JissekiArari10 = Nothing
                        Else
                            Zen_Jisseki10 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari10 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki11 = Nothing
                            Zen_JissekiArari11 = Nothing
                        Else
                            Zen_Jisseki11 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari11 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    ElseIf i = 11 Then
                        If dtZenNenUriJisseki.Rows.Count = 0 Then
                            Zen_Jisseki12 = Nothing
                            Zen_JissekiArari12 = Nothing
                        Else
                            Zen_Jisseki12 = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                            Zen_JissekiArari12 = dtZenNenUriJisseki.Rows(i)("ARARI")
                        End If
                    End If

                    ' The prior-year sales and profit series share the offset i so their columns
                    ' match the current-year series.
                    If dtZenNenUriJisseki.Rows.Count = 0 Then
                        .Cell("**月別前年売上実績", 0, i).Value = Int(0)
                        .Cell("**月別前年粗利実績", 0, i).Value = Int(0)

                    Else
                        .Cell("**月別前年売上実績", 0, i).Value = dtZenNenUriJisseki.Rows(i)("ZEIOFF")
                        .Cell("**月別前年粗利実績", 0, i).Value = dtZenNenUriJisseki.Rows(i)("ARARI")

                    End If

                    ' Advances the prior-year window one month with the same clamping and
                    ' formatting behaviour as the current-year loop.
                    dFirst1 = dFirst1.AddMonths(1)

                    first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                    last = Com06_99toDD(first.Substring(0, 6) & "99")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                '前年当月仕入高
                Dim Zen_SirJisseki1 As Decimal = 0, Zen_SirJisseki2 As Decimal = 0, Zen_SirJisseki3 As Decimal = 0, Zen_SirJisseki4 As Decimal = 0, Zen_SirJisseki5 As Decimal = 0, Zen_SirJisseki6 As Decimal = 0,
                    Zen_SirJisseki7 As Decimal = 0, Zen_SirJisseki8 As Decimal = 0, Zen_SirJisseki9 As Decimal = 0, Zen_SirJisseki10 As Decimal = 0, Zen_SirJisseki11 As Decimal = 0, Zen_SirJisseki12 As Decimal = 0
                ' Prior-year purchases use the same one-year-back start and month stepping, so
                ' they line up with SirJisseki1–12 for the purchase ratio.
                m_ds = New DataSet
                first = ""
                last = ""
                first = strFromYmd
                Date1 = Com06_ToDate(strFromYmd, Com06.DATESTR_TYPE.YMD)
                dFirst1 = Date1.AddYears(-1)
                first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                last = Com06_99toDD(first.Substring(0, 6) & "99")
                For i As Integer = 0 To 11

                    If Com06_DDto99(gstrSetlYmd).Substring(6, 2) = "99" Then
                        '99にして月の範囲を取得
                        last = Com06_99toDD(first.Substring(0, 6) & "99")
                    End If


                    ' Monthly prior-year purchases for first..last. ZEIOFF is stored in
                    ' Zen_SirJisseki1–12.
                    If BudgetQueries.ToMonthSir_Jisseki(first, last, strTOKSK_KBN, m_ds, strMsg) < 0 Then
                        Exit Function
                    End If
                    dtZenNenSirJisseki = m_ds.Tables(0)

                    ' Same routing as the current-year purchase loop. An empty result stores zero.
                    If i = 0 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki1 = Nothing
                        Else
                            Zen_SirJisseki1 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 1 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki2 = Nothing
                        Else
                            Zen_SirJisseki2 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 2 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki3 = Nothing
                        Else
                            Zen_SirJisseki3 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 3 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki4 = 0
                        Else
                            Zen_SirJisseki4 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 4 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki5 = Nothing
                        Else
                            Zen_SirJisseki5 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 5 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki6 = Nothing
                        Else
                            Zen_SirJisseki6 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 6 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki7 = Nothing
                        Else
                            Zen_SirJisseki7 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 7 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki8 = Nothing
                        Else
                            Zen_SirJisseki8 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 8 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki9 = Nothing
                        Else
                            Zen_SirJisseki9 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 9 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki10 = Nothing
                        Else
                            Zen_SirJisseki10 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = INT_MAXCOUNT_GET Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki11 = Nothing
                        Else
                            Zen_SirJisseki11 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    ElseIf i = 11 Then
                        If dtZenNenSirJisseki.Rows.Count = 0 Then
                            Zen_SirJisseki12 = Nothing
                        Else
                            Zen_SirJisseki12 = dtZenNenSirJisseki.Rows(i)("ZEIOFF")
                        End If
                    End If

                    ' Writes the prior-year purchases for the month at offset i, or zero.
                    If dtZenNenSirJisseki.Rows.Count = 0 Then
                        .Cell("**月別前年仕入実績", 0, i).Value = Int(0)
                    Else
                        .Cell("**月別前年仕入実績", 0, i).Value = dtZenNenSirJisseki.Rows(i)("ZEIOFF")

                    End If
                    ' Moves first and last to the next prior-year month for the following pass.
                    dFirst1 = dFirst1.AddMonths(1)
                    first = dFirst1.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                    last = Com06_99toDD(first.Substring(0, 6) & "99")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                ' The monthly achievement rates run only after all loops, because each one needs
                ' an actual and a target gathered by different loops. A zero target prints zero
                ' instead of dividing, which also covers months whose query returned nothing. For
                ' example, Jisseki1 = 900 and MokukinTuki1 = 1,000 give 90.
                If MokukinTuki1 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 0).Value = Jisseki1 / MokukinTuki1 * 100
                End If
                ' Month 2 follows the same rule, with the result written at offset 1. Every pair
                ' below keeps the month number minus one as the offset.
                If MokukinTuki2 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 1).Value = Jisseki2 / MokukinTuki2 * 100
                End If
                If MokukinTuki3 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 2).Value = Jisseki3 / MokukinTuki3 * 100
                End If
                If MokukinTuki4 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 3).Value = Jisseki4 / MokukinTuki4 * 100
                End If
                If MokukinTuki5 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 4).Value = Jisseki5 / MokukinTuki5 * 100
                End If
                If MokukinTuki6 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 5).Value = Jisseki6 / MokukinTuki6 * 100
                End If
                If MokukinTuki7 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 6).Value = Jisseki7 / MokukinTuki7 * 100
                End If
                If MokukinTuki8 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 7).Value = Jisseki8 / MokukinTuki8 * 100
                End If
                If MokukinTuki9 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 8).Value = Jisseki9 / MokukinTuki9 * 100
                End If
                If MokukinTuki10 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 9).Value = Jisseki10 / MokukinTuki10 * 100
                End If
                If MokukinTuki11 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, INT_MAXCOUNT_GET).Value = Jisseki11 / MokukinTuki11 * 100
                End If
                If MokukinTuki12 = 0 Then
                    .Cell("**月別売上当年目標達成率", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別売上当年目標達成率", 0, 11).Value = Jisseki12 / MokukinTuki12 * 100
                End If


                ' The monthly year-over-year sales ratio divides this year's month by the same
                ' month a year earlier and prints zero when the earlier month is zero. For
                ' example, Jisseki1 = 1,050 and Zen_Jisseki1 = 1,000 give 105.
                If Zen_Jisseki1 = 0 Then
                    .Cell("**月別売上前年比", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 0).Value = Jisseki1 / Zen_Jisseki1 * 100
                End If
                ' Month 2 uses the same rule: zero prior-year sales gives zero, otherwise the
                ' ratio is written at offset 1.
                If Zen_Jisseki2 = 0 Then
                    .Cell("**月別売上前年比", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 1).Value = Jisseki2 / Zen_Jisseki2 * 100
                End If
                If Zen_Jisseki3 = 0 Then
                    .Cell("**月別売上前年比", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 2).Value = Jisseki3 / Zen_Jisseki3 * 100
                End If
                If Zen_Jisseki4 = 0 Then
                    .Cell("**月別売上前年比", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 3).Value = Jisseki4 / Zen_Jisseki4 * 100
                End If
                If Zen_Jisseki5 = 0 Then
                    .Cell("**月別売上前年比", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 4).Value = Jisseki5 / Zen_Jisseki5 * 100
                End If
                If Zen_Jisseki6 = 0 Then
                    .Cell("**月別売上前年比", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 5).Value = Jisseki6 / Zen_Jisseki6 * 100
                End If
                If Zen_Jisseki7 = 0 Then
                    .Cell("**月別売上前年比", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 6).Value = Jisseki7 / Zen_Jisseki7 * 100
                End If
                If Zen_Jisseki8 = 0 Then
                    .Cell("**月別売上前年比", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 7).Value = Jisseki8 / Zen_Jisseki8 * 100
                End If
                If Zen_Jisseki9 = 0 Then
                    .Cell("**月別売上前年比", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 8).Value = Jisseki9 / Zen_Jisseki9 * 100
                End If
                If Zen_Jisseki10 = 0 Then
                    .Cell("**月別売上前年比", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 9).Value = Jisseki10 / Zen_Jisseki10 * 100
                End If
                If Zen_Jisseki11 = 0 Then
                    .Cell("**月別売上前年比", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, INT_MAXCOUNT_GET).Value = Jisseki11 / Zen_Jisseki11 * 100
                End If
                If Zen_Jisseki12 = 0 Then
                    .Cell("**月別売上前年比", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別売上前年比", 0, 11).Value = Jisseki12 / Zen_Jisseki12 * 100
                End If

                ' Prior-year achievement compares prior-year actuals with prior-year targets, so
                ' it uses only the Zen_ variables. For example, 800 against a target of 1,000
                ' gives 80.
                If Zen_MokukinTuki1 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 0).Value = Zen_Jisseki1 / Zen_MokukinTuki1 * 100
                End If

                ' Month 2 of the prior-year achievement row, with the same zero-target rule.
                If Zen_MokukinTuki2 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 1).Value = Zen_Jisseki2 / Zen_MokukinTuki2 * 100
                End If
                If Zen_MokukinTuki3 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 2).Value = Zen_Jisseki3 / Zen_MokukinTuki3 * 100
                End If
                If Zen_MokukinTuki4 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 3).Value = Zen_Jisseki4 / Zen_MokukinTuki4 * 100
                End If
                If Zen_MokukinTuki5 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 4).Value = Zen_Jisseki5 / Zen_MokukinTuki5 * 100
                End If
                If Zen_MokukinTuki6 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 5).Value = Zen_Jisseki6 / Zen_MokukinTuki6 * 100
                End If
                If Zen_MokukinTuki7 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 6).Value = Zen_Jisseki7 / Zen_MokukinTuki7 * 100
                End If
                If Zen_MokukinTuki8 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 7).Value = Zen_Jisseki8 / Zen_MokukinTuki8 * 100
                End If
                If Zen_MokukinTuki9 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 8).Value = Zen_Jisseki9 / Zen_MokukinTuki9 * 100
                End If
                If Zen_MokukinTuki10 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 9).Value = Zen_Jisseki10 / Zen_MokukinTuki10 * 100
                End If
                If Zen_MokukinTuki11 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, INT_MAXCOUNT_GET).Value = Zen_Jisseki11 / Zen_MokukinTuki11 * 100
                End If
                If Zen_MokukinTuki12 = 0 Then
                    .Cell("**月別売上前年目標達成率", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別売上前年目標達成率", 0, 11).Value = Zen_Jisseki12 / Zen_MokukinTuki12 * 100
                End If

                ' Current-year monthly profit achievement is JissekiArari against MokuArari, zero
                ' when the target profit is zero. For example, 180 against 200 gives 90.
                If MokuArari1 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 0).Value = JissekiArari1 / MokuArari1 * 100
                End If
                ' Month 2 uses the same rule, written at offset 1.
                If MokuArari2 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 1).Value = JissekiArari2 / MokuArari2 * 100
                End If
                If MokuArari3 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 2).Value = JissekiArari3 / MokuArari3 * 100
                End If
                If MokuArari4 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 3).Value = JissekiArari4 / MokuArari4 * 100
                End If
                If MokuArari5 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 4).Value = JissekiArari5 / MokuArari5 * 100
                End If
                If MokuArari6 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 5).Value = JissekiArari6 / MokuArari6 * 100
                End If
                If MokuArari7 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 6).Value = JissekiArari7 / MokuArari7 * 100
                End If
                If MokuArari8 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 7).Value = JissekiArari8 / MokuArari8 * 100
                End If
                If MokuArari9 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 8).Value = JissekiArari9 / MokuArari9 * 100
                End If
                If MokuArari10 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 9).Value = JissekiArari10 / MokuArari10 * 100
                End If
                If MokuArari11 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, INT_MAXCOUNT_GET).Value = JissekiArari11 / MokuArari11 * 100
                End If
                If MokuArari12 = 0 Then
                    .Cell("**月別粗利当年目標達成率", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別粗利当年目標達成率", 0, 11).Value = JissekiArari12 / MokuArari12 * 100
                End If

                ' The monthly profit year-over-year ratio divides current-year profit by
                ' prior-year profit for the same month. For example, 210 against 200 gives 105; a
                ' zero prior-year profit prints zero.
                If Zen_JissekiArari1 = 0 Then
                    .Cell("**月別粗利前年比", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 0).Value = JissekiArari1 / Zen_JissekiArari1 * 100
                End If
                ' Month 2 uses the same rule, written at offset 1.
                If Zen_JissekiArari2 = 0 Then
                    .Cell("**月別粗利前年比", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 1).Value = JissekiArari2 / Zen_JissekiArari2 * 100
                End If
                If Zen_JissekiArari3 = 0 Then
                    .Cell("**月別粗利前年比", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 2).Value = JissekiArari3 / Zen_JissekiArari3 * 100
                End If
                If Zen_JissekiArari4 = 0 Then
                    .Cell("**月別粗利前年比", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 3).Value = JissekiArari4 / Zen_JissekiArari4 * 100
                End If
                If Zen_JissekiArari5 = 0 Then
                    .Cell("**月別粗利前年比", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 4).Value = JissekiArari5 / Zen_JissekiArari5 * 100
                End If
                If Zen_JissekiArari6 = 0 Then
                    .Cell("**月別粗利前年比", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 5).Value = JissekiArari6 / Zen_JissekiArari6 * 100
                End If
                If Zen_JissekiArari7 = 0 Then
                    .Cell("**月別粗利前年比", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 6).Value = JissekiArari7 / Zen_JissekiArari7 * 100
                End If
                If Zen_JissekiArari8 = 0 Then
                    .Cell("**月別粗利前年比", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 7).Value = JissekiArari8 / Zen_JissekiArari8 * 100
                End If
                If Zen_JissekiArari9 = 0 Then
                    .Cell("**月別粗利前年比", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 8).Value = JissekiArari9 / Zen_JissekiArari9 * 100
                End If
                If Zen_JissekiArari10 = 0 Then
                    .Cell("**月別粗利前年比", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 9).Value = JissekiArari10 / Zen_JissekiArari10 * 100
                End If
                If Zen_JissekiArari11 = 0 Then
                    .Cell("**月別粗利前年比", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, INT_MAXCOUNT_GET).Value = JissekiArari11 / Zen_JissekiArari11 * 100
                End If
                If Zen_JissekiArari12 = 0 Then
                    .Cell("**月別粗利前年比", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別粗利前年比", 0, 11).Value = JissekiArari12 / Zen_JissekiArari12 * 100
                End If

                ' Prior-year profit achievement compares Zen_JissekiArari with Zen_MokuArari and
                ' prints zero when the prior-year target profit is zero.
                If Zen_MokuArari1 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 0).Value = Zen_JissekiArari1 / Zen_MokuArari1 * 100
                End If
                ' Month 2 uses the same rule, written at offset 1.
                If Zen_MokuArari2 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 1).Value = Zen_JissekiArari2 / Zen_MokuArari2 * 100
                End If
                If Zen_MokuArari3 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 2).Value = Zen_JissekiArari3 / Zen_MokuArari3 * 100
                End If
                If Zen_MokuArari4 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 3).Value = Zen_JissekiArari4 / Zen_MokuArari4 * 100
                End If
                If Zen_MokuArari5 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 4).Value = Zen_JissekiArari5 / Zen_MokuArari5 * 100
                End If
                If Zen_MokuArari6 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 5).Value = Zen_JissekiArari6 / Zen_MokuArari6 * 100
                End If
                If Zen_MokuArari7 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 6).Value = Zen_JissekiArari7 / Zen_MokuArari7 * 100
                End If
                If Zen_MokuArari8 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 7).Value = Zen_JissekiArari8 / Zen_MokuArari8 * 100
                End If
                If Zen_MokuArari9 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 8).Value = Zen_JissekiArari9 / Zen_MokuArari9 * 100
                End If
                If Zen_MokuArari10 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 9).Value = Zen_JissekiArari10 / Zen_MokuArari10 * 100
                End If
                If Zen_MokuArari11 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, INT_MAXCOUNT_GET).Value = Zen_JissekiArari11 / Zen_MokuArari11 * 100
                End If
                If Zen_MokuArari12 = 0 Then
                    .Cell("**月別粗利前年目標達成率", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別粗利前年目標達成率", 0, 11).Value = Zen_JissekiArari12 / Zen_MokuArari12 * 100
                End If

                ' The monthly purchase ratio is current-year SirJisseki over prior-year
                ' Zen_SirJisseki. For example, 500 against 400 gives 125; zero prior-year
                ' purchases print zero.
                If Zen_SirJisseki1 = 0 Then
                    .Cell("**月別仕入前年比", 0, 0).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 0).Value = SirJisseki1 / Zen_SirJisseki1 * 100
                End If
                ' Month 2 uses the same rule, written at offset 1.
                If Zen_SirJisseki2 = 0 Then
                    .Cell("**月別仕入前年比", 0, 1).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 1).Value = SirJisseki2 / Zen_SirJisseki2 * 100
                End If
                If Zen_SirJisseki3 = 0 Then
                    .Cell("**月別仕入前年比", 0, 2).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 2).Value = SirJisseki3 / Zen_SirJisseki3 * 100
                End If
                If Zen_SirJisseki4 = 0 Then
                    .Cell("**月別仕入前年比", 0, 3).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 3).Value = SirJisseki4 / Zen_SirJisseki4 * 100
                End If
                If Zen_SirJisseki5 = 0 Then
                    .Cell("**月別仕入前年比", 0, 4).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 4).Value = SirJisseki5 / Zen_SirJisseki5 * 100
                End If
                If Zen_SirJisseki6 = 0 Then
                    .Cell("**月別仕入前年比", 0, 5).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 5).Value = SirJisseki6 / Zen_SirJisseki6 * 100
                End If
                If Zen_SirJisseki7 = 0 Then
                    .Cell("**月別仕入前年比", 0, 6).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 6).Value = SirJisseki7 / Zen_SirJisseki7 * 100
                End If
                If Zen_SirJisseki8 = 0 Then
                    .Cell("**月別仕入前年比", 0, 7).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 7).Value = SirJisseki8 / Zen_SirJisseki8 * 100
                End If
                If Zen_SirJisseki9 = 0 Then
                    .Cell("**月別仕入前年比", 0, 8).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 8).Value = SirJisseki9 / Zen_SirJisseki9 * 100
                End If
                If Zen_SirJisseki10 = 0 Then
                    .Cell("**月別仕入前年比", 0, 9).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 9).Value = SirJisseki10 / Zen_SirJisseki10 * 100
                End If
                If Zen_SirJisseki11 = 0 Then
                    .Cell("**月別仕入前年比", 0, INT_MAXCOUNT_GET).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, INT_MAXCOUNT_GET).Value = SirJisseki11 / Zen_SirJisseki11 * 100
                End If
                If Zen_SirJisseki12 = 0 Then
                    .Cell("**月別仕入前年比", 0, 11).Value = Int(0)
                Else
                    .Cell("**月別仕入前年比", 0, 11).Value = SirJisseki12 / Zen_SirJisseki12 * 100
                End If


                '**合計額
                Dim TotalTokuTo As Decimal = 0
                ' Year totals over the twelve monthly variables. Months whose query returned no
                ' rows contribute zero because those variables hold 0D.
                Dim TotalJisskTo As Decimal = 0
                Dim TotalKonnenJisskTo As Decimal = 0
                Dim TotalZenJisskTo As Decimal = 0
                Dim TotalFromMonthArariTo As Decimal = 0
                Dim TotalFromMonthJisskArariTo As Decimal = 0
                Dim TotalFromZENMonthArariTo As Decimal = 0
                Dim TotalFromZENJisskArariTo As Decimal = 0
                Dim Total_MakeSir As Decimal = 0
                Dim Total_Zen_Make As Decimal = 0

                '例　TotalTokuTo = 1月の売上目標 + 2月の売上目標 + ...
                TotalTokuTo = MokukinTuki1 + MokukinTuki2 + MokukinTuki3 + MokukinTuki4 + MokukinTuki5 + MokukinTuki6 + MokukinTuki7 + MokukinTuki8 + MokukinTuki9 + MokukinTuki10 + MokukinTuki11 + MokukinTuki12
                ' Sum of the twelve current-year monthly sales actuals, the numerator of both the
                ' target and year-over-year total rates below.
                TotalJisskTo = Jisseki1 + Jisseki2 + Jisseki3 + Jisseki4 + Jisseki5 + Jisseki6 + Jisseki7 + Jisseki8 + Jisseki9 + Jisseki10 + Jisseki11 + Jisseki12
                ' TotalKonnenJisskTo holds the sum of the twelve prior-year monthly sales targets
                ' (Zen_MokukinTuki). It is written to **月別前年売上目標計 and divides the prior-year
                ' actual total below.
                TotalKonnenJisskTo = Zen_MokukinTuki1 + Zen_MokukinTuki2 + Zen_MokukinTuki3 + Zen_MokukinTuki4 + Zen_MokukinTuki5 + Zen_MokukinTuki6 + Zen_MokukinTuki7 + Zen_MokukinTuki8 + Zen_MokukinTuki9 + Zen_MokukinTuki10 + Zen_MokukinTuki11 + Zen_MokukinTuki12
                ' Sum of the prior-year monthly sales actuals, which is the divisor of the sales
                ' year-over-year total and the numerator of the prior-year achievement total.
                TotalZenJisskTo = Zen_Jisseki1 + Zen_Jisseki2 + Zen_Jisseki3 + Zen_Jisseki4 + Zen_Jisseki5 + Zen_Jisseki6 + Zen_Jisseki7 + Zen_Jisseki8 + Zen_Jisseki9 + Zen_Jisseki10 + Zen_Jisseki11 + Zen_Jisseki12
                ' Sum of the current-year monthly profit targets, the divisor of the profit
                ' achievement total.
                TotalFromMonthArariTo = MokuArari1 + MokuArari2 + MokuArari3 + MokuArari4 + MokuArari5 + MokuArari6 + MokuArari7 + MokuArari8 + MokuArari9 + MokuArari10 + MokuArari11 + MokuArari12
                ' Sum of the current-year monthly profit actuals, the numerator of both profit
                ' total rates.
                TotalFromMonthJisskArariTo = JissekiArari1 + JissekiArari2 + JissekiArari3 + JissekiArari4 + JissekiArari5 + JissekiArari6 + JissekiArari7 + JissekiArari8 + JissekiArari9 + JissekiArari10 + JissekiArari11 + JissekiArari12
                ' Sum of the prior-year monthly profit targets, the divisor of the prior-year
                ' profit achievement total.
                TotalFromZENMonthArariTo = Zen_MokuArari1 + Zen_MokuArari2 + Zen_MokuArari3 + Zen_MokuArari4 + Zen_MokuArari5 + Zen_MokuArari6 + Zen_MokuArari7 + Zen_MokuArari8 + Zen_MokuArari9 + Zen_MokuArari10 + Zen_MokuArari11 + Zen_MokuArari12
                ' Sum of the prior-year monthly profit actuals, used as a divisor in one rate and
                ' as a numerator in another.
                TotalFromZENJisskArariTo = Zen_JissekiArari1 + Zen_JissekiArari2 + Zen_JissekiArari3 + Zen_JissekiArari4 + Zen_JissekiArari5 + Zen_JissekiArari6 + Zen_JissekiArari7 + Zen_JissekiArari8 + Zen_JissekiArari9 + Zen_JissekiArari10 + Zen_JissekiArari11 + Zen_JissekiArari12
                ' Sum of the current-year monthly purchases, the numerator of the purchase ratio
                ' total.
                Total_MakeSir = SirJisseki1 + SirJisseki2 + SirJisseki3 + SirJisseki4 + SirJisseki5 + SirJisseki6 + SirJisseki7 + SirJisseki8 + SirJisseki9 + SirJisseki10 + SirJisseki11 + SirJisseki12
                ' Sum of the prior-year monthly purchases, the divisor of the purchase ratio
                ' total.
                Total_Zen_Make = Zen_SirJisseki1 + Zen_SirJisseki2 + Zen_SirJisseki3 + Zen_SirJisseki4 + Zen_SirJisseki5 + Zen_SirJisseki6 + Zen_SirJisseki7 + Zen_SirJisseki8 + Zen_SirJisseki9 + Zen_SirJisseki10 + Zen_SirJisseki11 + Zen_SirJisseki12

                '月別当年売上目標計
                .Cell("**月別当年売上目標計", 0, 0).Value = TotalTokuTo
                '月別当年売上実績計
                .Cell("**月別当年売上実績計", 0, 0).Value = TotalJisskTo
                '月別前年売上目標計
                .Cell("**月別前年売上目標計", 0, 0).Value = TotalKonnenJisskTo
                '月別前年売上実績計
                .Cell("**月別前年売上実績計", 0, 0).Value = TotalZenJisskTo
                '月別当年粗利目標計
                .Cell("**月別当年粗利目標計", 0, 0).Value = TotalFromMonthArariTo
                '月別当年粗利実績計
                .Cell("**月別当年粗利実績計", 0, 0).Value = TotalFromMonthJisskArariTo
                '月別前年粗利目標計
                .Cell("**月別前年粗利目標計", 0, 0).Value = TotalFromZENMonthArariTo
                '月別前年粗利実績計
                .Cell("**月別前年粗利実績計", 0, 0).Value = TotalFromZENJisskArariTo
                '月別当月仕入実績計
                .Cell("**月別当月仕入実績計", 0, 0).Value = Total_MakeSir
                '月別前年仕入実績計
                .Cell("**月別前年仕入実績計", 0, 0).Value = Total_Zen_Make

                ' Total-row rates are computed from the year totals rather than by averaging the
                ' twelve monthly rates, so large months weigh more. dToMok and dToJis are the
                ' sales rates, dFromToTu the prior-year sales achievement, dFromToZen and
                ' dFromToAra the profit rates, dFromToJisAra the prior-year profit achievement and
                ' d99toFromAra the purchase ratio.
                Dim dToMok As Decimal
                Dim dToJis As Decimal
                Dim dFromToTu As Decimal
                Dim dFromToZen As Decimal
                Dim dFromToAra As Decimal
                Dim dFromToJisAra As Decimal
                Dim d99toFromAra As Decimal
                '月別売上当年目標達成率計	=月別当年売上実績×100/月別当年売上目標
                If TotalTokuTo = 0 Then
                    ' A zero target total prints zero rather than dividing by zero.
                    dToMok = 0
                Else
                    ' For example, an actual total of 12,000 against a target total of 15,000
                    ' gives 80.
                    dToMok = TotalJisskTo / TotalTokuTo * 100
                End If
                '月別売上前年比計	=月別当年売上実績×100/月別前年売上実績
                If TotalZenJisskTo = 0 Then
                    dToJis = 0
                Else
                    ' For example, 12,000 this year against 10,000 last year gives 120; zero last
                    ' year gives zero.
                    dToJis = TotalJisskTo / TotalZenJisskTo * 100
                End If
                '月別売上前年目標達成率計	=月別前年売上実績×100/月別前年売上目標
                If TotalKonnenJisskTo = 0 Then
                    dFromToTu = 0
                Else
                    ' Prior-year actual total over the prior-year target total, guarded against a
                    ' zero divisor the same way.
                    dFromToTu = TotalZenJisskTo / TotalKonnenJisskTo * 100
                End If
                '月別粗利当年目標達成率計	=月別当年粗利実績×100/月別当年粗利目標
                If TotalFromMonthArariTo = 0 Then
                    dFromToZen = 0
                Else
                    ' For example, a profit actual of 2,400 against a profit target of 3,000 gives
                    ' 80.
                    dFromToZen = TotalFromMonthJisskArariTo / TotalFromMonthArariTo * 100
                End If
                '月別粗利前年比計	=月別当年粗利実績×100/月別前年粗利実績
                If TotalFromZENJisskArariTo = 0 Then
                    dFromToAra = 0
                Else
                    ' The divisor is the prior-year profit actual total; zero prints zero.
                    dFromToAra = TotalFromMonthJisskArariTo / TotalFromZENJisskArariTo * 100
                End If
                '月別粗利前年目標達成率計	=月別前年粗利実績×100/月別前年粗利目標
                If TotalFromZENMonthArariTo = 0 Then
                    dFromToJisAra = 0
                Else
                    ' Prior-year profit actual over prior-year profit target, guarded the same
                    ' way.
                    dFromToJisAra = TotalFromZENJisskArariTo / TotalFromZENMonthArariTo * 100
                End If
                '月別仕入前年比計	=月別当月仕入実績×100/月別前年仕入実績
                If Total_Zen_Make = 0 Then
                    d99toFromAra = 0
                Else
                    ' For example, purchases of 6,000 this year against 5,000 last year give 120.
                    d99toFromAra = Total_MakeSir / Total_Zen_Make * 100
                End If
                ' The seven total-row rates are written to their single marker cells after all of
                ' them have been computed.
                .Cell("**月別売上当年目標達成率計", 0, 0).Value = dToMok
                .Cell("**月別売上前年比計", 0, 0).Value = dToJis
                .Cell("**月別売上前年目標達成率計", 0, 0).Value = dFromToTu
                .Cell("**月別粗利当年目標達成率計", 0, 0).Value = dFromToZen
                .Cell("**月別粗利前年比計", 0, 0).Value = dFromToAra
                .Cell("**月別粗利前年目標達成率計", 0, 0).Value = dFromToJisAra
                .Cell("**月別仕入前年比計", 0, 0).Value = d99toFromAra

                ' The summary lines copy row-0 values into local Decimals that default to zero, so
                ' every comparison below still works when one of its queries returned no rows.
                Dim dUriJisk As Decimal = 0
                Dim dUriMok As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dUriJisk = 0
                Else
                    dUriJisk = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")
                End If

                If dtToMonthUri_Mokukin.Rows.Count = 0 Then
                    dUriMok = 0
                Else
                    dUriMok = dtToMonthUri_Mokukin.Rows(0)("MOKUKIN")
                End If
                '当月売上目標未達	=100-(当月実績売上額×100/当月目標売上額)
                If dUriMok = 0 Then
                    ' These summary cells use offset 1, 0, one position to the right of their
                    ' marker.
                    .Cell("**当月売上目標未達", 1, 0).Value = Int(0)
                Else
                    ' Shortfall = 100 − achievement. For example, actual 1,200 against target
                    ' 1,500 gives 100 − 80 = 20. When actual exceeds target the value is negative;
                    ' for example, 1,800 against 1,500 gives −20.
                    .Cell("**当月売上目標未達", 1, 0).Value = 100 - (dUriJisk / dUriMok * 100)

                End If
                '売上目標との差は	当月目標売上額－当月実績売上額
                .Cell("**売上目標との差は", 1, 0).Value = dUriMok - dUriJisk

                ' The same shortfall and difference pair for gross profit, built from the
                ' current-month actual table and the month profit-target table.
                Dim dUriArari As Decimal = 0
                Dim dMokArari As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dUriArari = 0
                Else
                    dUriArari = dtToMonthUri_Jisseki.Rows(0)("ARARI")
                End If

                If dtToMonthUri_Mokuarari.Rows.Count = 0 Then
                    dMokArari = 0
                Else
                    dMokArari = dtToMonthUri_Mokuarari.Rows(0)("ARARI")
                End If
                '当月粗利目標未達	=100-(当月実績粗利額×100/当月目標粗利額)
                If dMokArari = 0 Then
                    .Cell("**当月粗利目標未達", 1, 0).Value = Int(0)
                Else
                    ' For example, an actual profit of 240 against a target of 300 gives 100 − 80
                    ' = 20, and the difference cell below receives 300 − 240 = 60.
                    .Cell("**当月粗利目標未達", 1, 0).Value = 100 - (dUriArari / dMokArari * 100)

                End If
                '粗利目標との差は	当月目標粗利額－当月実績粗利額
                .Cell("**粗利目標との差は", 1, 0).Value = dMokArari - dUriArari

                ' This comparison uses the current month against the same month a year earlier,
                ' both taken from row 0 and zeroed when empty.
                Dim dToUri As Decimal = 0
                Dim dZenUri As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dToUri = 0
                Else
                    dToUri = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")
                End If

                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    dZenUri = 0
                Else
                    dZenUri = dtToMonthUri_Zennen.Rows(0)("ZEIOFF")
                End If
                '当月売上実績は前年同月比	=当月実績売上額×100/前年同月売上額
                If dZenUri = 0 Then
                    .Cell("**当月売上実績は前年同月比", 1, 0).Value = Int(0)
                Else
                    ' For example, 1,100 now against 1,000 a year earlier gives 110, and the
                    ' difference cell below receives 1,000 − 1,100 = −100, negative when this
                    ' month is higher.
                    .Cell("**当月売上実績は前年同月比", 1, 0).Value = dToUri / dZenUri * 100
                End If
                '前年売上との差は	前年同月売上額－当月実績売上額
                .Cell("**前年売上との差は", 1, 0).Value = dZenUri - dToUri

                ' The same comparison for gross profit against the prior-year month.
                Dim dToArari As Decimal = 0
                Dim dNenArari As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dToArari = 0
                Else
                    dToArari = dtToMonthUri_Jisseki.Rows(0)("ARARI")
                End If

                If dtToMonthUri_Zennen.Rows.Count = 0 Then
                    dNenArari = 0
                Else
                    dNenArari = dtToMonthUri_Zennen.Rows(0)("ARARI")
                End If


                '当月粗利実績は前年同月比	=当月実績粗利額×100/前年同月粗利額
                If dNenArari = 0 Then
                    .Cell("**当月粗利実績は前年同月比", 1, 0).Value = Int(0)
                Else
                    ' For example, 220 now against 200 a year earlier gives 110. A zero prior-year
                    ' profit prints zero here, while the difference cell is still written.
                    .Cell("**当月粗利実績は前年同月比", 1, 0).Value = dToArari / dNenArari * 100
                End If
                '前年粗利との差は	前年同月粗利額－当月実績粗利額
                .Cell("**前年粗利との差は", 1, 0).Value = dNenArari - dToArari

                ' Current month against the previous month. dtToMonthUri_ZEN is the query run over
                ' the strZengetuGessyo..strZengetuGetumatu range.
                Dim dToUriZen As Decimal = 0
                Dim dTuUriZen As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dToUriZen = 0
                Else
                    dToUriZen = dtToMonthUri_Jisseki.Rows(0)("ZEIOFF")
                End If

                If dtToMonthUri_ZEN.Rows.Count = 0 Then
                    dTuUriZen = 0
                Else
                    dTuUriZen = dtToMonthUri_ZEN.Rows(0)("ZEIOFF")
                End If

                '当月売上実績は前月比	=当月実績売上額×100/前月売上額
                If dTuUriZen = 0 Then
                    .Cell("**当月売上実績は前月比", 1, 0).Value = Int(0)
                Else
                    ' For example, 1,200 now against 1,000 the previous month gives 120, and the
                    ' difference cell receives 1,000 − 1,200 = −200.
                    .Cell("**当月売上実績は前月比", 1, 0).Value = dToUriZen / dTuUriZen * 100
                End If

                '前月売上との差は	前月売上額－当月実績売上額
                .Cell("**前月売上との差は", 1, 0).Value = dTuUriZen - dToUriZen

                ' The same previous-month comparison for gross profit.
                Dim dUriJissAra As Decimal = 0
                Dim dUriArariZen As Decimal = 0
                If dtToMonthUri_Jisseki.Rows.Count = 0 Then
                    dUriJissAra = 0
                Else
                    dUriJissAra = dtToMonthUri_Jisseki.Rows(0)("ARARI")
                End If

                If dtToMonthUri_ZEN.Rows.Count = 0 Then
                    dUriArariZen = 0
                Else
                    dUriArariZen = dtToMonthUri_ZEN.Rows(0)("ARARI")
                End If

                '当月粗利実績は前月比	=当月実績粗利額×100/前月粗利額
                If dUriArariZen = 0 Then
                    .Cell("**当月粗利実績は前月比", 1, 0).Value = Int(0)
                Else
                    ' For example, 240 now against 200 the previous month gives 120. A zero
                    ' previous-month profit prints zero.
                    .Cell("**当月粗利実績は前月比", 1, 0).Value = dUriJissAra / dUriArariZen * 100
                End If

                '前月粗利との差は	前月粗利額－当月実績粗利額
                .Cell("**前月粗利との差は", 1, 0).Value = dUriArariZen - dUriJissAra

                '・月別当年売上
                .Cell("**月1当年売上", 0, 0).Value = strTuki1
                ' The month headings strTuki1–strTuki12 are written marker by marker. The same
                ' twelve labels are reused for the current-year sales, profit and purchase
                ' headings.
                .Cell("**月2当年売上", 0, 0).Value = strTuki2
                .Cell("**月3当年売上", 0, 0).Value = strTuki3
                .Cell("**月4当年売上", 0, 0).Value = strTuki4
                .Cell("**月5当年売上", 0, 0).Value = strTuki5
                .Cell("**月6当年売上", 0, 0).Value = strTuki6
                .Cell("**月7当年売上", 0, 0).Value = strTuki7
                .Cell("**月8当年売上", 0, 0).Value = strTuki8
                .Cell("**月9当年売上", 0, 0).Value = strTuki9
                .Cell("**月10当年売上", 0, 0).Value = strTuki10
                .Cell("**月11当年売上", 0, 0).Value = strTuki11
                .Cell("**月12当年売上", 0, 0).Value = strTuki12
                '・月別当年売上粗利
                .Cell("**月1当年売上粗利", 0, 0).Value = strTuki1
                ' The current-year profit heading row repeats the strTuki labels, so its months
                ' line up with the sales row above.
                .Cell("**月2当年売上粗利", 0, 0).Value = strTuki2
                .Cell("**月3当年売上粗利", 0, 0).Value = strTuki3
                .Cell("**月4当年売上粗利", 0, 0).Value = strTuki4
                .Cell("**月5当年売上粗利", 0, 0).Value = strTuki5
                .Cell("**月6当年売上粗利", 0, 0).Value = strTuki6
                .Cell("**月7当年売上粗利", 0, 0).Value = strTuki7
                .Cell("**月8当年売上粗利", 0, 0).Value = strTuki8
                .Cell("**月9当年売上粗利", 0, 0).Value = strTuki9
                .Cell("**月10当年売上粗利", 0, 0).Value = strTuki10
                .Cell("**月11当年売上粗利", 0, 0).Value = strTuki11
                .Cell("**月12当年売上粗利", 0, 0).Value = strTuki12

                '・月別前年売上
                .Cell("**月1前年売上", 0, 0).Value = strZenTuki1
                ' Prior-year headings use strZenTuki1–strZenTuki12, matching the one-year-back
                ' ranges of the prior-year series.
                .Cell("**月2前年売上", 0, 0).Value = strZenTuki2
                .Cell("**月3前年売上", 0, 0).Value = strZenTuki3
                .Cell("**月4前年売上", 0, 0).Value = strZenTuki4
                .Cell("**月5前年売上", 0, 0).Value = strZenTuki5
                .Cell("**月6前年売上", 0, 0).Value = strZenTuki6
                .Cell("**月7前年売上", 0, 0).Value = strZenTuki7
                .Cell("**月8前年売上", 0, 0).Value = strZenTuki8
                .Cell("**月9前年売上", 0, 0).Value = strZenTuki9
                .Cell("**月10前年売上", 0, 0).Value = strZenTuki10
                .Cell("**月11前年売上", 0, 0).Value = strZenTuki11
                .Cell("**月12前年売上", 0, 0).Value = strZenTuki12
                '・月別前年売上粗利
                .Cell("**月1前年売上粗利", 0, 0).Value = strZenTuki1
                ' The prior-year profit headings reuse the same strZenTuki labels.
                .Cell("**月2前年売上粗利", 0, 0).Value = strZenTuki2
                .Cell("**月3前年売上粗利", 0, 0).Value = strZenTuki3
                .Cell("**月4前年売上粗利", 0, 0).Value = strZenTuki4
                .Cell("**月5前年売上粗利", 0, 0).Value = strZenTuki5
                .Cell("**月6前年売上粗利", 0, 0).Value = strZenTuki6
                .Cell("**月7前年売上粗利", 0, 0).Value = strZenTuki7
                .Cell("**月8前年売上粗利", 0, 0).Value = strZenTuki8
                .Cell("**月9前年売上粗利", 0, 0).Value = strZenTuki9
                .Cell("**月10前年売上粗利", 0, 0).Value = strZenTuki10
                .Cell("**月11前年売上粗利", 0, 0).Value = strZenTuki11
                .Cell("**月12前年売上粗利", 0, 0).Value = strZenTuki12

                '・月別当年仕入粗利
                .Cell("**月1当年仕入粗利", 0, 0).Value = strTuki1
                ' The current-year purchase heading row also takes the strTuki labels.
                .Cell("**月2当年仕入粗利", 0, 0).Value = strTuki2
                .Cell("**月3当年仕入粗利", 0, 0).Value = strTuki3
                .Cell("**月4当年仕入粗利", 0, 0).Value = strTuki4
                .Cell("**月5当年仕入粗利", 0, 0).Value = strTuki5
                .Cell("**月6当年仕入粗利", 0, 0).Value = strTuki6
                .Cell("**月7当年仕入粗利", 0, 0).Value = strTuki7
                .Cell("**月8当年仕入粗利", 0, 0).Value = strTuki8
                .Cell("**月9当年仕入粗利", 0, 0).Value = strTuki9
                .Cell("**月10当年仕入粗利", 0, 0).Value = strTuki10
                .Cell("**月11当年仕入粗利", 0, 0).Value = strTuki11
                .Cell("**月12当年仕入粗利", 0, 0).Value = strTuki12
                '・月別前年仕入粗利
                .Cell("**月1前年仕入粗利", 0, 0).Value = strZenTuki1
                ' The prior-year purchase heading row takes the strZenTuki labels.
                .Cell("**月2前年仕入粗利", 0, 0).Value = strZenTuki2
                .Cell("**月3前年仕入粗利", 0, 0).Value = strZenTuki3
                .Cell("**月4前年仕入粗利", 0, 0).Value = strZenTuki4
                .Cell("**月5前年仕入粗利", 0, 0).Value = strZenTuki5
                .Cell("**月6前年仕入粗利", 0, 0).Value = strZenTuki6
                .Cell("**月7前年仕入粗利", 0, 0).Value = strZenTuki7
                .Cell("**月8前年仕入粗利", 0, 0).Value = strZenTuki8
                .Cell("**月9前年仕入粗利", 0, 0).Value = strZenTuki9
                .Cell("**月10前年仕入粗利", 0, 0).Value = strZenTuki10
                .Cell("**月11前年仕入粗利", 0, 0).Value = strZenTuki11
                .Cell("**月12前年仕入粗利", 0, 0).Value = strZenTuki12

                '**各ランキング表
                m_sort = True
                '得意先年間売上金額
                m_ds = New DataSet
                ' Rankings come next: six sales lists with m_sort = True read the *_NEN_KIN
                ' column, then six profit lists with m_sort = False read ARARI. Yearly lists use
                ' strFromYmd..strToYmd and monthly lists use strGessyo..strGetumatu. This first
                ' list is customers by year sales.
                If BudgetQueries.Toksk_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                dtTokskBest = m_ds.Tables(0)
                ' nCntData caps the loop below at the number of rows returned.
                Dim nCntData As Integer = dtTokskBest.Rows.Count
                ' Writes at most twenty rows. For example, with 7 rows the loop writes offsets 0–6
                ' and leaves when i reaches 7; with no rows it leaves at once; rows after the
                ' twentieth are never written.
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    ' The name and amount for rank i + 1 go to offset i under their two markers,
                    ' so names and amounts stay on the same line.
                    .Cell("**得意先年間売上金額得意先名", 0, i).Value = dtTokskBest.Rows(i)("TOKSK_RM")
                    .Cell("**得意先年間売上金額", 0, i).Value = dtTokskBest.Rows(i)("TOKSK_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If

                Next

                '商品年間売上金額
                nCntData = 0
                ' Products by year sales, with the same flag, range and twenty-row cap as the
                ' customer list.
                m_sort = True
                m_ds = New DataSet
                ' A new DataSet is created before the product query so Tables(0) is read from this
                ' call's result.
                If BudgetQueries.Hin_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                dtHinBest = m_ds.Tables(0)
                nCntData = dtHinBest.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If

                    ' The product name (HIN_RM) and amount (HIN_NEN_KIN) are written side by side
                    ' at offset i.
                    .Cell("**商品年間売上金額商品名", 0, i).Value = dtHinBest.Rows(i)("HIN_RM")
                    .Cell("**商品年間売上金額", 0, i).Value = dtHinBest.Rows(i)("HIN_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '担当者年間売上
                nCntData = 0
                m_sort = True
                m_ds = New DataSet
                ' Salespeople by year sales, again with m_sort = True and the year range.
                If BudgetQueries.Tan_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                dtTanBest = m_ds.Tables(0)
                nCntData = dtTanBest.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    ' The name (TAN_RM) and amount (TAN_NEN_KIN) for rank i + 1 go to offset i.
                    .Cell("**担当者年間売上担当者", 0, i).Value = dtTanBest.Rows(i)("TAN_RM")
                    .Cell("**担当者年間売上", 0, i).Value = dtTanBest.Rows(i)("TAN_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '得意先月間売上金額
                nCntData = 0
                m_sort = True
                m_ds = New DataSet
                ' The same customer ranking limited to the current-month range. It still reads the
                ' TOKSK_NEN_KIN column; only the dates differ from the yearly list.
                If BudgetQueries.Toksk_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                dtTokskBest = m_ds.Tables(0)
                nCntData = dtTokskBest.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If

                    .Cell("**得意先月間売上金額得意先名", 0, i).Value = dtTokskBest.Rows(i)("TOKSK_RM")
                    .Cell("**得意先月間売上金額", 0, i).Value = dtTokskBest.Rows(i)("TOKSK_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                '商品月間売上金額
                nCntData = 0
                m_sort = True
                m_ds = New DataSet
                ' Products for the current month. The result goes into its own local table and is
                ' read through the same HIN_RM/HIN_NEN_KIN columns.
                If BudgetQueries.Hin_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtHinGetu As DataTable
                dtHinGetu = m_ds.Tables(0)
                nCntData = dtHinGetu.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**商品月間売上金額商品名", 0, i).Value = dtHinGetu.Rows(i)("HIN_RM")
                    .Cell("**商品月間売上金額", 0, i).Value = dtHinGetu.Rows(i)("HIN_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next


                '担当者月間売上
                nCntData = 0
                m_sort = True
                m_ds = New DataSet
                ' Salespeople for the current month, capped at twenty rows like the others.
                If BudgetQueries.Tan_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtTanGetu As DataTable
                dtTanGetu = m_ds.Tables(0)
                nCntData = dtTanGetu.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**担当者月間売上担当者", 0, i).Value = dtTanGetu.Rows(i)("TAN_RM")
                    .Cell("**担当者月間売上", 0, i).Value = dtTanGetu.Rows(i)("TAN_NEN_KIN")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '得意先年間粗利金額
                nCntData = 0
                ' From here on the flag is False, and the lists print the ARARI column instead of
                ' the *_NEN_KIN amount.
                m_sort = False
                m_ds = New DataSet
                ' Customers by year gross profit over strFromYmd..strToYmd.
                If BudgetQueries.Toksk_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtTokskArari As DataTable
                dtTokskArari = m_ds.Tables(0)
                nCntData = dtTokskArari.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**得意先年間粗利金額得意先名", 0, i).Value = dtTokskArari.Rows(i)("TOKSK_RM")
                    ' The profit amount comes from ARARI, so the table returned with m_sort =
                    ' False must carry that column.
                    .Cell("**得意先年間粗利金額", 0, i).Value = dtTokskArari.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '商品年間粗利金額
                nCntData = 0
                m_sort = False
                m_ds = New DataSet
                ' Products by year gross profit, with the same cap and cancel check per row.
                If BudgetQueries.Hin_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtHinArari As DataTable
                dtHinArari = m_ds.Tables(0)
                nCntData = dtHinArari.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**商品年間粗利金額商品名", 0, i).Value = dtHinArari.Rows(i)("HIN_RM")
                    .Cell("**商品年間粗利金額", 0, i).Value = dtHinArari.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '担当者年間粗利
                nCntData = 0
                m_sort = False
                m_ds = New DataSet
                ' Salespeople by year gross profit.
                If BudgetQueries.Tan_Best(strFromYmd, strToYmd, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtTanKonnen As DataTable
                dtTanKonnen = m_ds.Tables(0)
                nCntData = dtTanKonnen.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**担当者年間粗利担当者", 0, i).Value = dtTanKonnen.Rows(i)("TAN_RM")
                    .Cell("**担当者年間粗利", 0, i).Value = dtTanKonnen.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                '得意先月間粗利金額
                nCntData = 0
                m_sort = False
                m_ds = New DataSet
                ' Customers by gross profit for the current month range.
                If BudgetQueries.Toksk_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtTokskGesyo As DataTable
                dtTokskGesyo = m_ds.Tables(0)
                nCntData = dtTokskGesyo.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**得意先月間粗利金額得意先名", 0, i).Value = dtTokskGesyo.Rows(i)("TOKSK_RM")
                    .Cell("**得意先月間粗利金額", 0, i).Value = dtTokskGesyo.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                '商品月間粗利金額
                nCntData = 0
                m_sort = False
                m_ds = New DataSet
                ' Products by gross profit for the current month range.
                If BudgetQueries.Hin_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtHinGesyo As DataTable
                dtHinGesyo = m_ds.Tables(0)
                nCntData = dtHinGesyo.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**商品月間粗利金額商品名", 0, i).Value = dtHinGesyo.Rows(i)("HIN_RM")
                    .Cell("**商品月間粗利金額", 0, i).Value = dtHinGesyo.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                '担当者月間粗利
                nCntData = 0
                m_sort = False
                m_ds = New DataSet
                ' Salespeople by gross profit for the current month range, the last of the twelve
                ' ranking lists.
                If BudgetQueries.Tan_Best(strGessyo, strGetumatu, strTOKSK_KBN, m_sort, m_ds, strMsg) < 0 Then
                    Exit Function
                End If
                Dim dtTanGesyo As DataTable
                dtTanGesyo = m_ds.Tables(0)
                nCntData = dtTanGesyo.Rows.Count
                For i As Integer = 0 To 19
                    If i = nCntData Then
                        Exit For
                    End If
                    .Cell("**担当者月間粗利担当者", 0, i).Value = dtTanGesyo.Rows(i)("TAN_RM")
                    .Cell("**担当者月間粗利", 0, i).Value = dtTanGesyo.Rows(i)("ARARI")

                    Call m_frmSyori.CountUp(nRowCnt)

                    System.Windows.Forms.Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next
                nCntData = 0

                ' The page is ended before the report, the reverse of the order in which they were
                ' started.
                .Page.End()
                .Report.End()

            End With

            ' Reached only when every query, loop and ranking has completed without cancel or
            ' exception.
            PrintData = 0

        Catch ex As Exception
            ' GetFrame(0) of a stack trace taken here is this method's own frame. The message
            ' therefore adds the declaring class and the method name under the exception text,
            ' separated by blank lines.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message &
                     vbCrLf & vbCrLf &
                     st.GetMethod().ReflectedType.ToString() &
                     vbCrLf &
                     st.GetMethod().Name

        Finally

            ' Finally also runs after every Exit Function inside Try, so an early exit still ends
            ' the page and report. On the success path these calls repeat the ones already made,
            ' and any exception they raise is swallowed so it cannot hide the real outcome.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch exEnd As Exception
            End Try

            ' Shows at most one message box per run, captioned with the sheet name and using the
            ' exclamation icon. It covers a cancel, a query message and an exception alike.
            If strMsg <> "" Then

                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function

End Class
