' Runs the sales performance form end to end against company 0001. Each test seeds its own
' customer and sales slip rows, then opens the form. Search fills the condition boxes and fires
' the search handler. The test then reads either the spread sheet cells or the returned message
' texts. Cleanup's deletes are keyed to the seeded data number and customer code, so after a test
' that seeds nothing they simply match no row.
Option Explicit On

Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 055 売上実績表（LU43）：集計（F1）が得意先ごとに売上・返品を分けて足し、総合計行を出すこと、期間の範囲の逆転を断ること。
''' 画面は Main と同じく New SalesPerformanceForm で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に得意先 ZT43 と売上伝票（データNo 990043、売上と返品の2明細）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU43Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LU43", "0001")
    End Sub

    ''' <summary>
    ''' Return codes of RunSql are ignored here, unlike the seeding asserts, so a delete that
    ''' matches nothing does not fail the test. The log and active-program deletes sweep every user
    ''' id starting with ZT, not only this test's.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D11_URI_HD", "D12_URI_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND DATA_NO = 990043", 0)
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT43'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    ''' <summary>
    ''' Both code bounds are pinned to ZT43 so only the seeded party is summed, and chkKikanSiyo is
    ''' cleared on every call. The returned list is what the tests expect to be empty when the
    ''' search succeeds.
    ''' </summary>
    Private Shared Function Search(ByVal f As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        Ctl(Of Control)(f, "txtKikanFr").Text = PI_Fr
        Ctl(Of Control)(f, "txtKikanTo").Text = PI_To
        Ctl(Of Control)(f, "txtTitleCdFr").Text = "ZT43"
        Ctl(Of Control)(f, "txtTitleCdTo").Text = "ZT43"
        Ctl(Of CheckBox)(f, "chkKikanSiyo").Checked = False
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_SumsSalesAndReturnsPerCustomer()
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, CNTER) VALUES ('0001', 'ZT43', 'ZT43', 'ZT Customer', 'ZTCus', 0)",
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL, JIGYOU_CD, CNTER) VALUES ('0001', 990043, 990043, '20261210', 'ZT43', 'ZT43', 1, '', 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, ZEIOFF, GEN_ZEIOFF, CNTER) VALUES ('0001', 990043, 1, 1, '510', 'ZT01', 'Valve', 10, 1000, 600, 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, ZEIOFF, GEN_ZEIOFF, CNTER) VALUES ('0001', 990043, 2, 2, '511', 'ZT01', 'Valve', -2, -200, -120, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0))
        Next
        Using f As New SalesPerformanceForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "20261201", "20261231"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "SpreadView").ActiveSheet
            ' Reads columns 2 to 5 of one row (Enumerable.Range(2, 4) yields 2, 3, 4, 5) as
            ' displayed text, so expected values carry the thousands separator and the one-decimal
            ' rate.
            Dim cells = Function(r As Integer) Enumerable.Range(2, 4).Select(Function(c) sh.Cells(r, c).Text).ToArray()
            '1件2行：上の行に返品・経費・粗利率、下の行に売上・値引・純売上・粗利。得意先の2行のあとに総合計の2行
            Assert.Equal(4, sh.RowCount)
            ' Rows 0 and 1 are the customer and rows 2 and 3 the grand total, which match because
            ' only one customer is seeded. Trace: net 1,000 + (-200) = 800, cost 600 + (-120) =
            ' 480, gross profit 800 - 480 = 320, rate 320 / 800 = 40.0.
            For Each r As Integer In New Integer() {0, 2}
                Assert.Equal({"", "-200", "0", "40.0"}, cells(r))
                Assert.Equal({"1,000", "0", "800", "320"}, cells(r + 1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Search_ByRequestingPartyTakesTheCodeRangeOnThePartyCode()
        '得意先 ZT44 の売上を請求先 ZT43 にまとめる：請求先別の範囲 ZT43 で出る
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, CNTER) VALUES ('0001', 'ZT43', 'ZT43', 'ZT Party', 'ZTPty', 0)",
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL, JIGYOU_CD, CNTER) VALUES ('0001', 990043, 990043, '20261210', 'ZT44', 'ZT43', 1, '', 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, ZEIOFF, GEN_ZEIOFF, CNTER) VALUES ('0001', 990043, 1, 1, '510', 'ZT01', 'Valve', 10, 1000, 600, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0))
        Next
        Using f As New SalesPerformanceForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "20261201", "20261231"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "SpreadView").ActiveSheet
            ' Only ZT43 exists in the customer master, and the slip's own customer code ZT44 lies
            ' outside the range. A ZT43 row at the top therefore shows that the range matched the
            ' billing code.
            Assert.Equal("ZT43", sh.Cells(0, 0).Text.Trim)
            Assert.Equal("1,000", sh.Cells(1, 2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedPeriod()
        Using f As New SalesPerformanceForm()
            f.Show()
            Application.DoEvents()
            ' The reversed period is refused with this message, and the grid is asserted hidden so
            ' no result is shown for it.
            Assert.Contains("期間1の範囲指定が不正です", Search(f, "20261231", "20261201"))
            Assert.False(Ctl(Of FpSpread)(f, "SpreadView").Visible)
        End Using
    End Sub
End Class
