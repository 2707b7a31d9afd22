' Tests the overseas sales document screen FRM_DL43_001. AddSale inserts a foreign customer, one
' sales header with both print flags at 0 and one detail line. Search fills in the sales number
' range with the all-status option, runs the search handler and returns the non-empty messages.
' Export tests select the found row, pick PACKING LIST and/or INVOICE, and run SubF11Syori with
' preview off, then open the written workbooks across all their sheets. Other tests cover the
' detail-settings dialog answered from a timer, a range whose end has more digits, paging of
' twelve details and a reversed range.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 066 海外文書(売上)（DL43）：売上伝票を検索（F1）し、選んだ伝票をエクセル（F11）で帳票のひな形
''' FkHb_ListFmtDL43_海外文書(売上).xlsx（setup/ から bin/ へ）から PACKING LIST(得意先_伝票No).xlsx と INVOICE(…).xlsx に書き出して、
''' 売上の PACKLIST_FL・INVOICE_FL を立てること。詳細設定の条件（商品）で検索し、詳細設定の出力先フォルダに書くこと。売上No の範囲が逆なら断ること。
''' 画面は New FRM_DL43_001 で作って表示し、検索ボタン・F11 の処理を呼ぶ（表示が要る：xvfb-run）。出力先は ini の前回フォルダが無いので一時フォルダ。
''' 会社 0001 に海外の得意先 ZT43C と売上（データNo・伝票No 990430）を作り、後で消す（詳細設定の OK が書く共有設定 C15_UNYO の DL43 の行も。db/ の基本データには無い）。
''' </summary>
<Collection("FK01")>
Public Class DL43Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("DL43", C_KAI, "ZT43", "ZTPC43", "海外文書(売上)")
        ' Output lands in m_dir unless the detail settings name another folder.
        FK01.gstrMyTmpDirNm = m_dir
        ' The template is looked for in the folder of the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL43Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 990430",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 990430",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT43C'",
                                              "DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL43'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Results are not checked, so cleanup after tests that inserted nothing does not fail.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>売上No の範囲 PI_Fr～PI_To・発行状況は全てで検索し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        ' Every search in these tests except the detail-settings one goes through this helper, so
        ' they all run with the all-status option.
        Ctl(Of RadioButton)(PI_Form, "rdoHakkoAll").Checked = True
        Ctl(Of Ctl_GcColorText)(PI_Form, "txtDenNoFr").Text = PI_Fr
        Ctl(Of Ctl_GcColorText)(PI_Form, "txtDenNoTo").Text = PI_To
        ' Nothing and empty texts are dropped, so an empty list means no message was shown, and a
        ' refusal appears as its own text.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnSearch_Click", PI_Form, EventArgs.Empty), Sub(texts) Application.DoEvents()).
            Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    ''' <summary>
    ''' Called only by tests that need data. The detail amounts to 6 x 1500 = 9000, KEIJO_FL is 1,
    ''' and both print flags start at 0, so reading 1 later shows that F11 set them.
    ''' </summary>
    Private Shared Sub AddSale()
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, GAIKOKU_FL, TUKA_CD, CNTER) VALUES (@kai, 'ZT43C', 'ZT43C', 'ZT Export Co', 'ZT Export', 1, 'JPY', 0)",
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, TOKSK_CD, SEQSK_CD, TOKSK_NM1, DEN_YMD, TUKA_CD, RATE, KEIJO_FL, PACKLIST_FL, INVOICE_FL, CHG_YMD, CNTER) VALUES (@kai, 990430, '990430', 'ZT43C', 'ZT43C', 'ZT Export Co', '20981210', 'JPY', 1, 1, 0, 0, GETDATE(), 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER) VALUES (@kai, 990430, 1, 1, '510', 'ZT43H', 'ZT Gadget', 6, 1500, 9000, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    <Fact>
    Public Sub Search_ThenExcel_WritesPackingListAndInvoiceAndMarksBoth()
        AddSale()
        Using f As New FRM_DL43_001()
            f.Show()
            Application.DoEvents()
            ' 990430 at both ends of the range finds just this sale.
            Assert.Empty(Search(f, "990430", "990430"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Row 0 is selected across all columns, so F11 exports this sale.
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            ' Both formats are on, so two files are expected; with preview off they are written
            ' without a preview window.
            Ctl(Of CheckBox)(f, "chkFormat_Packing").Checked = True
            Ctl(Of CheckBox)(f, "chkFormat_Invoice").Checked = True
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Contains("出力しました", WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents()))
        End Using
        ' File names use TOKSK_NM1 and the unpadded sales number; each workbook is checked for
        ' leftover ** text and for the detail's item name.
        For Each nm As String In New String() {"PACKING LIST(ZT Export Co_伝票No990430).xlsx", "INVOICE(ZT Export Co_伝票No990430).xlsx"}
            Dim xlsx As String = Path.Combine(m_dir, nm)
            Assert.True(File.Exists(xlsx), String.Join(", ", Directory.GetFiles(m_dir)))
            Dim cells As List(Of String)
            Using pkg As New ExcelPackage(New FileInfo(xlsx))
                ' Values are collected from every worksheet, so text on any sheet counts.
                cells = pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim)).ToList()
            End Using
            Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
            Assert.Contains(cells, Function(v) v.Contains("ZT Gadget"))
        Next
        Dim ds As New DataSet
        ' ExecuteAdapter is expected to return 0, and both flags are compared as trimmed text.
        Assert.Equal(0, CInt(FK01.gcnnMain.ExecuteAdapter("SELECT PACKLIST_FL, INVOICE_FL FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 990430", ds, "D11", New SqlParameter("@kai", C_KAI))))
        Assert.Equal("1", ds.Tables("D11").Rows(0)("PACKLIST_FL").ToString.Trim)
        Assert.Equal("1", ds.Tables("D11").Rows(0)("INVOICE_FL").ToString.Trim)
    End Sub

    <Fact>
    Public Sub DetailSettings_SearchByItemAndWriteIntoTheChosenFolder()
        AddSale()
        Dim outDir As String = Path.Combine(m_dir, "out")
        Directory.CreateDirectory(outDir)
        Using f As New FRM_DL43_001()
            f.Show()
            Application.DoEvents()
            ' The all-status option is set by hand because this test does not go through Search,
            ' which normally sets it.
            Ctl(Of RadioButton)(f, "rdoHakkoAll").Checked = True
            '詳細設定（モーダル）：商品 ZT43H・出力先フォルダを入れて OK（OK のあと検索し直す）
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 100}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' As in the DL42 test, Tag makes sure each window is handled once
                            ' while its queued action is still pending.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            Dim box As Form = frm
                            If TypeOf frm Is FRM_DL43_002 Then
                                ' Item code ZT43H matches the detail added by AddSale, so the
                                ' search that OK starts should still list the sale.
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Ctl(Of Ctl_GcCdBox)(box, "txtHinCd").Text = "ZT43H"
                                        Ctl(Of Ctl_GcColorText)(box, "txtOutDir").Text = outDir
                                        Invoke(box, "btnOk_Click", box, EventArgs.Empty)
                                    End Sub))
                            Else
                                msgs.Add(box.Text)
                                box.BeginInvoke(New Action(AddressOf box.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                ' Called after the timer starts, because the modal dialog blocks this call until
                ' OK runs.
                Invoke(f, "btnSyosai_Click", f, EventArgs.Empty)
            End Using
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Ctl(Of CheckBox)(f, "chkFormat_Packing").Checked = True
            ' Only PACKING LIST is requested, so only that file is checked, and it is looked for
            ' in outDir.
            Ctl(Of CheckBox)(f, "chkFormat_Invoice").Checked = False
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Contains("出力しました", WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents()))
        End Using
        Assert.True(File.Exists(Path.Combine(outDir, "PACKING LIST(ZT Export Co_伝票No990430).xlsx")), String.Join(", ", Directory.GetFiles(m_dir, "*", SearchOption.AllDirectories)))
    End Sub

    <Fact>
    Public Sub Search_TakesASalesNoRangeWhoseEndHasMoreDigits()
        AddSale()
        Using f As New FRM_DL43_001()
            f.Show()
            Application.DoEvents()
            ' Compared as plain strings, 1000000 would sort before 990430 and the range would look
            ' reversed. The test expects the range to be taken as still containing 990430, with no
            ' message.
            Assert.Empty(Search(f, "990430", "1000000"))
            Assert.Equal(1, Ctl(Of FpSpread)(f, "spdBody").ActiveSheet.RowCount)
        End Using
    End Sub

    <Fact>
    Public Sub Excel_TwelveDetailsOfThreeLines_GoOnTwoPages()
        AddSale()
        ' Together with the detail from AddSale this makes 12 details, one more than fits on a
        ' page, so a second page is needed; each added line amounts to 1 x 100 = 100.
        For i As Integer = 2 To 12  '品番・品名２を印字する３行明細は１ページ11件
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER) VALUES (@kai, 990430, @i, @i, '510', 'ZT43H', 'ZT Gadget', 1, 100, 100, 0)", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@i", i)))
        Next
        Using f As New FRM_DL43_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "990430", "990430"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Ctl(Of CheckBox)(f, "chkFormat_Packing").Checked = True
            Ctl(Of CheckBox)(f, "chkFormat_Invoice").Checked = False
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Contains("出力しました", WithMessages(f, Sub() Invoke(f, "SubF11Syori"), Sub(texts) Application.DoEvents()))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "PACKING LIST(ZT Export Co_伝票No990430).xlsx")))
            ' A cell reading exactly Page : 2 on any sheet shows that the second page was
            ' produced.
            Assert.Contains(pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim)), Function(v) v = "Page : 2")
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedSalesNoRange()
        Using f As New FRM_DL43_001()
            f.Show()
            Application.DoEvents()
            ' 990431 to 990430 ends below its start, so the search must refuse with this message;
            ' no data rows are needed.
            Assert.Contains("売上Noの範囲指定が不正です", Search(f, "990431", "990430"))
        End Using
    End Sub

End Class
