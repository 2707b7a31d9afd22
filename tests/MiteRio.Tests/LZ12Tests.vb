' Checks FRM_LZ12_001 by setting its filter boxes and calling btnSearch_Click by name, then
' reading the active sheet of spdMain. Each test writes its own product ZT12H, partners and slips
' in 2098 on the shared company 0001. Cleanup removes them by those codes and DATA_NO values.
' WithMessages returns the texts shown during the call. A reversed product range must give a
' message and hidden grid, and a valid range one sheet per warehouse and product.
Option Explicit On

Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 052 商品台帳（LZ12）：集計（F1）が商品の範囲の逆転を断り、グリッドを出さないこと。集計は受払（R31_SOUKO_HIN）のある倉庫・商品ごとの
''' シートに、その倉庫の付いた仕入・売上の明細を日付順に入出庫先・数量と残高で並べること（仕入 992201 の 10 個、売上 992202 の 7 個：残 3）。
''' 画面は Main と同じく New FRM_LZ12_001 で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class LZ12Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LZ12", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Purchase and sale slips are deleted details first, then headers, for the DATA_NO values
        ' the tests insert.
        For Each tbl As String In New String() {"D32_SIR_BD", "D31_SIR_HD", "D12_URI_BD", "D11_URI_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND DATA_NO IN (992201, 992202)", 0)
        Next
        FK01.gcnnMain.RunSql("DELETE FROM D42_NYUSYU_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 992203", 0)
        FK01.gcnnMain.RunSql("DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 992203", 0)
        FK01.gcnnMain.RunSql("DELETE FROM M50_SOUKO WHERE KAISYA_CD = '0001' AND SOUKO_CD IN ('ZT12V', 'ZT12D')", 0)
        ' Deleting by HIN_CD covers the movements of both data tests, including the ZT12V rows of
        ' the via test.
        FK01.gcnnMain.RunSql("DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'ZT12H'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'ZT12H'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD = 'ZT12S'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT12C'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedProductRange()
        Using f As New FRM_LZ12_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT09"
            ' ZT09 to ZT01 is a reversed range, so the search must stop at the check.
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT01"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Contains("商品の範囲指定が不正です", texts)
            ' On refusal the grid stays hidden rather than showing an empty sheet.
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Search_ListsThePurchaseAndTheSaleOfTheWarehouseAndProduct()
        ' The direct inserts give every row the company 0001. A RunSql result of 0 is required for
        ' each statement before the form is opened.
        For Each sql As String In New String() {
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SOUKO_CD, SIYO_KBN, TANI_NM) VALUES ('0001', 'ZT12H', 'ZT12H', 'Ｚ台帳品', 1, '0001', 1, '個')",
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN) VALUES ('0001', 'ZT12S', 'ZT12S', 'Ｚ仕入先', 'Ｚ仕入先', 1)",
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES ('0001', 'ZT12C', 'ZT12C', 'Ｚ得意先', 'Ｚ得意先', 1)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL) VALUES ('0001', 992201, 992201, '20981205', 'ZT12S', 1)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SOUKO_CD, SUR, TANKA, HAIFU_TANKA, KIN, G_TANKA_FL) VALUES ('0001', 992201, 1, 1, '110', 'ZT12H', '0001', 10, 800, 800, 8000, 'P')",
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES ('0001', 992202, 992202, '20981210', 'ZT12C', 'ZT12C', 1)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SOUKO_CD, SUR, TANKA, KIN, TANKA_FL) VALUES ('0001', 992202, 1, 1, '510', 'ZT12H', '0001', 7, 1500, 10500, 'P')",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, SUR, JUR, ZEIOFF)" &
                " VALUES ('0001', '0001', 'ZT12H', '1', 992201, 1, '20981205', '20981205', '110', 10, 0, 8000), ('0001', '0001', 'ZT12H', '5', 992202, 1, '20981210', '20981210', '510', -7, 0, -5600)"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(sql, 0)))
        Next
        Using f As New FRM_LZ12_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20981201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20981231"
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT12H"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT12H"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Empty(texts)
            '倉庫・商品のシート：繰越、仕入 10、売上 7（残 3）、商品計（列 0～17：日付～残高重量）
            Assert.Equal("本社倉庫_Ｚ台帳品", sh.SheetName)
            ' Only columns 0 to 17 are compared, each row trimmed and joined with "|".
            Dim rows As String() = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, 18).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToArray
            ' Worked balance: the carry is 0, the purchase brings 10 in (balance 10), and the sale
            ' takes 7 out (10 - 7 = 3). The total row repeats in 10, out 7 and remaining 3.
            Assert.Equal({"||||【繰越】||||||||||||0|0", "2098/12/05|992201|1|仕入110|Ｚ仕入先||0||800.00|P|10|0|||||10|0",
                          "2098/12/10|992202|1|売上510|Ｚ得意先||0||1,500.00|P|||7|0|||3|0", "||||＊　Ｚ台帳品計　＊||||||10|0|7|0|0|0|3|0"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub Search_OfAViaWarehouseListsTheTransferPassingThroughIt()
        '本社倉庫から ZT12D へ ZT12V 経由で 4 個（12/05 出荷、12/08 着）：ZT12V の台帳に経由入・経由出が出る
        For Each sql As String In New String() {
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, SOUKO_CD, SIYO_KBN, TANI_NM) VALUES ('0001', 'ZT12H', 'ZT12H', 'Ｚ台帳品', 1, '0001', 1, '個')",
                "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, JIGYOU_CD, SIYO_KBN) VALUES ('0001', 'ZT12V', 'Ｚ経由', 'Ｚ経由', '0001', 1), ('0001', 'ZT12D', 'Ｚ移動先', 'Ｚ移動先', '0001', 1)",
                "INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_NO, DENKU_CD, DEN_YMD, SYUSOUKO_CD, NYUSOUKO_CD, IDOSOUKO_CD, OUT_YMD, IN_YMD) VALUES ('0001', 992203, 992203, '710', '20981205', '0001', 'ZT12D', 'ZT12V', '20981205', '20981208')",
                "INSERT INTO D42_NYUSYU_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SOUKO_CD, SUR, TANKA, G_TANKA_FL) VALUES ('0001', 992203, 1, 1, '710', 'ZT12H', '0001', 4, 800, 'P')",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, SUR, JUR, ZEIOFF)" &
                " VALUES ('0001', 'ZT12V', 'ZT12H', '7', 992203, 1, '20981205', '20981205', '710', 4, 0, 3200), ('0001', 'ZT12V', 'ZT12H', '7', 992203, 1, '20981205', '20981208', '710', -4, 0, -3200)"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(sql, 0)))
        Next
        Using f As New FRM_LZ12_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20981201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20981231"
            ' Filtering on ZT12V shows its own ledger, not the sending warehouse 0001.
            Ctl(Of Control)(f, "txtSoukoCd").Text = "ZT12V"
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT12H"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT12H"
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Equal("Ｚ経由_Ｚ台帳品", sh.SheetName)
            ' Column 4 names the route from the header's ship and receive warehouses, 0001 and
            ' ZT12D, on both the via-in and the via-out row.
            Assert.Equal({"【繰越】", "経由入(本社倉庫→Ｚ移動先)", "経由出(本社倉庫→Ｚ移動先)", "＊　Ｚ台帳品計　＊"}, Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 4).Text.Trim).ToArray)
        End Using
    End Sub
End Class
