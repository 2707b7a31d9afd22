Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 021 会社登録（M02）：開いた会社（ログインの会社）の名称を変えて更新（F5）すると会社マスタに書かれること、会社名が空なら更新しないこと。
''' 画面は Main と同じく New CompanyEditForm で作って表示し、F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 販売年度情報の追加・削除は未解決の issue 34（7）で使えないので、ここでは試さない。会社 8802（会社コードは数字：一覧の SQL が 9999 と数で比べる）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M02Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("M02", "8802", PI_LoadLogin:=False)
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM, KAISYA_RM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES ('8802', 'ZT Company', 'ZTC', 0, '9999', '2026-12-01', '2026-12-01')", 0))
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M02_KAISYA WHERE KAISYA_CD = '8802'", 0)
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '8802' AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    ''' <summary>会社 8802 を読み、会社名を PI_Nm にして F5 を押す。出たメッセージを返す</summary>
    Private Shared Function EditName(ByVal PI_Nm As String) As List(Of String)
        Using f As New CompanyEditForm()
            f.Show()
            Application.DoEvents()
            '開いた会社（FK01.gstrKaiCd）を読んでいる
            Assert.Equal("8802", Ctl(Of Control)(f, "txtCd").Text)
            Assert.Equal("修正", Ctl(Of Label)(f, "lblMode").Text)
            Assert.Equal("ZT Company", Ctl(Of Control)(f, "txtNm").Text)
            Ctl(Of Control)(f, "txtNm").Text = PI_Nm
            Dim bw = CType(f.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
                Sub(texts)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
                End Sub)
        End Using
    End Function

    Private Shared Function KaisyaNm() As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KAISYA_NM FROM M02_KAISYA WHERE KAISYA_CD = '8802'", ds, "M02")
        Return ds.Tables("M02").Rows(0)(0).ToString.Trim
    End Function

    <Fact>
    Public Sub F5_WritesTheChangedCompany()
        EditName("ZT Company Ltd")
        Assert.Equal("ZT Company Ltd", KaisyaNm())
    End Sub

    <Fact>
    Public Sub F5_RefusesAnEmptyName()
        Assert.Contains("会社名を入力して下さい。", EditName(""))
        Assert.Equal("ZT Company", KaisyaNm())
    End Sub
End Class
