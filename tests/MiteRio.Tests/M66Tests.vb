' Tests the monthly rate screen MonthlyRateForm on its own company ZT81, so Cleanup can delete all
' of that company's rows in the four tables without a key filter. The constructor seeds EUR and
' USD, plus USD rates for 2026/11 (148.5) and 2026/12 (150.25). Show sets the year-month, clicks
' display, requires no messages and returns the list sheet. The F5 test then edits a rate through
' the form's private editor methods and saves, and the result is read back from M66_RATE.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 081 月別レート登録（M66）：年月 2026/12 を表示（F1）すると通貨ごとに当月と前月のレートが出て、当月レートを入れて登録（F5）すると
''' その年月のレートを書く。年月が空なら表示しない。
''' 画面は Main と同じく New MonthlyRateForm で作って表示する（表示が要る：xvfb-run）。行はテスト用の会社 ZT81 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M66Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Test-only company code, so every row written under it belongs to this test class.
    ''' </summary>
    Private Const C_KAI As String = "ZT81"

    Public Sub New()
        MyBase.New("M66", C_KAI, "ZT81", "ZTPC81", "月別レート登録", PI_LoadLogin:=False)
        ' Temporary files of the application go into this test's own folder.
        FK01.gstrMyTmpDirNm = m_dir
        Ins("M65_TUKA", "TUKA_CD,TUKA_NM,KIN_KETA,TANKA_KETA,CNTER,TRK_YMD,MNT_YMD", "EUR", "ユーロ", 2, 2, 0, Date.Now, Date.Now)
        Ins("M65_TUKA", "TUKA_CD,TUKA_NM,KIN_KETA,TANKA_KETA,CNTER,TRK_YMD,MNT_YMD", "USD", "米ドル", 2, 2, 0, Date.Now, Date.Now)
        ' USD gets rates for both 202611 and 202612, while EUR gets none, so the display shows one
        ' fully filled currency and one empty one.
        Ins("M66_RATE", "TUKA_CD,YM,RATE,CNTER,TRK_YMD,MNT_YMD", "USD", "202611", 148.5D, 0, Date.Now, Date.Now)
        Ins("M66_RATE", "TUKA_CD,YM,RATE,CNTER,TRK_YMD,MNT_YMD", "USD", "202612", 150.25D, 0, Date.Now, Date.Now)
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
        For Each tbl As String In New String() {"M65_TUKA", "M66_RATE", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Every row of the test company is removed, including anything the screen itself wrote
            ' during F5.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' The worker properties are non-public; a missing name makes GetProperty return Nothing
        ' and the lookup throws.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Pumps messages in 20 ms steps until the form is enabled and both workers are idle, or
        ' silently stops after 30 seconds.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>年月を入れて表示（F1）し、一覧を返す</summary>
    Private Shared Function Show(ByVal PI_Form As Form, ByVal PI_Ym As Date?) As SheetView
        ' Takes a nullable Date so a caller can also pass Nothing; here any message during display
        ' fails the test.
        Ctl(Of Ctl_GcColorDate_NoFormat)(PI_Form, "txtYm").Value = PI_Ym
        Assert.Empty(WithMessages(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(PI_Form)))
        Return Ctl(Of FpSpread)(PI_Form, "ListSpread").ActiveSheet
    End Function

    <Fact>
    Public Sub Hyoji_ShowsThisAndLastMonthsRatePerCurrency()
        Using f As New MonthlyRateForm()
            f.Show()
            Application.DoEvents()
            Dim sh As SheetView = Show(f, New Date(2026, 12, 1))
            ' Column 0 is the code, 2 the current month and 3 the previous month. An empty cell
            ' Value gives 0 through CDec(Nothing), which is how EUR shows 0.00.
            Dim rows = Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 0).Text & ":" & CDec(sh.Cells(r, 2).Value).ToString("0.00") & ":" & CDec(sh.Cells(r, 3).Value).ToString("0.00"))
            ' For 2026/12, USD current is 150.25 (202612) and previous is 148.50 (202611); EUR has
            ' no rate rows.
            Assert.Equal({"EUR:0.00:0.00", "USD:150.25:148.50"}, rows.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F5_WritesTheEnteredRateForTheMonth()
        Using f As New MonthlyRateForm()
            f.Show()
            Application.DoEvents()
            Show(f, New Date(2026, 12, 1))
            ' 1 行目（EUR）の当月レート
            Assert.Empty(WithMessages(f,
                Sub()
                    ' Row 0 is EUR because the list is ordered EUR before USD; the editor opens on
                    ' the current-month rate column.
                    Invoke(f, "ShowEditor", 0, CInt(MonthlyRateForm.enmCol.KonRate))
                    Ctl(Of Ctl_GcColorNum)(f, "txtItiranNum").Value = 162.75D
                    ' The number is written into the editor control and then pushed into the cell,
                    ' the same path as typed input.
                    Invoke(f, "CellUpdateFromEditor")
                End Sub, Sub(texts) Application.DoEvents()))
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TUKA_CD, RATE FROM M66_RATE WHERE KAISYA_CD = @kai AND YM = '202612' ORDER BY TUKA_CD", ds, "M66", New SqlParameter("@kai", C_KAI))
        ' EUR gets a new 202612 row of 162.75, and USD's untouched 150.25 must still be there
        ' after saving.
        Assert.Equal({"EUR:162.75", "USD:150.25"}, ds.Tables("M66").Rows.Cast(Of DataRow).Select(Function(r) r("TUKA_CD").ToString.Trim & ":" & CDec(r("RATE")).ToString("0.00")).ToArray)
    End Sub

    <Fact>
    Public Sub Hyoji_WithoutYearMonth_IsRefused()
        Using f As New MonthlyRateForm()
            f.Show()
            Application.DoEvents()
            ' The year-month is cleared explicitly rather than left as the form sets it on
            ' opening.
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtYm").Value = Nothing
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnHyoji").PerformClick(), Sub(texts) WaitIdle(f))
            Assert.Contains("表示する年月を指定してください", msgs)
            ' No rows may be loaded after the refusal.
            Assert.Equal(0, Ctl(Of FpSpread)(f, "ListSpread").ActiveSheet.RowCount)
        End Using
    End Sub
End Class
