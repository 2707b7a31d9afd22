' Tests the collection status list (LU21) for test company ZT83. The constructor seeds one billing
' customer with an opening balance, four collection plans across October to January, and two
' payment slips with three detail lines. Cleanup deletes every ZT83 row from those tables, the
' work table WLU21_KAISYU_ITIRAN_1 and the operation log. The single test searches month 2026/12
' and checks each column of the customer's row against the hand-computed figures.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 083 回収状況一覧表（LU21）：回収予定月 2026/12（締め日 99 = 月末）で集計（F1）すると、請求先ごとの要回収額・回収額・
''' 回収率・滞留額・回収予定が出る。期首残 100,000、回収予定 10/31 30,000・11/30 50,000・12/15 70,000・1/31 40,000、
''' 入金 11/10 60,000・12/20 80,000（伝区 689 の 5,000 は除く）から手で計算した値と比べる。
''' 画面は Main と同じく New FRM_LU21_001 で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT83 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU21Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' The company is dedicated to this test, so Cleanup can delete by KAISYA_CD alone.
    ''' </summary>
    Private Const C_KAI As String = "ZT83"

    Public Sub New()
        MyBase.New("LU21", C_KAI, "ZT83", "ZTPC83", "回収状況一覧表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_RM,TOKSK_KM,SEQSK_CD,TOKSK_SYUBETU,SIYO_KBN,OYA_FL", "Z83A", "請求A", "ｾｲｷｭｳA", "Z83A", 0, 1, 1)
        ' The opening billing balance of 100,000 is dated 2026/09/30, just before the first plan.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_SEZN_YMD,ST_SEZN_KIN,CNTER", "Z83A", "20260930", 100000D, 0)
        ' The plans' KAISYU_YMD values fall in Oct, Nov, Dec and Jan, giving one plan per column
        ' of the "collection plan" and "overdue" groups.
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_KIN", "Z83A", "20261031", "20261031", 30000D)
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_KIN", "Z83A", "20261130", "20261130", 50000D)
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_KIN", "Z83A", "20261231", "20261215", 70000D)
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_KIN", "Z83A", "20261231", "20270131", 40000D)
        ' These headers join to the body lines below through DATA_NO 990001/990002. The payment
        ' dates are 11/10 and 12/20.
        Ins("D71_NYUKN_HD", "DATA_NO,SEQSK_CD,TOKSK_CD,DEN_YMD,SIME_YMD,CNTER", 990001, "Z83A", "Z83A", "20261110", "20261130", 0)
        Ins("D71_NYUKN_HD", "DATA_NO,SEQSK_CD,TOKSK_CD,DEN_YMD,SIME_YMD,CNTER", 990002, "Z83A", "Z83A", "20261220", "20261231", 0)
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,DENKU_CD,KIN,CNTER", 990001, 1, "610", 60000D, 0)
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,DENKU_CD,KIN,CNTER", 990002, 1, "610", 80000D, 0)
        ' This detail line carries DENKU_CD 689 on the December slip, so December's collected
        ' amount stays at 80,000.
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,DENKU_CD,KIN,CNTER", 990002, 2, "689", 5000D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"M32_TOKSK", "M63_SEQSK_ZAN", "R13_KAISYU_YOTEI", "D71_NYUKN_HD", "D72_NYUKN_BD",
                                                "WLU21_KAISYU_ITIRAN_1", "C16_OPERATION_LOG"}
            ' Clearing the work table too means a rerun starts with no leftover ZT83 rows from a
            ' previous search.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_ListsCollectionStatusOfBillingCustomer()
        Using f As New FRM_LU21_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtYoteituki").Value = New Date(2026, 12, 1)
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Column 0 holds the billing code, and Single demands exactly one row for Z83A.
            Dim row As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(r) sh.Cells(r, 0).Text.Trim() = "Z83A")
            Dim num = Function(c As Integer) Decimal.Parse(sh.Cells(row, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture)
            ' 要回収額 = 100,000 + (30,000 + 50,000 + 70,000) - 60,000、回収額 = 12 月の入金 80,000、回収率 42%（切捨て）
            Assert.Equal(190000D, num(2))
            ' Only the 610 line of the 12/20 slip counts here; the November 60,000 reduces the
            ' amount due instead.
            Assert.Equal(80000D, num(3))
            ' 80,000 / 190,000 = 0.421, which shows as 42%.
            Assert.Equal("42%", sh.Cells(row, 4).Text)
            ' 滞留額 10月以前 0・11月分 40,000・12月分 70,000・合計 110,000
            Assert.Equal({0D, 40000D, 70000D, 110000D}, {num(5), num(6), num(7), num(8)})
            ' 回収予定 11月以前 120,000・12月予定 70,000・1月以降 40,000
            Assert.Equal({120000D, 70000D, 40000D}, {num(9), num(10), num(11)})
        End Using
    End Sub
End Class
