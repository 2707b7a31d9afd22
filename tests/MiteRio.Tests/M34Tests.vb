' Tests for the direct-destination registration program. One test opens the print/output settings
' form and checks three things: no message appears, Excel output is enabled and the form shows two
' tabs. The other test stores a destination with a URL and a mail address, loads it by code and
' checks what the URL and mail buttons pass to Opened. Both tests run in the FK01 collection.
' Cleanup removes the ZC140 rows and the operation-log and active-program rows of operators whose
' ID starts with ZT.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 140 直送先登録（M34）：印刷・出力（F10）の画面が開くとき Excel のクラス（stubs/Excel）を見つけ、印刷デザインの設定とエクセル出力を出す。
''' 画面は F10 と同じく New PrintOutputSettingsForm で作って表示する（表示が要る：xvfb-run）。
''' 呼び出した直送先の URL・メールのボタンはそれを xdg-open に渡す（直送先 ZC140 を作り、後で消す）。
''' </summary>
<Collection("FK01")>
Public Class M34Tests
    Inherits ProgramTestBase

    Public Sub New()
        ' No company code is passed here, so Cleanup and the insert use FK01.gstrKaiCd.
        MyBase.New("M34", PI_PgNm:="直送先登録")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M34_CHOKUSOSAKI WHERE KAISYA_CD = @kai AND CHOKUSO_CD LIKE 'ZC140%'", 0, New SqlParameter("@kai", FK01.gstrKaiCd))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' The table name is joined from a fixed two-item list, and only the company and ZT%
            ' operator IDs come in as conditions.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", FK01.gstrKaiCd))
        Next
    End Sub

    <Fact>
    Public Sub PrintDialog_OffersExcelOutput()
        Using f As New PrintOutputSettingsForm()
            ' The pump gives the form about 200 ms (10 passes of 20 ms) to finish loading while
            ' message box texts are collected.
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(),
                Sub(texts)
                    For i As Integer = 1 To 10
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Next
                End Sub)
            Assert.Empty(msgs)
            Assert.True(Ctl(Of Control)(f, "btnExcel").Enabled)
            Assert.Equal(2, Ctl(Of TabControl)(f, "TabControl1").TabPages.Count)
        End Using
    End Sub

    ''' <summary>コードを入れて呼び出した直送先の URL のボタンはその URL を、メールのボタンは mailto: を付けたアドレスを xdg-open に渡す</summary>
    <Fact>
    Public Sub UrlAndMailButtons_OpenTheStoredUrlAndAddress()
        ' The insert's RunSql result is expected to be 0 before the screen is opened.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M34_CHOKUSOSAKI (KAISYA_CD, CHOKUSO_CD, CHOKUSO_NM1, CHOKUSO_RM, SIYO_KBN, MAIL, URL, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZC140', N'Ｚ直送先', N'Ｚ直', 1, @mail, @url, 0, '9999', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", FK01.gstrKaiCd), New SqlParameter("@mail", "ship@zc140.example.jp"), New SqlParameter("@url", "https://zc140.example.jp/"))))
        ' This is not a Using block, because disposing must itself run inside WithMessages in the
        ' Finally part.
        Dim f As New DirectDestinationForm()
        Try
            f.Show()
            Application.DoEvents()
            'コードを入れて Enter：次の欄へ移るときの Validated が直送先を読み出す
            Dim cd As Control = Ctl(Of Control)(f, "txtCd")
            ' Making the code box the active control lets the Enter handler move focus off it,
            ' which fires Validated and loads the record.
            f.ActiveControl = cd
            cd.Text = "ZC140"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "txtCd_KeyDown", cd, New KeyEventArgs(Keys.Enter)),
                Sub(texts)
                    For i As Integer = 1 To 10
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Next
                End Sub)
            Assert.Empty(msgs)
            ' 修正 in the mode label shows that the stored ZC140 row was found and loaded rather
            ' than started as new.
            Assert.Equal("修正", Ctl(Of Label)(f, "lblMode").Text)
            Assert.Equal({"https://zc140.example.jp/"}, Opened(Sub() Invoke(f, "btnUrl_Click", Nothing, EventArgs.Empty)))
            ' The mail button of this form is named Button1.
            Assert.Equal({"mailto:ship@zc140.example.jp"}, Opened(Sub() Invoke(f, "Button1_Click", Nothing, EventArgs.Empty)))
        Finally
            'Mono の Dispose は欄を外すときにコードの欄を検証し直し（Validated）、その知らせが出るので、閉じながら答える
            WithMessages(f, AddressOf f.Dispose, Sub(texts) Application.DoEvents())
        End Try
    End Sub
End Class
