' Checks the import cost list's search against purchase slips inserted for company 0001. Search
' fills the period, supplier ZT02 and the allocated/unallocated check boxes, calls the private
' search handler and returns the messages it raised, so each test only supplies a range and then
' inspects the sheet. The tests cover the cost figures and totals, a reversed range, and one sheet
' per warehouse when two warehouses share a short name. Cleanup deletes the fixed slip numbers,
' the supplier and warehouse codes, and log rows of ZT users.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 020 輸入経費リスト（LS02）：集計（F1）が配賦済の仕入明細だけを出し、原価金額（税抜＋関税＋諸経費）と小計・総計を出すこと、
''' 仕入日の範囲が逆なら集計しないこと。
''' 画面は Main と同じく New FRM_LS02_001 で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に仕入先 ZT02 と仕入伝票（データNo 990021 配賦済・990022 未配賦）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS02Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS02", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D31_SIR_HD", "D32_SIR_BD"}
            ' Header and line tables both key slips by DATA_NO, so one IN list removes both test
            ' slips from each table.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN (990021, 990022)", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT02'", 0, New SqlParameter("@kai", C_KAI))
        ' LIKE 'ZS02%' covers both ZS02A and ZS02B from the warehouse test.
        FK01.gcnnMain.RunSql("DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZS02%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Function Search(ByVal f As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        Ctl(Of Control)(f, "txtKikanFr").Text = PI_Fr
        Ctl(Of Control)(f, "txtKikanTo").Text = PI_To
        Ctl(Of Control)(f, "txtSirskCd").Text = "ZT02"
        Ctl(Of CheckBox)(f, "chkHaifu_Sumi").Checked = True
        ' Only allocated slips are requested, which keeps slip 990022 (unallocated, amount 70) out
        ' of the figures checked below.
        Ctl(Of CheckBox)(f, "chkHaifu_Mi").Checked = False
        ' The callback passed to WithMessages pumps events; the returned list holds the text of
        ' any message shown, so an empty list means no error.
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_ListsTheAllocatedLinesWithTheirCostAndTotals()
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES (@kai, 'ZT02', 'ZT Import', 'ZTImp', 0)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, CNTER) VALUES (@kai, 990021, 990021, '20261210', 'ZT02', 1, 0, 1, 0)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, CNTER) VALUES (@kai, 990022, 990022, '20261211', 'ZT02', 1, 0, 0, 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, ZEIOFF, HAIFU_KIN_KANZEI, HAIFU_KIN_SYOKEIHI, CNTER) VALUES (@kai, 990021, 1, 1, 'ZT01', 'Valve', 10, 100, 1000, 150, 120, 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, ZEIOFF, HAIFU_KIN_KANZEI, HAIFU_KIN_SYOKEIHI, CNTER) VALUES (@kai, 990021, 2, 2, 'ZT02', 'Pipe', 5, 100, 500, 0, 50, 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, ZEIOFF, HAIFU_KIN_KANZEI, HAIFU_KIN_SYOKEIHI, CNTER) VALUES (@kai, 990022, 1, 1, 'ZT03', 'Cap', 1, 70, 70, 0, 0, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New FRM_LS02_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "20261201", "20261231"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            '1 明細 2 行（下の行に 10 税抜・11 関税・12 諸経費・13 原価金額）：明細 2 件、小計、総計
            Assert.Equal(8, sh.RowCount)
            ' Item codes sit on the top row of each two-row pair, at rows 0 and 2.
            Assert.Equal("ZT01", sh.Cells(0, 2).Text)
            Assert.Equal("ZT02", sh.Cells(2, 2).Text)
            ' figs(r) returns the four amounts in columns 10 through 13 of row r, which is the
            ' lower row of a pair.
            Dim figs = Function(r As Integer) Enumerable.Range(10, 4).Select(Function(c) CDec(sh.Cells(r, c).Value)).ToArray()
            ' Cost amount = pre-tax + duty + other costs: 1000 + 150 + 120 = 1270.
            Assert.Equal({1000D, 150D, 120D, 1270D}, figs(1))
            ' 500 + 0 + 50 = 550.
            Assert.Equal({500D, 0D, 50D, 550D}, figs(3))
            ' The subtotal adds the two lines column by column: 1000 + 500 = 1500, 150 + 0 = 150,
            ' 120 + 50 = 170, 1270 + 550 = 1820; the unallocated 70 does not appear.
            Assert.Equal({1500D, 150D, 170D, 1820D}, figs(5))
            ' The grand total shows the same four figures, as only these two lines are listed.
            Assert.Equal({1500D, 150D, 170D, 1820D}, figs(7))
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedDateRange()
        Using f As New FRM_LS02_001()
            f.Show()
            Application.DoEvents()
            ' No data is inserted for this test; the reversed range alone must raise this message.
            Assert.Contains("仕入日の範囲指定が不正です", Search(f, "20261231", "20261201"))
            ' The sheet stays hidden, which shows that no list was built.
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Search_GivesTwoWarehousesOfOneShortNameASheetEach()
        '倉庫別（既定の帳票）：倉庫 ZS02A・ZS02B は略名が同じ
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES (@kai, 'ZT02', 'ZT Import', 'ZTImp', 0)",
                "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, 'ZS02A', 'ZS Store', 'ZSStore', 1)",
                "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, 'ZS02B', 'ZS Store', 'ZSStore', 1)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, CNTER) VALUES (@kai, 990021, 990021, '20261210', 'ZT02', 1, 0, 1, 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, ZEIOFF, HAIFU_KIN_KANZEI, HAIFU_KIN_SYOKEIHI, SOUKO_CD, CNTER) VALUES (@kai, 990021, 1, 1, 'ZT01', 'Valve', 10, 100, 1000, 150, 120, 'ZS02A', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, ZEIOFF, HAIFU_KIN_KANZEI, HAIFU_KIN_SYOKEIHI, SOUKO_CD, CNTER) VALUES (@kai, 990021, 2, 2, 'ZT02', 'Pipe', 5, 100, 500, 0, 50, 'ZS02B', 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New FRM_LS02_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "20261201", "20261231"))
            ' Hidden sheets are filtered out, so only the sheets the search made visible are
            ' compared.
            Dim shs As SheetView() = Ctl(Of FpSpread)(f, "spdMain").Sheets.Cast(Of SheetView).Where(Function(x) x.Visible).ToArray
            ' Both warehouses have the short name ZSStore; the first sheet keeps it and the second
            ' gets its code appended, ZSStore(ZS02B), so each warehouse keeps its own sheet.
            Assert.Equal({"ZSStore", "ZSStore(ZS02B)"}, shs.Select(Function(x) x.SheetName).ToArray)
            ' The second sheet holds the pipe line stored in ZS02B, item ZT02, on its first row.
            Assert.Equal("ZT02", shs(1).Cells(0, 2).Text)
        End Using
    End Sub
End Class
