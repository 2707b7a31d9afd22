' Tests the purchase results report for company 0001 by typing period and code ranges into the
' form and invoking its private search handler. Two tests insert supplier ZT43 and purchase slip
' 990043 before searching: one with a purchase line and a return line, the other with a single
' zero-amount line. The third test enters a reversed period and expects a refusal. Cleanup uses
' literal SQL without parameters to delete slip 990043's header and details, supplier ZT43, and
' the ZT operation-log and active-program rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 050 仕入実績表（LS43）：集計（F1）が仕入先ごとに総仕入・返品・純仕入・数量を足して総合計行を出すこと、期間の範囲の逆転を断り、グリッドを出さないこと。
''' 会社 0001 に仕入先 ZT43 と仕入伝票（データNo 990043、仕入と返品の2明細）を作り、後で消す。
''' 画面は Main と同じく New FRM_LS43_001 で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class LS43Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LS43", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D31_SIR_HD", "D32_SIR_BD"}
            ' Results are not checked, so tests that inserted nothing still clean up without
            ' failing.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND DATA_NO = 990043", 0)
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD = 'ZT43'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Search_SumsPurchasesAndReturnsPerSupplier()
        ' Each insert must return Ok. The slip is booked (KEIJO_FL 1) and dated 2026-12-10, inside
        ' the searched period.
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES ('0001', 'ZT43', 'ZT Supplier', 'ZTSup', 0)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, JIGYOU_CD, CNTER) VALUES ('0001', 990043, 990043, '20261210', 'ZT43', 1, 0, 0, '', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, JUR, ZEIOFF, G_TANKA_FL, CNTER) VALUES ('0001', 990043, 1, 1, '110', 'ZT01', 'Valve', 10, 0, 1000, '', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, JUR, ZEIOFF, G_TANKA_FL, CNTER) VALUES ('0001', 990043, 2, 2, '111', 'ZT01', 'Valve', -2, 0, -200, '', 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0))
        Next
        Using f As New FRM_LS43_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
            Ctl(Of Control)(f, "txtTitleCdFr").Text = "ZT43"
            Ctl(Of Control)(f, "txtTitleCdTo").Text = "ZT43"
            Ctl(Of CheckBox)(f, "chkKikanSiyo").Checked = False
            ' No message at all may appear during the search.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' Reads columns 4 to 8 of a row as formatted text.
            Dim row = Function(r As Integer) Enumerable.Range(4, 5).Select(Function(c) sh.Cells(r, c).Text).ToArray()
            '列 4 総仕入・5 返品・6 値引・7 純仕入・8 数量、次の行が総合計
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("ZT43", sh.Cells(0, 0).Text)
            Assert.Equal({"1,000", "-200", "0", "800", "8"}, row(0))
            Assert.Equal({"1,000", "-200", "0", "800", "8"}, row(1))
        End Using
    End Sub

    <Fact>
    Public Sub Search_ProductThenSupplierKeepsAGroupWithQuantityAndNoAmount()
        For Each sql As String In New String() {
                "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, CNTER) VALUES ('0001', 'ZT43', 'ZT Supplier', 'ZTSup', 0)",
                "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_CD, KEIJO_FL, SIR_DEN_TYPE_FL, HAIFU_SUMI_FL, JIGYOU_CD, CNTER) VALUES ('0001', 990043, 990043, '20261210', 'ZT43', 1, 0, 0, '', 0)",
                "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, JUR, ZEIOFF, G_TANKA_FL, CNTER) VALUES ('0001', 990043, 1, 1, '110', 'ZT01', 'Valve', 5, 0, 0, '', 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0))
        Next
        Using f As New FRM_LS43_001()
            f.Show()
            Application.DoEvents()
            '商品・仕入先別：金額 0・数量 5 の商品 ZT01 の組も出る
            Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = 4
            Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
            Ctl(Of Control)(f, "txtTitleCdFr").Text = "ZT43"
            Ctl(Of Control)(f, "txtTitleCdTo").Text = "ZT43"
            Ctl(Of CheckBox)(f, "chkKikanSiyo").Checked = False
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents()))
            ' Row 0, column 0 holds product ZT01 even though its only line has an amount of 0.
            Assert.Equal("ZT01", Ctl(Of FpSpread)(f, "spd1").ActiveSheet.Cells(0, 0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedPeriod()
        Using f As New FRM_LS43_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20261231"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20261201"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            ' A period from 2026-12-31 to 2026-12-01 must be refused with this message, and the
            ' grid must stay hidden.
            Assert.Contains("期間1の範囲指定が不正です", texts)
            Assert.False(Ctl(Of FpSpread)(f, "spd1").Visible)
        End Using
    End Sub
End Class
