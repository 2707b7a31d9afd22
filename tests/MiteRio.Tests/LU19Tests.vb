' Tests the per-rep collection schedule screen (LU19) against test company ZT75. The constructor
' seeds a rep, a billing customer assigned to that rep, a collection-method master and two
' collection plans through Ins, and Cleanup deletes every ZT75 row from those tables and from
' C16_OPERATION_LOG. Each test opens CollectionPlanForm, sets the target month to 2026/12, clicks
' search and reads the sheet named after the rep. One test checks the month filter, one rewrites
' the master and a closing date to check the transfer/other split, and one checks that a reversed
' billing range is refused.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 075 担当者別回収予定表（LU19）：対象年月 2026/12 の予定表で集計（F1）すると、請求先の営業担当者のシートに
''' 12 月の回収予定（回収種別ごと）が出る。範囲の逆転は拒む。
''' 画面は Main と同じく New CollectionPlanForm で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT75 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU19Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT75"

    Public Sub New()
        MyBase.New("LU19", C_KAI, "ZT75", "ZTPC75", "担当者別回収予定表", PI_LoadLogin:=False)
        ' The temp directory is pointed at the base class's m_dir, so any file the form writes
        ' lands in this test's own folder.
        FK01.gstrMyTmpDirNm = m_dir

        Ins("M29_TANTO", "TAN_CD,TAN_NM,TAN_RM,CNTER", "Z75T", "担当Z75", "担当Z75", 0)
        ' EIG_TNT_CD Z75T ties the customer to the rep above, which is why its plans appear on
        ' that rep's sheet. KAISYU_CD1 Z75K links it to the collection master inserted next.
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD,EIG_TNT_CD,SIME_YMD1,TOKSK_SYUBETU,SIYO_KBN,OYA_FL,TEGATA_SITE,KAISYU_CD1",
            "Z75A", "請求A", "請求A", "Z75A", "Z75T", 99, 0, 1, 1, 0, "Z75K")
        ' There is a single master line with one kind (transfer), and its amount band runs from 0
        ' to 99,999,999,999, so any amount matches. The split test later rewrites this row.
        Ins("M23_KAISYU", "KAISYU_CD,LINE_NO,KAISYU_NM,KAISYU_SYU_FL_1,KAISYU_MON_1,KAISYU_DAY_1,MIN_KIN,MAX_KIN,CNTER,TRK_YMD,MNT_YMD",
            "Z75K", 1, "振込", CInt(FKDef.genmKaisyuSyuFl.Furikomi), 1, 15, 0D, 99999999999D, 0, Date.Now, Date.Now)
        ' This plan is collected on 2026/12/15, so it falls inside the target month.
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_SYU_FL,SEIQ_ZAN,KAISYU_KIN", "Z75A", "20261130", "20261215", CInt(FKDef.genmKaisyuSyuFl.Furikomi), 30000D, 30000D)
        ' This plan is collected on 2027/01/31, outside 2026/12, so the expected totals are 30,000
        ' and not 100,000.
        Ins("R13_KAISYU_YOTEI", "SEQSK_CD,SIME_YMD,KAISYU_YMD,KAISYU_SYU_FL,SEIQ_ZAN,KAISYU_KIN", "Z75A", "20261231", "20270131", CInt(FKDef.genmKaisyuSyuFl.Furikomi), 70000D, 70000D)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' Asserting Ok stops the constructor on a failed seed, instead of letting the later sheet
        ' assertions fail for an unrelated reason.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    ''' <summary>
    ''' RunSql results are not checked here, so a table that has no rows for the company does not
    ''' fail the test.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"M29_TANTO", "M32_TOKSK", "M23_KAISYU", "R13_KAISYU_YOTEI", "C16_OPERATION_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_Forecast_ListsTheMonthsPlannedCollections()
        Using f As New CollectionPlanForm()
            ' Show followed by DoEvents lets the form finish loading before its controls are set.
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtSiteiYm").Value = New Date(2026, 12, 1)
            ' WithMessages runs the click and collects the text of any message shown, so an empty
            ' list means the search ran without a prompt.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents()))

            ' 担当者ごとのシート：12/15 回収の 30,000 だけ（1 月の 70,000 は入らない）、担当者計も 30,000
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").Sheets.Cast(Of SheetView).Single(Function(s) s.SheetName = "担当Z75")
            ' The parse uses NumberStyles.Any with the invariant culture, so formatted text such
            ' as "30,000" parses to 30000.
            Dim num = Function(r As Integer, c As Integer) Decimal.Parse(sh.Cells(r, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture)
            ' Row 0 is the detail line: column 0 holds the collection date, column 1 the billing
            ' code and column 3 the closing date.
            Assert.Equal({"2026/12/15", "Z75A", "2026/11/30"}, {sh.Cells(0, 0).Text, sh.Cells(0, 1).Text, sh.Cells(0, 3).Text})
            Assert.Equal({30000D, 30000D}, {num(0, 4), num(0, 7)})
            ' Row 1 is the rep subtotal line, directly under the customer's single detail line.
            Assert.Equal("＊担当Z75計＊", sh.Cells(1, 1).Text)
            Assert.Equal({30000D, 30000D}, {num(1, 4), num(1, 7)})
        End Using
    End Sub

    <Fact>
    Public Sub Search_Forecast_SplitCollection_PutsTheOtherKindInSonota()
        ' 基準額 10,000 超過分は振込、残りは小切手（その他）：30,000 → 振込 20,000・その他 10,000（締日は月末の 99 形式）
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE M23_KAISYU SET HAIBUN_HOU_FL = @h, KIJUN_KIN = @k, KAISYU_SYU_FL_2 = @f2, " &
            "KAISYU_MON_2 = @m, KAISYU_DAY_2 = @d, KAISYU_SYU_FL_1 = @f1 WHERE KAISYA_CD = @kai", 0,
            New SqlParameter("@h", CInt(FKDef.genmHaibunHouFl.Over)), New SqlParameter("@k", 10000D), New SqlParameter("@f2", CInt(FKDef.genmKaisyuSyuFl.Furikomi)),
            New SqlParameter("@m", 1), New SqlParameter("@d", 15), New SqlParameter("@f1", CInt(FKDef.genmKaisyuSyuFl.Kogitte)), New SqlParameter("@kai", C_KAI)))
        ' Only the 20261130 plan is rewritten, and the 2027/01 plan still stays outside the month.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE R13_KAISYU_YOTEI SET SIME_YMD = @s WHERE KAISYA_CD = @kai AND SIME_YMD = @old", 0,
            New SqlParameter("@s", "20261199"), New SqlParameter("@kai", C_KAI), New SqlParameter("@old", "20261130")))
        Using f As New CollectionPlanForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtSiteiYm").Value = New Date(2026, 12, 1)
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").Sheets.Cast(Of SheetView).Single(Function(s) s.SheetName = "担当Z75")
            Dim num = Function(c As Integer) Decimal.Parse(sh.Cells(0, c).Text, NumberStyles.Any, CultureInfo.InvariantCulture)
            ' Column 7 is the total, column 9 transfer and column 11 other, while columns 8 and 10
            ' stay 0 because no plan maps to them.
            Assert.Equal({30000D, 0D, 20000D, 0D, 10000D}, {num(7), num(8), num(9), num(10), num(11)})
        End Using
    End Sub

    <Fact>
    Public Sub Search_ReversedBillingRange_IsRefused()
        Using f As New CollectionPlanForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtSiteiYm").Value = New Date(2026, 12, 1)
            Ctl(Of Control)(f, "BillingCodeFromBox").Text = "Z75B"
            ' The From code Z75B sorts after the To code Z75A, which makes the range reversed.
            Ctl(Of Control)(f, "BillingCodeToBox").Text = "Z75A"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
            Assert.Contains("請求先の範囲指定が不正です", msgs)
            ' Refusal means the rep's sheet is never built, not merely left empty.
            Assert.DoesNotContain(Ctl(Of FpSpread)(f, "spdMain").Sheets.Cast(Of SheetView), Function(s) s.SheetName = "担当Z75")
        End Using
    End Sub
End Class
