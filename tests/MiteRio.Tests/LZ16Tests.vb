' Drives the projected-stock list screen end to end against the shared database. The constructor
' seeds one warehouse and one product, an opening stock row, an order partly received and a sales
' order partly shipped, and Cleanup deletes those keys plus the ZT-prefixed log rows. Each test
' builds the form through Open, clicks buttons, then checks the grid, the workbook in m_dir, the
' refusal message or the ini file. The seeded numbers give on-hand 10, ordered balance 8−3=5,
' sales balance 6−2=4, projected 10+5−4=11 and a difference of 11−15=−4 against the appropriate
' stock.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 136 予定在庫一覧表（LZ16）：倉庫・商品で集計（F1）すると、商品ごとに現在庫・発注残（発注－入荷）・受注残（受注－出荷）と
''' 予定在庫（現在庫＋発注残－受注残）・適正在庫との過不足が並び、印刷（F10、プレビュー）でひな形 FkHb_ListFmtLZ16_予定在庫一覧表.xlsx に同じ数量が書かれること。
''' エクセル（F11）は一覧を予定在庫一覧表.xlsx に書くこと。倉庫 2 を空けて倉庫 3 を指定する集計は断ること。詳細設定（StockDetailSettingsForm）の OK は選んだプリンタを次の印刷のために ini に残すこと。画面は Main と同じく New FRM_LZ16_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に倉庫 ZTW16・商品 ZTH16（適正在庫 15）、開始在庫 10、発注 994601（8、入荷済み 3）、受注 994602（6、出荷済み 2）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ16Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        ' The third and fourth base arguments begin with ZT, which the LIKE 'ZT%' filters in
        ' Cleanup rely on to remove the log and active-program rows this run creates.
        MyBase.New("LZ16", C_KAI, "ZT16", "ZTPC16", "予定在庫一覧表")
        ' Output goes to the per-test directory m_dir, which is where the tests later open the
        ' written workbooks.
        FK01.gstrMyTmpDirNm = m_dir
        ' Report templates are looked up beside the test assembly, so the template workbook must
        ' sit in the build output.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LZ16Tests).Assembly.Location)
        ' Masters are seeded first, then stock, then each header before its details; Cleanup
        ' deletes in roughly the reverse order.
        Ins("M50_SOUKO", "SOUKO_CD,SOUKO_NM,SOUKO_RM,SIYO_KBN,CNTER", "ZTW16", "Ｚ倉庫", "Ｚ倉庫", 1, 0)
        Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,ZAIKO_YOUHI,LOT_FL,SIYO_KBN,TANI_NM,CNTER", "ZTH16", "Ｚ在庫品", "Ｚ在庫品", 1, 0, 1, "個", 0)
        ' Opening stock of 10 with no voucher (DATA_NO 0, empty DEN_BNR_CD); this is the on-hand
        ' figure in every expected row.
        Ins("R31_SOUKO_HIN", "SOUKO_CD,HIN_CD,DEN_BNR_CD,DATA_NO,MEI_SEQ,INOUT_YMD,DEN_YMD,LOT_RENBAN,LOT_NO,DENKU_CD,SUR,JUR,ZEIOFF",
            "ZTW16", "ZTH16", "", 0, 0, "20260401", "20260401", 0, "", "", 10D, 0D, 1000D)
        ' Appropriate stock 15 for this product in this warehouse; the difference column is
        ' projected 11 minus this, giving −4.
        Ins("M53_SOUKO_HIN", "HIN_CD,SOUKO_CD,TEKISEI_ZAI,CNTER", "ZTH16", "ZTW16", 15D, 0)
        Ins("D21_HTU_HD", "HDATA_NO,HTU_NO,DEN_YMD,CNTER", 994601, 994601, "20261201", 0)
        ' Order line of 8 with receipt flag 0, so it still counts toward the ordered balance.
        Ins("D22_HTU_BD", "HDATA_NO,HMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SOUKO_CD,SUR,NYUUKA_FL,CNTER", 994601, 1, 1, "010", "ZTH16", "ZTW16", 8D, 0, 0)
        Ins("D23_HTU_NYUUKA", "HDATA_NO,HMEI_SEQ,SIR_DATA_NO,MEI_SEQ,SIR_SUR,CNTER", 994601, 1, 994603, 1, 3D, 0)
        Ins("D06_JYU_HD", "JDATA_NO,JYU_NO,DEN_YMD,CNTER", 994602, 994602, "20261201", 0)
        ' Sales order line of 6 with shipment flag 0, so it still counts toward the sales balance.
        Ins("D07_JYU_BD", "JDATA_NO,JMEI_SEQ,LINE_NO,DENKU_CD,HIN_CD,SOUKO_CD,SUR,SYUKKA_FL,CNTER", 994602, 1, 1, "410", "ZTH16", "ZTW16", 6D, 0, 0)
        Ins("D08_JYU_SYUKKA", "JDATA_NO,JMEI_SEQ,URI_DATA_NO,MEI_SEQ,URI_SUR,CNTER", 994602, 1, 994604, 1, 2D, 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        ' Example: the M53_SOUKO_HIN call has four values, giving
        ' "(KAISYA_CD,HIN_CD,SOUKO_CD,TEKISEI_ZAI,CNTER) VALUES (@p0,@p1,@p2,@p3,@p4)".
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    ''' <summary>
    ''' Deletes each seeded row by its fixed keys, details before headers and stock before masters.
    ''' The results are not checked, so a row that is already gone does not stop the remaining
    ''' deletes.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW16'",
                                              "DELETE FROM D23_HTU_NYUUKA WHERE KAISYA_CD = @kai AND HDATA_NO = 994601",
                                              "DELETE FROM D22_HTU_BD WHERE KAISYA_CD = @kai AND HDATA_NO = 994601",
                                              "DELETE FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = 994601",
                                              "DELETE FROM D08_JYU_SYUKKA WHERE KAISYA_CD = @kai AND JDATA_NO = 994602",
                                              "DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @kai AND JDATA_NO = 994602",
                                              "DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO = 994602",
                                              "DELETE FROM M53_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW16'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZTH16'",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW16'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Every statement gets its own @kai parameter because the same name is reused in each
            ' one.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して倉庫 1 ZTW16・商品 ZTH16 を入れる</summary>
    Private Shared Function Open() As FRM_LZ16_001
        ' Show plus DoEvents lets the form finish its loading before the boxes are written.
        Dim f As New FRM_LZ16_001()
        f.Show()
        Application.DoEvents()
        Ctl(Of Control)(f, "txtSoukoCd1").Text = "ZTW16"
        Ctl(Of Control)(f, "txtHinCdFr").Text = "ZTH16"
        Ctl(Of Control)(f, "txtHinCdTo").Text = "ZTH16"
        ' Preview is on, so F10 is expected to yield a single "(preview)" entry instead of a real
        ' print.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = True
        Return f
    End Function

    <Fact>
    Public Sub Search_F10_ListsTheProjectedStockAndPrintsIt()
        Using f As FRM_LZ16_001 = Open()
            ' The search must produce no message at all.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '倉庫ごとのシート：実在庫 10・発注残 8－3・受注残 6－2・予定 11・適正 15・過不足 -4
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Flattens each grid row into its trimmed cell texts joined by "|", so a whole row is
            ' compared as one string. The trailing "|" in the expected strings is a last, empty
            ' column.
            Dim rows As List(Of String) = Enumerable.Range(0, sh.RowCount).Select(Function(r) String.Join("|", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim))).ToList()
            Assert.Equal("ZTH16|Ｚ在庫品|10|5|4|11|15|-4|", rows(0))
            ' The second row is the warehouse subtotal, with an empty code cell and the same
            ' figures because only one product is listed.
            Assert.Equal("|Ｚ倉庫 計|10|5|4|11|15|-4|", rows(1))
            Assert.Equal(New String() {"(preview)"}, WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        ' The printed workbook is read only after the form has been disposed.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "予定在庫一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Any cell text starting with "**" fails the test, so every such marker in the
            ' template must have been overwritten.
            Assert.DoesNotContain(ws.Cells, Function(c) c.Value IsNot Nothing AndAlso CStr(c.Text).StartsWith("**"))
            ' Finds the product row by its code instead of a fixed row index, then reads columns 3
            ' to 9, from the name through the difference.
            Dim row As Integer = ws.Cells.First(Function(c) CStr(c.Text).Trim = "ZTH16").Start.Row
            Assert.Equal(New String() {"Ｚ在庫品", "10", "5", "4", "11", "15", "-4"}, Enumerable.Range(3, 7).Select(Function(c) ws.Cells(row, c).Text.Trim).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        Using f As FRM_LZ16_001 = Open()
            ' Searching first gives F11 a list to export.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            '保存のあと開くブックは xdg-open に渡る
            Assert.Empty(WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        ' F11 writes under its own fixed file name in m_dir, separate from the printed report.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "予定在庫一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Row 6 holds the first data row across columns 1 to 8, and the warehouse subtotal
            ' label sits directly below it in column B.
            Assert.Equal("予定在庫一覧表", ws.Cells("A1").Text)
            Assert.Equal(New String() {"ZTH16", "Ｚ在庫品", "10", "5", "4", "11", "15", "-4"}, Enumerable.Range(1, 8).Select(Function(c) ws.Cells(6, c).Text).ToArray)
            Assert.Equal("Ｚ倉庫 計", ws.Cells("B7").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithTheThirdWarehouseButNotTheSecond_IsRefused()
        Using f As FRM_LZ16_001 = Open()
            ' Warehouse 3 is filled while warehouse 2 stays empty.
            Ctl(Of Control)(f, "txtSoukoCd3").Text = "ZTW16"
            ' Exactly this one message must appear.
            Assert.Equal(New String() {"倉庫3を指定する場合は倉庫2を指定してください"}, WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()).ToArray)
            ' F10 stays disabled because no list was produced.
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DetailDialog_OK_SavesTheChosenPrinter()
        Using f As FRM_LZ16_001 = Open()
            Dim msgs As New List(Of String)
            ' The detail dialog is shown modally, so PerformClick does not return until it closes;
            ' a 200 ms timer handles the windows that appear meanwhile.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main form, hidden forms and FRM_COM09_001, plus any form
                            ' already tagged, so each window is handled only once although the
                            ' timer keeps firing.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            ' The printer is chosen and OK pressed through BeginInvoke, so this
                            ' runs after the Tick handler has returned.
                            If TypeOf frm Is StockDetailSettingsForm Then
                                '詳細設定：プリンタの代わり MiteRioPrinter を選んで OK
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(box, "cboPrinter")
                                        ' Single throws unless the combo lists that printer name
                                        ' exactly once.
                                        cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).Single(Function(i) cbo.Items(i).Text = "MiteRioPrinter")
                                        Ctl(Of Button)(box, "btnOk").PerformClick()
                                    End Sub))
                                Continue For
                            End If
                            ' Any other window counts as an unexpected message. Its text is taken
                            ' from a private msgbox_text field when the window has one, otherwise
                            ' from its title, and then the window is closed.
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            box.BeginInvoke(New Action(AddressOf box.Close))
                        Next
                    End Sub
                ' The timer must start before the click, because the click blocks until the dialog
                ' closes.
                t.Start()
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            Assert.Empty(msgs)
        End Using
        Dim prn As String = ""
        ' Expects the read to return 0. The printer is read back from the main form's section, not
        ' the dialog's.
        Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_LZ16_001", "ZenkaiPrinterName", prn))
        Assert.Equal("MiteRioPrinter", prn)
    End Sub

End Class
