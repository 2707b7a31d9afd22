Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 141 仕入先登録（M42）：個別表示でコードを入れて新規にし、名称・略名・営業担当・事業所・締日１の決済方法・仕入先分類１を入れて
''' 登録（F5）すると M42_SIRSK に行ができ、同じコードを入れ直すと読み出されて修正（F5）で更新されること。
''' 画面は Main と同じく New FRM_M42_001 で作って表示する（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（担当者 9999・事業所 0001・回収条件 0001）が前提。
''' 仕入先・仕入先分類はコード ZQ で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M42Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M42", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"M42_SIRSK", "MR42_SIRSK_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M41_SIRSK_BNR WHERE KAISYA_CD = @kai AND SIRSK_BNR_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・登録）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim busy As Boolean = False
            For Each nm As String In New String() {"bgWorkerHyoji", "bgWorkerKousin"}
                Dim bw = CType(PI_Form.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
                busy = busy OrElse bw.IsBusy
            Next
            If Not busy AndAlso PI_Form.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>コード欄に入れて離れたとき（Validated）と同じ処理：無ければ新規、有れば読み出して修正</summary>
    Private Shared Sub EnterCode(ByVal PI_Form As Form, ByVal PI_Cd As String)
        Ctl(Of Control)(PI_Form, "txtCd").Text = PI_Cd
        Assert.Empty(ProgramTestBase.WithMessages(PI_Form, Sub() Invoke(PI_Form, "txtCd_Validated", Nothing, EventArgs.Empty), Sub(texts) WaitIdle(PI_Form)))
    End Sub

    Private Shared Function ReadRow(ByVal PI_Cd As String) As DataRow
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SIRSK_NM1, SIRSK_RM, EIG_TNT_CD, JIGYOU_CD, SIHSK_CD, SIME_YMD1, KAISYU_CD1, SIRSK_BNR_CD1, CNTER FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd",
                                     ds, "M42", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd))
        Assert.Equal(1, ds.Tables("M42").Rows.Count)
        Return ds.Tables("M42").Rows(0)
    End Function

    <Fact>
    Public Sub F5_Kobetu_AddsSupplierThenEditsIt()
        FK01.gcnnMain.RunSql("INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_KBN, SIRSK_BNR_NM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZQ1', '1', 'ZQ分類', 0, '9999', @d, @d)",
                             0, New SqlParameter("@kai", C_KAI), New SqlParameter("@d", Now))
        Using f As New FRM_M42_001()
            f.Show()
            Application.DoEvents()
            EnterCode(f, "ZQ141")
            Assert.Equal("新規", Ctl(Of Control)(f, "lblMode").Text)
            Ctl(Of Control)(f, "txtNm1").Text = "ZQ Supplier"
            Ctl(Of Control)(f, "txtRm").Text = "ZQ RM"
            Ctl(Of Control)(f, "txtEigTntCd").Text = "9999"
            FK04.FK04_GetComboSelectIndex(Ctl(Of Control)(f, "cboJigyou"), "0001")
            Ctl(Of Control)(f, "txtKaisyuCd1").Text = "0001"
            Ctl(Of Control)(f, "txtSirskBnrCd1").Text = "ZQ1"
            Assert.Empty(ProgramTestBase.WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))

            Dim r As DataRow = ReadRow("ZQ141")
            Assert.Equal("ZQ Supplier", r("SIRSK_NM1").ToString.Trim)
            Assert.Equal("ZQ RM", r("SIRSK_RM").ToString.Trim)
            Assert.Equal("9999", r("EIG_TNT_CD").ToString.Trim)
            Assert.Equal("0001", r("JIGYOU_CD").ToString.Trim)
            Assert.Equal("ZQ141", r("SIHSK_CD").ToString.Trim)      '支払先として使用する：自分が支払先
            Assert.Equal(99, CInt(r("SIME_YMD1")))                   '月締め 末日
            Assert.Equal("0001", r("KAISYU_CD1").ToString.Trim)
            Assert.Equal("ZQ1", r("SIRSK_BNR_CD1").ToString.Trim)
            Assert.Equal(0, CInt(r("CNTER")))

            '同じコードを入れ直すと読み出して修正になる
            EnterCode(f, "ZQ141")
            Assert.Equal("修正", Ctl(Of Control)(f, "lblMode").Text)
            Assert.Equal("ZQ Supplier", Ctl(Of Control)(f, "txtNm1").Text.Trim)
            Ctl(Of Control)(f, "txtRm").Text = "ZQ RM2"
            ProgramTestBase.WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
        End Using
        Dim r2 As DataRow = ReadRow("ZQ141")
        Assert.Equal("ZQ RM2", r2("SIRSK_RM").ToString.Trim)
        Assert.Equal(1, CInt(r2("CNTER")))
    End Sub

End Class
