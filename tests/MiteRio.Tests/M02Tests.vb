Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 021 会社登録の販売年度情報（SalesYearForm）：最新の年度の削除チェックを押すと 追加・削除 が使えるようになり、
''' 削除はその年度を消し、追加は残った最新の年度の翌年度を作る。
''' 画面は会社登録と同じく New SalesYearForm に会社コードを入れて表示し、チェックはセルをマウスで押して付ける（表示が要る：xvfb-run）。
''' 会社コード Z002 の販売年度 2 件を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M02Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "Z002"

    Public Sub New()
        MyBase.New("M02", "0001")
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
        FK01.gcnnMain.RunSql("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
    End Sub

    Private Shared Function Years() As List(Of String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SETL_YMD, KISU FROM C02_HANB_NDO WHERE KAISYA_CD = @kai ORDER BY SETL_YMD", ds, "c02", New SqlParameter("@kai", C_KAI))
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
            Dim rect As Drawing.Rectangle = spd.GetCellRectangle(0, 0, 1, 0)
            Dim down As MethodInfo = GetType(FpSpread).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
            down.Invoke(spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)})
            Application.DoEvents()
            Assert.True(CBool(spd.ActiveSheet.Cells(1, 0).Value))
            Assert.True(Ctl(Of Button)(f, "btnDelete").Enabled)
            Assert.True(Ctl(Of Button)(f, "btnAdd").Enabled)

            WithMessages(f, Sub() Invoke(f, "btnDelete_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Equal(New List(Of String) From {"20270399/1"}, Years())

            '追加：翌年度の決算年月日を確かめる画面を OK で閉じる
            WithMessages(f, Sub() Invoke(f, "btnAdd_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents(), DialogResult.OK)
            Assert.Equal(New List(Of String) From {"20270399/1", "20280399/2"}, Years())
        End Using
    End Sub

End Class
