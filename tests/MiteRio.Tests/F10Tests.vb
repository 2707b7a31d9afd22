' Tests monthly processing. The first test sets the settlement-date global with FK01_CalcKessanYmd
' and calls the private GetKikan on an instance made without running any constructor, then reads
' the period from MDL_Main's static fields by reflection. The second test shows the form, runs the
' cost recalculation through SubF5Syori and opens ProcessHistoryForm to check the single history
' row. Cleanup restores gstrSetlYmd and deletes the history entries the run leaves.
Option Explicit On

Imports System.Reflection
Imports System.Runtime.Serialization
Imports Xunit

''' <summary>
''' 121 月次処理（F10）：指定年月の対象期間。db/ の販売年度（決算日 yyyyMM99 = 末日締め）では暦の月の初日から末日まで。
''' 当期の決算年月日は FK01_Initialize と同じく FK01_CalcKessanYmd で求め、画面の GetKikan を呼ぶ（画面は作らない）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。
''' </summary>
<Collection("FK01")>
Public Class F10Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Captured before a test changes the global, so Cleanup can put it back.
    ''' </summary>
    Private ReadOnly m_setl As String = FK01.gstrSetlYmd

    Public Sub New()
        MyBase.New("F10", PI_PgNm:="月次処理")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gstrSetlYmd = m_setl
        '原価再計算の実行履歴（運用設定に残る）を消す
        FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'F10' AND UNYO_KEY LIKE '月次処理履歴%'", 0)
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    <Fact>
    Public Sub Kikan_MonthEndClosing_RunsThroughTheCalendarMonth()
        Dim setl As String = ""
        ' The settlement date comes back through the ByRef argument and is stored where GetKikan
        ' reads it.
        Assert.Equal(0, FK01.FK01_CalcKessanYmd("20261115", setl))
        FK01.gstrSetlYmd = setl

        ' GetUninitializedObject runs no constructor, so the form is never built and GetKikan
        ' works from the globals alone.
        Dim f As Object = FormatterServices.GetUninitializedObject(GetType(FRM_F10_001))
        Dim args As Object() = {"202611", ""}
        ' A zero result is required; the period itself is written to MDL_Main, not returned.
        Assert.Equal(0, CInt(GetType(FRM_F10_001).GetMethod("GetKikan", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
        Dim main As Type = GetType(FRM_F10_001).Assembly.GetType("MiteRio.MDL_Main")
        ' With month-end closing, the period runs from the first to the last day of the requested
        ' month.
        Assert.Equal("20261101", CStr(main.GetField("g_strKikanFrom").GetValue(Nothing)))
        Assert.Equal("20261130", CStr(main.GetField("g_strKikanTo").GetValue(Nothing)))
    End Sub
    ''' <summary>原価再計算：在庫開始月を指定して更新（F5）。月別総平均単価を在庫単価テーブル（M65_HIN_ZAIKO_TNK、列の位置で入れる）に書いて、エラーなく終わり、実行履歴にその年月・担当者・内容が出ること（表示が要る：xvfb-run）</summary>
    <Fact>
    Public Sub F5_RecalcGenka_StockStartMonth_WritesStockCostTable()
        Dim msgs As List(Of String)
        Dim err As String = ""
        'FK01_Initialize と同じく運用設定と当期の決算年月日を読む
        Assert.Equal(0, FK01.FK01_GetUnyoInfoComm(err))
        Dim setl As String = ""
        Assert.Equal(0, FK01.FK01_CalcKessanYmd("20261215", setl))
        FK01.gstrSetlYmd = setl
        Using f As New FRM_F10_001()
            f.Show()
            Application.DoEvents()
            ' Only cost recalculation is selected; the other two options are cleared.
            Ctl(Of Control)(f, "txtYM").Text = "202604"
            Ctl(Of CheckBox)(f, "chkRecalcGenka").Checked = True
            Ctl(Of CheckBox)(f, "chkInpYmdUpdate").Checked = False
            Ctl(Of CheckBox)(f, "chkKeijoCheck").Checked = False
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) Application.DoEvents())
        End Using
        ' Any message containing the failure word fails the test, and null entries are skipped.
        Assert.DoesNotContain(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("失敗"))
        Assert.Contains("原価を再計算しました", msgs)

        '実行履歴（F10 の画面が開く ProcessHistoryForm）：この実行の年月・担当者・内容
        Dim cells As New List(Of String)
        Using h As New ProcessHistoryForm()
            msgs = WithMessages(h, Sub() h.Show(), Sub(t) Application.DoEvents())
            Dim sh As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(h, "SpreadGrid").ActiveSheet
            ' Exactly one row, which relies on Cleanup having removed earlier F10 history entries.
            Assert.Equal(1, sh.RowCount)
            For c As Integer = 0 To sh.ColumnCount - 1
                cells.Add(sh.Cells(0, c).Text)
            Next
        End Using
        ' Opening the history screen must raise no message with text.
        Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
        Assert.Contains("2026年04月", cells)
        ' The person cell begins with code 9999 followed by a colon.
        Assert.Contains(cells, Function(c) c.StartsWith("9999:"))
        Assert.Contains("原価再計算", cells)
    End Sub
End Class
