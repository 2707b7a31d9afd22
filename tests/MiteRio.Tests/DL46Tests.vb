' Runs the overseas purchase-order screen against the database from start to finish. The
' constructor saves company 0001's DL46 operation settings and inserts an overseas supplier ZT46S,
' an unissued order header 994601 and its two detail lines. Each test opens the form, searches,
' presses F11 and reads the written workbook from m_dir with EPPlus; one test instead starts the
' form with startup arguments. Cleanup puts back the saved settings rows and deletes the inserted
' rows along with ZT% log and active-program rows. The FK01 collection keeps these tests from
' running in parallel with other tests that share the FK01 globals and database.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 117 海外文書(発注)（DL46）：未発行の海外発注を検索（F1）し、エクセル（F11）でひな形 FkHb_ListFmtDL46_海外文書(発注).xlsx から
''' 発注ごとのブック「PURCHASE ORDER(仕入先_発注No).xlsx」を作り、海外発行フラグ（D21_HTU_HD.DENHA_GAI_FL）を立てること。
''' 詳細設定で入れた直送先は運用設定（C15_UNYO）に残り、直送先の無い発注に印字されること。何も選ばないエクセルは断ること。発注入力からの即伝（起動引数 発注即伝 と発注データNo）は画面を出さずにその発注のブックを作り、発行済にして閉じること。画面は New FRM_DL46_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に海外の仕入先 ZT46S と 2 明細の発注 994601 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL46Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Used as both HDATA_NO and HTU_NO; it shows up in the expected book name and as the "PO
    ''' 994601" cell.
    ''' </summary>
    Private Const C_HDATA_NO As Integer = 994601
    ''' <summary>
    ''' When this is Nothing, Cleanup neither deletes nor reinserts any C15_UNYO rows.
    ''' </summary>
    Private m_unyo As DataTable                  '詳細設定の前の DL46 の運用設定（C15_UNYO）。Cleanup で戻す

    Public Sub New()
        MyBase.New("DL46", C_KAI, "ZT46", "ZTPC46", "海外文書(発注)")
        ' Output goes to the test's own directory, which is where the assertions open the book.
        FK01.gstrMyTmpDirNm = m_dir
        ' The template folder is set to the directory holding the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL46Tests).Assembly.Location)
        ' The snapshot is taken before any test changes settings, so the consignee saved by the
        ' detail-settings test can be undone.
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT * FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL46'", ds, "T", New SqlParameter("@kai", C_KAI))
        m_unyo = ds.Tables("T")
        ' GAIKOKU_FL 1 makes the supplier overseas; its name 'ZT Trading' becomes part of the
        ' book's file name.
        Sql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, ADR1, GAIKOKU_FL, CNTER) VALUES (@kai, 'ZT46S', 'ZT46S', 'ZT Trading', 'ZT Trading', '1 Harbor Rd', 1, 0)")
        ' DENHA_GAI_FL starts at 0, so the order counts as unissued for the search; the F11 tests
        ' expect it to end up at 1.
        Sql("INSERT INTO D21_HTU_HD (KAISYA_CD, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_CD, SIRSK_NM1, TAN_CD, DENHA_GAI_FL, CHG_YMD, CNTER) " &
            "VALUES (@kai, @no, @no, '20261210', 'ZT46S', 'ZT Trading', '9999', 0, GETDATE(), 0)", New SqlParameter("@no", C_HDATA_NO))
        ' Each row holds seq, item code, name, quantity, unit price and amount: 10 × 2.5 = 25 and
        ' 4 × 12 = 48, so the book total is 73.
        For Each m As Object() In New Object()() {New Object() {1, "ZT46H1", "Widget A", 10D, 2.5D, 25D}, New Object() {2, "ZT46H2", "Widget B", 4D, 12D, 48D}}
            Sql("INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANI_NM, GAI_TANKA, GAI_KIN, G_TANKA_FL, CNTER) " &
                "VALUES (@kai, @no, @seq, @seq, '310', @hin, @nm, @sur, 'pcs', @tanka, @kin, 0, 0)",
                New SqlParameter("@no", C_HDATA_NO), New SqlParameter("@seq", m(0)), New SqlParameter("@hin", m(1)), New SqlParameter("@nm", m(2)),
                New SqlParameter("@sur", m(3)), New SqlParameter("@tanka", m(4)), New SqlParameter("@kin", m(5)))
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        If m_unyo IsNot Nothing Then
            ' All DL46 rows are deleted first, so keys added during a test disappear before the
            ' saved rows are written back.
            FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL46'", 0, New SqlParameter("@kai", C_KAI))
            For Each r As DataRow In m_unyo.Rows
                ' Every column is written back, each bound by its ordinal as @c0, @c1 and so on,
                ' so column names never need quoting as parameter names.
                Dim cols As List(Of DataColumn) = m_unyo.Columns.Cast(Of DataColumn).ToList()
                FK01.gcnnMain.RunSql("INSERT INTO C15_UNYO (" & String.Join(",", cols.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                                     String.Join(",", cols.Select(Function(c) "@c" & c.Ordinal)) & ")", 0,
                                     cols.Select(Function(c) New SqlParameter("@c" & c.Ordinal, r(c))).ToArray)
            Next
        End If
        ' Only this test's order, supplier ZT46S and operator IDs starting with ZT are removed.
        For Each s As String In New String() {"DELETE FROM D22_HTU_BD WHERE KAISYA_CD = @kai AND HDATA_NO = " & C_HDATA_NO,
                                              "DELETE FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = " & C_HDATA_NO,
                                              "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT46S'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Results are not asserted, so a row that is already gone does not fail cleanup.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して仕入先 ZT46S の未発行の発注を検索する</summary>
    Private Shared Function OpenAndSearch() As FRM_DL46_001
        Dim f As New FRM_DL46_001()
        ' The form is shown and messages are pumped before the fields are filled, so its load
        ' handling has already run.
        f.Show()
        Application.DoEvents()
        Ctl(Of Control)(f, "txtSirskCd").Text = "ZT46S"
        ' Preview is switched off before searching.
        Ctl(Of CheckBox)(f, "chkPreview").Checked = False
        ' The search must raise no message at all.
        Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
        Return f
    End Function

    <Fact>
    Public Sub Search_F11_WritesThePurchaseOrderBookAndSetsTheIssuedFlag()
        Using f As FRM_DL46_001 = OpenAndSearch()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Only one unissued order exists for ZT46S, so the grid has exactly one row.
            Assert.Equal(1, sh.RowCount)
            sh.ClearSelection()
            ' Selects the whole first row; F11 acts only on selected rows, as the empty-selection
            ' test shows.
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            ' Exactly one message is expected: the output-complete notice.
            Assert.Equal(New String() {"出力しました"}, WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()).ToArray)
        End Using
        Dim cells As List(Of String)
        ' The book name is built from the supplier name and the order number.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "PURCHASE ORDER(ZT Trading_発注No" & C_HDATA_NO & ").xlsx")))
            ' Collects the trimmed text of every non-empty cell on the first sheet.
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
        End Using
        ' No cell text may begin with two asterisks.
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains("PO " & C_HDATA_NO, cells)
        Assert.Contains("ZT Trading", cells)
        Assert.Contains("Widget B", cells)
        Assert.Contains("48", cells)                       '2 明細目の金額
        Assert.Contains("73", cells)                       '合計金額
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DENHA_GAI_FL FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = " & C_HDATA_NO, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Output sets the overseas issued flag on the header.
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("DENHA_GAI_FL")))
    End Sub

    <Fact>
    Public Sub DetailSettings_ConsigneeIsSavedAndPrintedWhenTheOrderHasNone()
        Using f As FRM_DL46_001 = OpenAndSearch()
            ' The timer fires every 200 ms while the dialog is open, so this set keeps the same
            ' dialog from being filled twice.
            Dim handled As New HashSet(Of Form)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' ToList takes a copy of OpenForms before the loop, because closing a
                        ' dialog changes that collection.
                        For Each dlg As FRM_DL46_002 In Application.OpenForms.OfType(Of FRM_DL46_002).ToList()
                            If Not dlg.Visible OrElse handled.Contains(dlg) Then Continue For
                            handled.Add(dlg)
                            Dim box As FRM_DL46_002 = dlg
                            ' The edits are posted to the dialog's own message loop with
                            ' BeginInvoke instead of running inside the timer tick.
                            dlg.BeginInvoke(New Action(
                                Sub()
                                    Try
                                        ' txtNm1 and txtOutDir are read as non-public fields, and
                                        ' btnOk as a non-public property, through reflection.
                                        CType(box.GetType().GetField("txtNm1", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), TextBox).Text = "ZT Consignee"
                                        CType(box.GetType().GetField("txtOutDir", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), TextBox).Text = ""
                                        CType(box.GetType().GetProperty("btnOk", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box), Button).PerformClick()
                                    Finally
                                        If box.Visible Then box.Close()       '入れられなかったときも待ち続けない
                                    End Try
                                End Sub))
                        Next
                    End Sub
                t.Start()
                ' While this click runs, the timer is what fills in and confirms the
                ' detail-settings dialog.
                Ctl(Of Button)(f, "btnSyosai").PerformClick()        'OK のあと検索し直す
            End Using
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' After the re-search the same single order is listed.
            Assert.Equal(1, sh.RowCount)
            sh.ClearSelection()
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Assert.Equal(New String() {"出力しました"}, WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()).ToArray)
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "PURCHASE ORDER(ZT Trading_発注No" & C_HDATA_NO & ").xlsx")))
            ' The order has no consignee of its own, so the name saved in settings is the one
            ' printed.
            Assert.Contains("ZT Consignee", pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim))
        End Using
        Dim ds As New DataSet
        ' The key is spelled CONSIGNNEE_NM1 exactly as the program stores it.
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL46' AND UNYO_KEY = 'CONSIGNNEE_NM1'", ds, "T", New SqlParameter("@kai", C_KAI))
        ' The consignee remains saved in operation settings after the dialog closes.
        Assert.Equal("ZT Consignee", CStr(ds.Tables("T").Rows(0)("UNYO_VAL")).Trim)
    End Sub

    <Fact>
    Public Sub F11_TenLines_TheTenthOpensTheSecondPage()
        '品コード・品名２を印字する 3 行明細（既定）は 1 ページ 9 件（ひな形の明細欄 15～41 行目）。10 件目は次のページ（71 行目から）の明細欄の先頭に出ること
        For seq As Integer = 3 To 10
            Sql("INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, HIN_NM1, SUR, TANI_NM, GAI_TANKA, GAI_KIN, G_TANKA_FL, CNTER) " &
                "VALUES (@kai, @no, @seq, @seq, '310', 'ZT46H1', @nm, 1, 'pcs', 1, 1, 0, 0)",
                New SqlParameter("@no", C_HDATA_NO), New SqlParameter("@seq", seq), New SqlParameter("@nm", "Part " & seq))
        Next
        Using f As FRM_DL46_001 = OpenAndSearch()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            sh.ClearSelection()
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Assert.Equal(New String() {"出力しました"}, WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()).ToArray)
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "PURCHASE ORDER(ZT Trading_発注No" & C_HDATA_NO & ").xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Returns the row of the first cell whose trimmed text matches; First throws if no
            ' cell matches.
            Dim rowOf = Function(v As String) ws.Cells.First(Function(c) CStr(c.Text).Trim = v).Start.Row
            ' Part 9 is the ninth line and sits at 15 + 8 × 3 = 39, the last three-row slot of
            ' page one (rows 39–41).
            Assert.Equal(15 + 8 * 3, rowOf("Part 9"))
            ' Part 10 opens page two at row 70 + 15 = 85, so each page takes 70 rows.
            Assert.Equal(70 + 15, rowOf("Part 10"))
        End Using
    End Sub

    <Fact>
    Public Sub F11_WithNothingSelected_IsRefused()
        Using f As FRM_DL46_001 = OpenAndSearch()
            ' With no row selected, F11 must refuse with the selection message.
            Ctl(Of FpSpread)(f, "spdBody").ActiveSheet.ClearSelection()
            Assert.Contains("出力対象データが選択されていません　一覧から出力したいデータを選択してください", WithMessagesAndPreviews(f, Sub() f.btnF11.PerformClick()))
        End Using
        ' The refusal must leave no PURCHASE* file in the directory.
        Assert.Empty(Directory.GetFiles(m_dir, "PURCHASE*"))
    End Sub

    <Fact>
    Public Sub ImmediateIssue_StartedWithAnOrderNo_WritesThatOrdersBookAndClosesItself()
        ' The shared startup arguments are restored in Finally, so later tests see the original
        ' values.
        Dim saved As String() = FK01.gstrAddParam
        ' The form is constructed before the arguments are replaced, so the test depends on the
        ' arguments being read when the form is shown.
        Dim f As New FRM_DL46_001()
        Try
            '発注入力からの即伝：追加の起動引数は呼出元の窓ハンドル・「発注即伝」・発注データNo。画面は出さずに検索・エクセル（F11）をして閉じる
            FK01.gstrAddParam = New String() {"FkHb_DL46.exe", "0", "発注即伝", CStr(C_HDATA_NO)}
            Assert.Empty(WithMessagesAndPreviews(f, Sub()
                                    f.Show()
                                    Application.DoEvents()
                                End Sub))
            ' The form has to be either disposed or hidden after the immediate issue finishes.
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        Finally
            FK01.gstrAddParam = saved
            f.Dispose()
        End Try
        Dim book As String = Path.Combine(m_dir, "PURCHASE ORDER(ZT Trading_発注No" & C_HDATA_NO & ").xlsx")
        ' The book has to exist even though no button was pressed.
        Assert.True(File.Exists(book), "no book written")
        Using pkg As New ExcelPackage(New FileInfo(book))
            Dim cells As List(Of String) = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
            Assert.Contains("PO " & C_HDATA_NO, cells)
            Assert.Contains("Widget B", cells)
            Assert.Contains("73", cells)                   '合計金額
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DENHA_GAI_FL FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND HDATA_NO = " & C_HDATA_NO, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Immediate issue marks the order as issued, just as F11 does.
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("DENHA_GAI_FL")))
    End Sub

End Class
