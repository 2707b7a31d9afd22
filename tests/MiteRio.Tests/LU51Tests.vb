' Exercises the cost-per-order screen on test company ZT80. The constructor seeds division codes,
' masters and one order line, plus a sale and a purchase both linked back to that order line. The
' tests enter an order number range and click the search button. Cleanup wipes every listed table
' for the company, including the WLU51_GENKA_1 work table.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 080 受注No別原価表（LU51）：受注No 990001 で受注No別合計を集計（F1）すると、その受注の売上・仕入（原価）と粗利が出る。
''' 画面は Main と同じく New FRM_LU51_001 で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT80 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU51Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT80"

    Public Sub New()
        MyBase.New("LU51", C_KAI, "ZT80", "ZTPC80", "受注No別原価表", PI_LoadLogin:=False)
        ' Points the shared temp folder at m_dir before any form is created.
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "410", "4", "受注", "受注", 1, 0)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "510", "5", "売上", "売上", 1, 0)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL", "110", "1", "仕入", "仕入", 1, 0)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD", "Z80A", "得意先A", "得意A", "Z80A")
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD", "Z80S", "仕入先S", "仕入S", "Z80S")
        Ins("M52_HIN", "HIN_CD,HIN_NM,CNTER", "Z80H", "品Z80H", 0)
        ' Order numbers are stored right-aligned in nine characters ("   990001"). The sale and
        ' purchase rows repeat that text along with JDATA_NO 990001 and JMEI_SEQ 1, which ties
        ' them to the order line.
        Ins("D06_JYU_HD", "JDATA_NO,JYU_NO,TOKSK_CD,DEN_YMD,CNTER", 990001, "   990001", "Z80A", "20261201", 0)
        Ins("D07_JYU_BD", "JDATA_NO,JMEI_SEQ,LINE_NO,JYU_NO,DENKU_CD,HIN_CD,HIN_NM1,SUR,TANKA,KIN,ZEIOFF,SYUKKA_FL,CNTER",
            990001, 1, 1, "   990001", "410", "Z80H", "品Z80H", 10D, 1000D, 10000D, 10000D, 0, 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,DEN_YMD,KEIJO_FL,TAX_PROC_FL,CNTER", 990011, 990011, "Z80A", "20261210", 1, 0, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SUR,TANKA,KIN,ZEIOFF,JDATA_NO,JMEI_SEQ,JYU_NO,CNTER",
            990011, 1, 1, "510", "Z80H", 10D, 1000D, 10000D, 10000D, 990001, 1, "   990001", 0)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,SIRSK_CD,DEN_YMD,KEIJO_FL,TAX_PROC_FL,CNTER", 990021, 990021, "Z80S", "20261205", 1, 0, 0)
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,HIN_NM1,SUR,TANKA,KIN,ZEIOFF,JDATA_NO,JMEI_SEQ,JYU_NO,CNTER",
            990021, 1, 1, "110", "Z80H", "品Z80H", 10D, 600D, 6000D, 6000D, 990001, 1, "   990001", 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' The insert must return Ok, so a bad seed row stops the constructor before any test runs.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "M42_SIRSK", "M52_HIN", "D06_JYU_HD", "D07_JYU_BD", "D11_URI_HD", "D12_URI_BD",
                                                "D31_SIR_HD", "D32_SIR_BD", "WLU51_GENKA_1", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_OrderTotal_ShowsOrderCostAndProfit()
        Using f As New FRM_LU51_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtJyuNoFr").Text = "990001"
            Ctl(Of Control)(f, "txtJyuNoTo").Text = "990001"
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents()))

            ' 列：受注No・品名・受注日・得意先略名・担当略名・受注金額・仕入金額・生産金額・原価計・粗利金額・粗利率
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Single requires exactly one row whose second column reads 990001, so the order must
            ' appear once.
            Dim row As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(r) sh.Cells(r, 1).Text.Trim() = "990001")
            ' NumberStyles.Any with the invariant culture accepts grouped display text such as
            ' "10,000".
            Dim num = Function(c As Integer) Decimal.Parse(sh.Cells(row, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture)
            Assert.Equal("得意A", sh.Cells(row, 4).Text)
            ' 受注 10,000、仕入 6,000 → 原価計 6,000、粗利 4,000、40.0%
            Assert.Equal({10000D, 6000D, 0D, 6000D, 4000D}, {num(6), num(7), num(8), num(9), num(10)})
            Assert.Equal("40.0%", sh.Cells(row, 11).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_OrderNoRangeReversedAsNumbers_IsRefused()
        Using f As New FRM_LU51_001()
            f.Show()
            Application.DoEvents()
            ' 右詰めで比べるので 12 ～ 9 は逆転（文字の順なら 12 < 9）
            Ctl(Of Control)(f, "txtJyuNoFr").Text = "12"
            Ctl(Of Control)(f, "txtJyuNoTo").Text = "9"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
            Assert.Contains("受注Noの範囲指定が不正です", msgs)
        End Using
    End Sub
End Class
