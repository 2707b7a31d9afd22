' Checks which sales slips the delivery-note form prints. Two slips for one customer are seeded
' and found by slip-number range, then printed with F10 in preview. The slips that reach the
' exported workbook are told apart by item names that embed their data numbers. SearchTwoSlips
' does the seeding and searching for both tests, and PrintedItems reads the output once the form
' is disposed. One test selects all rows before printing; the other moves the selection with the
' grid's protected mouse and key handlers, called by reflection.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 114 納品書（DL11）：発行区分「全て」・売上No の範囲で2伝票を検索し（先頭行が選ばれる）、全て選択して発行（F10、プレビュー）すると、
''' 選んだ伝票を1枚ずつ帳票のひな形 FkHb_ListFmtDL11_納品書.xlsx（setup/ から bin/ へ）に流し込むこと。
''' 1行目をマウスで選び下矢印で2行目へ移って発行すると、2行目の伝票だけを出すこと。
''' 画面は Main と同じく New DeliveryInvoicePrintForm で作って表示し、検索・全て選択・発行ボタンを押す（表示が要る：xvfb-run）。
''' プレビューは開いたところで Excel に書き出して閉じる。会社 0001 に得意先 ZT11C と売上（データNo・伝票No 991101・991102）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL11Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code for every seeded row and for the Cleanup deletes.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("DL11", C_KAI, "ZT11", "ZTPC11", "納品書")
        ' Previews export into m_dir, which PrintedItems reads.
        FK01.gstrMyTmpDirNm = m_dir
        ' Templates are looked up next to the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL11Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Detail rows are deleted before headers for both seeded slip numbers.
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO IN (991101, 991102)",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO IN (991101, 991102)",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT11C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>得意先 ZT11C と売上 991101・991102 を作り、画面を表示して発行区分「全て」・その伝票No の範囲・納品書だけ・プレビューありで検索する</summary>
    Private Shared Function SearchTwoSlips(ByVal f As DeliveryInvoicePrintForm) As FpSpread
        ' The customer insert must return Com01Err.Ok before any slip is added.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, GAIKOKU_FL, NHN_PRN_FL, TUKA_CD, CNTER) VALUES (@kai, 'ZT11C', 'ZT11C', N'Ｚ納品先', N'Ｚ納品', 0, 1, 'JPY', 0)", 0, New SqlParameter("@kai", C_KAI)))
        ' Both slips share customer, date and amounts; only the number differs, and it is used as
        ' both DATA_NO and DEN_NO.
        For Each no As Integer In {991101, 991102}
            For Each sql As String In New String() {
                    "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, TOKSK_CD, SEQSK_CD, TOKSK_NM1, DEN_YMD, TAN_CD, TUKA_CD, RATE, KEIJO_FL, DEN_FL, TAX_PROC_FL, INPMAN, CHG_YMD, CNTER) VALUES (@kai, @no, @no, 'ZT11C', 'ZT11C', N'Ｚ納品先', '20981210', '9999', 'JPY', 1, 1, 0, 1, '9999', GETDATE(), 0)",
                    "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KAZEI_CD, ZEIRIT, SUR, TANKA, KIN, CNTER) VALUES (@kai, @no, 1, 1, '510', 'ZT11H', N'Ｚ品' + CAST(@no AS VARCHAR(6)), 'A2', 10, 2, 500, 1000, 0)"}
                Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", no)))
            Next
        Next
        f.Show()
        Application.DoEvents()
        ' Issue status "all" lets the search list the slips whatever their DEN_FL.
        Ctl(Of RadioButton)(f, "rdoHakkoAll").Checked = True
        Ctl(Of Control)(f, "txtDenNoFr").Text = "991101"
        Ctl(Of Control)(f, "txtDenNoTo").Text = "991102"
        For Each nm As String In {"chkInsatuOn_Nouhin", "chkInsatuOn_NouhinHikae", "chkInsatuOn_Seikyu", "chkInsatuOn_3ren"}
            ' Only chkInsatuOn_Nouhin ends checked; the other three outputs are turned off.
            Ctl(Of CheckBox)(f, nm).Checked = (nm = "chkInsatuOn_Nouhin")
        Next
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Ctl(Of Button)(f, "btnSearch").PerformClick()
        Application.DoEvents()
        Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdBody")
        ' Both slips must be listed before either test goes on.
        Assert.Equal(2, spd.ActiveSheet.RowCount)
        Return spd
    End Function

    ''' <summary>プレビューを書き出した納品書にある明細の品名</summary>
    Private Function PrintedItems() As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "納品書.xlsx")))
            ' Keeps only values starting with Ｚ品, one per slip detail that reached the workbook.
            Return pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim)).Where(Function(v) v.StartsWith("Ｚ品")).ToList()
        End Using
    End Function

    <Fact>
    Public Sub AllChooseOverTheMarkedRow_F10_PrintsEachSlipOnce()
        Dim msgs As List(Of String)
        Using f As New DeliveryInvoicePrintForm()
            SearchTwoSlips(f)
            Ctl(Of Button)(f, "btnAllChoose").PerformClick()
            msgs = WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick())
        End Using
        ' "(preview)" as the sole entry means one preview was produced and no message appeared.
        Assert.Equal({"(preview)"}, msgs)
        '伝票ごとの明細（品名）は1枚に1度
        Assert.Equal({"Ｚ品991101", "Ｚ品991102"}, PrintedItems().OrderBy(Function(v) v))
    End Sub

    ''' <summary>一覧の1行目をマウスで選び、下矢印で2行目へ移って発行（F10）すると、2行目の伝票だけが出ること（拡張選択：矢印で移った行が選ばれる）</summary>
    <Fact>
    Public Sub ClickFirstSlip_Down_F10_PrintsTheSecondSlipAlone()
        Dim msgs As List(Of String)
        Dim second As String
        Using f As New DeliveryInvoicePrintForm()
            Dim spd As FpSpread = SearchTwoSlips(f)
            Dim ev As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            ' Cell rectangle for row 0, column 2 of the first viewport; points 5 pixels inside it
            ' land on the first row.
            Dim rect As Rectangle = spd.GetCellRectangle(0, 0, 0, 2)
            ' OnMouseDown, OnMouseUp and OnKeyDown are protected members of FpSpread, so they are
            ' invoked by reflection to simulate a left click and then a Down arrow without real
            ' input.
            GetType(FpSpread).GetMethod("OnMouseDown", ev).Invoke(spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rect.X + 5, rect.Y + 5, 0)})
            GetType(FpSpread).GetMethod("OnMouseUp", ev).Invoke(spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, rect.X + 5, rect.Y + 5, 0)})
            GetType(FpSpread).GetMethod("OnKeyDown", ev).Invoke(spd, New Object() {New KeyEventArgs(Keys.Down)})
            Application.DoEvents()
            Dim sh As SheetView = spd.ActiveSheet
            ' The grid order is not fixed by the test, so the slip on row 1 is found by looking
            ' for 991101 there; otherwise it is 991102.
            second = If(Enumerable.Range(0, sh.ColumnCount).Any(Function(c) sh.Cells(1, c).Text.Trim = "991101"), "991101", "991102")
            msgs = WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick())
        End Using
        Assert.Equal({"(preview)"}, msgs)
        ' Exactly one item name, the one of the row moved to, proves that only the second slip was
        ' printed.
        Assert.Equal({"Ｚ品" & second}, PrintedItems())
    End Sub

End Class
