' Covers the purchase analysis form in company 0001 in three ways: a trend search over real rows,
' a trend search over an empty period, and the ranking layout fed with a hand-built DataSet. The
' first test inserts supplier ZT41 with one booked purchase slip, 990041 for 5,000, and checks
' that it lands in the November 2026 column. Cleanup removes that slip, the supplier and the ZT
' operation-log and active-program rows. Searches invoke the private btnSearch_Click inside
' WithMessages, and the tests read the returned list as the texts of messages shown.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 012 仕入分析表（LS41）：推移表は期間の欄を年・月にして、その月ごとの仕入実績を仕入先別に出す。
''' 画面は Main と同じく New FRM_LS41_001 で作って表示し、帳票種別を推移表にして集計（F1）の処理を呼ぶ（表示が要る：xvfb-run）。
''' 順位表は先頭4列を固定して規格の列（3）を隠し、金額以降の列が固定列の後ろにそれぞれの見出しの下で並ぶ。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。仕入先 ZT41 と計上済みの仕入（2026年11月度、5,000円）を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT41"
    Private Const C_DATA_NO As Integer = 990041

    Public Sub New()
        MyBase.New("LS41", C_KAI, PI_PgNm:="仕入分析表")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deletes the detail before the header, then the supplier, each bound to this class's
        ' company and codes.
        FK01.gcnnMain.RunSql("DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO))
        FK01.gcnnMain.RunSql("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_Trend_ShowsThePurchaseInItsMonth()
        ' RunSql's result must convert to 0. The same code fills SIRSK_CD, SIHSK_CD, the name and
        ' the abbreviation.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @cd, @cd, 1, 99, 1, 1, 0, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, SIRSK_CD, KEIJO_FL, DEN_YMD, MON_SIMYMD) VALUES (@kai, @no, @cd, 1, '20261110', '20261199')",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO), New SqlParameter("@cd", C_SIR))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, ZEIOFF) VALUES (@kai, @no, 1, '110', 5000)",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO))))

        Dim f As FRM_LS41_001 = Nothing
        ' The form is built inside WithMessages with no owner and an empty handler, so anything it
        ' shows while loading is collected and discarded.
        WithMessages(Nothing, Sub() f = New FRM_LS41_001(), Sub(texts)
                                                              End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = 1     '推移表
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Value = New Date(2026, 10, 1)
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Value = New Date(2026, 12, 1)
            ' Calls the private click handler through reflection; the per-message callback only
            ' pumps events.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs.Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Maps a text on header row 0 to its column index. First throws when no column has
            ' that text, which fails the test.
            Dim col As Func(Of String, Integer) = Function(t) Enumerable.Range(0, sh.ColumnCount).First(Function(i) sh.ColumnHeader.Cells(0, i).Text = t)
            Dim r As Integer = Enumerable.Range(0, sh.RowCount).First(Function(i) sh.Cells(i, col("仕入先コード")).Text.Trim = C_SIR)
            Dim c As Integer = col("2026年11月度")
            ' The amount sits on the row after the supplier-code row. The 5,000 slip of 2026-11-10
            ' with closing month 20261199 is expected under 2026年11月度, and 0 in the column just
            ' left of it.
            Assert.Equal(5000D, SpdComm.GetCellValue_Decimal(sh, r + 1, c))
            Assert.Equal(0D, SpdComm.GetCellValue_Decimal(sh, r + 1, c - 1))
        End Using
    End Sub

    <Fact>
    Public Sub Search_TrendByBuyer_NoPurchases_SaysNoData()
        Dim f As FRM_LS41_001 = Nothing
        WithMessages(Nothing, Sub() f = New FRM_LS41_001(), Sub(texts)
                                                              End Sub)
        Using f
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = 1     '推移表
            Ctl(Of Ctl_GcColorCombo)(f, "cboSort").SelectedIndex = 2       '仕入先担当者・仕入先コード順
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Value = New Date(2034, 10, 1)
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Value = New Date(2034, 12, 1)
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
            ' Company 0001 is expected to hold no purchases in late 2034, so the only non-empty
            ' message is the zero-result notice.
            Assert.Equal({"集計結果は０件でした。"}, msgs.Where(Function(m) Not String.IsNullOrEmpty(m)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Juni_FrozenColumnHidden_AmountColumnsFollowUnderTheirHeaders()
        ' Columns.Add without a type makes every column text, so amounts such as 1000 reach
        ' ShowData_Juni as strings.
        Dim dt As New DataTable
        For Each nm As String In New String() {"JUNI", "GRP_CD", "GRP_RM", "KIKAKU", "KOUMOKU_SEL", "KOUSEIHI", "RUIKEIHI", "NOBIRITU", "KOUMOKU_ZEN", "KOUMOKU_HOJO"}
            dt.Columns.Add(nm)
        Next
        dt.Rows.Add(1, "S01", "仕入先1", "", 1000, "60.0", "60.0", "110.0", 900, 0)
        dt.Rows.Add(2, "S02", "仕入先2", "", 700, "40.0", "100.0", "90.0", 800, 0)
        ' The third row stands for the total line, with a blank rank and code.
        dt.Rows.Add("", "", "合計", "", 1700, "", "", "", 1700, 0)
        Dim ds As New DataSet
        ds.Tables.Add(dt)

        Using f As New FRM_LS41_001()
            f.Show()
            Application.DoEvents()
            '集計条件は既定のまま：仕入先（0）・金額（0）
            f.GetType().GetField("m_ds", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, ds)
            Invoke(f, "ShowData_Juni")
            Application.DoEvents()

            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Dim sh As SheetView = spd.ActiveSheet
            Assert.False(sh.Columns(3).Visible)
            Assert.Equal("仕入金額", sh.ColumnHeader.Cells(0, 4).Text)
            '固定列（順位・コード・略名）の後ろに金額の列が続く
            Dim prev As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 2)
            Assert.False(prev.IsEmpty)
            Dim first As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 4)
            Assert.False(first.IsEmpty)
            Assert.Equal(prev.Right, first.Left)
            Assert.Equal(1000D, CDec(sh.Cells(0, 4).Value))
            '最後に見せる列（前年）まで横に送れ、固定列はそのまま
            sh.SetActiveCell(0, 8)
            ' Scrolls until column 8 (KOUMOKU_ZEN) is visible. Its left edge staying at or beyond
            ' the right edge of column 2 shows the frozen columns were not scrolled over.
            spd.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Dim last As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 8)
            Assert.False(last.IsEmpty)
            Assert.True(last.Left >= SpdComm.GetCellRectangle(spd, sh, 0, 2).Right)
            f.Close()
        End Using
    End Sub

End Class
