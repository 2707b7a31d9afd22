' Tests the stock receipt and issue history screen FRM_DR41_001 on a receipt slip it builds: a
' warehouse row, two log versions written through AddSlip, and a current slip that matches the
' second version. The test types the slip number and invokes the private Enter handler. It then
' checks the counters, the visible function keys, the header labels and the grid read through
' SheetOf, and calls the private move routine to step back one version. Cleanup deletes log and
' current bodies before their headers, then the item and warehouse masters, then the ZT operation
' rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 059/068 入出庫更新履歴照会（DR41）：伝票No を入れて Enter で、その入出庫伝票の更新履歴（DR41_NYUSYU_HD_LOG/DR42_NYUSYU_BD_LOG と
''' 今の D41_NYUSYU_HD/D42_NYUSYU_BD）を表示し、前へ移動で一つ前の履歴を表示すること。
''' 画面は Main と同じく New FRM_DR41_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に倉庫 ZS59・商品 ZH59 と、入庫伝票（伝票No 959001）の新規（数量 5）→ 修正（数量 8）の履歴を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_SOUKO As String = "ZS59"
    Private Const C_HIN As String = "ZH59"
    Private Const C_DATA_NO As Integer = 959001

    Public Sub New()
        MyBase.New("DR41", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' One parameter set serves every statement, and each statement uses only the names it
        ' mentions.
        For Each sql As String In New String() {
                "DELETE FROM DR42_NYUSYU_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = @no",
                "DELETE FROM DR41_NYUSYU_HD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = @no",
                "DELETE FROM D42_NYUSYU_BD WHERE KAISYA_CD = @kai AND DATA_NO = @no",
                "DELETE FROM D41_NYUSYU_HD WHERE KAISYA_CD = @kai AND DATA_NO = @no",
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = @hin",
                "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = @souko"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO),
                                 New SqlParameter("@souko", C_SOUKO), New SqlParameter("@hin", C_HIN))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>入庫伝票のヘッダと明細1行を PI_Hd/PI_Bd に書く（PI_LogFl は履歴のときだけ）</summary>
    Private Shared Sub AddSlip(ByVal PI_Hd As String, ByVal PI_Bd As String, ByVal PI_LogFl As Integer?, ByVal PI_Ymd As Date,
                               ByVal PI_Teki As String, ByVal PI_Sur As Decimal)
        ' logCol and logVal are appended only when a log flag is given, so the current tables get
        ' the same column list without LOG_FL.
        Dim logCol As String = If(PI_LogFl.HasValue, ", LOG_FL", "")
        Dim logVal As String = If(PI_LogFl.HasValue, ", @log", "")
        ' A factory is used because an SqlParameter can belong to only one command at a time, so
        ' the header insert and the body insert each need fresh instances.
        Dim prm As Func(Of SqlParameter()) =
            Function()
                Dim l As New List(Of SqlParameter) From {
                    New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO), New SqlParameter("@souko", C_SOUKO),
                    New SqlParameter("@hin", C_HIN), New SqlParameter("@ymd", PI_Ymd), New SqlParameter("@teki", PI_Teki),
                    New SqlParameter("@sur", PI_Sur), New SqlParameter("@kin", PI_Sur * 100D)}
                ' @log is added only when the log column is in the SQL.
                If PI_LogFl.HasValue Then l.Add(New SqlParameter("@log", PI_LogFl.Value))
                Return l.ToArray()
            End Function
        ' CHG_YMD, TRK_YMD and MNT_YMD all take PI_Ymd, so each version carries a single
        ' timestamp.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO " & PI_Hd & " (KAISYA_CD, DATA_NO, DEN_NO, DENKU_CD, DEN_YMD, IN_YMD, NYUSOUKO_CD, TAN_CD, TEKI_NM1, INPMAN, MNT_PG_ID, MNT_PC_NM, CHG_YMD, TRK_YMD, MNT_YMD" & logCol & ")" &
            " VALUES (@kai, @no, @no, '711', '20261214', '20261214', @souko, '9999', @teki, '9999', 'D41', 'ZTPC1', @ymd, @ymd, @ymd" & logVal & ")",
            0, prm())))
        ' The body is one line, LINE_NO 1, in the same warehouse as the header.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO " & PI_Bd & " (KAISYA_CD, DATA_NO, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SOUKO_CD, SUR, TANI_NM, TANKA, KIN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, 1, '711', @hin, '履歴テスト商品', @souko, @sur, '個', 100, @kin, @ymd, @ymd)",
            0, prm())))
    End Sub

    Private Shared Function SheetOf(ByVal PI_Form As Form) As SheetView
        ' spd1_Main is a non-public instance property read by reflection; if it is renamed,
        ' GetProperty returns Nothing and the call fails.
        Return CType(PI_Form.GetType().GetProperty("spd1_Main", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), SheetView)
    End Function

    <Fact>
    Public Sub EnterDenNo_ShowsLatestHistory_PreviousShowsFirst()
        ' This warehouse master row supplies the name that lblNyuSoukoRm shows.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SOUKO), New SqlParameter("@nm", "履歴テスト倉庫"))))
        '新規（数量 5）→ 修正（数量 8）の履歴と、今の伝票（修正後と同じ）
        AddSlip("DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG", 1, #12/14/2026 10:00:00 AM#, "入庫テスト", 5D)
        ' The second log version, LOG_FL 3, is one hour later with quantity 8.
        AddSlip("DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG", 3, #12/14/2026 11:00:00 AM#, "入庫テスト修正", 8D)
        ' Passing Nothing as the log flag writes to the current tables without LOG_FL.
        AddSlip("D41_NYUSYU_HD", "D42_NYUSYU_BD", Nothing, #12/14/2026 11:00:00 AM#, "入庫テスト修正", 8D)

        Using f As New FRM_DR41_001()
            f.Show()
            Application.DoEvents()
            Dim txt As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            txt.Text = CStr(C_DATA_NO)
            ' The private Enter handler is invoked by reflection, and DoEvents then lets the
            ' queued UI work finish.
            Invoke(f, "txtDenNo_KeyDown", txt, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            '今の伝票は最後の履歴と同じなので、履歴 2 件の最後（修正後）を表示
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiCnt").Text)
            '件数は枠の中に描かれる（枠がフォントの行より低いと何も描かれない）
            Dim cnt As Label = Ctl(Of Label)(f, "lblRirekiCnt")
            Using bmp As New Bitmap(cnt.Width, cnt.Height)
                cnt.DrawToBitmap(bmp, New Rectangle(Point.Empty, cnt.Size))
                ' Any pixel with brightness below 0.3 counts as drawn text.
                Assert.True(Enumerable.Range(0, bmp.Width).Any(Function(x) Enumerable.Range(0, bmp.Height).Any(Function(y) bmp.GetPixel(x, y).GetBrightness() < 0.3F)))
            End Using
            'この画面のキーは 取消（F6）と 終了（F12）だけ
            Assert.Equal({"btnF6", "btnF12"}, {f.btnF5, f.btnF6, f.btnF7, f.btnF8, f.btnF9, f.btnF10, f.btnF11, f.btnF12}.Where(Function(b) b.Visible).Select(Function(b) b.Name).ToArray())
            ' Position 2 of 2 means the latest version is on screen.
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiPos").Text)
            Assert.Equal("修正後", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("入庫処理", Ctl(Of Label)(f, "lblSyoriKbn").Text)
            ' The name shown is the SOUKO_RM value inserted into M50_SOUKO above.
            Assert.Equal("履歴テスト倉庫", Ctl(Of Label)(f, "lblNyuSoukoRm").Text)
            Assert.Equal("入庫テスト修正", Ctl(Of Label)(f, "lblTekiNm1").Text)
            '明細 1 行（2 段）：上段に商品コード、下段（列 8）に数量
            Dim sh As SheetView = SheetOf(f)
            Assert.Equal(2, sh.RowCount)
            Assert.Equal(C_HIN, CStr(sh.Cells(0, 1).Value))
            ' 8 is the quantity of the current version.
            Assert.Equal(8D, CDec(sh.Cells(1, 8).Value))

            '前へ移動：新規の内容
            Invoke(f, "SubMoveBtnSyori", Ctl(Of Button)(f, "btnMovePrevious"))
            ' DoEvents lets the move finish redrawing before the labels are read.
            Application.DoEvents()
            ' The position drops from 2 to 1.
            Assert.Equal("1", Ctl(Of Label)(f, "lblRirekiPos").Text)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("入庫テスト", Ctl(Of Label)(f, "lblTekiNm1").Text)
            ' The same SheetView object now holds 5, so the grid is refilled in place rather than
            ' replaced.
            Assert.Equal(5D, CDec(sh.Cells(1, 8).Value))
        End Using
    End Sub

End Class
