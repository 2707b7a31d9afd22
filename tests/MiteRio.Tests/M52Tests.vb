' Tests that the product registration program (ProductMasterForm) inserts one product from its
' individual screen. The test enters a new code and calls Validated directly, which puts the form
' in new mode. It then fills the name, short name, stock handling and price, and runs the F5
' handler through WithMessages with a WaitIdle pump. After the form is disposed, the test reads
' the M52_HIN row back. Cleanup removes ZP products and the ZT operator logs.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 142 商品登録（M52）：個別画面で新しい商品コードを入れ、品名・略名・標準売上単価を入れて登録（F5）すると商品マスタに1行書くこと。
''' 画面は Main と同じく New ProductMasterForm で作って表示し（前回の表示が無いので個別画面）、コード欄の確定（Validated）のあと入力して F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 会社 0001・担当者 9999（全権限）で、商品はコード ZP で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M52Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M52", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZP%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（登録）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' Unlike the other tests, only the update worker bgWorkerKousin is waited for, since this
        ' test runs only a save.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim bw = CType(PI_Form.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
            ' The loop exits once the worker is idle and the form is enabled again, or after 30 s
            ' without failing.
            If Not bw.IsBusy AndAlso PI_Form.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    <Fact>
    Public Sub F5_Individual_AddsTheNewProduct()
        Using f As New ProductMasterForm()
            f.Show()
            Application.DoEvents()
            '商品コードを入れて確定（画面で Enter と同じくフォーカスが外れた時の処理）：未登録なので新規
            Ctl(Of Control)(f, "txtCd").Text = "ZP01"
            ' Validated is called directly, as when focus leaves the code box. ZP01 does not
            ' exist, so the mode becomes 新規.
            Invoke(f, "txtCd_Validated", Nothing, EventArgs.Empty)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblMode").Text)
            Ctl(Of Control)(f, "txtNm1").Text = "Test product"
            Ctl(Of Control)(f, "txtRm").Text = "Test"
            '在庫管理「不要」（必要なら倉庫が必須）
            Ctl(Of Ctl_GcColorCombo)(f, "cboZaikoYouhi").SelectedIndex = 0
            ' The numeric control takes a decimal, and the same 1200 must come back from
            ' HURI_TNK_NUKI.
            Ctl(Of Ctl_GcColorNum)(f, "txtHuriTnkNuki").Value = 1200D
            ' An empty message list means input validation passed and the insert completed.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
            Assert.Empty(msgs)
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_NM, HIN_RM, ZAIKO_YOUHI, HURI_TNK_NUKI, INPMAN FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZP01'", ds, "M52", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("M52").Rows.Count)
        Dim r As DataRow = ds.Tables("M52").Rows(0)
        Assert.Equal("Test product", r("HIN_NM").ToString.Trim)
        Assert.Equal("Test", r("HIN_RM").ToString.Trim)
        Assert.Equal(0, CInt(r("ZAIKO_YOUHI")))
        Assert.Equal(1200D, CDec(r("HURI_TNK_NUKI")))
        ' INPMAN is not typed on the screen, and the stored 9999 is the operator the test base
        ' logs in with.
        Assert.Equal("9999", r("INPMAN").ToString.Trim)
    End Sub

End Class
