' Tests the import expense list form for company 0001 through the shared Search helper. The helper
' fills in December 2026 and supplier ZT44, sets both allocation-status boxes to the same value
' and invokes the private search handler. The data test seeds supplier ZT44, slip 990044 with two
' lines and five D34_HAIFU rows, then checks per-line sums, totals and a product-range filter. The
' other test clears both boxes and expects a refusal. Cleanup deletes the slip's header, details
' and allocations, the supplier and the ZT log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 006 輸入経費リスト（LS44）：集計（F1）が計上済みの仕入明細ごとに配賦した関税・諸経費・その他を足し、合計行に総計を出すこと、
''' 商品の範囲で絞ること、配賦状況のどれにもチェックが無ければ集計しないこと。
''' 画面は Main と同じく New ForeignExpenseListForm で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に仕入先 ZT44 と仕入伝票（データNo 990044、2明細）と配賦（D34）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS44Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS44", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D31_SIR_HD", "D32_SIR_BD", "D34_HAIFU"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = 990044", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT44'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>仕入日 12 月・仕入先 ZT44 を入れた画面（配賦済・未配賦は PI_Haifu）で集計し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal f As Form, ByVal PI_Haifu As Boolean) As List(Of String)
        Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
        Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
        Ctl(Of Control)(f, "txtSirskCd").Text = "ZT44"
        Ctl(Of CheckBox)(f, "chkHaifu_Sumi").Checked = PI_Haifu
        Ctl(Of CheckBox)(f, "chkHaifu_Mi").Checked = PI_Haifu
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_SumsTheAllocatedCostsPerLineAndInTotal()
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES (@kai, 'ZT44', 'ZT Import', 'ZTImp', 0)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, JIGYOU_CD, CNTER) VALUES (@kai, 990044, 990044, '20261210', 'ZT44', 1, 0, 1, '', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, JUR, ZEIOFF, HAIFU_KIN, HAIFU_TANKA, G_TANKA_FL, CNTER) VALUES (@kai, 990044, 1, 1, 'ZT01', 'Valve', 10, 0, 1000, 300, 130, '', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, JUR, ZEIOFF, HAIFU_KIN, HAIFU_TANKA, G_TANKA_FL, CNTER) VALUES (@kai, 990044, 2, 2, 'ZT02', 'Pipe', 5, 0, 500, 50, 110, '', 0)",
                "INSERT INTO D34_HAIFU (KAISYA_CD, DATA_NO, MEI_SEQ, DEN_BNR_CD, TRADE_COST_FL, HAIFU_KIN, CNTER) VALUES (@kai, 990044, 1, '1', 1, 100, 0)",
                "INSERT INTO D34_HAIFU (KAISYA_CD, DATA_NO, MEI_SEQ, DEN_BNR_CD, TRADE_COST_FL, HAIFU_KIN, CNTER) VALUES (@kai, 990044, 1, '1', 1, 50, 0)",
                "INSERT INTO D34_HAIFU (KAISYA_CD, DATA_NO, MEI_SEQ, DEN_BNR_CD, TRADE_COST_FL, HAIFU_KIN, CNTER) VALUES (@kai, 990044, 1, '1', 2, 120, 0)",
                "INSERT INTO D34_HAIFU (KAISYA_CD, DATA_NO, MEI_SEQ, DEN_BNR_CD, TRADE_COST_FL, HAIFU_KIN, CNTER) VALUES (@kai, 990044, 1, '1', 3, 30, 0)",
                "INSERT INTO D34_HAIFU (KAISYA_CD, DATA_NO, MEI_SEQ, DEN_BNR_CD, TRADE_COST_FL, HAIFU_KIN, CNTER) VALUES (@kai, 990044, 2, '1', 2, 50, 0)"}
            ' Each statement gets @kai bound to 0001 and must return Ok.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New ForeignExpenseListForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, True))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "ResultSpread").ActiveSheet
            Assert.Equal(3, sh.RowCount)
            '列 9 税抜・10 関税・11 諸経費・12 その他・13 税抜＋配賦
            Dim row = Function(r As Integer) Enumerable.Range(9, 5).Select(Function(c) CDec(sh.Cells(r, c).Value)).ToArray()
            Assert.Equal("ZT01", sh.Cells(0, 5).Text)
            Assert.Equal({1000D, 150D, 120D, 30D, 1300D}, row(0))
            Assert.Equal({500D, 0D, 50D, 0D, 550D}, row(1))
            ' The total row sums both lines column by column, for example 1,300 + 550 = 1,850.
            Assert.Equal({1500D, 150D, 170D, 30D, 1850D}, row(2))
            '商品の範囲 ZT02～ZT09 はその明細だけ
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT02"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT09"
            Assert.Empty(Search(f, True))
            ' The sheet is read again after the second search.
            sh = Ctl(Of FpSpread)(f, "ResultSpread").ActiveSheet
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("ZT02", sh.Cells(0, 5).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesWithoutAnAllocationStatus()
        Using f As New ForeignExpenseListForm()
            f.Show()
            Application.DoEvents()
            ' With both boxes cleared, the search stops with this message and the grid is not
            ' shown. No data is inserted for this test.
            Assert.Contains("配賦状況はどれか１つ以上チェックを付けてください", Search(f, False))
            Assert.False(Ctl(Of FpSpread)(f, "ResultSpread").Visible)
        End Using
    End Sub
End Class
