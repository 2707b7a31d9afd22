' Prints the overview report for company 0001 through F10 with preview on. One sale slip is seeded
' and the form is shown with a base date. A timer exports the preview to a workbook and closes it,
' recording any other visible window as a message. The workbook's cell texts are then searched for
' each label, and the text after it is checked.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 005 概況書（LU61）：印刷（F10、プレビュー）が基準日の売上を本日の売上・粗利として帳票に書くこと。
''' 画面は Main と同じく New FiscalPeriodForm で作って表示し、基準年月日を入れて F10 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 開いたプレビューから帳票を Excel に書き出し（FRM_COM01_Preview.ExcelOutDirect、一時フォルダの 概況書.xlsx）、その値を見る。
''' F11 エクセルはここでは試さない。
''' 会社 0001 に基準日 2026/12/15 の売上伝票（データNo 990061）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU61Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU61", C_KAI)
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU61Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D11_URI_HD", "D12_URI_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = 990061", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub F10_PrintsTheDaysSalesAndGrossProfit()
        ' Worked figures: sales ZEIOFF 12,345 minus cost GEN_ZEIOFF 10,000 gives gross profit
        ' 2,345.
        For Each sql As String In New String() {
                "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, KEIJO_FL, TOKSK_CD, JIGYOU_CD, CNTER) VALUES (@kai, 990061, 990061, '20261215', 1, 'ZT61', '0001', 0)",
                "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, ZEIOFF, GEN_ZEIOFF, CNTER) VALUES (@kai, 990061, 1, 1, 'ZT01', 12345, 10000, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        Using f As New FiscalPeriodForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikan").Text = "20261215"
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            'プレビューが開いたら Excel に書き出して閉じる
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The form under test, hidden forms and the progress form are skipped,
                            ' so each remaining visible window is treated as either the preview or
                            ' a message.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                ' Exported while the preview is still open, before its Close is
                                ' queued.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' BeginInvoke defers each Close until after the tick, and the ToList
                            ' copy keeps closing from changing the loop.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Invoke(f, "SubF10Syori")
            End Using
        End Using
        ' Checked after both forms are disposed, since the timer fills these lists during the F10
        ' call.
        Assert.Empty(msgs)
        Assert.Single(previews)
        Dim vals As List(Of String)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "概況書.xlsx")))
            ' Non-empty cells of every worksheet are flattened into one list, in the order the
            ' cells are enumerated.
            vals = pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) c.Text.Trim)).ToList()
        End Using
        '帳票は各値をその見出しの隣のセルに書く
        Dim valueOf = Function(lbl As String) vals(vals.IndexOf(lbl) + 1)
        ' If a label is missing, IndexOf returns -1 and the lookup reads the first collected text
        ' instead. The month and year expectations equal the day's, so no other sale of company
        ' 0001 may fall in that month or year.
        Assert.Equal("12345", valueOf("本日実績売上額"))
        Assert.Equal("2345", valueOf("本日実績粗利額"))
        Assert.Equal("12345", valueOf("当月実績売上額"))
        Assert.Equal("2345", valueOf("当月実績粗利額"))
        Assert.Equal("12345", valueOf("当年実績売上額"))
    End Sub
End Class
