' Covers company registration and its sales-year window. M02Tests seeds company 8802 and renames
' it through CompanyEditForm with F5, waiting on the form's update worker, and reads M02_KAISYA
' back. It also checks that a company missing from the master opens in add mode. M02SalesYearTests
' seeds two sales years for Z002 and ticks the newest row's delete box with a synthetic mouse
' press. It then deletes and adds a year and reads C02_HANB_NDO back. It also checks that a
' position saved while minimized does not reopen the window off-screen. Both sales-year tests set
' a shared static data class on a Friend module before opening the form.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 021 会社登録（M02）：開いた会社（ログインの会社）の名称を変えて更新（F5）すると会社マスタに書かれること、会社名が空なら更新しないこと。
''' 画面は Main と同じく New CompanyEditForm で作って表示し、F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 販売年度情報の追加・削除は下の M02SalesYearTests。会社 8802（会社コードは数字：一覧の SQL が 9999 と数で比べる）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M02Tests
    Inherits ProgramTestBase

    Public Sub New()
        ' Login info is not loaded by the base here. The company row must exist before the form
        ' opens, so it is inserted right after.
        MyBase.New("M02", "8802", PI_LoadLogin:=False)
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES ('8802', 'ZT Company', 'ZTC', 0, '9999', '2026-12-01', '2026-12-01')", 0))
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M02_KAISYA WHERE KAISYA_CD = '8802'", 0)
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Also clears company 8809, which the add-mode test opens without ever writing it to
            ' the master.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD IN ('8802', '8809') AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    ''' <summary>会社 8802 を読み、会社名を PI_Nm にして F5 を押す。出たメッセージを返す</summary>
    Private Shared Function EditName(ByVal PI_Nm As String) As List(Of String)
        ' The form reads the current company code, so these assertions prove it opened 8802 in
        ' modify mode with the seeded name before anything is edited.
        Using f As New CompanyEditForm()
            f.Show()
            Application.DoEvents()
            '開いた会社（FK01.gstrKaiCd）を読んでいる
            Assert.Equal("8802", Ctl(Of Control)(f, "txtCd").Text)
            Assert.Equal("修正", Ctl(Of Label)(f, "lblMode").Text)
            Assert.Equal("ZT Company", Ctl(Of Control)(f, "txtNm").Text)
            Ctl(Of Control)(f, "txtNm").Text = PI_Nm
            ' The worker is fetched before F5 so the wait lambda can poll it. Waiting stops when
            ' it is idle and the form is enabled again, or after 20 seconds.
            Dim bw = CType(f.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
                Sub(texts)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
                End Sub)
        End Using
    End Function

    Private Shared Function KaisyaNm() As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KAISYA_NM FROM M02_KAISYA WHERE KAISYA_CD = '8802'", ds, "M02")
        ' Rows(0) throws if the company row is gone, so a save that deleted it would fail here
        ' rather than pass.
        Return ds.Tables("M02").Rows(0)(0).ToString.Trim
    End Function

    <Fact>
    Public Sub F5_WritesTheChangedCompany()
        EditName("ZT Company Ltd")
        Assert.Equal("ZT Company Ltd", KaisyaNm())
    End Sub

    <Fact>
    Public Sub F5_RefusesAnEmptyName()
        Assert.Contains("会社名を入力して下さい。", EditName(""))
        ' The refused save must leave the seeded name untouched.
        Assert.Equal("ZT Company", KaisyaNm())
    End Sub

    <Fact>
    Public Sub UnregisteredCompany_OpensAddModeWithF5()
        '会社 0001 の担当者 9999 の権限で、まだ会社マスタに無い会社 8809 を開く
        FK01.gstrKaiCd = "0001"
        ' Loads login rights through the private static loader with an empty argument while the
        ' company is 0001. The code is then switched to 8809, so the form opens an unregistered
        ' company with rights already loaded.
        GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, New Object() {""})
        FK01.gstrKaiCd = "8809"
        Using f As New CompanyEditForm()
            f.Show()
            Application.DoEvents()
            Assert.Equal("新規", Ctl(Of Label)(f, "lblMode").Text)
            Assert.True(Ctl(Of Button)(f, "btnF5").Enabled)
        End Using
    End Sub
End Class

