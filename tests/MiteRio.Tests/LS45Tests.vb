' Seeds one customer, three products and a booked sales slip with one line per product in company
' 0001. It then opens the expense list screen, searches a product range that covers only the first
' two products, and checks which product codes reach the grid. Run and Cleanup both pass the
' company as @kai. Run fails the test on any nonzero result, while Cleanup ignores results so it
' can run whether or not the rows exist.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 091 輸出経費リスト（LS45）：得意先と商品の範囲（From～To）で計上済みの売上明細を集計し、範囲内の商品の明細を一覧に出すこと。
''' 画面は Main と同じく New ExpenseListForm で作って表示し、条件を入れて集計ボタンを押す（表示が要る：xvfb-run）。
''' 売上日の範囲は画面の既定（今月）。SQL Server の代替と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先 ZC45・商品 ZEB01～ZEB03 と、その3商品を売った今月の売上伝票 945001 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS45Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS45", C_KAI)
    End Sub

    Private Shared Sub Run(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@kai", C_KAI)}
        prms.AddRange(PI_Prms)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each sql As String In New String() {
                "DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 945001",
                "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 945001",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZEB0%'",
                "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZC45'",
                "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Results are not checked, so rows that are already gone do not fail cleanup. Detail
            ' lines are deleted before their header.
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_ProductRange_ListsTheLinesInIt()
        ' This is the first day of the current month as yyyyMMdd, so the slip falls inside the
        ' screen's default date range of this month.
        Dim ymd As String = Now.ToString("yyyyMM") & "01"
        Run("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES (@kai, 'ZC45', 'ZC45', N'輸出先', N'輸出先', 1)")
        Run("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD, KEIJO_FL) VALUES (@kai, 945001, 945001, @ymd, 'ZC45', 'ZC45', 1)", New SqlParameter("@ymd", ymd))
        For i As Integer = 1 To 3
            Run("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, SIYO_KBN) VALUES (@kai, @hin, @hin, @hin, 1)", New SqlParameter("@hin", "ZEB0" & i))
            ' Product code, product name and line name all carry the same code, so one product can
            ' show up in more than one grid cell.
            Run("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, ZEIOFF) VALUES (@kai, 945001, @i, @i, '510', @hin, @hin, 1, 100, 100, 100)",
                New SqlParameter("@i", i), New SqlParameter("@hin", "ZEB0" & i))
        Next
        Dim msgs As List(Of String)
        Dim rows As New List(Of String)
        Using f As New ExpenseListForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd").Text = "ZC45"
            Ctl(Of Ctl_GcCdBox)(f, "txtHinCdFr").Text = "ZEB01"
            ' ZEB03 lies outside ZEB01 to ZEB02, so its line must be left out of the result.
            Ctl(Of Ctl_GcCdBox)(f, "txtHinCdTo").Text = "ZEB02"
            msgs = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) Application.DoEvents())
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "SalesSpread").ActiveSheet
            For r As Integer = 0 To sh.RowCount - 1
                For c As Integer = 0 To sh.ColumnCount - 1
                    ' Every cell is scanned, so the check does not depend on which column holds
                    ' the code.
                    If sh.Cells(r, c).Text.StartsWith("ZEB0") Then rows.Add(sh.Cells(r, c).Text)
                Next
            Next
        End Using
        Assert.DoesNotContain("集計結果は０件でした。", msgs)
        ' Distinct and sorting make the check independent of how many cells each code fills and of
        ' their order. Both codes in the range must be present and ZEB03 must be absent.
        Assert.Equal(New String() {"ZEB01", "ZEB02"}, rows.Distinct().OrderBy(Function(s) s).ToArray())
    End Sub

End Class
