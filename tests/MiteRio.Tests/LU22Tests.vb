' Tests the balance confirmation print (LU22) for customer ZB22 in shared company 0001. The
' constructor points the temp and template directories at the test folders and seeds the customer,
' its opening balances and two tax-included sales, one in November and one in December. Print
' fills the dates and customer range, ticks preview and calls SubF10Syori by name. A 200 ms timer
' meanwhile exports any preview to Excel and records and closes other dialogs. The tests read the
' exported workbook, or check that no workbook exists when the range is reversed.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 088 残高確認書（LU22）：請求先 ZB22 の 2026/11/30 時点の残高確認書を印刷（F10、プレビュー）すると、期首残 50,000 に
''' 11 月の売上 30,000（税込）を足した残高 80,000 を書く（12 月の売上は入らない）。得意先の範囲が逆なら印刷しない。
''' 画面は Main と同じく New BalanceConfirmForm で作って表示する（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 帳票のひな形は bin/ の FkHb_ListFmtLU22_残高確認書.xlsx（setup/ から）。会社 0001 に請求先 ZB22 とその残高・売上入金の行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU22Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' The company is shared, so Cleanup deletes only ZB22 rows and log rows with a ZT TANID.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU22", C_KAI, "ZT22", "ZTPC22", "残高確認書")
        FK01.gstrMyTmpDirNm = m_dir
        ' The template directory is the test assembly's folder, where the LU22 template workbook
        ' is expected.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU22Tests).Assembly.Location)
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD,TOKSK_SYUBETU,SIYO_KBN,OYA_FL,CNTER", "ZB22", "Ｚ請求先", "Ｚ請求", "ZB22", 0, 1, 1, 0)
        ' Both the sales and billing openings are 50,000 as of 2026/09/30, the base of the 80,000
        ' expected.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,ST_SEZN_YMD,ST_SEZN_KIN,CNTER", "ZB22", "20260930", 50000D, "20260930", 50000D, 0)
        ' 27,273 + 2,727 = 30,000 tax included, dated 11/05, which is on or before 11/30 and
        ' therefore counted.
        Ins("R11_URINYUKN", "DEN_YMD,DENKU_CD,DEN_BNR_CD,SEQSK_CD,TOKSK_CD,ZEIOFF,ZEI,IKKATUZEI,KEIJO_FL,DATA_NO", "20261105", "510", "5", "ZB22", "ZB22", 27273D, 2727D, 2727D, 1, 990001)
        ' 9,091 + 909 = 10,000 dated 12/10, after the 11/30 cut-off, so it is not in the 80,000.
        Ins("R11_URINYUKN", "DEN_YMD,DENKU_CD,DEN_BNR_CD,SEQSK_CD,TOKSK_CD,ZEIOFF,ZEI,IKKATUZEI,KEIJO_FL,DATA_NO", "20261210", "510", "5", "ZB22", "ZB22", 9091D, 909D, 909D, 1, 990003)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Each string ends with the key column, and the appended " = 'ZB22'" completes the WHERE
        ' clause, e.g. "...AND TOKSK_CD = 'ZB22'".
        For Each tbl As String In New String() {"M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD", "M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD",
                                                "R11_URINYUKN WHERE KAISYA_CD = @kai AND SEQSK_CD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " = 'ZB22'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>条件を入れて印刷（F10）し、開いたプレビューを Excel に書き出して閉じる。出たメッセージを返す</summary>
    Private Shared Function Print(ByVal PI_Form As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtKikan").Value = New Date(2026, 11, 30)
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtHasou").Value = New Date(2026, 12, 15)
        Ctl(Of Ctl_GcColorDate)(PI_Form, "txtHenshin").Value = New Date(2026, 12, 25)
        Ctl(Of Control)(PI_Form, "SeqskCdFromBox").Text = PI_Fr
        Ctl(Of Control)(PI_Form, "SeqskCdToBox").Text = PI_To
        ' With preview ticked, the printout opens as a preview form, which the timer exports
        ' instead of sending it to a printer.
        Ctl(Of CheckBox)(PI_Form, "chkPreview").Checked = True
        Dim msgs As New List(Of String)
        ' The timer keeps ticking while SubF10Syori waits on the forms it opens, so every such
        ' form is handled from the tick.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' The form under test, hidden forms and FRM_COM09_001 are left alone;
                        ' every other visible form is treated as a preview or a message.
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                        If TypeOf frm Is FRM_COM01_Preview Then
                            CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                        Else
                            ' A message box's text is read from its private msgbox_text field,
                            ' falling back to the caption when that field does not exist.
                            Dim fi = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        End If
                        ' The close is queued with BeginInvoke so that it happens after the tick
                        ' handler finishes its pass over the form list.
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            Invoke(PI_Form, "SubF10Syori")
        End Using
        Return msgs
    End Function

    <Fact>
    Public Sub F10_PrintsTheBalanceAtTheDate()
        Using f As New BalanceConfirmForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Print(f, "ZB22", "ZB22"))
        End Using
        ' ExcelOutDirect on the preview wrote this workbook into m_dir.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "残高確認書.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' F3 holds the name, C5 the code and F5 the balance, which is 50,000 + 30,000.
            Assert.Equal({"Ｚ請求先", "ZB22", "80000"}, {CStr(ws.Cells("F3").Value), CStr(ws.Cells("C5").Value), CStr(ws.Cells("F5").Value)})
            Assert.Equal("2026/11/30 現在の残高をご記入願います。", CStr(ws.Cells("C9").Value))
        End Using
    End Sub

    <Fact>
    Public Sub F10_ReversedCustomerRange_IsRefused()
        Using f As New BalanceConfirmForm()
            f.Show()
            Application.DoEvents()
            Assert.Contains("得意先の範囲指定が不正です", Print(f, "ZB23", "ZB22"))
        End Using
        ' With no preview there is no export, so the file must not exist.
        Assert.False(File.Exists(Path.Combine(m_dir, "残高確認書.xlsx")))
    End Sub
End Class
