' Checks FRM_LZ14_001, the lot ledger, for one product Z86H with one lot L-1 in warehouse S1, all
' under company ZT86, which only this class uses. The constructor inserts slip kinds, masters, one
' purchase, one sale, three stock movements and the lot record. Cleanup then deletes every ZT86
' row of those tables. Search sets the period through the date controls' Value, clicks btnSearch
' and returns the message texts. The tests then find rows by their text, not by position.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 086 商品ロット別台帳（LZ14）：期間 2026/12 で集計（F1）すると、ロットごとに仕入（入庫）と売上（出庫）と残高が出る。
''' 画面は Main と同じく New FRM_LZ14_001 で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT86 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ14Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT86"

    Public Sub New()
        MyBase.New("LZ14", C_KAI, "ZT86", "ZTPC86", "商品ロット別台帳", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        ' ZAIK_FUGO is 1 for kind 110 and -1 for kind 510, matching the +20 and -5 quantities of
        ' the movements.
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL,ZAIK_FUGO", "110", "1", "仕入", "仕入", 1, 0, 1)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,SIYO_KBN,ZEIDEN_FL,ZAIK_FUGO", "510", "5", "売上", "売上", 1, 0, -1)
        Ins("M50_SOUKO", "SOUKO_CD,SOUKO_NM,SOUKO_RM,CNTER", "S1", "倉庫1", "倉庫1", 0)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD", "Z86A", "得意先A", "得意A", "Z86A")
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD", "Z86S", "仕入先S", "仕入S", "Z86S")
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,ZAIKO_YOUHI,LOT_FL,CNTER", "Z86H", "品Z86H", "品Z86H", 1, 1, 0)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,SIRSK_CD,DEN_YMD,HAIT_YMD,KEIJO_FL,TAX_PROC_FL,CNTER", 990001, 990001, "Z86S", "20261201", "", 1, 0, 0)
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,SOUKO_CD,HIN_CD,HIN_NM1,SUR,TANKA,KIN,HAIFU_TANKA,HAIFU_KIN,LOT_RENBAN,LOT_NO,G_TANKA_FL,CNTER",
            990001, 1, 1, "110", "S1", "Z86H", "品Z86H", 20D, 100D, 2000D, 100D, 0D, 1, "L-1", "P", 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,TOKSK_CD,DEN_YMD,HAIT_YMD,KEIJO_FL,TAX_PROC_FL,CNTER", 990011, 990011, "Z86A", "20261210", "", 1, 0, 0)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,SOUKO_CD,HIN_CD,HIN_NM1,SUR,TANKA,KIN,LOT_RENBAN,LOT_NO,G_TANKA_FL,CNTER",
            990011, 1, 1, "510", "S1", "Z86H", "品Z86H", 5D, 300D, 1500D, 1, "L-1", "P", 0)
        ' 在庫の動き（11 月の繰越 3、12/1 仕入 20、12/10 売上 5）とロット
        Ins("R31_SOUKO_HIN", "HIN_CD,DEN_BNR_CD,SOUKO_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR", "Z86H", "1", "S1", 990000, 1, "20261120", "20261120", 1, "L-1", "110", 3D, 0D)
        ' The movement 990000 of 20261120 lies before the December period, so its 3 appear only as
        ' carry.
        Ins("R31_SOUKO_HIN", "HIN_CD,DEN_BNR_CD,SOUKO_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR", "Z86H", "1", "S1", 990001, 1, "20261201", "20261201", 1, "L-1", "110", 20D, 0D)
        Ins("R31_SOUKO_HIN", "HIN_CD,DEN_BNR_CD,SOUKO_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR", "Z86H", "5", "S1", 990011, 1, "20261210", "20261210", 1, "L-1", "510", -5D, 0D)
        Ins("R33_LOT", "LOT_RENBAN,LOT_IN_YMD,DEN_BNR_CD,DATA_NO,MEI_SEQ,LOT_NO,G_TANKA_FL", 1, "20261120", "1", 990001, 1, "L-1", "P")
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M50_SOUKO", "M32_TOKSK", "M42_SIRSK", "M52_HIN", "D31_SIR_HD", "D32_SIR_BD",
                                                "D11_URI_HD", "D12_URI_BD", "R31_SOUKO_HIN", "R33_LOT", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' Setting Value rather than Text gives the date controls real Date values.
    ''' </summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Fr As Date, ByVal PI_To As Date) As List(Of String)
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanFr").Value = PI_Fr
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikanTo").Value = PI_To
        Return WithMessages(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_ShowsTheLotLedgerWithCarryInOutAndBalance()
        Using f As New FRM_LZ14_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, New Date(2026, 12, 1), New Date(2026, 12, 31)))
            ' 列：日付・伝票No・伝区・相手先・単価・金額・原単価区分・入庫数・入庫重量・出庫数・出庫重量・残数
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Single throws unless exactly one row has the text in that column, so duplicate rows
            ' fail the test.
            Dim rowOf = Function(PI_Col As Integer, PI_Text As String) Enumerable.Range(0, sh.RowCount).Single(Function(r) sh.Cells(r, PI_Col).Text.Trim() = PI_Text)
            ' An empty cell counts as 0. Other text is parsed with any number style under the
            ' invariant culture, so "1,500" reads as 1500.
            Dim num = Function(r As Integer, c As Integer) If(sh.Cells(r, c).Text = "", 0D, Decimal.Parse(sh.Cells(r, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture))
            ' Column 11 is the remaining count, and the carry row holds the November quantity 3.
            Assert.Equal(3D, num(rowOf(3, "【繰越】"), 11))
            Dim sir As Integer = rowOf(1, "990001")
            Assert.Equal({"2026/12/01", "仕入", "仕入S"}, {sh.Cells(sir, 0).Text, sh.Cells(sir, 2).Text, sh.Cells(sir, 3).Text})
            ' After the purchase the balance is 3 + 20 = 23.
            Assert.Equal({20D, 23D}, {num(sir, 7), num(sir, 11)})
            Dim uri As Integer = rowOf(1, "990011")
            ' The sale takes 5 out, so the balance becomes 23 - 5 = 18.
            Assert.Equal({5D, 18D}, {num(uri, 9), num(uri, 11)})
            ' ロット計：入庫 20・出庫 5・残 18
            Dim kei As Integer = rowOf(3, "＊　L-1 (1) 計　＊")
            ' The lot total adds only the period's movements, 20 in and 5 out. The remaining 18
            ' includes the carry of 3.
            Assert.Equal({20D, 5D, 18D}, {num(kei, 7), num(kei, 9), num(kei, 11)})
        End Using
    End Sub

    <Fact>
    Public Sub Search_ReversedPeriod_IsRefused()
        Using f As New FRM_LZ14_001()
            f.Show()
            Application.DoEvents()
            ' With 12/31 to 12/01 the period is reversed, and the refusal message must appear.
            Assert.Contains("期間の範囲指定が不正です", Search(f, New Date(2026, 12, 31), New Date(2026, 12, 1)))
        End Using
    End Sub
End Class
