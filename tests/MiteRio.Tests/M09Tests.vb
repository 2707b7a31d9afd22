' Tests the customer-specific print product code form. Entering a customer shows its print codes,
' a new grid line is saved with F5, and a new line repeating an existing product is refused. The
' constructor seeds customer ZQ01, items ZQH1 and ZQH2, and one print code for ZQH1 under company
' 0001. Cleanup removes only ZQ-prefixed rows. Open selects the customer target, enters ZQ01 and
' confirms. EnterCell types into the grid through the form's private editor methods. WaitIdle
' waits on both of the form's workers, and Codes reads the saved codes back.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 078 印刷用商品ｺｰﾄﾞ登録（M09）：得意先別印刷用で得意先コードを入れて「入力へ進む」と、その得意先の印刷用商品コードを表示し、
''' 明細に商品と印刷用コードを入れて更新（F5）すると得意先別の行を書く。新しい行の商品コードの重複は拒む。
''' 画面は Main と同じく New FRM_M09_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999（全権限）で、得意先・商品はコード ZQ で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M09Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M09", C_KAI)
        ' Values follow the column list in order; the customer is its own billing customer
        ' (SEQSK_CD ZQ01).
        Ins("M32_TOKSK", "TOKSK_CD,TOKSK_NM1,TOKSK_RM,SEQSK_CD,SIYO_KBN,OYA_FL,CNTER,TRK_YMD,MNT_YMD", "ZQ01", "得意先ZQ", "得意ZQ", "ZQ01", 1, 1, 0, Date.Now, Date.Now)
        For Each cd As String In New String() {"ZQH1", "ZQH2"}
            Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,CNTER,TRK_YMD,MNT_YMD", cd, "品" & cd, cd, 0, Date.Now, Date.Now)
        Next
        Ins("M09_TOKSK_HIN_INSATU", "HIN_CD,TOKSK_CD,OUTHIN_CD,HIN_NM,HIN_NM2,CNTER,TRK_YMD,MNT_YMD", "ZQH1", "ZQ01", "OUT-1", "印刷名1", "", 0, Date.Now, Date.Now)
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
        ' Company 0001 holds shared base data, so each delete is limited to codes starting with
        ' ZQ.
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M09_TOKSK_HIN_INSATU WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' Looks up the named non-public worker property on each call and reports whether it is
        ' busy.
        Dim busy = Function(PI_Name As String) CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' Pumps messages every 20 ms until the form is enabled and neither the update nor the
        ' display worker is busy, or 30 seconds pass.
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse busy("bgWorkerKousin") OrElse busy("bgWorkerHyoji")) AndAlso sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>得意先別印刷用で得意先 ZQ01 を入れて「入力へ進む」</summary>
    Private Shared Function Open(ByVal PI_Form As Form) As SheetView
        Ctl(Of RadioButton)(PI_Form, "radTaisyoToksk").Checked = True
        Ctl(Of Control)(PI_Form, "txtTokskCd").Text = "ZQ01"
        ' Confirming must raise no message box, and the wait covers the display worker that loads
        ' the grid.
        Assert.Empty(WithMessages(PI_Form, Sub() Ctl(Of Button)(PI_Form, "btnKakutei").PerformClick(), Sub(texts) WaitIdle(PI_Form)))
        Return Ctl(Of FpSpread)(PI_Form, "spdMeisai").ActiveSheet
    End Function

    ''' <summary>明細 PI_Row 行の PI_Col 列のエディタに値を入れて反映する（画面で入力して Enter と同じ処理）</summary>
    Private Shared Sub EnterCell(ByVal PI_Form As Form, ByVal PI_Row As Integer, ByVal PI_Col As FRM_M09_001.enmCol, ByVal PI_Value As String)
        Assert.Empty(WithMessages(PI_Form,
            Sub()
                ' Opens the editor on the row and the column's enum value, with no extra flags.
                Invoke(PI_Form, "ShowEditor", PI_Row, CInt(PI_Col))
                ' Whatever editor type opens, the value goes in as text before being committed to
                ' the cell.
                CType(PI_Form.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), Control).Text = PI_Value
                Invoke(PI_Form, "CellUpdateFromEditor")
            End Sub, Sub(texts) Application.DoEvents()))
    End Sub

    Private Shared Function Codes() As String()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, OUTHIN_CD FROM M09_TOKSK_HIN_INSATU WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZQ01' ORDER BY HIN_CD", ds, "M09",
                                     New SqlParameter("@kai", C_KAI))
        ' Saved rows for ZQ01 as product:print code, ordered by product code.
        Return ds.Tables("M09").Rows.Cast(Of DataRow).Select(Function(r) r("HIN_CD").ToString.Trim & ":" & r("OUTHIN_CD").ToString.Trim).ToArray
    End Function

    <Fact>
    Public Sub Kakutei_ShowsTheCustomersPrintCodes()
        Using f As New FRM_M09_001()
            f.Show()
            Application.DoEvents()
            Dim sh As SheetView = Open(f)
            ' 1 行と入力用の空行
            Assert.Equal(2, sh.RowCount)
            ' Row 0 must hold the seeded product, its master name, and the print code and print
            ' name from the seeded row.
            Assert.Equal({"ZQH1", "品ZQH1", "OUT-1", "印刷名1"},
                         {sh.Cells(0, FRM_M09_001.enmCol.HinCd).Text, sh.Cells(0, FRM_M09_001.enmCol.M52HinNm).Text,
                          sh.Cells(0, FRM_M09_001.enmCol.OuthinCd).Text, sh.Cells(0, FRM_M09_001.enmCol.HinNm).Text})
        End Using
    End Sub

    <Fact>
    Public Sub F5_AddedLine_WritesItsPrintCode()
        Using f As New FRM_M09_001()
            f.Show()
            Application.DoEvents()
            Open(f)
            EnterCell(f, 1, FRM_M09_001.enmCol.HinCd, "ZQH2")
            EnterCell(f, 1, FRM_M09_001.enmCol.OuthinCd, "OUT-2")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        ' The new line is written and the seeded line is left as it was.
        Assert.Equal({"ZQH1:OUT-1", "ZQH2:OUT-2"}, Codes())
    End Sub

    <Fact>
    Public Sub F5_SameProductTwice_IsRefused()
        Using f As New FRM_M09_001()
            f.Show()
            Application.DoEvents()
            Open(f)
            ' ZQH1 is already on row 0, so the new line repeats it.
            EnterCell(f, 1, FRM_M09_001.enmCol.HinCd, "ZQH1")
            EnterCell(f, 1, FRM_M09_001.enmCol.OuthinCd, "OUT-9")
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
            Assert.Contains("商品ｺｰﾄﾞが重複しています", msgs)
        End Using
        ' The refused save writes nothing beyond the seeded row.
        Assert.Equal({"ZQH1:OUT-1"}, Codes())
    End Sub
End Class
