' Tests the accounts-receivable balance list (LU30) in shared company 0001 using customers ZTL01
' and ZTL02. The constructor seeds for each customer an opening balance, a December sale (510) and
' a December payment (610), with ZTL02's amounts doubled. The test starts a timer before showing
' FRM_LU30_001; the timer exports each preview to Excel and counts it, and records and closes
' other forms. It then searches December for ZTL01–ZTL02, presses F10 and checks the exported
' sheet. Cleanup deletes the ZTL% rows and ZT% log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 128 売掛残高一覧表（LU30）：集計（検索ボタン）した請求先ごとの残高を印刷（F10、プレビュー）すると、ひな形
''' FkHb_ListFmtLU30_売掛残高一覧表.xlsx の売掛残高一覧表に 1 行ずつ並び、条件が書かれること（ひな形・マークが無いとメッセージが出る）。
''' 画面は Main と同じく New FRM_LU30_001 で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に得意先 ZTL01・ZTL02（期首残・12 月の売上 510 と入金 610）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU30Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU30", C_KAI, "ZT30", "ZTPC30", "売掛残高一覧表")
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU30Tests).Assembly.Location)
        ' DATA_NO counter; it is incremented after every R11 row, so the four rows get 930001 to
        ' 930004.
        Dim no As Integer = 930001
        For Each cd As String In New String() {"ZTL01", "ZTL02"}
            Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_RM,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,JIGYOU_CD,CNTER",
                cd, cd, "得意先" & cd, "略" & cd, 0, 99, 1, 1, "0001", 0)
            ' Only ZTL01 has an opening balance (50,000); ZTL02 starts at 0.
            Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,CNTER", cd, "20260331", If(cd = "ZTL01", 50000D, 0D), 0)
            ' Each pair is DENKU_CD, DEN_BNR_CD, amount before tax and tax. The payment is
            ' negative and carries no tax.
            For Each r As Object() In New Object()() {New Object() {"510", "5", 100000D, 10000D}, New Object() {"610", "6", -30000D, 0D}}
                ' The multiplier gives ZTL02 a sale of 200,000 + 20,000 and a payment of -60,000;
                ' ZTL01 gets 100,000 + 10,000 and -30,000.
                Ins("R11_URINYUKN", "DEN_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI,JIGYOU_CD",
                    "20261210", cd, cd, r(0), r(1), 1, no, CDec(r(2)) * If(cd = "ZTL01", 1, 2), CDec(r(3)) * If(cd = "ZTL01", 1, 2), CDec(r(3)) * If(cd = "ZTL01", 1, 2), "0001")
                no += 1
            Next
        Next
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

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"R11_URINYUKN", "M63_SEQSK_ZAN"}
            ' R11 and M63 rows are deleted by SEQSK_CD LIKE 'ZTL%', then the customers by
            ' TOKSK_CD, so other customers of company 0001 are untouched.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZTL%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZTL%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub F10_PrintsBalancesInTemplate()
        Dim msgs As New List(Of String)
        Dim previews As Integer = 0
        Using f As New FRM_LU30_001()
            ' The timer starts before the form is shown, so any dialog raised by loading,
            ' searching or printing is handled.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                ' Each preview is counted, and exactly one is expected for the
                                ' whole run.
                                previews += 1
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' The close is queued so that it does not run while OpenForms is being
                            ' iterated.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                f.Show()
                Application.DoEvents()
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20261201"
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20261231"
                Ctl(Of Control)(f, "txtSeqskCdFr").Text = "ZTL01"
                Ctl(Of Control)(f, "txtSeqskCdTo").Text = "ZTL02"
                Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                ' The search itself must have raised no message before printing starts.
                Assert.Empty(msgs)
                f.btnF10.PerformClick()
            End Using
        End Using
        ' This checks again after F10, covering messages raised during printing.
        Assert.Empty(msgs)
        Assert.Equal(1, previews)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "売掛残高一覧表.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Every non-empty cell's displayed, trimmed text is collected, so the checks ignore
            ' cell positions.
            Dim vals As List(Of String) = ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
            Assert.Contains("ZTL01", vals)
            Assert.Contains("略ZTL02", vals)
            ' The text is the formatted display value, hence the thousands separator.
            Assert.Contains("50,000", vals)          'ZTL01 の開始残高
            Assert.Contains(vals, Function(v) v.Contains("2026/12/01"))     '条件（期間）
            Assert.DoesNotContain(vals, Function(v) v.StartsWith("**"))
        End Using
    End Sub

End Class
