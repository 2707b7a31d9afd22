' Checks LotTraceForm in the forward (radTrace_F) and to-final-sale (radTrace_FE) modes. Each test
' sets the mode and inputs, then calls a handler by name: btnSearch_Click, or txtLotNo_Validated.
' It reads the messages returned by WithMessages and the spdMain sheet. The data tests insert rows
' for product ZT15L, lot serials 991551 and 991552 and slips 991551 and 991553 on shared company
' 0001. Cleanup deletes exactly those keys, plus the ZT user rows of the log tables.
Option Explicit On

Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 054 トレーサビリティ（LZ15）：集計（F1）が順方向の追跡で商品コードの無いのを断ること。順方向の追跡は、商品のロットNo を含む
''' ロットの受払（R31_SOUKO_HIN）を、ロットごとに入庫した仕入の伝票・仕入先とともに並べること（仕入 991551 でロット ZTLA 4 個・ZTLB 6 個）。
''' 画面は Main と同じく New LotTraceForm で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class LZ15Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LZ15", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Details go before their headers, and the lot and movement rows before the product and
        ' supplier masters.
        For Each sql As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'ZT15L'",
                                                "DELETE FROM R33_LOT WHERE KAISYA_CD = '0001' AND LOT_RENBAN = 991551",
                                                "DELETE FROM D12_URI_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 991553",
                                                "DELETE FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 991553",
                                                "DELETE FROM D32_SIR_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 991551",
                                                "DELETE FROM D31_SIR_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 991551",
                                                "DELETE FROM M52_HIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'ZT15L'",
                                                "DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD = 'ZT15S'"}
            FK01.gcnnMain.RunSql(sql, 0)
        Next
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Search_RefusesAForwardTraceWithoutAProduct()
        Using f As New LotTraceForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "radTrace_F").Checked = True
            ' The forward trace gets a lot number but an empty product code. This case alone must
            ' give the product-code message.
            Ctl(Of Control)(f, "txtHinCd").Text = ""
            Ctl(Of Control)(f, "txtLotNo").Text = "ZT01"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Contains("商品ｺｰﾄﾞを入力してください", texts)
        End Using
    End Sub

    <Fact>
    Public Sub TraceForward_ListsEachLotWithThePurchaseItCameIn()
        ' Purchase 991551 has two lines: ZTLA (serial 991551, 4 pieces) and ZTLB (serial 991552, 6
        ' pieces). A movement row matches each line.
        For Each sql As String In New String() {
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, SOUKO_CD, SIYO_KBN, TANI_NM) VALUES ('0001', 'ZT15L', 'ZT15L', 'Ｚロット品', 1, 1, '0001', 1, '個')",
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN) VALUES ('0001', 'ZT15S', 'ZT15S', 'Ｚ仕入先', 'Ｚ仕入先', 1)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL) VALUES ('0001', 991551, 991551, '20981205', 'ZT15S', 1)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SOUKO_CD, LOT_NO, LOT_RENBAN, SUR, TANKA, KIN, G_TANKA_FL)" &
                " VALUES ('0001', 991551, 1, 1, '110', 'ZT15L', '0001', 'ZTLA', 991551, 4, 300, 1200, 'P'), ('0001', 991551, 2, 2, '110', 'ZT15L', '0001', 'ZTLB', 991552, 6, 300, 1800, 'P')",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, LOT_NO, LOT_RENBAN, SUR, JUR, ZEIOFF)" &
                " VALUES ('0001', '0001', 'ZT15L', '1', 991551, 1, '20981205', '20981205', '110', 'ZTLA', 991551, 4, 0, 1200), ('0001', '0001', 'ZT15L', '1', 991551, 2, '20981205', '20981205', '110', 'ZTLB', 991552, 6, 0, 1800)"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(sql, 0)))
        Next
        Using f As New LotTraceForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "radTrace_F").Checked = True
            Ctl(Of Control)(f, "txtHinCd").Text = "ZT15L"
            ' "ZTL" is a part shared by both lot numbers, so both lots are expected, each with its
            ' purchase.
            Ctl(Of Control)(f, "txtLotNo").Text = "ZTL"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Assert.Empty(texts)
            'ロットごと（列 5～15：LOTNo・連番・入出庫日・伝票・伝票No・行No・伝区・倉庫・入出庫先・数量・重量）
            Dim rows As String() = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(5, 11).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToArray
            ' Both rows show slip 991551 with their own line numbers 1 and 2 and quantities 4 and
            ' 6, ordered by lot number.
            Assert.Equal({"ZTLA|991551|2098/12/05|仕入|991551|1|仕入110|本社倉庫|Ｚ仕入先|4|0", "ZTLB|991552|2098/12/05|仕入|991551|2|仕入110|本社倉庫|Ｚ仕入先|6|0"}, rows)
        End Using
    End Sub

    ''' <summary>最終売上先への追跡（FE）は、売上ごとの DATA_NO を列 0 に置くこと（行のダブルクリックで売上入力を開くキー）。</summary>
    <Fact>
    Public Sub TraceToEnd_PutsEachSaleDataNoInColumn0()
        For Each sql As String In New String() {
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 991553, 991553, '20981210', 'ZT15T')",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, LOT_NO, LOT_RENBAN, SUR, TANKA, KIN, TANKA_FL) VALUES ('0001', 991553, 1, 1, 'ZT15L', 'Ｚロット品', 'ZTLA', 991551, 2, 300, 600, 'P')",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, LOT_NO, LOT_RENBAN, SUR, JUR, ZEIOFF)" &
                " VALUES ('0001', '0001', 'ZT15L', '5', 991553, 1, '20981210', '20981210', '510', 'ZTLA', 991551, -2, 0, 600)"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(sql, 0)))
        Next
        Using f As New LotTraceForm()
            f.Show()
            Application.DoEvents()
            ' Mode FE needs no product code; the lot serial is read from lblFukumu.
            Ctl(Of RadioButton)(f, "radTrace_FE").Checked = True
            Ctl(Of Control)(f, "txtLotNo").Text = "ZTLA"
            ' lblFukumu is filled directly here, so this test does not depend on the serial lookup
            ' that the next test covers.
            Ctl(Of Control)(f, "lblFukumu").Text = "991551"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Empty(texts)
            ' The sale of 2 from lot ZTLA (movement -2) must put its DATA_NO 991553 in the first
            ' row.
            Assert.Equal("991553", Ctl(Of FpSpread)(f, "spdMain").ActiveSheet.Cells(0, 0).Text)
        End Using
    End Sub

    ''' <summary>最終売上先への追跡（FE）は、入れたロットNo のロット連番を入庫の記録（R33_LOT）から引いて lblFukumu に置くこと。</summary>
    <Fact>
    Public Sub TraceToEnd_LooksUpTheLotSerialOfTheLotNo()
        For Each sql As String In New String() {
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL) VALUES ('0001', 991551, 991551, '20981205', 'ZT15S', 1)",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, LOT_NO, LOT_RENBAN, SUR, JUR, ZEIOFF)" &
                " VALUES ('0001', '0001', 'ZT15L', '1', 991551, 1, '20981205', '20981205', '110', 'ZTLA', 991551, 4, 0, 1200)",
                "INSERT INTO R33_LOT (KAISYA_CD, LOT_RENBAN, DEN_BNR_CD, DATA_NO, MEI_SEQ, LOT_NO, LOT_IN_YMD) VALUES ('0001', 991551, '1', 991551, 1, 'ZTLA', '20981205')"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(sql, 0)))
        Next
        Using f As New LotTraceForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "radTrace_FE").Checked = True
            Dim txt = Ctl(Of TextBox)(f, "txtLotNo")
            ' Modified is set as a user edit would set it, because assigning Text in code leaves
            ' it False.
            txt.Text = "ZTLA" : txt.Modified = True
            Dim texts = WithMessages(f, Sub() Invoke(f, "txtLotNo_Validated", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Empty(texts)
            ' The serial from R33_LOT, 991551, must end up as the label text without any message.
            Assert.Equal("991551", Ctl(Of Control)(f, "lblFukumu").Text)
        End Using
    End Sub
End Class
