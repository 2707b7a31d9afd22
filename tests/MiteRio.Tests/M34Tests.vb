Option Explicit On

Imports Xunit

''' <summary>
''' 140 直送先登録（M34）：印刷・出力（F10）の画面が開くとき Excel のクラス（stubs/Excel）を見つけ、印刷デザインの設定とエクセル出力を出す。
''' 画面は F10 と同じく New PrintOutputSettingsForm で作って表示する（表示が要る：xvfb-run）。
''' </summary>
<Collection("FK01")>
Public Class M34Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("M34", PI_PgNm:="直送先登録")
    End Sub

    Protected Overrides Sub Cleanup()
    End Sub

    <Fact>
    Public Sub PrintDialog_OffersExcelOutput()
        Using f As New PrintOutputSettingsForm()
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
End Class
