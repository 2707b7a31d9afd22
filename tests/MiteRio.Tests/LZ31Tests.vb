' Checks the stocktaking list screen: book stock up to the stocktaking date is built from the
' stock movement rows, and F10 fills the report template. Stock data is seeded per test through
' AddStock rather than in the constructor, so the refusal test runs without it; Cleanup removes
' the seeded rows, the ZT31 work-table rows and the ZT log rows. Search fills the date, warehouse
' and product boxes and calls the click handler directly, returning the non-empty messages. The
' printing tests then open the single workbook left in m_dir, and the seeded movements of +10 and
' −3 are expected to show a stock of 7.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 061 棚卸リスト（LZ31）：倉庫と棚卸日で集計（F1）すると、その日までの入出庫（R31_SOUKO_HIN）を足した帳簿在庫を商品ごとに出し、
''' 印刷（F10）で帳票のひな形 FkHb_ListFmtLZ31_棚卸リスト.xlsx（setup/ から bin/ へ）に流し込むこと。倉庫の無い集計は断ること。
''' 画面は New FRM_LZ31_001 で作って表示し、集計ボタン・F10 の処理を呼ぶ（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に倉庫 ZT3・在庫管理する商品 ZT31H と 2098/12 の入庫 10・出庫 3 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LZ31Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        ' The third argument "ZT31" is the TANID that Cleanup's WLZ31_TANALIST delete targets.
        MyBase.New("LZ31", C_KAI, "ZT31", "ZTPC31", "棚卸リスト")
        ' The preview's Excel output lands in m_dir, where the tests expect exactly one workbook.
        FK01.gstrMyTmpDirNm = m_dir
        ' The template is looked up beside the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LZ31Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Also empties the work table rows for TANID 'ZT31', so a later search does not see rows
        ' left by an earlier run.
        For Each s As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT31H'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT31H'",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZT3'",
                                              "DELETE FROM WLZ31_TANALIST WHERE TANID = 'ZT31'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' Seeds a warehouse, a stock-managed product (ZAIKO_YOUHI 1) and two movements: DEN_BNR_CD "1"
    ''' with +10 and "5" with −3, both dated before the stocktaking date that Search uses.
    ''' </summary>
    Private Shared Sub AddStock()
        For Each sql As String In New String() {
                "INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, CNTER) VALUES (@kai, 'ZT3', 'Ｚ棚卸倉庫', 'Ｚ棚卸倉庫', 0)",
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, TANKA_FL, ZAIKO_YOUHI, LOT_FL, SIYO_KBN, TUKA_CD, CNTER) VALUES (@kai, 'ZT31H', 'Ｚ棚卸品', 'Ｚ棚卸品', '個', 'P', 1, '0', 1, 'JPY', 0)",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, HIN_CD, SOUKO_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, INOUT_YMD, DEN_YMD, SUR, CNTER) VALUES (@kai, 'ZT31H', 'ZT3', '1', 990031, 1, '20981201', '20981201', 10, 0)",
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, HIN_CD, SOUKO_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, INOUT_YMD, DEN_YMD, SUR, CNTER) VALUES (@kai, 'ZT31H', 'ZT3', '5', 990032, 1, '20981205', '20981205', -3, 0)"}
            ' Any failing insert fails the test before the form is opened.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    ''' <summary>倉庫 PI_Souko・棚卸日 2098/12/31・商品 ZT31H で集計し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_Souko As String) As List(Of String)
        ' The stocktaking date is fixed and later than both seeded movements, so both are counted.
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtTanaYmd").Text = "20981231"
        Ctl(Of Ctl_GcCdBox)(PI_Form, "txtSoukoCd").Text = PI_Souko
        Ctl(Of Ctl_GcCdBox)(PI_Form, "txtHinCdFr").Text = "ZT31H"
        Ctl(Of Ctl_GcCdBox)(PI_Form, "txtHinCdTo").Text = "ZT31H"
        ' Calls btnSearch_Click by reflection instead of clicking a button. Empty strings are
        ' dropped from the returned messages, so an empty list means the search succeeded
        ' silently.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnSearch_Click", PI_Form, EventArgs.Empty), Sub(texts) Application.DoEvents()).
            Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
    End Function

    <Fact>
    Public Sub Search_ShowsTheBookStockOnTheDay_AndPrintFillsTheTemplate()
        AddStock()
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        Using f As New FRM_LZ31_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "ZT3"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Collects every cell of the grid in a single list, so the checks do not depend on the
            ' column layout.
            Dim cells As List(Of String) = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
            Assert.Contains("ZT31H", cells)
            Assert.Contains("7", cells)                 '10 入庫 - 3 出庫

            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            ' A timer polling every 200 ms handles the windows that SubF10Syori opens. Preview
            ' windows are exported to Excel and closed, and any other window is recorded as a
            ' message and closed.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main form, hidden forms and FRM_COM09_001.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' The timer has to be running before this call so that windows opened during it
                ' are handled.
                Invoke(f, "SubF10Syori")
            End Using
        End Using
        Assert.Empty(msgs)
        Assert.Single(previews)
        ' Single fails the test unless printing left exactly one workbook in m_dir.
        Dim xlsx As String = Directory.GetFiles(m_dir, "*.xlsx").Single()
        Dim cellsX As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(xlsx))
            ' Raw cell values are read here, not formatted text, and trimmed.
            cellsX = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
        End Using
        Assert.DoesNotContain(cellsX, Function(v) v.StartsWith("**"))
        Assert.Contains("ZT31H", cellsX)
        ' Matched as a substring, since the name may share a cell with other text.
        Assert.Contains(cellsX, Function(v) v.Contains("Ｚ棚卸品"))
        Assert.Contains("7", cellsX)
    End Sub

    ''' <summary>集計のあとで倉庫欄を書き換えて印刷しても、帳票の倉庫は集計した倉庫</summary>
    <Fact>
    Public Sub Print_ShowsTheSearchedWarehouse_NotTheEditedBox()
        AddStock()
        Using f As New FRM_LZ31_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "ZT3"))
            ' The warehouse box is changed after the search to a code that was never seeded.
            Ctl(Of Ctl_GcCdBox)(f, "txtSoukoCd").Text = "ZT9"
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            ' Printing must yield exactly one preview and no message.
            Assert.Equal({"(preview)"}, WithMessagesAndPreviews(f, Sub() Invoke(f, "SubF10Syori")))
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Directory.GetFiles(m_dir, "*.xlsx").Single()))
            Dim cellsX As List(Of String) = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
            ' The report must show the searched warehouse and not the edited one, so printing
            ' depends on the search result rather than the current box.
            Assert.Contains("ZT3", cellsX)
            Assert.DoesNotContain("ZT9", cellsX)
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesWithoutWarehouse()
        Using f As New FRM_LZ31_001()
            f.Show()
            Application.DoEvents()
            ' With an empty warehouse the search must raise this message; other messages may
            ' appear alongside it.
            Assert.Contains("倉庫を指定してください", Search(f, ""))
        End Using
    End Sub

End Class
