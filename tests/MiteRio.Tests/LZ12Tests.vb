Option Explicit On

Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 052 商品台帳（LZ12）：集計（F1）が商品の範囲の逆転を断り、グリッドを出さないこと。
''' 画面は Main と同じく New FRM_LZ12_001 で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class LZ12Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LZ12", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedProductRange()
        Using f As New FRM_LZ12_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
            Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
            Ctl(Of Control)(f, "txtHinCdFr").Text = "ZT09"
            Ctl(Of Control)(f, "txtHinCdTo").Text = "ZT01"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Contains("商品の範囲指定が不正です", texts)
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub
End Class