''' <summary>
''' 021 会社登録の販売年度情報（SalesYearForm）：最新の年度の削除チェックを押すと 追加・削除 が使えるようになり、
''' 削除はその年度を消し、追加は残った最新の年度の翌年度を作る。
''' 画面は会社登録と同じく New SalesYearForm に会社コードを入れて表示し、チェックはセルをマウスで押して付ける（表示が要る：xvfb-run）。
''' 会社コード Z002 の販売年度 2 件を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M02SalesYearTests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "Z002"

    Public Sub New()
        MyBase.New("M02", "0001")
        ' For each year y, the settlement date is y and "0399", and the period runs from the
        ' previous year's April 1 to y's March 31. KISU is y - 2026, and the twelve month closings
        ' use day 99 from the previous year's April to y's March, the last being the settlement
        ' value. For 2027 this gives 20270399, 20260401 to 20270331, KISU 1 and closings 20260499
        ' through 20270299.
        For Each y As Integer In New Integer() {2027, 2028}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD, KISU, MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3, MON_SIMYMD_4, MON_SIMYMD_5, MON_SIMYMD_6," &
                " MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10, MON_SIMYMD_11, MON_SIMYMD_12, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @setl, @from, @to, @kisu, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @s1, @s2, @setl, 0, '9999', GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@setl", y & "0399"), New SqlParameter("@from", (y - 1) & "0401"),
                New SqlParameter("@to", y & "0331"), New SqlParameter("@kisu", y - 2026),
                New SqlParameter("@p1", (y - 1) & "0499"), New SqlParameter("@p2", (y - 1) & "0599"), New SqlParameter("@p3", (y - 1) & "0699"),
                New SqlParameter("@p4", (y - 1) & "0799"), New SqlParameter("@p5", (y - 1) & "0899"), New SqlParameter("@p6", (y - 1) & "0999"),
                New SqlParameter("@p7", (y - 1) & "1099"), New SqlParameter("@p8", (y - 1) & "1199"), New SqlParameter("@p9", (y - 1) & "1299"),
                New SqlParameter("@s1", y & "0199"), New SqlParameter("@s2", y & "0299"))))
        Next
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deletes every Z002 row, including the year the add test creates.
        FK01.gcnnMain.RunSql("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
    End Sub

    Private Shared Function Years() As List(Of String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SETL_YMD, KISU FROM C02_HANB_NDO WHERE KAISYA_CD = @kai ORDER BY SETL_YMD", ds, "c02", New SqlParameter("@kai", C_KAI))
        ' Each year as settlement date/KISU in date order, for example 20270399/1.
        Return ds.Tables("c02").Rows.Cast(Of DataRow).Select(Function(r) r("SETL_YMD").ToString.Trim & "/" & CInt(r("KISU"))).ToList()
    End Function

    <Fact>
    Public Sub NewestYearTick_EnablesDeleteAndAdd_WhichDeleteAndAddAYear()
        '会社登録の開始時と同じく、販売年度の読み書きのクラスを用意する（MDL_M02_Main は Friend）
        GetType(SalesYearForm).Assembly.GetType("MiteRio.MDL_M02_Main").GetField("m_clsHanbNdo").SetValue(Nothing, New CLS_C02_HanbNdo(FK01.gcnnMain))
        Using f As New SalesYearForm()
            f.m_kaisyaCd = C_KAI
            f.Show()
            Application.DoEvents()
            Assert.False(Ctl(Of Button)(f, "btnDelete").Enabled)
            '最新の年度（最終行）の削除チェックをマウスで押す
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            ' Rectangle of row 1, column 0 (the newest year's delete check) in the first viewport.
            ' The press lands at its centre.
            Dim rect As Drawing.Rectangle = spd.GetCellRectangle(0, 0, 1, 0)
            Dim down As MethodInfo = GetType(FpSpread).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
            ' Calls the grid's protected OnMouseDown with a left single click, so the grid's own
            ' click handling sets the check.
            down.Invoke(spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)})
            Application.DoEvents()
            Assert.True(CBool(spd.ActiveSheet.Cells(1, 0).Value))
            Assert.True(Ctl(Of Button)(f, "btnDelete").Enabled)
            Assert.True(Ctl(Of Button)(f, "btnAdd").Enabled)

            ' Yes answers the delete confirmation; only the 2027 year must remain.
            WithMessages(f, Sub() Invoke(f, "btnDelete_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Equal(New List(Of String) From {"20270399/1"}, Years())

            '追加：翌年度の決算年月日を確かめる画面を OK で閉じる
            WithMessages(f, Sub() Invoke(f, "btnAdd_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents(), DialogResult.OK)
            Assert.Equal(New List(Of String) From {"20270399/1", "20280399/2"}, Years())
        End Using
    End Sub

    <Fact>
    Public Sub ClosedMinimized_OpensOnScreenAgain()
        '最小化のまま閉じた時に残る ini（最小化中の位置とサイズ）
        For Each kv As String() In New String()() {New String() {"WindowState", CStr(CInt(FormWindowState.Minimized))},
                New String() {"GamenWidth", "160"}, New String() {"GamenHeight", "28"}, New String() {"GamenTop", "-32000"}, New String() {"GamenLeft", "-32000"}}
            ' Writes the five window keys into the program's ini under the SalesYearForm section
            ' before the form opens; 0 is taken as success.
            Assert.Equal(0, Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "SalesYearForm", kv(0), kv(1)))
        Next
        GetType(SalesYearForm).Assembly.GetType("MiteRio.MDL_M02_Main").GetField("m_clsHanbNdo").SetValue(Nothing, New CLS_C02_HanbNdo(FK01.gcnnMain))
        Using f As New SalesYearForm()
            f.m_kaisyaCd = C_KAI
            f.Show()
            Application.DoEvents()
            ' After opening, the window must sit right of and below the saved -32000 coordinates
            ' and be wider than the saved 160. Bounds is shown if it fails.
            Assert.True(f.Left > -32000 AndAlso f.Top > -32000 AndAlso f.Width > 160, f.Bounds.ToString)
        End Using
    End Sub

End Class
