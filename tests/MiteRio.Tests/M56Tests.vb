' Tests the quantity-based sales price screen. The constructor seeds one customer, one item and
' two price tiers. Each test drives FRM_M56_001 by setting its controls and calling its private
' handlers, then reads the sheet or M56_T_N_HIN_SUR_TNK. Ins builds every seed insert with the
' company put in front. WaitIdle holds each step until the form's workers finish. Cleanup removes
' the customer, item and tier rows whose codes start with ZQ.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 143 数量別売上単価登録（M56）：得意先・商品を入れて「単価入力へ進む」と、その組の数量別売上単価を数量順に表示する。商品が空なら拒む。
''' 画面は Main と同じく New FRM_M56_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999（全権限）で、得意先・商品はコード ZQ で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M56Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M56", C_KAI)
        ' Seeding in the constructor gives every test the same starting rows, because xUnit makes
        ' a new instance for each test.
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD,SIYO_KBN,OYA_FL,CNTER,TRK_YMD,MNT_YMD", "ZQ56", "得意先ZQ", "得意ZQ", "ZQ56", 1, 1, 0, Date.Now, Date.Now)
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,CNTER,TRK_YMD,MNT_YMD", "ZQ56H", "品ZQ56H", "ZQ56H", 0, Date.Now, Date.Now)
        ' The tier for quantity 100 is inserted before the tier for 10, so the display test proves
        ' the screen does the sorting. The price with tax is the price without tax times 1.1: 900
        ' gives 990 and 1000 gives 1100.
        For Each t As Object() In New Object()() {New Object() {100D, 900D}, New Object() {10D, 1000D}}
            Ins("M56_T_N_HIN_SUR_TNK", "HIN_CD,NOUNYU_CD,TANKA_FL,TOKSK_CD,TO_SUR,URI_TNK_NUKI,URI_TNK_KOMI,CNTER,TRK_YMD,MNT_YMD", "ZQ56H", "", "P", "ZQ56", t(0), t(1), CDec(t(1)) * 1.1D, 0, Date.Now, Date.Now)
        Next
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
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M56_T_N_HIN_SUR_TNK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    <Fact>
    Public Sub Kakutei_ShowsThePricesByQuantity()
        Using f As New FRM_M56_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZQ56"
            Ctl(Of Control)(f, "txtHinCd").Text = "ZQ56H"
            ' SelectedIndex is set late-bound because the control is fetched as a plain Control.
            CallByName(Ctl(Of Control)(f, "cboTnkFl"), "SelectedIndex", CallType.Let, 0)
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnKakutei").PerformClick(), Sub(texts) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' 売上数量・税抜単価（列 2・3）が数量の順に出る
            Assert.Equal({"10:1000", "100:900"}, Enumerable.Range(0, 2).Select(Function(r) CDec(sh.Cells(r, 2).Value).ToString("0") & ":" & CDec(sh.Cells(r, 3).Value).ToString("0")).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Kakutei_WithoutProduct_IsRefused()
        Using f As New FRM_M56_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZQ56"
            ' The refusal text must be among the messages collected after confirming with no
            ' product entered.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnKakutei").PerformClick(), Sub(texts) WaitIdle(f))
            Assert.Contains("商品を入力して下さい", msgs)
        End Using
    End Sub

    <Fact>
    Public Sub F5_PriceOnlyInTheBlankRow_WritesNoTier()
        Using f As New FRM_M56_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZQ56"
            Ctl(Of Control)(f, "txtHinCd").Text = "ZQ56H"
            CallByName(Ctl(Of Control)(f, "cboTnkFl"), "SelectedIndex", CallType.Let, 0)
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnKakutei").PerformClick(), Sub(texts) WaitIdle(f)))
            ' 末尾の空行（新しい数量を入れる行）に税抜単価（列 3）だけ入れて登録（F5）
            Invoke(f, "ShowEditor", Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet.RowCount - 1, 3)
            ' The value is set on the form's numeric input control by name, and
            ' CellUpdateFromEditor then copies it into the cell.
            Ctl(Of Ctl_GcColorNum)(f, "txtItiranNum").Value = 500D
            Invoke(f, "CellUpdateFromEditor")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        ' 数量の無い空行は書かれない（数量 0 の段はできない）
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TO_SUR FROM M56_T_N_HIN_SUR_TNK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZQ56' ORDER BY TO_SUR", ds, "M56", New SqlParameter("@kai", C_KAI))
        ' Only the two seeded tiers remain, so saving wrote no row for the blank quantity.
        Assert.Equal({"10", "100"}, ds.Tables("M56").Rows.Cast(Of DataRow).Select(Function(r) CDec(r("TO_SUR")).ToString("0")).ToArray)
    End Sub
End Class
