' Tests FRM_DR71_001, the receipt history screen, on customer ZT118 and receipt 990171. The
' receipt has two log versions, new at 1000 and updated at 1500, and a current slip at 2000. Exec
' adds the company, number and customer parameters to every statement and asserts success; AddLog
' writes one log header and its one body line under the same timestamp. The test enters the
' number, expects the current slip as the last of three positions, then steps to the first and the
' next version with the buttons. Cleanup deletes bodies before headers, then the customer, then
' the ZT rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 118 入金更新履歴照会（DR71）：伝票Noを入れて Enter で入金伝票の更新履歴（入金履歴 DR71/DR72 と現在の入金データ D71/D72）を
''' 新しい順の最後（現在）から表示し、|&lt; と &gt; で履歴をたどること。
''' 画面は Main と同じく New FRM_DR71_001 で作って表示する（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先 ZT118、データNo・伝票No 990171 の入金伝票と履歴を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR71Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_TOK As String = "ZT118"
    Private Const C_NO As Integer = 990171

    Public Sub New()
        MyBase.New("DR71", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Bodies are deleted before their headers, current tables first and log tables after.
        For Each tbl As String In New String() {"D72_NYUKN_BD", "D71_NYUKN_HD", "DR72_NYUKN_BD_LOG", "DR71_NYUKN_HD_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = @no", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub Exec(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        ' The fixed parameters are always present, and a statement that names @fl, @kin or @ymd
        ' must get it through PI_Prms. New parameter objects are built on each call.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_NO), New SqlParameter("@tok", C_TOK)}
        prms.AddRange(PI_Prms)
        ' A non-zero RunSql result fails the test at the insert, before the screen is involved.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray())))
    End Sub

    ''' <summary>履歴の見出し1件（LOG_FL：1 新規・3 修正後）と明細1行</summary>
    Private Shared Sub AddLog(ByVal PI_LogFl As Integer, ByVal PI_MntYmd As String, ByVal PI_Kin As Decimal)
        ' The slip number equals the data number, and the description is empty.
        Exec("INSERT INTO DR71_NYUKN_HD_LOG (KAISYA_CD, DATA_NO, LOG_FL, TOKSK_CD, DEN_NO, DEN_YMD, SIME_YMD, TAN_CD, TEKI_NM1, INPMAN, MNT_PG_ID, MNT_PC_NM, MNT_YMD)" &
             " VALUES (@kai, @no, @fl, @tok, @no, '20261201', '20261231', '9999', '', '9999', 'D71', 'ZTPC1', @ymd)",
             New SqlParameter("@fl", PI_LogFl), New SqlParameter("@ymd", PI_MntYmd))
        ' The body shares the header's MNT_YMD, and its single amount becomes that version's
        ' total.
        Exec("INSERT INTO DR72_NYUKN_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KAZEI_CD, KIN, CHECK_MK, MNT_YMD)" &
             " VALUES (@kai, @no, 1, 1, '610', 'A9', @kin, 0, @ymd)", New SqlParameter("@kin", PI_Kin), New SqlParameter("@ymd", PI_MntYmd))
    End Sub

    <Fact>
    Public Sub Enter_ShowsCurrentSlipLast_AndMoveButtonsStepThroughHistory()
        ' This is the customer master row for ZT118, which every header references.
        Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
             " VALUES (@kai, @tok, @tok, '履歴テスト得意先', '', '履歴テスト', '2026/01/01 00:00', '2026/01/01 00:00', GETDATE(), GETDATE())")
        AddLog(1, "2026/12/01 10:00:00", 1000D)
        AddLog(3, "2026/12/02 11:00:00", 1500D)
        ' The current header is stamped after both log versions, and its body amount is 2000.
        Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, TOKSK_CD, DEN_NO, DEN_YMD, SIME_YMD, TAN_CD, TEKI_NM1, INPMAN, MNT_PG_ID, MNT_PC_NM, MNT_YMD)" &
             " VALUES (@kai, @no, @tok, @no, '20261203', '20261231', '9999', '', '9999', 'D71', 'ZTPC1', '2026/12/03 12:00:00')")
        Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KAZEI_CD, KIN, CHECK_MK, MNT_YMD)" &
             " VALUES (@kai, @no, 1, 1, '610', 'A9', 2000, 1, '2026/12/03 12:00:00')")

        Using f As New FRM_DR71_001()
            f.Show()
            Application.DoEvents()
            Dim den As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            ' Sheet 0 is fetched once and read again after each move.
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").Sheets(0)
            ' The text is set inside WithMessages as well, so any message raised while the number
            ' is entered is collected.
            Dim msgs As List(Of String) = WithMessages(f,
                Sub()
                    den.Text = CStr(C_NO)
                    den.Modified = True
                    Invoke(f, "txtDenNo_KeyDown", den, New KeyEventArgs(Keys.Enter))
                End Sub,
                Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            '現在の伝票が3件目（最後）
            Assert.Equal("3", Ctl(Of Label)(f, "lblRirekiCnt").Text)
            Assert.Equal("3", Ctl(Of Label)(f, "lblRirekiPos").Text)
            Assert.Equal("現在", Ctl(Of Label)(f, "lblLogFl").Text)
            ' An amount of 2000 is shown with a thousands separator as "2,000".
            Assert.Equal("2,000", Ctl(Of Label)(f, "lblGokeiKin").Text)
            ' Row 1, column 4 of the grid holds the body amount.
            Assert.Equal(2000D, CDec(sh.Cells(1, 4).Value))

            Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
            Assert.Equal("1", Ctl(Of Label)(f, "lblRirekiPos").Text)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            ' The first version's amount, 1000, replaces the current 2000 in the same cell.
            Assert.Equal(1000D, CDec(sh.Cells(1, 4).Value))

            Ctl(Of Button)(f, "btnMoveNext").PerformClick()
            Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiPos").Text)
            Assert.Equal("修正後", Ctl(Of Label)(f, "lblLogFl").Text)
            ' The updated version's total, 1500, is shown as "1,500".
            Assert.Equal("1,500", Ctl(Of Label)(f, "lblGokeiKin").Text)
        End Using
    End Sub

End Class
