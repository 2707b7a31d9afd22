' Tests the customer ledger (LU31) for customer ZTU31 in shared company 0001. The constructor
' seeds an opening balance, a November sale before the period that exists only in R11, and a
' December sale with its sales header and detail line. Open shows FRM_LU31_001 with the period and
' customer filled in, and the caller disposes the form. The tests check the grid and the F10
' preview export, the F11 workbook, refusal when the period is empty, and the printer saved by the
' detail dialog's OK. The printer is read back from the program ini file.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 129 得意先元帳（LU31）：期間と請求先で集計（F1）すると、請求先ごとのシートに前残・売上明細・残高が並び、印刷（F10、プレビュー）で
''' ひな形 FkHb_ListFmtLU31_得意先元帳.xlsx に同じ明細と残高が書かれること。エクセル（F11）は同じ元帳を得意先元帳.xlsx に書くこと。期間の無い集計は断ること。詳細条件（FRM_LU31_002）の OK は選んだプリンタを次の印刷のために ini に残すこと。
''' 画面は Main と同じく New FRM_LU31_001 で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に得意先 ZTU31（期首残 50,000）、期間前の売上累積 3,300、期間内の売上伝票 993111（10,000＋税 1,000）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU31Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' The company is shared, so Cleanup targets only ZTU31, DATA_NO 993111 and ZT% log rows.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU31", C_KAI, "ZT31", "ZTPC31", "得意先元帳")
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU31Tests).Assembly.Location)
        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_RM,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,JIGYOU_CD,CNTER",
            "ZTU31", "ZTU31", "Ｚ得意先", "Ｚ得意", 0, 99, 1, 1, "0001", 0)
        ' Opening balance of 50,000 as of 2026/03/31, the starting point of the carried-forward
        ' figure.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,CNTER", "ZTU31", "20260331", 50000D, 0)
        Dim cols As String = "DEN_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI,JIGYOU_CD"
        ' The 11/05 sale of 3,000 + 300 = 3,300 precedes the period, so it only raises the
        ' carried-forward amount to 53,300. It has no sales header or detail, so no line is
        ' printed for it.
        Ins("R11_URINYUKN", cols, "20261105", "ZTU31", "ZTU31", "510", "5", 1, 993110, 3000D, 300D, 300D, "0001")
        ' The in-period sale 993111 is 10,000 + 1,000 = 11,000, which moves the balance from
        ' 53,300 to 64,300.
        Ins("R11_URINYUKN", cols, "20261210", "ZTU31", "ZTU31", "510", "5", 1, 993111, 10000D, 1000D, 1000D, "0001")
        ' The header and detail share DATA_NO 993111 with the R11 row and supply the ledger line's
        ' item, quantity and unit price.
        Ins("D11_URI_HD", "DATA_NO,DEN_YMD,DEN_NO,TOKSK_CD,SEQSK_CD,TOKSK_NM1,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,JIGYOU_CD,CNTER",
            993111, "20261210", 993111, "ZTU31", "ZTU31", "Ｚ得意先", 1, 1, 1, "0001", 0)
        ' Quantity 4 × unit price 2,500 = 10,000 is the line amount shown in the grid and the
        ' workbook.
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,HIN_NM1,SUR,TANI_NM,TANKA,KIN,ZEIOFF,ZEI,IKKATUZEI,ZEIRIT,CNTER",
            993111, 1, 1, "510", "ZTH31", "Ｚ売上品", 4D, "個", 2500D, 10000D, 10000D, 1000D, 1000D, 10D, 0)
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
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 993111",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 993111",
                                              "DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTU31'",
                                              "DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTU31'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTU31'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' The result of each delete is not checked, so rows that are already gone do not fail
            ' the test.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して期間 2026/12 と請求先 ZTU31 を入れる</summary>
    Private Shared Function Open() As FRM_LU31_001
        ' The caller owns the returned form and must dispose it; every test wraps it in Using.
        Dim f As New FRM_LU31_001()
        f.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20261201"
        Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20261231"
        Ctl(Of Control)(f, "txtSeqskCdFr").Text = "ZTU31"
        Ctl(Of Control)(f, "txtSeqskCdTo").Text = "ZTU31"
        ' Preview is ticked so that F10 produces a preview for export rather than a printout.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub Search_F10_ListsTheLedgerAndPrintsIt()
        Using f As FRM_LU31_001 = Open()
            ' WithMessagesAndPreviews returns message texts and a "(preview)" entry per preview,
            ' so an empty list means the search showed nothing.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Dim lines As New List(Of String)
            For Each sh As SheetView In spd.Sheets
                For r As Integer = 0 To sh.RowCount - 1
                    ' Each row is flattened as "sheet: col0|col1|...", with empty cells kept as
                    ' empty fields, so the expected strings must match every column.
                    lines.Add(sh.SheetName & ": " & String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                Next
            Next
            Assert.Contains("Ｚ得意: ||【繰越】|||||||||53,300||||0", lines)           '前残＝期首残 50,000＋期間前の売上 3,300
            Assert.Contains("Ｚ得意: 993111|売上510|Ｚ売上品|||4|個|2,500.00|10,000||||11,000|||993111", lines)
            Assert.Contains("Ｚ得意: ||＊　Ｚ得意計　＊||||||10,000|11,000|0|64,300|11,000|||0", lines)     '残高 53,300＋11,000
            ' F10 yields exactly one preview and no message; the preview's export writes
            ' 得意先元帳.xlsx into m_dir.
            Assert.Equal(New String() {"(preview)"}, WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "得意先元帳.xlsx")))
            ' The first worksheet's non-empty cells are read as trimmed display text, mirroring
            ' how the grid rows were compared.
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
        End Using
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains("ZTU31", cells)
        Assert.Contains("Ｚ売上品", cells)
        Assert.Contains("53,300", cells)
        Assert.Contains("64,300", cells)
        Assert.Contains(cells, Function(v) v.Contains("期間: 2026/12/01～2026/12/31"))
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Using f As FRM_LU31_001 = Open()
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '保存のあと開くブックは xdg-open に渡る
            Assert.Empty(WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "得意先元帳.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("得意先元帳", ws.Cells("A1").Text)
            Assert.Contains("期間: 2026/12/01～2026/12/31", ws.Cells("A2").Text)
            ' L8 is the carried-forward row, row 10 the sale detail and row 14 the customer total,
            ' which fixes the workbook layout.
            Assert.Equal("53,300", ws.Cells("L8").Text)                            '繰越
            Assert.Equal(New String() {"993111", "売上510", "Ｚ売上品", "4", "個", "2,500.00", "10,000"}, {"A10", "B10", "C10", "F10", "G10", "H10", "I10"}.Select(Function(a) ws.Cells(a).Text).ToArray)
            Assert.Equal(New String() {"＊　Ｚ得意計　＊", "64,300"}, {ws.Cells("C14").Text, ws.Cells("L14").Text})
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithoutPeriod_IsRefused()
        Using f As FRM_LU31_001 = Open()
            ' Only the From date is cleared, which is enough to trigger the missing-period
            ' refusal.
            Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = ""
            Assert.Equal(New String() {"期間を指定してください"}, WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()).ToArray)
            ' After the refusal, F10 stays disabled because no ledger was built.
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DetailDialog_OK_SavesTheChosenPrinter()
        Using f As FRM_LU31_001 = Open()
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Tag marks a form as handled, so the detail dialog, which stays open
                            ' until OK is clicked, is not processed on a later tick.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            ' The detail dialog is driven through BeginInvoke, so the selection
                            ' and OK run after the tick handler returns.
                            If TypeOf frm Is FRM_LU31_002 Then
                                '詳細条件：プリンタの代わり MiteRioPrinter を選んで OK
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(box, "cboPrinter")
                                        ' Single requires exactly one combo item with that printer
                                        ' name.
                                        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text = "MiteRioPrinter")
                                        Ctl(Of Button)(box, "btnOk").PerformClick()
                                    End Sub))
                                Continue For
                            End If
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            box.BeginInvoke(New Action(AddressOf box.Close))
                        Next
                    End Sub
                t.Start()
                ' Clicking btnSyosai opens the detail dialog, and the timer answers it.
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            Assert.Empty(msgs)
        End Using
        Dim prn As String = ""
        ' Reads ZenkaiPrinterName from section FRM_LU31_001 of the program ini, expecting return
        ' code 0 and the name chosen in the dialog.
        Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LU31_001", "ZenkaiPrinterName", prn))
        Assert.Equal("MiteRioPrinter", prn)
    End Sub

End Class
