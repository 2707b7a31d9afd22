' Checks FRM_LZ11_001 on company 0001, which other data shares, so every seeded row carries a
' ZTW11 or ZTH11 code and Cleanup deletes only by those codes or by ZT user IDs. The seed is an
' opening stock of 10, a December purchase of 6 and a sale of -4, which gives a balance of 12 on
' screen, in the print preview workbook and in the F11 workbook. Open fills a fixed filter that
' the tests share. WithMessagesAndPreviews returns what popped up during an action, and the tests
' compare that list with what they expect.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 135 商品在庫一覧表（LZ11）：期間・倉庫・商品で集計（F1）すると、商品ごとに前残・入庫・出庫・残が並び、印刷（F10、プレビュー）で
''' ひな形 FkHb_ListFmtLZ11_商品在庫一覧表.xlsx に同じ数量が書かれること。エクセル（F11）は一覧を在庫一覧表.xlsx に書くこと。在庫開始日より前の期間は断ること。詳細設定（FRM_LZ11_002）の OK は選んだプリンタを次の印刷のために ini に残すこと。
''' 画面は New FRM_LZ11_001 で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に倉庫 ZTW11・商品 ZTH11 と開始在庫 10、12 月の仕入 6・売上 -4 の入出庫を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ11Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LZ11", C_KAI, "ZT11", "ZTPC11", "商品在庫一覧表")
        FK01.gstrMyTmpDirNm = m_dir
        ' gstrXlsDirNm points at the folder of the test assembly, and gstrMyTmpDirNm at m_dir,
        ' where both output workbooks are read back.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LZ11Tests).Assembly.Location)
        Ins("M50_SOUKO", "SOUKO_CD,SOUKO_NM,SOUKO_RM,SIYO_KBN,CNTER", "ZTW11", "Ｚ倉庫", "Ｚ倉庫", 1, 0)
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,ZAIKO_YOUHI,LOT_FL,SIYO_KBN,TANI_NM,CNTER", "ZTH11", "Ｚ在庫品", "Ｚ在庫品", 1, 0, 1, "個", 0)
        Dim cols As String = "SOUKO_CD,HIN_CD,DEN_BNR_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR,ZEIOFF"
        ' The opening row has an empty slip kind and DATA_NO 0, dated 20260401. That is the date
        ' the refusal test expects in its message.
        Ins("R31_SOUKO_HIN", cols, "ZTW11", "ZTH11", "", 0, 0, "20260401", "20260401", 0, "", "", 10D, 0D, 1000D)
        ' Worked balance: 10 + 6 + (-4) = 12. The sale is stored as -4 but is expected as 4 in the
        ' outgoing columns.
        Ins("R31_SOUKO_HIN", cols, "ZTW11", "ZTH11", "1", 991101, 1, "20261205", "20261205", 0, "", "110", 6D, 0D, 600D)
        Ins("R31_SOUKO_HIN", cols, "ZTW11", "ZTH11", "5", 991102, 1, "20261210", "20261210", 0, "", "510", -4D, 0D, 0D)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' This follows the same scheme as the other test classes: the company is @p0, and each
        ' value is bound in turn to the listed columns.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Company 0001 is shared, so each delete is narrowed to the seeded warehouse and product
        ' codes, or to ZT user IDs for the log tables.
        For Each s As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW11'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZTH11'",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW11'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して期間 PI_Fr～2026/12/31・倉庫 ZTW11・商品 ZTH11 を入れる</summary>
    Private Shared Function Open(ByVal PI_Fr As String) As FRM_LZ11_001
        ' Only the start date varies. The end date, warehouse and single-product range stay fixed,
        ' and the caller disposes the returned form.
        Dim f As New FRM_LZ11_001()
        f.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorDate)(f, "txtYmdFr").Text = PI_Fr
        Ctl(Of Ctl_GcColorDate)(f, "txtYmdTo").Text = "20261231"
        Ctl(Of Control)(f, "txtSoukoCd").Text = "ZTW11"
        Ctl(Of Control)(f, "txtHinCdFr").Text = "ZTH11"
        Ctl(Of Control)(f, "txtHinCdTo").Text = "ZTH11"
        ' With preview checked, F10 ends in a preview that the tests record as "(preview)" rather
        ' than in a print job.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub Search_F10_ListsTheStockMovementAndPrintsIt()
        Using f As FRM_LZ11_001 = Open("20261201")
            ' An empty list means the search raised no message.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '事業所ごとのシート：繰越 10・仕入 6・売上 4（出庫の -4）・残高 12
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Each row becomes its trimmed cells joined with "|", so a whole line can be compared
            ' at once.
            Dim rows As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToList()
            ' Carry 10, in 6, out 4, balance 12 lie in the quantity columns, with zero weight and
            ' amount beside each.
            Assert.Equal("ZTH11|Ｚ在庫品||||||標準原価|数量|.00|10|0|6|0|4|0|0|0|12|0|0", rows(0))
            Assert.Equal("|サンプル商事 計|||||||||10|0|6|0|4|0|0|0|12|0|0", rows.Last)
            ' F10 must produce exactly one preview and no message.
            Assert.Equal(New String() {"(preview)"}, WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        ' The workbook is read only after the form is disposed.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "商品在庫一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' No filled cell may start with "**".
            Assert.DoesNotContain(ws.Cells, Function(c) c.Value IsNot Nothing AndAlso CStr(c.Text).StartsWith("**"))
            Assert.Contains("期間：2026/12/01～2026/12/31", ws.Cells("C3").Text)
            ' The data row is found by the product code, not by a fixed address. Columns 9 to 13
            ' then hold carry 10, in 6, out 4, 0 and balance 12.
            Dim row As Integer = ws.Cells.First(Function(c) CStr(c.Text).Trim = "ZTH11").Start.Row
            Assert.Equal(New String() {"Ｚ在庫品", "10", "6", "4", "0", "12"},
                         {ws.Cells(row, 3).Text, ws.Cells(row, 9).Text, ws.Cells(row, 10).Text, ws.Cells(row, 11).Text, ws.Cells(row, 12).Text, ws.Cells(row, 13).Text})
        End Using
    End Sub

    <Fact>
    Public Sub Search_WeightPricedStock_IsValuedByItsWeight()
        '重量単価（ZAI_TANKA_FL K）で在庫単価（TANA_HOU 3）50 の商品：在庫金額は残高重量 24 × 50 ＝ 1,200（残高数量 12 × 50 ではない）
        For Each s As String In New String() {"UPDATE M52_HIN SET ZAI_TANKA_FL = 'K', TANA_HOU = 3, ZAIKO_JUR_TNK_NUKI = 50 WHERE KAISYA_CD = @kai AND HIN_CD = 'ZTH11'",
                                              "UPDATE R31_SOUKO_HIN SET JUR = SUR * 2 WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW11'"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As FRM_LZ11_001 = Open("20261201")
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Columns 18 to 20 hold the balance quantity 12, the weight 24, and 24 × 50 = 1,200.
            Assert.Equal(New String() {"12", "24", "1,200"}, {sh.Cells(0, 18).Text.Trim, sh.Cells(0, 19).Text.Trim, sh.Cells(0, 20).Text.Trim})
        End Using
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Using f As FRM_LZ11_001 = Open("20261201")
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '保存のあと開くブックは xdg-open に渡る（ここでは何も答えない）
            Assert.Empty(WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "在庫一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("在庫一覧表", ws.Cells("A1").Text)
            Assert.Contains("期間：2026/12/01～2026/12/31", ws.Cells("A2").Text)
            ' Row 7 is the first data row, with code, name and the balance quantity in G.
            Assert.Equal(New String() {"ZTH11", "Ｚ在庫品", "12"}, {ws.Cells("A7").Text, ws.Cells("B7").Text, ws.Cells("G7").Text})    '残高数量
            Assert.Equal("12", ws.Cells("G8").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_BeforeTheStockStartDate_IsRefused()
        Using f As FRM_LZ11_001 = Open("20260301")
            ' 20260301 lies before the 20260401 start, so this one message is the whole result.
            Assert.Equal(New String() {"在庫開始日：2026/04/01 移行の日付を指定してください"}, WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()).ToArray)
            ' After the refusal, F10 stays disabled, so nothing can be printed.
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DetailDialog_OK_SavesTheChosenPrinter()
        Using f As FRM_LZ11_001 = Open("20261201")
            Dim msgs As New List(Of String)
            ' Every 200 ms the tick scans the open forms. This lets the handler act on forms that
            ' appear while the btnSyosai click is still running.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The Tag marks a form as handled, so each window is touched once even
                            ' if it stays open over several ticks.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            If TypeOf frm Is FRM_LZ11_002 Then
                                '詳細設定：プリンタの代わり MiteRioPrinter を選んで OK
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(box, "cboPrinter")
                                        ' Single throws unless exactly one item reads
                                        ' MiteRioPrinter.
                                        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text = "MiteRioPrinter")
                                        Ctl(Of Button)(box, "btnOk").PerformClick()
                                    End Sub))
                                Continue For
                            End If
                            ' Any other window counts as a message. Its private msgbox_text is
                            ' used when present, otherwise its caption, and the window is then
                            ' closed.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            box.BeginInvoke(New Action(AddressOf box.Close))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            ' The detail dialog is not added to msgs, so any entry means an extra window appeared.
            Assert.Empty(msgs)
        End Using
        Dim prn As String = ""
        ' A return of 0 from Com05_IniGet, together with the printer name, shows that OK wrote
        ' ZenkaiPrinterName under FRM_LZ11_001.
        Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LZ11_001", "ZenkaiPrinterName", prn))
        Assert.Equal("MiteRioPrinter", prn)
    End Sub

End Class
