' Seeds one customer with two sales slips and one receipt in the same month. It then opens the
' daily sales-and-receipt form, aggregates, prints, and reads the exported workbook back to check
' the day rows, the totals and the printed condition. The constructor writes every row through
' Sql, which binds the company parameter itself. Cleanup removes those rows together with this
' program's work table and log rows. While the buttons run, a timer polls the open forms so that
' the preview and any message box can be recorded and closed.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 072 売上入金日計表（LU08）：集計した日計を印刷（F10）で帳票のひな形 FkHb_ListFmtLU08_売上入金日計表.xlsx（setup/ から bin/ へ）に
''' 流し込むこと（一覧表の帳票の代表）。画面は Main と同じく New FRM_LU08_001 で作って表示し、伝票日付・得意先を入れて集計ボタン、
''' 印刷ボタンを押す（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（伝区 510・610）が前提。会社 0001・担当者 9999 で、
''' 得意先 ZT08C と 2098年12月の売上2件・入金1件を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU08Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU08", C_KAI, "ZT08", "ZTPC08", "売上入金日計表")
        ' The program's temporary folder becomes the test folder m_dir, which is where the
        ' workbook is read from after printing.
        FK01.gstrMyTmpDirNm = m_dir
        ' Report templates are looked up in the folder of the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU08Tests).Assembly.Location)

        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, CNTER) VALUES (@kai, 'ZT08C', 'ZT08C', 'Ｚ日計先', 'Ｚ日計先', 0)")
        ' Each array holds a data number, a slip date, a pre-tax amount and a tax amount. The
        ' number serves as both DATA_NO and DEN_NO, so cleanup can find the header and the detail
        ' by it.
        For Each u As Object() In New Object()() {New Object() {990801, "20981201", 15000D, 1500D}, New Object() {990802, "20981203", 22000D, 2200D}}
            Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, KEIJO_FL, GENKAKE_FL, TAX_PROC_FL, CNTER) VALUES (@kai, @no, @ymd, @no, 'ZT08C', 'ZT08C', 1, 1, 1, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@ymd", u(1)))
            ' Each slip has one detail line of class 510 with the same amount in KIN and ZEIOFF.
            ' Each day's sales total is therefore amount plus tax: 15000+1500=16500 on the 1st and
            ' 22000+2200=24200 on the 3rd.
            Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI, IKKATUZEI, ZEIRIT, CNTER) VALUES (@kai, @no, 1, 1, '510', @kin, @kin, @zei, @zei, 10, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@kin", u(2)), New SqlParameter("@zei", u(3)))
        Next
        ' The receipt is for 16500, the same figure as the 1st's sales total, so one asserted
        ' value covers both.
        Sql("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, NYUDEN_SYU_FL, CNTER) VALUES (@kai, 990803, '20981203', '990803', 'ZT08C', 'ZT08C', 0, 0)")
        ' The receipt detail uses class 610, the receipt counterpart of the 510 sales lines.
        Sql("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, CNTER) VALUES (@kai, 990803, 1, 1, '610', 16500, 0)")
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    ''' <summary>
    ''' Details are deleted before their headers and the customer last. Results are not checked, so
    ''' cleanup goes on even when setup stopped part way.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        Dim kai As New SqlParameter("@kai", C_KAI)
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO IN (990801, 990802)",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO IN (990801, 990802)",
                                              "DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO = 990803",
                                              "DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND DATA_NO = 990803",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT08C'",
                                              "DELETE FROM WLU08_URI_NIKKEI WHERE KAISYA_CD = @kai AND TANID = 'ZT08'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Print_FillsTheTemplateWithTheDaysTotalsAndConditions()
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        ' The form is disposed at End Using, after both clicks have returned.
        Using f As New FRM_LU08_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_F").Text = "20981201"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_T").Text = "20981231"
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd_Fr").Text = "ZT08C"
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd_To").Text = "ZT08C"
            ' A WinForms timer ticks on the UI thread. It can fire during PerformClick only
            ' because a modal preview or message box runs its own message loop.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The main form, hidden forms and FRM_COM09_001 are skipped, so only
                            ' the dialogs opened by the clicks are handled.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                ' The preview is exported straight to Excel before it is closed,
                                ' which produces the workbook read below.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                ' A form with a private msgbox_text field is recorded by that
                                ' text; any other form is recorded by its title.
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Close is posted rather than called, so the form closes after the
                            ' tick handler returns.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' Aggregation runs first because F10 prints the totals it produces.
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                f.btnF10.PerformClick()
            End Using
        End Using

        ' Any recorded message fails the test, and exactly one preview must have opened.
        Assert.Empty(msgs)
        Assert.Single(previews)
        Dim cells As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "売上入金日計表.xlsx")))
            ' Every non-empty cell of the first sheet is collected as trimmed text, so the checks
            ' below do not depend on template positions.
            cells = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim).ToList()
        End Using
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        Assert.Contains("12/01", cells)                    '日付の行
        Assert.Contains("12/03", cells)
        Assert.Contains("16500", cells)                    '売上合計 12/01・入金合計 12/03
        Assert.Contains("24200", cells)                    '売上合計 12/03
        ' Total of the two days' sales: 16500+24200=40700.
        Assert.Contains("40700", cells)                    '売上合計の合計行
        Assert.Contains(cells, Function(v) v.Contains("2098/12/01～2098/12/31"))    '条件
    End Sub

End Class
