Option Explicit On

Imports Xunit

''' <summary>
''' 017 支払状況一覧表（LS21）：支払予定月（年・月だけの入力欄）を選ぶと、横の期間が決算日の日（末日締め 99）でその月の締日までになる。
''' 画面は Main と同じく New FRM_LS21_001 で作り（表示はしない）、支払予定月の Validated の処理を呼ぶ。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（決算月日 0399）が前提。
''' </summary>
<Collection("FK01")>
Public Class LS21Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("LS21", PI_PgNm:="支払状況一覧表")
    End Sub

    Protected Overrides Sub Cleanup()
    End Sub

    <Fact>
    Public Sub PaymentMonth_ShowsThePeriodUpToTheMonthEnd()
        Dim f As FRM_LS21_001 = Nothing
        '初回の ini 読み込みなどで出るメッセージは閉じる
        WithMessages(Nothing, Sub() f = New FRM_LS21_001(), Sub(texts)
                                                               End Sub)
        Using f
            Ctl(Of Ctl_GcColorDate_NoFormat)(f, "txtYoteituki").Value = New Date(2026, 12, 1)
            Invoke(f, "txtYoteiTuki_Validated", Nothing, Nothing)
            Assert.EndsWith("～2026/12/31", Ctl(Of Label)(f, "lblKikan").Text)
        End Using
    End Sub
End Class
