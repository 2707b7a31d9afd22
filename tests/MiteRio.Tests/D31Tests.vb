' Drives the purchase entry form through the same handlers a user's keystrokes would reach, then
' reads the database to check what saving (F5) and deleting (F9) wrote. Each test first creates
' its own supplier and products with AddMasters, and Cleanup removes them afterwards along with
' every slip and ledger row that hangs off that supplier. SaveNewPurchase builds a whole slip:
' StartPurchase sets the supplier and staff, EnterHin fills the product, and then quantity and
' price are entered before F5 runs. The checks join D31_SIR_HD to D32_SIR_BD and to the ledger
' tables on KAISYA_CD and DATA_NO. The history form and the two pick-list forms are tested through
' their own handlers and shared state.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 108 仕入入力（D31）：新規の仕入伝票を更新（F5）で仕入ヘッダ（D31_SIR_HD）と明細（D32_SIR_BD）に書くこと。
''' 在庫品の明細は商品の倉庫を持って受払（R31_SOUKO_HIN）に入り、ロット管理の商品はロットNo ごとにロット（R33_LOT）に入り、
''' 仕入先別単価（M55、基本データで使う）のある商品はその単価で入ること。
''' 画面は Main と同じく New FRM_D31_001 で作って表示し、仕入先を入れて Enter（明細入力へ）、担当者を入れ、
''' 1行目（伝区 110）に商品・数量・単価を入れて（画面の入力後処理を呼ぶ）F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 仕入先・商品はコード ZT31 で始まる行を作り、その仕入先の仕入伝票（と受払・ロットの行、仕入先別単価）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D31Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Every code created here starts with ZT31, so the LIKE 'ZT31%' filters in Cleanup find all of
    ''' them and nothing from the base data.
    ''' </summary>
    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT31A"
    Private Const C_HIN As String = "ZT31H"
    Private Const C_LOTHIN As String = "ZT31L"

    Public Sub New()
        MyBase.New("D31", C_KAI)
    End Sub

    ''' <summary>
    ''' Child rows go first because they are found through C_MINE, which reads D31_SIR_HD; deleting
    ''' the headers earlier would leave those rows unmatched and behind. The masters go last, after
    ''' the slips that use them.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        Const C_MINE As String = "(SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT31%')"
        ' These ledger tables are filtered on DEN_BNR_CD = '1' as well as DATA_NO, so only their
        ' purchase rows for this supplier's slips are removed.
        For Each tbl As String In New String() {"R21_SIRSHA", "R22_SIHA", "R24_SIRSHAMAE", "R31_SOUKO_HIN", "R33_LOT"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DEN_BNR_CD = '1' AND DATA_NO IN " & C_MINE, 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"R23_KESAI_YOTEI", "DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG", "D32_SIR_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_MINE, 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT31%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M55_SIRSK_HIN_TNK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT31%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT31%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT31%'", 0, New SqlParameter("@kai", C_KAI))
        ' Login and active-program rows are matched on TANID LIKE 'ZT%', a wider prefix than this
        ' class's own ZT31.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>仕入先（掛・月末締・円・請求時外税）と在庫品の商品 2件（仕入課税 Q2、倉庫 0001）：ZT31H と、ロット管理の ZT31L</summary>
    Private Shared Sub AddMasters()
        ' The test requires RunSql to return 0 before it goes on. The supplier gets the same code
        ' for itself and for SIHSK_CD, and the same name for both name columns.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 1, 99, 1, 1, 0, 'JPY', '0', '0', '0', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "仕入テスト仕入先"))))
        ' One INSERT … SELECT … UNION ALL writes both products. They differ only in code and
        ' LOT_FL, which is 0 for ZT31H and 1 for ZT31L, so a lot test and a plain test differ in
        ' nothing else.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, KAZEI_SIRCD, KAZEI_URICD, HIRI_SUR, SIYO_KBN, TANI_NM, JUR_TANI_NM, G_TANKA_FL, TUKA_CD, ZAIKO_YOUHI, SOUKO_CD, LOT_FL, TRK_YMD, MNT_YMD)" &
            " SELECT @kai, @cd, @nm, @nm, 'Q2', 'A2', 1, 1, '個', 'kg', 'P', 'JPY', 1, '0001', 0, GETDATE(), GETDATE()" &
            " UNION ALL SELECT @kai, @lot, @nm, @nm, 'Q2', 'A2', 1, 1, '個', 'kg', 'P', 'JPY', 1, '0001', 1, GETDATE(), GETDATE()",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@lot", C_LOTHIN), New SqlParameter("@nm", "仕入テスト商品"))))
    End Sub

    ''' <summary>画面を出して仕入先を入れて Enter（明細入力へ）、担当者を入れる：明細のシート</summary>
    Private Shared Function StartPurchase(ByVal f As FRM_D31_001) As SheetView
        ' Show and DoEvents let the form finish loading before any handler is called.
        f.Show()
        Application.DoEvents()
        Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
        ' Modified is set before each handler is called, matching what typing would leave on the
        ' box.
        sir.Text = C_SIR
        sir.Modified = True
        ' Enter on the supplier box is what moves the form on to detail entry. The staff code is
        ' only filled after that and the second DoEvents.
        Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
        tan.Text = "9999"
        tan.Modified = True
        Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
        ' The sheet is read after the handlers have run, so callers get the detail sheet in the
        ' state the supplier and staff left it.
        Return Ctl(Of FpSpread)(f, "spd1").ActiveSheet
    End Function

    ''' <summary>先頭行 PI_Row の明細（2段）の商品コード（上段3列）を入れる。入力後の処理は明細エディタと同じもの</summary>
    Private Shared Sub EnterHin(ByVal f As FRM_D31_001, ByVal PI_Row As Integer, ByVal PI_Hin As String)
        ' The code goes into the upper row of the line. FK02_Search_Hin must return 0 before its
        ' result, FK02.gusrFK02_Hin, is passed on to the same after-input handler the detail
        ' editor uses.
        Ctl(Of FpSpread)(f, "spd1").ActiveSheet.Cells(PI_Row, 3).Value = PI_Hin
        Assert.Equal(0, FK02.FK02_Search_Hin(PI_Hin, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0, 0, 0))
        Invoke(f, "SpdInput_On_HinCd_Input", PI_Row, FK02.gusrFK02_Hin, True)
    End Sub

    ''' <summary>
    ''' 画面で新規の仕入伝票（商品 PI_Hin を PI_Sur 個 × 500 円、伝区 PI_Denku：空なら初めの 110 のまま、
    ''' PI_LotNos があればそのロットNo ごとに1明細）を入れて F5：出たメッセージ
    ''' </summary>
    Private Function SaveNewPurchase(Optional ByVal PI_Sur As Decimal = 10D, Optional ByVal PI_Denku As String = "",
                                     Optional ByVal PI_Hin As String = C_HIN, Optional ByVal PI_LotNos As String() = Nothing) As List(Of String)
        ' The form is disposed at the end of the Using block, after F5 has run inside it.
        Using f As New FRM_D31_001()
            '明細（2段）：商品コード（上段3列）、ロットNo（項目9）、数量（下段10列）、単価（下段13列）
            Dim sh As SheetView = StartPurchase(f)
            ' The check runs before any line is entered, so it proves the slip type default rather
            ' than a value left over from input.
            Assert.Equal("仕入110", sh.Cells(0, 2).Text.Trim)   '伝区（初期値 110）
            If PI_Denku <> "" Then
                '伝区（上段2列）を一覧から選ぶ
                Invoke(f, "ShowEditor", 0, 2, False, False)
                ' The list item is picked by its Tag, so PI_Denku has to equal a Tag exactly.
                ' First throws if no item matches, and the test then fails here.
                Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboEditor_Denku")
                cbo.SelectedItem = cbo.Items.Cast(Of GrapeCity.Win.Editors.ListItem).First(Function(i) CStr(i.Tag) = PI_Denku)
                cbo.Modified = True
                ' CellUpdateFromEditor is what copies the combo's choice into the cell the editor
                ' was opened on.
                Invoke(f, "CellUpdateFromEditor", New Object() {Nothing})
            End If
            ' With no lot numbers, {""} still gives one pass of the loop, so a plain slip has
            ' exactly one line and no lot cell is written.
            Dim lots As String() = If(PI_LotNos, {""})
            For i As Integer = 0 To lots.Length - 1
                ' Each line takes two sheet rows: upper row 2*i and lower row 2*i+1. Lots
                ' {"ZTLA","ZTLB"} give upper rows 0 and 2 and lower rows 1 and 3.
                EnterHin(f, 2 * i, PI_Hin)
                If lots(i) <> "" Then EnterCell(f, 9, lots(i), 2 * i)
                ' Quantity and then price are each followed by their own after-input handler, in
                ' that order, as on screen.
                sh.Cells(2 * i + 1, 10).Value = PI_Sur
                Invoke(f, "SpdInput_On_Sur", 2 * i, True)
                sh.Cells(2 * i + 1, 13).Value = 500D
                Invoke(f, "SpdInput_On_Tanka", 2 * i, True)
            Next
            ' F5 runs inside WithMessages, and the messages it collects are what this method
            ' returns for the tests to match.
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
    End Function

    <Fact>
    Public Sub F5_NewPurchase_WritesHeaderAndDetail()
        ' With the defaults the slip is 10 × 500, so TOTAL_KIN and KIN are both expected at 5,000.
        AddMasters()
        Dim msgs As List(Of String) = SaveNewPurchase()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DEN_NO, H.TAN_CD, H.TOTAL_KIN, H.MNT_PG_ID, B.DENKU_CD, B.HIN_CD, B.SUR, B.TANKA, B.KIN, B.KAZEI_CD FROM D31_SIR_HD H" &
                                     " INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D31",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D31").Rows
        ' The INNER JOIN gives one row per detail line, so a count of 1 means one header with one
        ' line.
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        Assert.Equal(5000D, CDec(rows(0)("TOTAL_KIN")))
        Assert.Equal("D31", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal("110", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(10D, CDec(rows(0)("SUR")))
        Assert.Equal(500D, CDec(rows(0)("TANKA")))
        Assert.Equal(5000D, CDec(rows(0)("KIN")))
        Assert.Equal("Q2", rows(0)("KAZEI_CD").ToString.Trim)
        ' The success message has to carry the DEN_NO that was really stored, which ties the
        ' message to the row that was read.
        Assert.Contains("伝票No[" & CStr(rows(0)("DEN_NO")) & "]で登録しました。", msgs)
    End Sub

    ''' <summary>仕入返品（伝区 111）は数量・金額が負で入り、買掛（R21_SIRSHA）を減らす：税抜の仕入 5,000 に返品 2,000 で 3,000</summary>
    <Fact>
    Public Sub F5_Return_LowersThePayable()
        AddMasters()
        ' The plain purchase of 10 × 500 = 5,000 comes first, so the return has something to
        ' reduce.
        SaveNewPurchase()
        '伝区 111 の数量のエディタは負に限られ（仕入数量の符号 -1）、打った 4 は -4 になる
        Dim msgs As List(Of String) = SaveNewPurchase(-4D, "111")
        Dim ds As New DataSet
        ' Only lines of type 111 are read, so the earlier purchase line does not count toward
        ' Rows.Count.
        FK01.gcnnMain.ExecuteAdapter("SELECT B.SUR, B.KIN FROM D31_SIR_HD H INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd AND B.DENKU_CD = '111'", ds, "D32",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        ' Any messages from F5 become the failure text, so a rejected save shows why.
        Assert.True(ds.Tables("D32").Rows.Count = 1, String.Join(" / ", msgs))
        ' -4 × 500 = -2,000 is expected in the line's amount.
        Assert.Equal({-4D, -2000D}, {CDec(ds.Tables("D32").Rows(0)("SUR")), CDec(ds.Tables("D32").Rows(0)("KIN"))})
        FK01.gcnnMain.ExecuteAdapter("SELECT SUM(ZEIOFF) AS KIN FROM R21_SIRSHA WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", ds, "R21",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        ' Summed over both slips: 5,000 + (-2,000) = 3,000.
        Assert.Equal(3000D, CDec(ds.Tables("R21").Rows(0)("KIN")))
    End Sub

    ''' <summary>
    ''' 現金・伝票毎内税で同じ課税（Q2 10%）の明細 2行（2 個 × 500 円ずつ）：行の税は 1,000 × 10/110 の切捨て 90 ずつ、
    ''' 伝票の税は 2,000 × 10/110 の切捨て 181。端数 1 は1行にだけ足され、明細の税の計は 181
    ''' </summary>
    <Fact>
    Public Sub F5_CashInsideTax_AddsTheRoundingToOneLine()
        AddMasters()
        ' The supplier is switched to GENKAKE_FL 2 and TAX_PROC_FL 2 only for this test. The query
        ' below checks that the header copied both flags.
        FK01.gcnnMain.RunSql("UPDATE M42_SIRSK SET GENKAKE_FL = 2, TAX_PROC_FL = 2 WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim msgs As List(Of String)
        Using f As New FRM_D31_001()
            Dim sh As SheetView = StartPurchase(f)
            ' Two identical lines, each 2 × 500 = 1,000, on upper rows 0 and 2.
            For i As Integer = 0 To 1
                EnterHin(f, 2 * i, C_HIN)
                sh.Cells(2 * i + 1, 10).Value = 2D
                Invoke(f, "SpdInput_On_Sur", 2 * i, True)
                sh.Cells(2 * i + 1, 13).Value = 500D
                Invoke(f, "SpdInput_On_Tanka", 2 * i, True)
            Next
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT COUNT(*) AS N, SUM(B.ZEI) AS ZEI FROM D31_SIR_HD H INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd AND H.GENKAKE_FL = 2 AND H.TAX_PROC_FL = 2", ds, "T",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        ' N counts detail lines joined to a header that carries both flags, so 2 also shows the
        ' flags reached the header.
        Assert.True(CInt(ds.Tables("T").Rows(0)("N")) = 2, String.Join(" / ", msgs))
        ' Rounded per line the tax would total 90 + 90 = 180. The expected 181 is the slip-level
        ' tax, which means the extra 1 went onto a line.
        Assert.Equal(181D, CDec(ds.Tables("T").Rows(0)("ZEI")))
    End Sub

    ''' <summary>在庫品の明細は商品の倉庫 0001 を持ち、その倉庫の受払（R31_SOUKO_HIN）に入庫 10 を書く</summary>
    <Fact>
    Public Sub F5_StockedProduct_CarriesItsWarehouseAndPostsTheStock()
        AddMasters()
        Dim msgs As List(Of String) = SaveNewPurchase()
        Dim ds As New DataSet
        ' LEFT JOIN keeps the detail row even when no R31 row exists. The missing ledger values
        ' then read as empty, and the combined string shows which part failed.
        FK01.gcnnMain.ExecuteAdapter("SELECT B.SOUKO_CD, R.SOUKO_CD AS R31_SOUKO, R.SUR FROM D31_SIR_HD H INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " LEFT JOIN R31_SOUKO_HIN R ON R.KAISYA_CD = B.KAISYA_CD AND R.DEN_BNR_CD = '1' AND R.DATA_NO = B.DATA_NO AND R.MEI_SEQ = B.MEI_SEQ" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "T", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Assert.True(ds.Tables("T").Rows.Count = 1, String.Join(" / ", msgs))
        Dim r As DataRow = ds.Tables("T").Rows(0)
        ' The three values are compared as one string. The format 0.## turns a stored 10.00 into
        ' 10, and DBNull becomes empty.
        Assert.Equal("0001|0001|10", r("SOUKO_CD").ToString.Trim & "|" & r("R31_SOUKO").ToString.Trim & "|" & If(IsDBNull(r("SUR")), "", CDec(r("SUR")).ToString("0.##")))
    End Sub

    ''' <summary>ロット管理の商品は明細ごとのロットNo（項目9：明細に倉庫が付いて開く）で仕入れ、ロット（R33_LOT）と受払にそのロットで入る</summary>
    <Fact>
    Public Sub F5_LotProduct_BuysTwoLotNosAndRecordsTheLots()
        AddMasters()
        ' Named arguments keep the default 10 × 500 but use the lot product and two lot numbers,
        ' one line each.
        Dim msgs As List(Of String) = SaveNewPurchase(PI_Hin:=C_LOTHIN, PI_LotNos:={"ZTLA", "ZTLB"})
        Dim ds As New DataSet
        ' ORDER BY MEI_SEQ puts the lines in entry order so they can be matched against ZTLA then
        ' ZTLB. The LEFT JOINs leave an empty part where R33 or R31 has no row.
        FK01.gcnnMain.ExecuteAdapter("SELECT B.LOT_NO, L.LOT_NO AS R33_LOT, R.LOT_NO AS R31_LOT FROM D31_SIR_HD H INNER JOIN D32_SIR_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " LEFT JOIN R33_LOT L ON L.KAISYA_CD = B.KAISYA_CD AND L.LOT_RENBAN = B.LOT_RENBAN" &
                                     " LEFT JOIN R31_SOUKO_HIN R ON R.KAISYA_CD = B.KAISYA_CD AND R.DEN_BNR_CD = '1' AND R.DATA_NO = B.DATA_NO AND R.MEI_SEQ = B.MEI_SEQ" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd ORDER BY B.MEI_SEQ", ds, "T", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Assert.True(ds.Tables("T").Rows.Count = 2, String.Join(" / ", msgs))
        ' Each row becomes detail lot|R33 lot|R31 lot, so one comparison checks all three tables
        ' for both lines.
        Assert.Equal({"ZTLA|ZTLA|ZTLA", "ZTLB|ZTLB|ZTLB"}, ds.Tables("T").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString.Trim))).ToArray)
    End Sub

    ''' <summary>仕入先別の単価（M55_SIRSK_HIN_TNK）のある商品は、その単価 800 が明細の仕入単価（下段13列）に入る</summary>
    <Fact>
    Public Sub HinCd_TakesTheSuppliersPriceFromM55()
        AddMasters()
        ' The two price columns are given different values, 800 and 880, so the check shows which
        ' one the line took.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M55_SIRSK_HIN_TNK (KAISYA_CD, HIN_CD, SIRSK_CD, TANKA_FL, SIR_TNK_NUKI, SIR_TNK_KOMI, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, @hin, @cd, 'P', 800, 880, '9999', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@hin", C_HIN), New SqlParameter("@cd", C_SIR))))
        Using f As New FRM_D31_001()
            Dim sh As SheetView = StartPurchase(f)
            EnterHin(f, 0, C_HIN)
            ' This is checked right after product input, without F5, so it tests the after-input
            ' handler alone.
            Assert.Equal(800D, CDec(sh.Cells(1, 13).Value))
        End Using
    End Sub

    <Fact>
    Public Sub F9_PurchaseFromNoOrder_DeletesSlipAndStock()
        AddMasters()
        SaveNewPurchase()
        Dim ds As New DataSet
        ' DATA_NO is read now because the slip's rows are deleted below, and the checks
        ' afterwards, including the log check, need it.
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, DEN_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", ds, "D31",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR)))
        Dim dataNo As Integer = CInt(ds.Tables("D31").Rows(0)("DATA_NO"))
        Dim msgs As List(Of String)
        Using f As New FRM_D31_001()
            f.Show()
            Application.DoEvents()
            '削除（F9）で伝票No を入れて Enter、更新（F5）で「はい」
            Invoke(f, "SubF9Syori")
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = CStr(ds.Tables("D31").Rows(0)("DEN_NO"))
            dn.Modified = True
            ' The second delegate given to WithMessages pumps messages, and the messages from
            ' Enter and from F5 are collected into one list.
            msgs = WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", dn, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents())
            ' DialogResult.Yes is handed to WithMessages for F5, which the step comment above
            ' calls answering 「はい」.
            msgs.AddRange(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), DialogResult.Yes))
        End Using
        ' Messages may be Nothing, hence the null check before Contains.
        Assert.DoesNotContain(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("番号範囲外"))
        ' The header, the detail and the warehouse ledger all have to be empty for that DATA_NO.
        For Each tbl As String In New String() {"D31_SIR_HD", "D32_SIR_BD", "R31_SOUKO_HIN"}
            Dim dt As New DataSet
            FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = @no", dt, "T",
                                         New SqlParameter("@kai", C_KAI), New SqlParameter("@no", dataNo))
            Assert.True(dt.Tables("T").Rows.Count = 0, tbl & ": " & String.Join(" / ", msgs))
        Next
        Dim lg As New DataSet
        ' The log row's LOG_FL is compared with FKDef.genmLogKbn.Delete as an integer.
        FK01.gcnnMain.ExecuteAdapter("SELECT LOG_FL FROM DR31_SIR_HD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = @no AND LOG_FL = @del", lg, "LOG",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@no", dataNo), New SqlParameter("@del", CInt(FKDef.genmLogKbn.Delete)))
        Assert.NotEmpty(lg.Tables("LOG").Rows)
    End Sub

    <Fact>
    Public Sub F5_NewPurchase_HistoryShowsItsLines()
        AddMasters()
        SaveNewPurchase()
        Dim ds As New DataSet
        ' The new slip's DEN_NO is what gets typed into the history form.
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DEN_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", ds, "D31",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR)))
        '011 仕入更新履歴照会（DR31）で伝票No を入れて Enter：新規の履歴と、その明細1行（2段）
        Using f As New PurchaseHistoryForm()
            f.Show()
            Application.DoEvents()
            Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            dn.Text = CStr(ds.Tables("D31").Rows(0)("DEN_NO"))
            dn.Modified = True
            ' The messages list has to be empty, so any warning raised while the number is looked
            ' up fails the test.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", dn, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            ' spd1_Main is a non-public instance property, so it is read by reflection.
            Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
            ' One detail line shows as two sheet rows.
            Assert.Equal(2, sh.RowCount)
            Dim cells As New List(Of String)
            ' Each column adds row 0 then row 1, so column c sits at list positions 2c and 2c+1.
            ' For example, an index of 7 gives column 7 \ 2 = 3.
            For c As Integer = 0 To sh.ColumnCount - 1
                cells.Add(sh.Cells(0, c).Text.Trim)
                cells.Add(sh.Cells(1, c).Text.Trim)
            Next
            Assert.Contains(C_HIN, cells)
            Assert.Contains("仕入テスト商品", cells)
            '明細は画面に見えていること（行が先頭からスクロールされて外れていない）
            Assert.False(Ctl(Of FpSpread)(f, "DetailSpread").GetCellRectangle(0, 0, 0, cells.IndexOf(C_HIN) \ 2).IsEmpty)
        End Using
    End Sub

    <Fact>
    Public Sub F5_NewPurchase_DisplayStartedWithDataNoShowsIt()
        AddMasters()
        SaveNewPurchase()
        Dim ds As New DataSet
        Assert.Equal(0, FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, DEN_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd", ds, "D31",
                                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR)))
        '109 仕入参照の伝票表示（F10）が FkHb_D31S.exe に渡す起動引数（参照 0・データNo）で 011 を開く：入力なしでその伝票を出す
        Dim saved As String() = FK01.gstrAddParam
        Try
            ' The three start-up arguments are an empty first entry, "0", and the DATA_NO,
            ' matching the comment above.
            FK01.gstrAddParam = New String() {"", "0", CStr(ds.Tables("D31").Rows(0)("DATA_NO"))}
            Using f As New PurchaseHistoryForm()
                ' No form is passed to WithMessages, and the second delegate does nothing. The
                ' load itself happens in Show plus DoEvents.
                Dim msgs As List(Of String) = WithMessages(Nothing, Sub()
                                                                        f.Show()
                                                                        Application.DoEvents()
                                                                    End Sub, Sub(texts)
                                                                             End Sub)
                Assert.Empty(msgs)
                Assert.Equal(CStr(ds.Tables("D31").Rows(0)("DEN_NO")).Trim, Ctl(Of Ctl_GcColorText)(f, "txtDenNo").Text.Trim)
                Assert.Equal(C_SIR, Ctl(Of Label)(f, "lblSirskCd").Text.Trim)
                Dim sh As SheetView = CType(f.GetType().GetProperty("spd1_Main", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), SheetView)
                ' As in the history test, one detail line shows as two rows.
                Assert.Equal(2, sh.RowCount)
            End Using
        Finally
            FK01.gstrAddParam = saved
        End Try
    End Sub

    ''' <summary>同じ受注No の受注が複数あれば出る選択の一覧は、納入先名１の列に納入先名、担当者略名の列に担当者略名を出す</summary>
    <Fact>
    Public Sub JyuNoChooser_ShowsDeliveryNameAndStaffInTheirColumns()
        ' Initialize runs before the two name fields are set, so every other field keeps its
        ' initialized value.
        Dim jyu As New CLS_D06_Jyu.gtypJyuHd
        jyu.Initialize()
        jyu.NOUNYU_NM1 = "Ｚ納入先"
        jyu.TAN_RM = "Ｚ担当"
        Using f As New FRM_D31_001()
            f.Show()
            ' A list with a single order is enough to open the chooser. The check reads what it
            ' left in FK05.m_SansyoInfo after the form is disposed.
            WithMessages(f, Sub() Invoke(f, "ShowSansyoForJyuNo", New List(Of CLS_D06_Jyu.gtypJyuHd) From {jyu}, 0), Sub(texts) Application.DoEvents())
        End Using
        Assert.Equal({"Ｚ納入先", "Ｚ担当"}, {FK05.m_SansyoInfo.DataLst(0).Fld_6, FK05.m_SansyoInfo.DataLst(0).Fld_7})
    End Sub

    ''' <summary>倉庫別在庫一覧（FRM_FK13）：全てゼロで出ない倉庫 ZTZ の後の倉庫 ZTB は1行目に出て、その行に移ると選択ボタンが使え、選ぶと ZTB が返る</summary>
    <Fact>
    Public Sub StockBox_RowAfterAnAllZeroWarehouse_ReturnsItsWarehouse()
        ' z is given no stock fields at all, so it is the warehouse that is not shown. b has stock
        ' of 5 and may be selected.
        Dim z, b As FK13.gtypFK13Meisai
        z.Initialize() : z.SOUKO_CD = "ZTZ"
        b.Initialize() : b.SOUKO_CD = "ZTB" : b.JituSur = 5D : b.CanSelect = True
        ' FK13.m_SansyoInfo is initialized before the rows are set, so nothing left over from
        ' other tests reaches the form.
        FK13.m_SansyoInfo.Initialize()
        FK13.m_SansyoInfo.Meisai = {z, b}
        FK13.m_SansyoInfo.CanSelect = True
        Using f As New FRM_FK13()
            f.Show()
            ' Leaving the cell onto row 0 is what is expected to enable the select button. Row 0
            ' must then be ZTB, because ZTZ is not shown.
            Invoke(f, "spd1_LeaveCell", Nothing, New LeaveCellEventArgs(Nothing, 0, 0, 0, 0))
            Assert.True(Ctl(Of Button)(f, "btnSelect").Enabled)
            Invoke(f, "SelectData")
        End Using
        ' SelData is read after the form is disposed, so the selection has to outlive the form.
        Assert.Equal("ZTB", FK13.m_SansyoInfo.SelData.SOUKO_CD)
    End Sub

End Class
