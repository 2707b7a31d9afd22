' Seeds one billing customer with sales and receipts over two closings and drives the
' billing-trend form. Search fills one grid sheet per billing customer, F10 prints through a
' preview into the template, F11 writes the grid to a workbook, and closing the form with an empty
' printer list must raise no message. Run is the shared driver: it starts a timer that handles
' dialogs, opens the form, enters the closing range and customer, searches, and then calls the
' test's own step while the form is still open. Each test then checks the collected messages, the
' preview count or the workbook written to m_dir.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 033 請求推移表（LU14）：締切日の範囲と請求先で検索すると、締日ごとの請求（売上・入金・今回請求額）が一覧に出ること、
''' 印刷（F10、プレビュー）でひな形 FkHb_ListFmtLU14_請求推移表.xlsx（setup/ から bin/ へ）に、エクセル（F11）で一覧のままブックに書かれること。
''' 画面は Main と同じく New BillingTrendForm で作って表示し、条件を入れて検索ボタン・F10 を押す（表示が要る：xvfb-run）。
''' プレビューは開いたところで Excel に書き出して閉じる。会社 0001 に請求先 ZTS01（2098/11 締の売上 50,000＋税、2098/12 締の売上 100,000＋税と
''' 入金 30,000）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU14Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU14", C_KAI, "ZT14", "ZTPC14", "請求推移表")
        FK01.gstrMyTmpDirNm = m_dir
        ' Templates are looked up beside the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU14Tests).Assembly.Location)
        ' TOKSK_RM '略ZTS01' is the name the search gives this customer's grid sheet.
        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_RM,SIME_TYPE,SIME_YMD1,KAISYU_CD1,OYA_FL,SIYO_KBN,GENKAKE_FL,JIGYOU_CD,CNTER",
            "ZTS01", "ZTS01", "得意先ZTS01", "略ZTS01", 0, 99, "0001", 1, 1, 1, "0001", 0)
        ' Each array holds a closing code, a slip date, a slip class, a document class, a data
        ' number, a pre-tax amount and a tax amount.
        For Each r As Object() In New Object()() {New Object() {"20981199", "20981110", "510", "5", 931401, 50000D, 5000D},
                                                  New Object() {"20981299", "20981210", "510", "5", 931402, 100000D, 10000D},
                                                  New Object() {"20981299", "20981215", "610", "6", 931403, -30000D, 0D}}
            ' The same movement is written to both tables: R11 keyed by slip date and R12 by
            ' closing code.
            For Each tbl As String In New String() {"R11_URINYUKN", "R12_SEIQ"}
                ' The tax value fills both ZEI and IKKATUZEI.
                Ins(tbl, If(tbl = "R12_SEIQ", "SEIQ_YMD", "DEN_YMD") & ",SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI,JIGYOU_CD",
                    If(tbl = "R12_SEIQ", r(0), r(1)), "ZTS01", "ZTS01", r(2), r(3), 1, r(4), r(5), r(6), r(6), "0001")
            Next
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' @p0 is always the company and pairs with KAISYA_CD, which is placed first in the column
        ' list.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                                                               String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTS01'",
                                              "DELETE FROM R12_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTS01'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTS01'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を開いて 2098/11～12 締の請求先 ZTS01 を検索し、PI_After を呼ぶ。開いたメッセージとプレビューの数を返す</summary>
    Private Function Run(ByVal PI_After As Action(Of BillingTrendForm), ByRef PO_Previews As Integer) As List(Of String)
        Dim msgs As New List(Of String)
        Dim previews As Integer = 0
        Using f As New BillingTrendForm()
            ' The timer starts before Show, so anything displayed from the first search onward is
            ' handled.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            Dim save As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                            ' A save dialog is answered with its Save button and is not recorded
                            ' as a message. Continue skips the close below.
                            If save IsNot Nothing AndAlso frm.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then
                                frm.BeginInvoke(New Action(AddressOf save.PerformClick))   '保存先は示されたまま（一時フォルダの帳票名）
                                Continue For
                            End If
                            If TypeOf frm Is FRM_COM01_Preview Then
                                ' Previews are counted, not recorded as messages, so a test can
                                ' expect no messages and still get one preview.
                                previews += 1
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                f.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate_From").Text = "20981101"
                Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate_To").Text = "20981231"
                Ctl(Of Control)(f, "txtSeqskCd").Text = "ZTS01"
                Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                Application.DoEvents()
                ' PI_After runs while the form and the timer are still alive, so dialogs that it
                ' opens are handled too.
                PI_After(f)
            End Using
        End Using
        ' The count is copied out only after the form has been disposed.
        PO_Previews = previews
        Return msgs
    End Function

    <Fact>
    Public Sub Search_ListsTheBillingOfEachClosingDate()
        Dim rows As New List(Of String)
        Dim n As Integer
        ' November has no previous billing, and 50000+5000 of sales gives 55000. December carries
        ' 55000-30000=25000 and adds 100000+10000, reaching 135000.
        Assert.Empty(Run(Sub(f)
                             '請求先ごとのシート（略名）
                             Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").Sheets.Cast(Of SheetView).Single(Function(s) s.SheetName = "略ZTS01")
                             For r As Integer = 0 To sh.RowCount - 1
                                 ' Eight cells are joined with "/", so the date's own slashes run
                                 ' straight into the amounts in the expected strings.
                                 rows.Add(String.Join("/", Enumerable.Range(0, 8).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                             Next
                         End Sub, n))
        '締日・前回請求・入金・繰越・売上・税・売上計・今回請求
        Assert.Equal(New String() {"2098/11/30/0/0/0/50,000/5,000/55,000/55,000",
                                   "2098/12/31/55,000/30,000/25,000/100,000/10,000/110,000/135,000"}, rows)
    End Sub

    <Fact>
    Public Sub F10_PrintsTheTrendInTheTemplate()
        Dim previews As Integer
        Assert.Empty(Run(Sub(f) f.btnF10.PerformClick(), previews))
        Assert.Equal(1, previews)
        Dim vals As New List(Of String)
        ' Single fails unless exactly one workbook was written to m_dir.
        Using pkg As New ExcelPackage(New FileInfo(Directory.GetFiles(m_dir, "*.xlsx").Single()))
            For Each ws As ExcelWorksheet In pkg.Workbook.Worksheets
                ' Cell Text rather than Value is read, so amounts appear with separators, like
                ' "135,000".
                vals.AddRange(ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim))
            Next
        End Using
        Assert.Contains("請求推移表", vals)
        Assert.Contains("ZTS01", vals)
        Assert.Contains("得意先ZTS01", vals)
        Assert.Contains("2098/12/31", vals)
        Assert.Contains("135,000", vals)                  '2098/12/31 締の今回請求額
        Assert.DoesNotContain(vals, Function(v) v.StartsWith("**"))
    End Sub

    <Fact>
    Public Sub F11_WritesTheTrendIntoABook()
        Dim previews As Integer
        '保存のあと開くブックは xdg-open に渡る
        Assert.Empty(Run(Sub(f) f.btnF11.PerformClick(), previews))
        Dim vals As New List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Directory.GetFiles(m_dir, "*.xlsx").Single()))
            For Each ws As ExcelWorksheet In pkg.Workbook.Worksheets
                vals.AddRange(ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim))
            Next
        End Using
        Assert.Contains("2098/12/31", vals)
        ' Both closings' billing amounts must be in the book.
        Assert.Contains("55,000", vals)
        Assert.Contains("135,000", vals)
    End Sub

    <Fact>
    Public Sub Close_WithNoPrinterListed_ShowsNoError()
        Dim n As Integer
        Assert.Empty(Run(Sub(f)
                             ' The printer list is emptied before closing; the test passes only if
                             ' no dialog then appears.
                             Ctl(Of Ctl_GcColorCombo)(f, "cboPrinter").Items.Clear()
                             f.Close()
                         End Sub, n))
    End Sub
End Class
