' Tests quote issuing. The constructor seeds a customer and one unissued two-line quote. The test
' searches, selects only that quote in the list and presses F10. A timer exports the preview to
' Excel, so the workbook in m_dir can be checked along with the issued flag. The global temp and
' template folders are repointed to m_dir and the assembly folder before the form is built.
' Cleanup removes the quote lines before the header, then the customer and the tester-id logs.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 026 見積書（DL01）：未発行の見積を検索し、発行（F10）で帳票のひな形 FkHb_ListFmtDL01_見積書.xlsx（setup/ から bin/ へ）に
''' 見積書を流し込み、発行フラグ（DEN_FL）を立てること（伝票の帳票の代表）。画面は Main と同じく New FRM_DL01_001 で作って表示し、
''' 検索ボタンを押し、一覧でこの見積を選んで発行ボタンを押す（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（伝区 C10、課税 A2）が前提。会社 0001・担当者 9999 で、
''' 得意先 ZT26C と2明細の見積 992601 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL01Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Used as both MDATA_NO and MIT_NO; the list row is found by it and Cleanup deletes by it.
    ''' </summary>
    Private Const C_MDATA_NO As Integer = 992601

    Public Sub New()
        MyBase.New("DL01", C_KAI, "ZT26", "ZTPC26", "見積書")
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL01Tests).Assembly.Location)

        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, KEISYO_NM, MIT_PRN_FL, GAIKOKU_FL, CNTER) VALUES (@kai, 'ZT26C', 'ZT26C', 'Ｚ見積先', 'Ｚ見積先', '御中', 1, 0, 0)")
        ' Header totals match the lines: 10,000 + 6,000 = 16,000 before tax, plus 1,600 tax, gives
        ' TOTAL_KIN 17,600. DEN_FL 0 leaves it unissued, so the search lists it.
        Sql("INSERT INTO D01_MIT_HD (KAISYA_CD, MDATA_NO, MIT_NO, TOKSK_CD, DEN_YMD, TAN_CD, KENMEI, TOKSK_NM1, DEN_FL, MIT_STATE, TAX_PROC_FL, LINE_CNT, TOTAL_KIN, CNTER, INPMAN, CHG_YMD) " &
            "VALUES (@kai, @no, @no, 'ZT26C', '20981214', '9999', 'Ｚ件名', 'Ｚ見積先', 0, 1, 1, 2, 17600, 0, '9999', GETDATE())", New SqlParameter("@no", C_MDATA_NO))
        ' Each tuple holds line number, item code, name, quantity, unit price and amount: 100 ×
        ' 100 = 10,000 and 30 × 200 = 6,000.
        For Each m As Object() In New Object()() {New Object() {1, "ZT26H1", "Ｚ商品１", 100D, 100D, 10000D}, New Object() {2, "ZT26H2", "Ｚ商品２", 30D, 200D, 6000D}}
            ' Tax is a tenth of each amount, in line with ZEIRIT 10: 1,000 and 600, together the
            ' 1,600 on the header.
            Sql("INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, KAZEI_CD, ZEIRIT, SUR, TANI_NM, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, TANKA_FL, CNTER) " &
                "VALUES (@kai, @no, @seq, @seq, 'C10', @hin, @nm, 'A2', 10, @sur, '個', @tanka, @kin, @kin, @zei, @zei, 'P', 0)",
                New SqlParameter("@no", C_MDATA_NO), New SqlParameter("@seq", m(0)), New SqlParameter("@hin", m(1)), New SqlParameter("@nm", m(2)),
                New SqlParameter("@sur", m(3)), New SqlParameter("@tanka", m(4)), New SqlParameter("@kin", m(5)), New SqlParameter("@zei", CDec(m(5)) / 10))
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        ' MDATA_NO is concatenated as an integer constant. Lines are deleted before the header.
        For Each s As String In New String() {"DELETE FROM D02_MIT_BD WHERE KAISYA_CD = @kai AND MDATA_NO = " & C_MDATA_NO,
                                              "DELETE FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND MDATA_NO = " & C_MDATA_NO,
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT26C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Issue_FillsTheTemplateWithTheQuoteItsLinesAndTotals()
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        Using f As New FRM_DL01_001()
            f.Show()
            Application.DoEvents()
            ' Only one print checkbox is on and preview is enabled, which is why exactly one
            ' preview is asserted below.
            Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = True
            Ctl(Of CheckBox)(f, "chkInsatuOn_Hikae").Checked = False
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                ' Message windows keep their text in a private msgbox_text field;
                                ' windows without that field are recorded by caption.
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                '一覧からこの見積の行だけを選ぶ
                Dim sh As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spdBody").ActiveSheet
                ' Single fails the test if the search does not list the quote or lists it twice;
                ' column 1 holds the quote number.
                Dim row As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(r) sh.Cells(r, 1).Text.Trim = CStr(C_MDATA_NO))
                sh.ClearSelection()
                ' One whole row is selected, so F10 issues only this quote.
                sh.AddSelection(row, 0, 1, sh.ColumnCount)
                f.btnF10.PerformClick()
            End Using
        End Using

        Assert.Empty(msgs)
        Assert.Single(previews)
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "見積書.xlsx")))
            ' Trimmed values of the non-empty cells on the first worksheet; numbers appear
            ' unformatted, so 16,000 is matched as 16000.
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
        End Using
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains(CStr(C_MDATA_NO), cells)           '見積No
        Assert.Contains("Ｚ件名", cells)
        Assert.Contains("Ｚ商品１", cells)                  '明細2行
        Assert.Contains("Ｚ商品２", cells)
        Assert.Contains("6000", cells)
        Assert.Contains("16000", cells)                    '合計金額１（税抜）
        Assert.Contains("1600", cells)                     '合計金額２（消費税）
        Assert.Contains("17600", cells)                    '合計金額３・表紙合計金額

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DEN_FL FROM D01_MIT_HD WHERE KAISYA_CD = @kai AND MDATA_NO = " & C_MDATA_NO, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Issuing must raise DEN_FL from the seeded 0 to 1.
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("DEN_FL")))
    End Sub

End Class
