' Drives the product profit-and-loss list screen against the shared database. The constructor
' seeds one warehouse and one product, an opening stock of 10, one purchase of 6 for 600 and one
' sale of 4 for 800, plus the stock movement row for each; Cleanup removes them by key. Open
' builds the form with a period start, an end and the product range; tests then search, print or
' export, or trigger a refusal, and read the result. The expected figures come from cost of sales
' 0+600−0=600, profit 800−600=200 and a profit rate of 200/800=25.0, with a closing quantity of
' 10+6−4=12.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 137 商品損益一覧表（LZ21）：基準日の期間と商品で集計（F1）すると、商品ごとに繰越・仕入・売上・残高と売上原価・損益・利益率が並び、
''' 印刷（F10、プレビュー）でひな形 FkHb_ListFmtLZ21_商品損益一覧表.xlsx に同じ値が書かれること。エクセル（F11）は一覧を損益一覧表.xlsx に書くこと。在庫開始日より前の期間は断ること。詳細設定（FRM_LZ21_002）の OK は選んだプリンタを次の印刷のために ini に残すこと。
''' 画面は Main と同じく New FRM_LZ21_001 で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に倉庫 ZTW21・商品 ZTH21 と開始在庫 10、12 月の仕入 992101（6 個 600）・売上 992102（4 個 800）とその入出庫を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        ' The third and fourth base arguments start with ZT, matching the LIKE 'ZT%' filters in
        ' Cleanup.
        MyBase.New("LZ21", C_KAI, "ZT21", "ZTPC21", "商品損益一覧表")
        ' Printed and exported workbooks land in m_dir, where the tests read them back.
        FK01.gstrMyTmpDirNm = m_dir
        ' Templates are looked up beside the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LZ21Tests).Assembly.Location)
        Ins("M50_SOUKO", "SOUKO_CD,SOUKO_NM,SOUKO_RM,SIYO_KBN,CNTER", "ZTW21", "Ｚ倉庫", "Ｚ倉庫", 1, 0)
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,ZAIKO_YOUHI,LOT_FL,SIYO_KBN,TANI_NM,CNTER", "ZTH21", "Ｚ在庫品", "Ｚ在庫品", 1, 0, 1, "個", 0)
        ' The same column list is shared by the three stock movement rows below.
        Dim cols As String = "SOUKO_CD,HIN_CD,DEN_BNR_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR,ZEIOFF"
        ' Opening stock of 10 with no voucher attached.
        Ins("R31_SOUKO_HIN", cols, "ZTW21", "ZTH21", "", 0, 0, "20260401", "20260401", 0, "", "", 10D, 0D, 1000D)
        ' Stock-side row of purchase 992101: DEN_BNR_CD "1", quantity +6, ZEIOFF 600.
        Ins("R31_SOUKO_HIN", cols, "ZTW21", "ZTH21", "1", 992101, 1, "20261205", "20261205", 0, "", "110", 6D, 0D, 600D)
        ' Stock-side row of sale 992102: DEN_BNR_CD "5", quantity −4.
        Ins("R31_SOUKO_HIN", cols, "ZTW21", "ZTH21", "5", 992102, 1, "20261210", "20261210", 0, "", "510", -4D, 0D, 0D)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,DEN_YMD,SIRSK_CD,KEIJO_FL,CNTER", 992101, 992101, "20261205", "ZTS21", 1, 0)
        ' Purchase line of 6 × 100 = 600, which becomes the purchase amount and the cost of sales.
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SOUKO_CD,SUR,TANKA,KIN,ZEIOFF,CNTER", 992101, 1, 1, "110", "ZTH21", "ZTW21", 6D, 100D, 600D, 600D, 0)
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,DEN_YMD,TOKSK_CD,SEQSK_CD,KEIJO_FL,CNTER", 992102, 992102, "20261210", "ZTC21", "ZTC21", 1, 0)
        ' Sales line of 4 × 200 = 800, which becomes the sales amount; GEN_ZEIOFF holds 400 on
        ' this row.
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SOUKO_CD,SUR,TANKA,KIN,ZEIOFF,GEN_ZEIOFF,CNTER", 992102, 1, 1, "510", "ZTH21", "ZTW21", 4D, 200D, 800D, 800D, 400D, 0)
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

    ''' <summary>
    ''' Deletes stock rows, voucher details before headers and masters last; results are not
    ''' checked.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW21'",
                                              "DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @kai AND DATA_NO = 992101",
                                              "DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992101",
                                              "DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 992102",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992102",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZTH21'",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW21'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して基準日 PI_Fr～2026/12/31・商品 ZTH21 を入れる</summary>
    Private Shared Function Open(ByVal PI_Fr As String) As FRM_LZ21_001
        ' Show plus DoEvents lets the form load before its fields are set.
        Dim f As New FRM_LZ21_001()
        f.Show()
        Application.DoEvents()
        ' Dates are typed as yyyyMMdd text.
        Ctl(Of Ctl_GcColorDate)(f, "txtKijunYmdFr").Text = PI_Fr
        Ctl(Of Ctl_GcColorDate)(f, "txtKijunYmdTo").Text = "20261231"
        Ctl(Of Control)(f, "txtHinCdFr").Text = "ZTH21"
        Ctl(Of Control)(f, "txtHinCdTo").Text = "ZTH21"
        ' Preview is on, so F10 is expected to give one "(preview)" entry.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub Search_F10_ListsProfitPerProductAndPrintsIt()
        Using f As FRM_LZ21_001 = Open("20261201")
            ' The search must raise no message.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '売上原価＝繰越金額 0＋仕入金額 600－残高金額 0、損益＝売上 800－600、利益率 25.0
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Each grid row is flattened into trimmed cell texts joined by "|" so it can be
            ' compared as one string.
            Dim rows As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToList()
            Assert.Equal("ZTH21|Ｚ在庫品|標準原価|10|0|0|6|0|600|4|0|800|0|0|0|12|0|0|600|200|25.0", rows(0))
            ' rows.Last is the grand-total row, which is reached without counting the rows between
            ' it and the product row.
            Assert.Equal("|サンプル商事 計||10|0|0|6|0|600|4|0|800|0|0|0|12|0|0|600|200|25.0", rows.Last)
            Assert.Equal(New String() {"(preview)"}, WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        ' The printed workbook is read after the form is disposed.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "商品損益一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' No cell may keep text starting with "**", so every such marker in the template must
            ' have been replaced.
            Assert.DoesNotContain(ws.Cells, Function(c) c.Value IsNot Nothing AndAlso CStr(c.Text).StartsWith("**"))
            Assert.Equal("期間:2026/12/01～2026/12/31", ws.Cells("C3").Text)
            ' The product row is located by its code, and columns 3 to 12 are read from it.
            Dim row As Integer = ws.Cells.First(Function(c) CStr(c.Text).Trim = "ZTH21").Start.Row
            Assert.Equal(New String() {"Ｚ在庫品", "標準原価", "10", "6", "4", "0", "12", "600", "200", "25.0"}, Enumerable.Range(3, 10).Select(Function(c) ws.Cells(row, c).Text.Trim).ToArray)
            ' The sales amount is not on the product's row: the template places it two rows lower,
            ' in column 7.
            Assert.Equal("800", ws.Cells(row + 2, 7).Text)                 '売上金額
        End Using
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Using f As FRM_LZ21_001 = Open("20261201")
            ' Searching first gives F11 a list to export.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '保存のあと開くブックは xdg-open に渡る
            Assert.Empty(WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        ' F11 uses a shorter file name than the printed report.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "損益一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Assert.Equal("損益一覧表", ws.Cells("A1").Text)
            Dim row As Integer = ws.Cells.First(Function(c) CStr(c.Text).Trim = "ZTH21").Start.Row
            ' Reads every column up to the sheet's used width, so the expected array also pins the
            ' exported row to exactly 11 columns.
            Dim vals As List(Of String) = Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(row, c).Text.Trim).ToList()
            '金額の列：繰越 0・仕入 600・売上 800・入出庫等 0・残高 0、売上原価 600・損益 200・利益率 25.0
            Assert.Equal(New String() {"ZTH21", "Ｚ在庫品", "標準原価", "0", "600", "800", "0", "0", "600", "200", "25.0"}, vals.ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Search_BeforeTheStockStartDate_IsRefused()
        Using f As FRM_LZ21_001 = Open("20260301")
            ' A period start earlier than the stock start date must be refused with exactly this
            ' message.
            Assert.Equal(New String() {"在庫開始日：2026/04/01 移行の日付を指定してください"}, WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()).ToArray)
            ' F10 stays disabled because no list was produced.
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DetailDialog_OK_SavesTheChosenPrinter()
        Using f As FRM_LZ21_001 = Open("20261201")
            Dim msgs As New List(Of String)
            ' The detail dialog is modal, so PerformClick blocks; a 200 ms timer handles the
            ' windows that open meanwhile.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main form, hidden forms, FRM_COM09_001 and forms already
                            ' tagged, so each window is handled once across repeated ticks.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            ' Here the detail dialog is FRM_LZ21_002. Choosing the printer and
                            ' pressing OK are queued with BeginInvoke so they run after Tick
                            ' returns.
                            If TypeOf frm Is FRM_LZ21_002 Then
                                '詳細設定：プリンタの代わり MiteRioPrinter を選んで OK
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(box, "cboPrinter")
                                        ' Single throws unless that printer name appears exactly
                                        ' once in the combo.
                                        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text = "MiteRioPrinter")
                                        Ctl(Of Button)(box, "btnOk").PerformClick()
                                    End Sub))
                                Continue For
                            End If
                            ' Any other window is recorded as an unexpected message, from
                            ' msgbox_text if present or else its title, and then closed.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            box.BeginInvoke(New Action(AddressOf box.Close))
                        Next
                    End Sub
                ' Started before the click, since the click does not return until the dialog
                ' closes.
                t.Start()
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            Assert.Empty(msgs)
        End Using
        Dim prn As String = ""
        ' The printer is read back from the main form's section; a return of 0 is expected.
        Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LZ21_001", "ZenkaiPrinterName", prn))
        Assert.Equal("MiteRioPrinter", prn)
    End Sub

End Class
