Option Explicit On

Imports Xunit

''' <summary>
''' 054 トレーサビリティ（LZ15）：集計（F1）が順方向の追跡で商品コードの無いのを断ること。
''' 画面は Main と同じく New LotTraceForm で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class LZ15Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LZ15", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        FK01.gcnnMain.RunSql("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
    End Sub

    <Fact>
    Public Sub Search_RefusesAForwardTraceWithoutAProduct()
        Using f As New LotTraceForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "radTrace_F").Checked = True
            Ctl(Of Control)(f, "txtHinCd").Text = ""
            Ctl(Of Control)(f, "txtLotNo").Text = "ZT01"
            Dim texts = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(t) Application.DoEvents())
            Assert.Contains("商品ｺｰﾄﾞを入力してください", texts)
        End Using
    End Sub
End Class
