' Exercises the accounts-payable ledger for supplier ZTP34 in the shared company 0001 through
' search, F10 preview and F11 Excel output. The constructor seeds the supplier master, an opening
' balance, one purchase slip, one payment slip and the matching R21_SIRSHA rows. Cleanup deletes
' only those rows by data number or code, plus operation-log and active-program rows whose TANID
' starts with ZT. Every test goes through Run, which opens the form, enters the December 2098
' period and supplier, searches, then hands the form to a per-test action while a timer answers
' the dialogs, previews and save boxes that appear. Written workbooks land in m_dir, where the
' tests open them with EPPlus.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 041 未払金元帳（LS34）：期間と仕入先で集計すると、支払先の仕入・支払の明細と残高が一覧に出ること、印刷（F10、プレビュー）で
''' ひな形 FkHb_ListFmtLS34_未払金元帳.xlsx（setup/ から bin/ へ）に、エクセル（F11）で一覧のまま 未払金元帳.xlsx に書かれること。画面は Main と同じく New FRM_LS34_001 で作って表示し、
''' 期間・仕入先を入れて集計ボタン・F10 を押す（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に仕入先 ZTP34、2098/12/05 の仕入 993401（未払金の伝区 114、20,000＋税 2,000）と 12/20 の支払 993402（伝区 310、未払金 5,000）、開始時の未払残高 1,000 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS34Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS34", C_KAI, "ZT34", "ZTPC34", "未払金元帳")
        FK01.gstrMyTmpDirNm = m_dir
        ' Template workbooks are read from the directory that holds the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LS34Tests).Assembly.Location)
        Ins("M42_SIRSK", "SIRSK_CD,SIHSK_CD,SIRSK_NM1,SIRSK_RM,SIME_YMD1,OYA_FL,SIYO_KBN,GENKAKE_FL,TUKA_CD,CNTER,TRK_YMD,MNT_YMD",
            "ZTP34", "ZTP34", "仕入先ZTP34", "略ZTP34", 99, 1, 1, 1, "JPY", 0, Date.Now, Date.Now)
        ' Opening unpaid balance of 1,000; it is the amount the search test expects on the 【繰越】
        ' row.
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_MAZN_YMD,ST_MIZN_KIN,CNTER", "ZTP34", "20260331", 1000D, 0)
        Ins("D31_SIR_HD", "DATA_NO,DEN_NO,DEN_YMD,SIRSK_CD,SIHSK_CD,SIME_YMD,KEIJO_FL,GENKAKE_FL,TAX_PROC_FL,TUKA_CD,CNTER,CHG_YMD,TRK_YMD,MNT_YMD",
            993401, 993401, "20981205", "ZTP34", "ZTP34", "20981299", 1, 1, 1, "JPY", 0, Date.Now, Date.Now, Date.Now)
        ' One detail line: 2 × 10,000 gives the 20,000 amount the grid shows in column 9.
        Ins("D32_SIR_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_NM1,SUR,TANKA,KIN,ZEIOFF,ZEI,IKKATUZEI,ZEIRIT,CNTER,CHG_YMD,TRK_YMD,MNT_YMD",
            993401, 1, 1, "114", "部材", 2, 10000D, 20000D, 20000D, 2000D, 2000D, 10, 0, Date.Now, Date.Now, Date.Now)
        Ins("D81_SHA_HD", "DATA_NO,DEN_NO,DEN_YMD,SIRSK_CD,SIHSK_CD,SIME_YMD,TOTAL_KIN,CNTER,CHG_YMD,TRK_YMD,MNT_YMD",
            993402, 993402, "20981220", "ZTP34", "ZTP34", "20981299", 5000D, 0, Date.Now, Date.Now, Date.Now)
        ' The payment line's 5,000 is what the search test reads in column 10 of the payment row.
        Ins("D82_SHA_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,MIHA_KIN,CNTER,CHG_YMD,TRK_YMD,MNT_YMD",
            993402, 1, 1, "310", 5000D, 5000D, 0, Date.Now, Date.Now, Date.Now)
        ' Each array holds date, DENKU_CD, DEN_BNR_CD, DATA_NO, ZEIOFF and tax. The tax goes into
        ' both ZEI and IKKATUZEI, and the payment is stored as a negative ZEIOFF.
        For Each r As Object() In New Object()() {New Object() {"20981205", "114", "1", 993401, 20000D, 2000D}, New Object() {"20981220", "310", "3", 993402, -5000D, 0D}}
            Ins("R21_SIRSHA", "DEN_YMD,SIRSK_CD,SIHSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI",
                r(0), "ZTP34", "ZTP34", r(1), r(2), 1, r(3), r(4), r(5), r(5))
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                                                               String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    ''' <summary>
    ''' Detail rows are removed before their headers. RunSql results are not checked, so a row that
    ''' was never inserted does not fail the cleanup.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D32_SIR_BD WHERE KAISYA_CD = @kai AND DATA_NO = 993401",
                                              "DELETE FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND DATA_NO = 993401",
                                              "DELETE FROM D82_SHA_BD WHERE KAISYA_CD = @kai AND DATA_NO = 993402",
                                              "DELETE FROM D81_SHA_HD WHERE KAISYA_CD = @kai AND DATA_NO = 993402",
                                              "DELETE FROM R21_SIRSHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTP34'",
                                              "DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTP34'",
                                              "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZTP34'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を開いて 2098/12 の仕入先 ZTP34 を集計し、PI_After を呼ぶ。開いたメッセージとプレビューの数を返す</summary>
    Private Function Run(ByVal PI_After As Action(Of FRM_LS34_001), ByRef PO_Previews As Integer) As List(Of String)
        Dim msgs As New List(Of String)
        Dim previews As Integer = 0
        Using f As New FRM_LS34_001()
            ' A Windows Forms timer ticks on the UI thread whenever messages are pumped, including
            ' inside the modal loops of preview, message and save dialogs, so it can answer them
            ' while PerformClick has not yet returned.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' Copies OpenForms first, so forms that open or close while the loop runs
                        ' cannot change the collection being enumerated.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the form under test, hidden forms and FRM_COM09_001, which are
                            ' all left open.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            Dim save As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                            ' A common file dialog with a Save button is confirmed through
                            ' BeginInvoke, so the click runs after this tick handler returns.
                            If save IsNot Nothing AndAlso frm.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then
                                frm.BeginInvoke(New Action(AddressOf save.PerformClick))   '保存先は示されたまま（一時フォルダの帳票名）
                                Continue For
                            End If
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews += 1
                                ' Each preview is counted and exported straight to Excel before it
                                ' is closed, which is how the F10 tests get a workbook to read.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                ' Other forms are recorded as messages. The private msgbox_text
                                ' field supplies the text when the form has one; otherwise the
                                ' window title is used.
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Closing is also posted, so every handled form closes once the
                            ' current tick finishes.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                f.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20981201"
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20981231"
                Ctl(Of Control)(f, "txtSihskCdFr").Text = "ZTP34"
                Ctl(Of Control)(f, "txtSihskCdTo").Text = "ZTP34"
                ' Preview is ticked so that F10 leads to a preview form the timer can export.
                Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                Application.DoEvents()
                ' The action runs while the form and timer are still alive. Both are disposed once
                ' it returns, and only after that is the preview count handed back.
                PI_After(f)
            End Using
        End Using
        PO_Previews = previews
        Return msgs
    End Function

    <Fact>
    Public Sub Search_ListsThePurchasesPaymentsAndBalance()
        Dim rows As New List(Of String())
        Dim n As Integer
        Assert.Empty(Run(Sub(f)
                             '支払先ごとのシート（略名）
                             Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").Sheets.Cast(Of SheetView).Single(Function(s) s.SheetName = "略ZTP34")
                             For r As Integer = 0 To sh.RowCount - 1
                                 rows.Add(Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(r, c).Text.Trim).ToArray)
                             Next
                         End Sub, n))
        '繰越（開始残高）、仕入伝票の明細と伝票計（残高 1,000 + 20,000）、支払伝票の明細（支払額）
        Assert.Equal("1,000", rows.Single(Function(r) r(2) = "【繰越】")(11))
        ' This is the row for purchase slip 993401. Column 1 is the slip type with its DENKU_CD,
        ' column 2 the item and column 9 the amount.
        Dim sir As String() = rows.Single(Function(r) r(0) = "993401")
        Assert.Equal(New String() {"仕入114", "部材", "20,000"}, New String() {sir(1), sir(2), sir(9)})
        ' The slip-total balance of 21,000 is the opening 1,000 plus the 20,000 line amount; the
        ' 2,000 tax is not part of it.
        Assert.Equal("21,000", rows.Single(Function(r) r(2).Contains("仕入伝票 (993401)計"))(11))
        Dim sha As String() = rows.Single(Function(r) r(0) = "993402")
        Assert.Equal(New String() {"支払310", "5,000"}, New String() {sha(1), sha(10)})
    End Sub

    <Fact>
    Public Sub F10_PrintsTheLedgerInTheTemplate()
        Dim previews As Integer
        Assert.Empty(Run(Sub(f) f.btnF10.PerformClick(), previews))
        ' Exactly one preview must have opened, so Single should find exactly one xlsx in m_dir.
        Assert.Equal(1, previews)
        Dim vals As New List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Directory.GetFiles(m_dir, "*.xlsx").Single()))
            For Each ws As ExcelWorksheet In pkg.Workbook.Worksheets
                ' Collects the trimmed display text of every non-empty cell on every sheet, so the
                ' checks below do not depend on cell positions.
                vals.AddRange(ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim))
            Next
        End Using
        Assert.Contains("未払金元帳_消込なし", vals)
        Assert.Contains("仕入先ZTP34", vals)
        Assert.Contains("993401", vals)
        Assert.Contains("21,000", vals)                   '仕入伝票計の未払残高
        Assert.Contains("5,000", vals)                    '支払額
        Assert.Contains(vals, Function(v) v.StartsWith("期間: 2098/12/01～2098/12/31 支払先: ZTP34"))    '条件
        ' No cell text may begin with two asterisks.
        Assert.DoesNotContain(vals, Function(v) v.StartsWith("**"))
    End Sub

    <Fact>
    Public Sub F11_WritesTheLedgerIntoABook()
        Dim previews As Integer
        '保存のあと開くブックは xdg-open に渡る
        Assert.Empty(Run(Sub(f) f.btnF11.PerformClick(), previews))
        Dim vals As New List(Of String)
        ' F11 opens no preview, so the workbook is read from its fixed name in m_dir, where the
        ' save dialog left it.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "未払金元帳.xlsx")))
            For Each ws As ExcelWorksheet In pkg.Workbook.Worksheets
                vals.AddRange(ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim))
            Next
        End Using
        Assert.Contains("993401", vals)
        Assert.Contains("21,000", vals)
        Assert.Contains(vals, Function(v) v.Contains("支払先: ZTP34"))
    End Sub

    ''' <summary>エクセル（F11）の条件に税表示も書かれること</summary>
    <Fact>
    Public Sub F11_WritesTheTaxDisplayWithTheConditions()
        Dim previews As Integer
        Assert.Empty(Run(Sub(f) f.btnF11.PerformClick(), previews))
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "未払金元帳.xlsx")))
            ' Passes when any non-empty cell on any sheet contains the tax-display label.
            Assert.Contains(pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing)), Function(c) c.Text.Contains("税表示: "))
        End Using
    End Sub

    ''' <summary>集計のあと仕入先別出力に切り替えて印刷（F10）しても、集計したとおり支払先別の繰越行が出ること</summary>
    <Fact>
    Public Sub F10_AfterTickingSupplierOutput_PrintsTheLedgerAsSearched()
        Dim previews As Integer
        Assert.Empty(Run(Sub(f)
                             ' The supplier-output box is ticked only after the search, so the
                             ' printed ledger must still follow the searched layout, including its
                             ' 【繰越】 row.
                             Ctl(Of CheckBox)(f, "chkSirsk_Out").Checked = True
                             f.btnF10.PerformClick()
                         End Sub, previews))
        Using pkg As New ExcelPackage(New FileInfo(Directory.GetFiles(m_dir, "*.xlsx").Single()))
            Assert.Contains(pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing)), Function(c) c.Text.Trim = "【繰越】")
        End Using
    End Sub

End Class
