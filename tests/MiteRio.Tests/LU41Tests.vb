' Tests the sales analysis screen in its ranking and trend modes. The constructor inserts two
' customers and three sales slips, each a header with one body line. Two slips fall in the
' analysed month, and one falls in the same month a year earlier to feed the growth figure.
' SearchTrend adds two more slips, and Cleanup deletes the whole DATA_NO range. Search and
' SearchTrend show the form and set the report type and period, then click search inside Run.
' Run's timer records and closes message boxes and, when asked, presses Save on a save dialog.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 130 売上分析表（LU41）：順位表を得意先別・売上金額で集計（F1）すると、得意先が売上の多い順に順位・構成比・前年・伸び率と共に並び、
''' グラフに載ること。推移表は得意先ごとに月度別の売上実績・合計・月平均を前年実績と並べること。エクセル（F10）はひな形 FkHb_ListFmtLU41_売上分析表.xlsx から同じ順位とグラフの画像を書いたブックを作ること、推移表なら月度別の実績を書いたブックを作ること。
''' 画面は Main と同じく New SalesAnalysisForm で作って表示する（表示が要る：xvfb-run）。保存先のダイアログには一時フォルダのファイル名で答える。
''' 会社 0001 に得意先 ZTA41・ZTB41 と 2098 年 11 月の売上（30,000・10,000）、ZTA41 の前年同月の売上 20,000（推移表では 2026 年 10・11 月の ZTA41 の売上 7,000・9,000 も）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU41", C_KAI, "ZT41", "ZTPC41", "売上分析表")
        ' Output books go to the per-test folder, and templates are looked up next to the test
        ' assembly.
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU41Tests).Assembly.Location)
        ' Each customer is its own billing party. Its abbreviation is 略 plus the code, which the
        ' grid and the book show as the short name.
        For Each cd As String In New String() {"ZTA41", "ZTB41"}
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, CNTER) VALUES (@kai, @cd, @cd, @cd, @rm, 1, 0)",
                New SqlParameter("@cd", cd), New SqlParameter("@rm", "略" & cd))
        Next
        ' Each array holds DATA_NO, customer, slip date and amount. ZTA41 has 30,000 and ZTB41 has
        ' 10,000 in the analysed month, and ZTA41 also has 20,000 in the same month a year
        ' earlier.
        For Each u As Object() In New Object()() {New Object() {994101, "ZTA41", "20981110", 30000D}, New Object() {994102, "ZTB41", "20981120", 10000D},
                                                  New Object() {994103, "ZTA41", "20971115", 20000D}}
            ' DATA_NO is also used as DEN_NO, so each slip number is distinct.
            Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, KEIJO_FL, CNTER) VALUES (@kai, @no, @ymd, @no, @cd, @cd, 1, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@cd", u(1)), New SqlParameter("@ymd", u(2)))
            ' Each slip gets one body line with DENKU_CD 510, where KIN and ZEIOFF both hold the
            ' amount and GEN_ZEIOFF is 0.
            Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, GEN_ZEIOFF, SUR, CNTER) VALUES (@kai, @no, 1, 1, '510', @kin, @kin, 0, 1, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@kin", u(3)))
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        ' The range 994101 to 994105 also covers the two slips SearchTrend inserts. Body lines are
        ' deleted first, then headers, then customers.
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO BETWEEN 994101 AND 994105",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO BETWEEN 994101 AND 994105",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZTA41', 'ZTB41')",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>PI_Action の間に開いたメッセージの文言を集めて閉じ、保存先のダイアログには（PI_Save なら）「保存」で答える</summary>
    Private Shared Function Run(ByVal PI_Form As Form, ByVal PI_Action As Action, Optional ByVal PI_Save As Boolean = False) As List(Of String)
        Dim msgs As New List(Of String)
        ' Windows already handled are skipped on later ticks, because a posted Close or Save click
        ' may not have run by the next 200 ms tick.
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    ' The snapshot keeps the enumeration stable while posted closes remove
                    ' windows.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        ' box keeps this iteration's window for the deferred lambda.
                        Dim box As Form = frm
                        ' With PI_Save set, any visible window whose type lies in the Windows
                        ' Forms namespace is taken for the save dialog. Single then throws inside
                        ' the posted click if there is not exactly one Save button. Without
                        ' PI_Save, such a window is recorded as a message and closed.
                        If PI_Save AndAlso frm.GetType().FullName.StartsWith("System.Windows.Forms.") Then
                            '保存先のダイアログ：示されたファイル名（既定はこのフォルダの「得意先別売上順位表」）のまま「保存」
                            frm.BeginInvoke(New Action(
                                Sub()
                                    box.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                                End Sub))
                            Continue For
                        End If
                        ' The text comes from the non-public field msgbox_text when present, and
                        ' from the title otherwise, so any unexpected window ends up in the
                        ' returned list.
                        Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            ' PI_Action runs on the UI thread. Ticks are served by the message loops that open
            ' while it blocks, and disposing the timer stops them after it returns.
            PI_Action()
        End Using
        Return msgs
    End Function

    ''' <summary>画面を出し、順位表・期間 PI_Fr～PI_To（得意先別・売上金額は既定のまま）で集計（F1）する。出たメッセージの文言を返す</summary>
    Private Shared Function Search(ByVal PI_Form As SalesAnalysisForm, ByVal PI_Fr As Date, ByVal PI_To As Date) As List(Of String)
        ' Only the report type and period are set here. A grouping or filter the caller chose
        ' beforehand therefore stays in effect.
        PI_Form.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorCombo)(PI_Form, "cboTyohyo").SelectedIndex = 0     '順位表
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanFr").Value = PI_Fr
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanTo").Value = PI_To
        Return Run(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnSearch").PerformClick())
    End Function

    <Fact>
    Public Sub Search_RanksCustomersBySalesWithShareAndGrowth()
        Using f As New SalesAnalysisForm()
            ' The period covers only the current-year month, so the prior-year 20,000 slip appears
            ' only in the prior-year column.
            Assert.Empty(Search(f, New Date(2098, 11, 1), New Date(2098, 11, 30)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal("順位|得意先コード|得意先略名|規格・型番名称|売上金額|構成比|累計比|伸率|前年|粗利金額",
                         String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.ColumnHeader.Cells(0, c).Text)))
            ' Each grid row is turned into its trimmed cell texts joined by bars. With a total of
            ' 40,000, ZTA41's share is 30,000 / 40,000 = 75.0%, its cumulative share is 75.0%, and
            ' its growth is 30,000 / 20,000 = 150.0%. ZTB41 has 25.0%, the cumulative share
            ' reaches 100.0%, and its growth cell is empty because its prior year is 0.
            Dim rows As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToList()
            Assert.Equal("1|ZTA41|略ZTA41||30,000|75.0%|75.0%|150.0%|20,000|30,000", rows(0))     '前年 20,000 からの伸び
            Assert.Equal("2|ZTB41|略ZTB41||10,000|25.0%|100.0%||0|10,000", rows(1))
            ' The total row carries the prior-year sum of 20,000 and a gross-profit sum of 40,000,
            ' equal to the sales with these body lines.
            Assert.Equal("|合計|||40,000||||20,000|40,000", rows.Last)
            ' The ranking chart must hold exactly these two series, in this order.
            Assert.Equal(New String() {"売上金額", "粗利金額"}, Ctl(Of DataVisualization.Charting.Chart)(f, "chrtMain").Series.Select(Function(se) se.Name).ToArray)
            ' A search that succeeds leaves F10 enabled.
            Assert.True(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Search_ByDepartmentWithBusinessFilter_RanksTheDepartments()
        ' Puts all three slips in department 0001 and business 0001. The department grouping then
        ' yields a single row, and the 0001 filter keeps every slip.
        Sql("UPDATE D11_URI_HD SET BUKA_CD = '0001', JIGYOU_CD = '0001' WHERE KAISYA_CD = @kai AND DATA_NO BETWEEN 994101 AND 994103")
        Using f As New SalesAnalysisForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = 0     '順位表
            Ctl(Of Ctl_GcColorCombo)(f, "cboSyukei").SelectedIndex = 5     '部課別
            Ctl(Of Ctl_GcCdBox)(f, "txtBassui").Text = "0001"              '事業所で抜粋
            ' Search changes only the report type and period, so the grouping and filter set above
            ' are kept. The one department row totals 30,000 + 10,000 = 40,000, because the
            ' prior-year slip lies outside the period.
            Assert.Empty(Search(f, New Date(2098, 11, 1), New Date(2098, 11, 30)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.StartsWith("1|0001|本社||40,000|", String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim)))
        End Using
    End Sub

    <Fact>
    Public Sub F10_WritesTheRankingAndBothChartsIntoTheBook()
        Using f As New SalesAnalysisForm()
            Assert.Empty(Search(f, New Date(2098, 11, 1), New Date(2098, 11, 30)))
            ' F10 asks where to save. With PI_Save the dialog is accepted under its proposed name,
            ' which the test expects to be 得意先別売上順位表.xlsx in the test folder.
            Assert.Empty(Run(f, Sub() f.btnF10.PerformClick(), True))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "得意先別売上順位表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("得意先別売上順位表", ws.Name)
            Assert.Equal("期間: 2098/11/01～2098/11/30", ws.Cells("B3").Text)
            ' Enumerable.Range(2, 9) reads columns B through J of row 8. These must equal ZTA41's
            ' grid row without its empty spec column.
            Assert.Equal(New String() {"1", "ZTA41", "略ZTA41", "30,000", "75.0%", "75.0%", "150.0%", "20,000", "30,000"},
                         Enumerable.Range(2, 9).Select(Function(c) ws.Cells(8, c).Text.Trim).ToArray)
            ' E11 holds the 40,000 total of the sales column.
            Assert.Equal("40,000", ws.Cells("E11").Text)
            ' After the ranking sheet come exactly two more sheets, each holding one drawing.
            Assert.Equal(New String() {"グラフ", "シェア"}, pkg.Workbook.Worksheets.Skip(1).Select(Function(w) w.Name).ToArray)
            Assert.True(pkg.Workbook.Worksheets.Skip(1).All(Function(w) w.Drawings.Count = 1))
        End Using
    End Sub

    ''' <summary>推移表は決算期の月度で数える：2026 年 10 月・11 月度に ZTA41 の売上 7,000・9,000 を作り、画面を出して推移表・2026/10～11 で集計（F1）する</summary>
    Private Shared Function SearchTrend(ByVal PI_Form As SalesAnalysisForm) As List(Of String)
        ' DATA_NO 994104 and 994105 fall inside Cleanup's range. MON_SIMYMD is the first six
        ' characters of the slip date followed by 99. Both slips share the year and differ only in
        ' the month.
        For Each u As Object() In New Object()() {New Object() {994104, "20261015", 7000D}, New Object() {994105, "20261110", 9000D}}
            Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, KEIJO_FL, MON_SIMYMD, CNTER) VALUES (@kai, @no, @ymd, @no, 'ZTA41', 'ZTA41', 1, @mon, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@ymd", u(1)), New SqlParameter("@mon", CStr(u(1)).Substring(0, 6) & "99"))
            Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, GEN_ZEIOFF, SUR, CNTER) VALUES (@kai, @no, 1, 1, '510', @kin, @kin, 0, 1, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@kin", u(2)))
        Next
        PI_Form.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorCombo)(PI_Form, "cboTyohyo").SelectedIndex = 1     '推移表
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanFr").Value = New Date(2026, 10, 1)
        ' The To date is the first day of the second month. The expected grid still has a column
        ' for both months, so the period is taken as whole months.
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanTo").Value = New Date(2026, 11, 1)
        Return Run(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnSearch").PerformClick())
    End Function

    <Fact>
    Public Sub Search_Trend_SpreadsTheSalesOverTheMonths()
        Using f As New SalesAnalysisForm()
            Assert.Empty(SearchTrend(f))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal("数値0フラグ|分類コード|得意先コード|得意先略名|売上/粗利フラグ|　|項目コード|項目|2026年10月度|2026年11月度|合計|月平均",
                         String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.ColumnHeader.Cells(0, c).Text)))
            ' 7,000 + 9,000 = 16,000 over two months, which gives the 8,000 monthly average. The
            ' prior-year row is all zeros because the constructor's prior-year slip falls in a
            ' different month.
            Dim rows As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToList()
            Assert.Contains("||ZTA41|略ZTA41||売上||売上実績|7,000|9,000|16,000|8,000", rows)
            Assert.Contains("||ZTA41|略ZTA41||売上||前年実績|0|0|0|0", rows)
            ' The trend chart must have at least one series after the search.
            Assert.True(Ctl(Of DataVisualization.Charting.Chart)(f, "chartSuii").Series.Count > 0)
        End Using
    End Sub

    <Fact>
    Public Sub Search_Trend_ByRep_ShowsACustomerWithoutRep()
        Using f As New SalesAnalysisForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboSort").SelectedIndex = 2     '得意先担当者・得意先コード順（ZTA41 に担当者は無い）
            ' Sorting by rep must still produce the grid without any message, even for a customer
            ' that has no rep.
            Assert.Empty(SearchTrend(f))
            Assert.True(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub F10_Trend_WritesTheMonthlySalesIntoTheBook()
        Using f As New SalesAnalysisForm()
            Assert.Empty(SearchTrend(f))
            ' The save dialog is accepted under its proposed name, 得意先別売上推移表.xlsx in the test
            ' folder.
            Assert.Empty(Run(f, Sub() f.btnF10.PerformClick(), True))
        End Using
        'ブックの定義された名前は消えたシートを指し、EPPlus はそれを読めない：名前を除いた写しのシートの値を読む
        Dim file As String = Path.Combine(m_dir, "推移表_名前なし.xlsx")
        ' The source book is copied entry by entry into a new archive. CreateNew makes the copy
        ' fail if the target file already exists.
        Using src As New IO.Compression.ZipArchive(New FileStream(Path.Combine(m_dir, "得意先別売上推移表.xlsx"), FileMode.Open)),
              dst As New IO.Compression.ZipArchive(New FileStream(file, FileMode.CreateNew), IO.Compression.ZipArchiveMode.Create)
            For Each en As IO.Compression.ZipArchiveEntry In src.Entries
                Using rd As Stream = en.Open(), wr As Stream = dst.CreateEntry(en.FullName).Open()
                    ' Only workbook.xml is changed. Singleline lets the lazy pattern span line
                    ' breaks, and the lazy match ends at the first closing tag.
                    If en.FullName = "xl/workbook.xml" Then
                        Dim xml As String = New StreamReader(rd).ReadToEnd()
                        Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(Text.RegularExpressions.Regex.Replace(xml, "<definedNames>.*?</definedNames>", "", Text.RegularExpressions.RegexOptions.Singleline))
                        wr.Write(bytes, 0, bytes.Length)
                    Else
                        ' Every other entry is copied byte for byte.
                        rd.CopyTo(wr)
                    End If
                End Using
            Next
        End Using
        Using pkg As New ExcelPackage(New FileInfo(file))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("得意先別売上推移表", ws.Name)
            Assert.Equal("期間: 2026年10月～2026年11月", ws.Cells("C3").Text)
            ' Reads rows 7 to 9 across columns C to J: the header, the prior-year row and the
            ' actual-sales row. The code, name and category cells are filled only on the
            ' customer's first row.
            Dim rows As List(Of String) = Enumerable.Range(7, 3).Select(Function(r) String.Join("|", Enumerable.Range(3, 8).Select(Function(c) ws.Cells(r, c).Text.Trim))).ToList()
            Assert.Equal({"得意先コード|得意先略名|区分|項目|2026年10月度|2026年11月度|合計|月平均",
                          "ZTA41|略ZTA41|売上|前年実績|0|0|0|0",
                          "|||売上実績|7,000|9,000|16,000|8,000"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithPeriodReversed_IsRefused()
        Using f As New SalesAnalysisForm()
            ' A reversed period produces exactly one message, and F10 stays disabled afterwards.
            Assert.Equal(New String() {"期間の範囲指定が不正です"}, Search(f, New Date(2098, 11, 30), New Date(2098, 11, 1)).ToArray)
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

End Class
