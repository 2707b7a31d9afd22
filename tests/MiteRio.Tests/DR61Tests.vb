' Tests the production history screen LotSlipEntryForm with one current production slip and one
' earlier log version for data and slip number 990035. The two differ only in body quantity: 12
' now and 8 before. The test enters the number, calls the private Enter handler, and checks the
' finished-good code, the version count and the grid text. It then invokes the move handler with
' the first-version button and checks that the grid changed. Cleanup removes all four tables' rows
' for that number, then the ZT operation rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 035 生産更新履歴照会（DR61）：伝票No を入れて Enter で生産伝票の更新履歴（変更前のログと今の伝票）を出し、|&lt; で最初の版へ移ること。
''' 画面は Main と同じく New LotSlipEntryForm で作って表示し、伝票No 欄の Enter・移動ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に生産伝票（データNo・伝票No 990035）とその変更前のログを作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR61Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("DR61", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D61_PRD_HD", "D62_PRD_BD", "DR61_PRD_HD_LOG", "DR62_PRD_BD_LOG"}
            ' The data number is written inline here and in the test's inserts, so both must
            ' change together.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = 990035", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Enter_ShowsTheSlipAndItsEarlierVersion()
        ' The column lists are shared: the log header appends LOG_FL, the log body appends
        ' MNT_YMD, and each statement closes the parenthesis itself.
        Const C_HD As String = "(KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, KANSEIHIN_CD, TAN_CD, CNTER, INPMAN, TRK_YMD, MNT_YMD"
        Const C_BD As String = "(KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, CNTER"
        For Each sql As String In New String() {
                "INSERT INTO D61_PRD_HD " & C_HD & ") VALUES (@kai, 990035, 990035, '20261210', 'ZT35', '9999', 1, '9999', '2026-12-10 09:00:00', '2026-12-11 09:00:00')",
                "INSERT INTO D62_PRD_BD " & C_BD & ") VALUES (@kai, 990035, 1, 1, 'ZT01', 'Frame', 12, 1)",
                "INSERT INTO DR61_PRD_HD_LOG " & C_HD & ", LOG_FL) VALUES (@kai, 990035, 990035, '20261210', 'ZT35', '9999', 0, '9999', '2026-12-10 09:00:00', '2026-12-10 09:00:00', 1)",
                "INSERT INTO DR62_PRD_BD_LOG " & C_BD & ", MNT_YMD) VALUES (@kai, 990035, 1, 1, 'ZT01', 'Frame', 8, 0, '2026-12-10 09:00:00')"}
            ' Each insert must return Com01Err.Ok.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New LotSlipEntryForm()
            f.Show()
            Application.DoEvents()
            Dim txt As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            txt.Text = "990035"
            txt.Modified = True
            ' Keys.Return and Keys.Enter are the same key value.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", txt, New KeyEventArgs(Keys.Return)), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            Assert.Equal("ZT35", Ctl(Of Label)(f, "lblKanseihinCd").Text.Trim)
            ' The count of 2 is the one log version plus the current slip.
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim)
            ' cells re-reads the active sheet on every call, so after a move it sees the new
            ' contents.
            Dim cells = Function()
                            Dim sh As SheetView = Ctl(Of FpSpread)(f, "MainSpread").ActiveSheet
                            Return (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
                        End Function
            Assert.Contains("ZT01", cells())
            ' "12" is the quantity in the current body.
            Assert.Contains("12", cells())
            ' The handler uses its sender to tell the move buttons apart, so the first-version
            ' button is passed in.
            Invoke(f, "btnMove_Click", Ctl(Of Button)(f, "btnMoveFirst"), EventArgs.Empty)
            Assert.Equal("1", Ctl(Of Label)(f, "lblRirekiPos").Text.Trim)
            Assert.Contains("8", cells())
            ' "12" being gone shows that the grid was replaced and not appended to.
            Assert.DoesNotContain("12", cells())
        End Using
    End Sub
End Class
