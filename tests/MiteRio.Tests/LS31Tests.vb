' Tests the LS31 supplier-ledger form in company 0001 with supplier ZTS31. The constructor seeds
' the supplier, its opening balance, a cumulative purchase dated before the period, and one
' purchase slip inside it. Open shows the form with the period, the payee range and the preview
' box filled in. Each test clicks through WithMessagesAndPreviews, which returns the message texts
' with an opened preview listed as "(preview)". The ledger totals are checked on the grid and
' again in the 仕入先元帳.xlsx book written to the test's temporary folder.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 126 仕入先元帳（LS31）：期間と支払先で集計（F1）すると、支払先ごとのシートに前残・仕入明細・残高が並び、印刷（F10、プレビュー）で
''' ひな形 FkHb_ListFmtLS31_仕入先元帳.xlsx に同じ明細と残高が書かれること。エクセル（F11）は同じ元帳を仕入先元帳.xlsx に書くこと。期間の無い集計は断ること。
''' 画面は Main と同じく New FRM_LS31_001 で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に仕入先 ZTS31（期首残 10,000）、期間前の仕入累積 3,300、期間内の仕入伝票 993101（8,000＋税 800）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS31Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company 0001 is shared, so Cleanup deletes only rows keyed by ZTS31, slip 993101 or ZT
    ''' terminals.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS31", C_KAI, "ZT31", "ZTPC31", "仕入先元帳")
        FK01.gstrMyTmpDirNm = m_dir
        ' Points FK01's Excel folder at the folder holding the test assembly, where the template
        ' book for the print is looked for.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LS31Tests).Assembly.Location)
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN,SIRSK_SYUBETU,OYA_FL,GENKAKE_FL,CNTER", "ZTS31", "Ｚ仕入先", "Ｚ仕入", "ZTS31", 1, 0, 1, 1, 0)
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_KAZN_YMD,ST_KAZN_KIN,CNTER", "ZTS31", "20260331", 10000D, 0)
        Dim cols As String = "DATA_NO,SIHSK_CD,SIRSK_CD,DEN_YMD,DEN_BNR_CD,DENKU_CD,KEIJO_FL,KAIK_ZEIOFF,KAIK_ZEI,KAIK_IKKATUZEI,ZEIOFF,IKKATUZEI"
        ' Slip 993100 exists only as a cumulative row dated before the 20261201 start, so its
        ' 3,000 + 300 goes into the carried balance: 10,000 + 3,300 = 13,300.
        Ins("R21_SIRSHA", cols, 993100, "ZTS31", "ZTS31", "20261105", "1", "110", 1, 3000D, 300D, 300D, 3000D, 300D)
        ' Slip 993101 is seeded as a cumulative row and again as a header with detail below. Its
        ' grid line shows 仕入110, the item name, quantity 10, unit 個, price 800.00 and amount
        ' 8,000, with 8,800 including tax.
        Ins("R21_SIRSHA", cols, 993101, "ZTS31", "ZTS31", "20261210", "1", "110", 1, 8000D, 800D, 800D, 8000D, 800D)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,DEN_YMD,SIRSK_CD,SIHSK_CD,SIRSK_NM1,KEIJO_FL,TAX_PROC_FL,GENKAKE_FL,CNTER", 993101, 993101, "20261210", "ZTS31", "ZTS31", "Ｚ仕入先", 1, 1, 1, 0)
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,HIN_NM1,SUR,TANI_NM,TANKA,KIN,ZEIOFF,KAIK_IKKATUZEI,IKKATUZEI,ZEIRIT,CNTER",
            993101, 1, 1, "110", "ZTH31", "Ｚ仕入品", 10D, "個", 800D, 8000D, 8000D, 800D, 800D, 10D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Slip 993100 has no header or detail rows; the R21_SIRSHA delete by payee removes it
        ' together with 993101.
        For Each s As String In New String() {"DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @kai AND DATA_NO = 993101",
                                              "DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND DATA_NO = 993101",
                                              "DELETE FROM R21_SIRSHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTS31'",
                                              "DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTS31'",
                                              "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZTS31'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して期間 2026/12 と支払先 ZTS31 を入れる</summary>
    Private Shared Function Open() As FRM_LS31_001
        Dim f As New FRM_LS31_001()
        f.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20261201"
        Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20261231"
        Ctl(Of Control)(f, "txtSihskCdFr").Text = "ZTS31"
        Ctl(Of Control)(f, "txtSihskCdTo").Text = "ZTS31"
        ' Preview is checked so that F10 opens a preview rather than printing.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub Search_F10_ListsTheLedgerAndPrintsIt()
        Using f As FRM_LS31_001 = Open()
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Dim lines As New List(Of String)
            ' Every sheet of the grid is read, and each line is prefixed with its sheet name,
            ' which here is the supplier's SIRSK_RM value.
            For Each sh As SheetView In spd.Sheets
                For r As Integer = 0 To sh.RowCount - 1
                    lines.Add(sh.SheetName & ": " & String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                Next
            Next
            Assert.Contains("Ｚ仕入: ||【繰越】|||||||||13,300||||0|", lines)           '前残＝期首残 10,000＋期間前の仕入 3,300
            Assert.Contains("Ｚ仕入: 993101|仕入110|Ｚ仕入品|||10|個|800.00|8,000||||8,800|||993101|", lines)
            Assert.Contains("Ｚ仕入: ||＊　Ｚ仕入計　＊||||||8,000|8,800|0|22,100|8,800|||0|", lines)     '残高 13,300＋8,800
            ' F10 must open exactly one preview and raise no message; the book read below is
            ' written when that preview opens.
            Assert.Equal(New String() {"(preview)"}, WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "仕入先元帳.xlsx")))
            ' Collects the trimmed text of every non-empty cell on the first worksheet, without
            ' depending on cell positions.
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
        End Using
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains("ZTS31", cells)
        Assert.Contains("Ｚ仕入品", cells)
        Assert.Contains("13,300", cells)
        Assert.Contains("22,100", cells)
        ' The period line is matched as part of a cell's text; in the F11 book it sits in A2.
        Assert.Contains(cells, Function(v) v.Contains("期間: 2026/12/01～2026/12/31"))
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Using f As FRM_LS31_001 = Open()
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '保存のあと開くブックは xdg-open に渡る
            Assert.Empty(WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "仕入先元帳.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("仕入先元帳", ws.Cells("A1").Text)
            Assert.Contains("期間: 2026/12/01～2026/12/31", ws.Cells("A2").Text)
            ' Fixed layout of the F11 book: title in A1, period in A2, carried balance in L8, the
            ' slip line in row 10 and the supplier total in row 14.
            Assert.Equal("13,300", ws.Cells("L8").Text)                            '繰越
            Assert.Equal(New String() {"993101", "仕入110", "Ｚ仕入品", "10", "個", "800.00", "8,000"}, {"A10", "B10", "C10", "F10", "G10", "H10", "I10"}.Select(Function(a) ws.Cells(a).Text).ToArray)
            Assert.Equal(New String() {"＊　Ｚ仕入計　＊", "22,100"}, {ws.Cells("C14").Text, ws.Cells("L14").Text})
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithoutPeriod_IsRefused()
        Using f As FRM_LS31_001 = Open()
            ' Clearing only the start date is enough for the search to be refused.
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = ""
            Assert.Equal(New String() {"期間を指定してください"}, WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()).ToArray)
            ' No search succeeded, so F10 stays disabled.
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

End Class
