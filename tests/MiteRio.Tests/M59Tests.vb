' Tests the parts composition screen. The constructor seeds four items, plus a header and two
' component lines for ZK01. The tests open a finished product with Open, type into cells with
' EnterCell, and call the form's private save and delete handlers. Results are checked on the
' sheet or read back in line order through Lines. WaitIdle holds each step until the form is
' enabled and its workers are idle. Cleanup removes items and composition rows whose codes start
' with ZK.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 073 構成品登録（M59）：完成品コードを入れて Enter で構成品を表示し、明細に構成商品を入れて更新（F5）、削除（F9）する。
''' 画面は Main と同じく New PartsCompositionForm で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999（全権限）で、商品はコード ZK で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M59Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M59", C_KAI)
        ' ZK01 and ZK02 act as finished products, and ZKB1 and ZKB2 as components.
        For Each cd As String In New String() {"ZK01", "ZK02", "ZKB1", "ZKB2"}
            Ins("M52_HIN", "HIN_CD,HIN_NM,HIN_RM,HIRI_SUR,CNTER,TRK_YMD,MNT_YMD", cd, "品" & cd, cd, 1D, 0, Date.Now, Date.Now)
        Next
        Ins("M59_KOUSEI_HD", "KANSEIHIN_CD,KOUSEI_FL,CNTER,TRK_YMD,MNT_YMD", "ZK01", 1, 0, Date.Now, Date.Now)
        Ins("M59_KOUSEI_BD", "KANSEIHIN_CD,LINE_NO,HIN_CD,CASE_SUR,IRI_SUR,JUR,SUR,KOUSEI_FL,CNTER,TRK_YMD,MNT_YMD", "ZK01", 1, "ZKB1", 0D, 1D, 0D, 2D, 1, 0, Date.Now, Date.Now)
        Ins("M59_KOUSEI_BD", "KANSEIHIN_CD,LINE_NO,HIN_CD,CASE_SUR,IRI_SUR,JUR,SUR,KOUSEI_FL,CNTER,TRK_YMD,MNT_YMD", "ZK01", 2, "ZKB2", 0D, 1D, 0D, 3D, 1, 0, Date.Now, Date.Now)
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
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZK%'", 0, New SqlParameter("@kai", C_KAI))
        ' Header and body rows are both deleted by finished product code.
        For Each tbl As String In New String() {"M59_KOUSEI_HD", "M59_KOUSEI_BD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND KANSEIHIN_CD LIKE 'ZK%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・更新）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Loop While (Not PI_Form.Enabled OrElse
                    CType(PI_Form.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy OrElse
                    CType(PI_Form.GetType().GetProperty("bgWorkerHyoji", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker).IsBusy) AndAlso
              sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>完成品コードを入れて Enter（表示が終わるまで待つ）</summary>
    Private Shared Function Open(ByVal PI_Form As Form, ByVal PI_Cd As String) As List(Of String)
        Ctl(Of Control)(PI_Form, "txtKanseiHinCd").Text = PI_Cd
        ' The KeyDown handler is called with Enter, as if typed in the code box. The messages
        ' collected while waiting are returned, so callers can assert the list is empty or look at
        ' its texts.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "txtKanseiHinCd_KeyDown", Ctl(Of Control)(PI_Form, "txtKanseiHinCd"), New KeyEventArgs(Keys.Enter)),
                            Sub(texts) WaitIdle(PI_Form))
    End Function

    ''' <summary>明細 PI_Row 行の PI_Col 列のエディタに値を入れて反映する（画面で入力して Enter と同じ処理）</summary>
    Private Shared Sub EnterCell(ByVal PI_Form As Form, ByVal PI_Row As Integer, ByVal PI_Col As PartsCompositionForm.enmCol, ByVal PI_Value As String)
        ' The whole edit runs inside WithMessages, so any message raised while typing fails the
        ' test. The callback only pumps messages once and does not wait for the workers.
        Assert.Empty(WithMessages(PI_Form,
            Sub()
                Invoke(PI_Form, "ShowEditor", PI_Row, CInt(PI_Col))
                Dim ed As Control = CType(PI_Form.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), Control)
                If TypeOf ed Is Ctl_GcColorNum Then
                    DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
                Else
                    ed.Text = PI_Value
                End If
                Invoke(PI_Form, "CellUpdateFromEditor")
            End Sub, Sub(texts) Application.DoEvents()))
    End Sub

    Private Shared Function Lines(ByVal PI_Cd As String) As DataTable
        Dim ds As New DataSet
        ' Ordering by LINE_NO lets the tests compare rows in their saved line order.
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, SUR FROM M59_KOUSEI_BD WHERE KAISYA_CD = @kai AND KANSEIHIN_CD = @cd ORDER BY LINE_NO", ds, "BD",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd))
        Return ds.Tables("BD")
    End Function

    <Fact>
    Public Sub Enter_ShowsTheComponentsOfTheProduct()
        Using f As New PartsCompositionForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Open(f, "ZK01"))
            Assert.Equal("修正", Ctl(Of Label)(f, "lblMode").Text)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' 2 行と入力用の空行
            Assert.Equal(3, sh.RowCount)
            ' Column 1 holds the component code, column 7 its name and column 4 its quantity. The
            ' names match the seeded prefix plus the code.
            Assert.Equal({"ZKB1", "ZKB2"}, {sh.Cells(0, 1).Text, sh.Cells(1, 1).Text})
            Assert.Equal({"品ZKB1", "品ZKB2"}, {sh.Cells(0, 7).Text, sh.Cells(1, 7).Text})
            Assert.Equal({2D, 3D}, {CDec(sh.Cells(0, 4).Value), CDec(sh.Cells(1, 4).Value)})
            ' The component count label counts the two loaded lines, not the blank row.
            Assert.Equal("2", Ctl(Of Label)(f, "lblBuhinSu").Text)
        End Using
    End Sub

    <Fact>
    Public Sub F5_NewProduct_WritesItsComponents()
        Using f As New PartsCompositionForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Open(f, "ZK02"))
            ' ZK02 has no seeded header, so the screen opens in new mode.
            Assert.Equal("新規", Ctl(Of Label)(f, "lblMode").Text)
            EnterCell(f, 0, PartsCompositionForm.enmCol.HinCd, "ZKB2")
            EnterCell(f, 0, PartsCompositionForm.enmCol.Sur, "4")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        Dim bd As DataTable = Lines("ZK02")
        Assert.Equal(1, bd.Rows.Count)
        Assert.Equal("ZKB2", bd.Rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(4D, CDec(bd.Rows(0)("SUR")))
    End Sub

    <Fact>
    Public Sub F5_CodeOfARowMarkedForDeletion_IsSavedInAnotherRow()
        Using f As New PartsCompositionForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Open(f, "ZK01"))
            ' Row 0, which holds ZKB1, is marked for deletion by setting its checkbox cell
            ' directly. Row 2 is the blank row, where ZKB1 is entered again with quantity 5.
            Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet.Cells(0, PartsCompositionForm.enmCol.DelBtn).Value = True
            EnterCell(f, 2, PartsCompositionForm.enmCol.HinCd, "ZKB1")
            EnterCell(f, 2, PartsCompositionForm.enmCol.Sur, "5")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        Dim bd As DataTable = Lines("ZK01")
        ' After saving, the marked line is gone and the re-entered ZKB1 follows ZKB2 with its new
        ' quantity of 5.
        Assert.Equal({"ZKB2", "ZKB1"}, bd.Rows.Cast(Of DataRow).Select(Function(r) r("HIN_CD").ToString.Trim).ToArray())
        Assert.Equal(5D, CDec(bd.Rows(1)("SUR")))
    End Sub

    <Fact>
    Public Sub F5_ProductAsItsOwnComponent_IsRefused()
        Using f As New PartsCompositionForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Open(f, "ZK02"))
            EnterCell(f, 0, PartsCompositionForm.enmCol.HinCd, "ZK02")
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
            ' The predicate skips Nothing entries before searching for the refusal text.
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("完成品と同じ商品を構成商品に指定できません"))
        End Using
        ' The refused save must leave ZK02 with no component lines.
        Assert.Equal(0, Lines("ZK02").Rows.Count)
    End Sub

    <Fact>
    Public Sub F9_Yes_DeletesTheComposition()
        Using f As New PartsCompositionForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Open(f, "ZK01"))
            ' The fourth argument answers the confirmation with Yes. The messages themselves are
            ' not checked.
            WithMessages(f, Sub() Invoke(f, "SubF9Syori"), Sub(texts) WaitIdle(f), DialogResult.Yes)
        End Using
        Assert.Equal(0, Lines("ZK01").Rows.Count)
    End Sub
End Class
