' Checks the customer history inquiry form against rows written straight into MR32_TOKSK_LOG. A
' history here is an addition row followed by a before/after pair. The form must open on the
' latest change, with field names down column 0, the old value in column 2 and the new value in
' column 3. Show types a code, calls the display handler and returns any messages, and
' btnPrev_Click steps back one entry. The grid row is found by its field name, so the asserts do
' not depend on row order.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 060 得意先履歴照会（MR32）：表示が得意先マスタ履歴（MR32_TOKSK_LOG）の最後の変更を変更前・変更後の並びで出すこと、＜で前の履歴（新規）へ戻ること、
''' 履歴の無いコードでは「変更履歴はありませんでした」を出して表を隠すこと。
''' 画面は Main と同じく New CustomerHistoryForm で作って表示し、得意先コードを入れて表示ボタン・＜ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の得意先 ZT32 の履歴を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class MR32Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("MR32", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' The ZT3 prefix covers both ZT32, which gets history, and ZT39, which is kept without
        ' any.
        FK01.gcnnMain.RunSql("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT3%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>得意先コード PI_Cd を入れて表示ボタンの処理を呼び、出たメッセージを返す</summary>
    Private Shared Function Show(ByVal f As Form, ByVal PI_Cd As String) As List(Of String)
        Ctl(Of Control)(f, "txtCd").Text = PI_Cd
        Return WithMessages(f, Sub() Invoke(f, "ShowButton_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Show_ShowsTheLastChangeBeforeAndAfter_Prev_ShowsTheAddition()
        '新規（LOG_FL 0）、変更前（1）と変更後（2、CNTER = 変更前の NEW_CNTER）
        For Each v As String In New String() {"0, 1, 1, 0, 'Acme', '2026-12-01 09:00:00'", "1, 2, 2, 1, 'Acme', '2026-12-02 09:00:00'", "2, 0, 2, 2, 'Acme Ltd', '2026-12-02 10:00:00'"}
            ' Each string gives LOG_FL, NEW_CNTER, LOG_CNTER, CNTER, the name and the update time
            ' in column order. INPMAN is the fixed user 9999.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
                "INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, LOG_FL, NEW_CNTER, LOG_CNTER, CNTER, TOKSK_NM1, MNT_YMD, INPMAN) VALUES (@kai, 'ZT32', " & v & ", '9999')",
                0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New CustomerHistoryForm()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Show(f, "ZT32"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "HistorySpread").ActiveSheet
            ' Single fails if TOKSK_NM1 is missing from column 0 or listed twice.
            Dim r As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(i) sh.Cells(i, 0).Text = "TOKSK_NM1")
            Assert.Equal("変更", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("Acme", sh.Cells(r, 2).Text)
            Assert.Equal("Acme Ltd", sh.Cells(r, 3).Text)
            ' Three log rows make two entries: the addition and the change, whose before and after
            ' rows count as one. So the latest entry is 2 of 2.
            Assert.Equal("  2/  2", Ctl(Of Control)(f, "lblCounter").Text)
            '変更の更新日時は変更後の行から
            Assert.Equal("2026/12/02 10:00:00", Ctl(Of Control)(f, "txtUpdTime").Text)

            Invoke(f, "btnPrev_Click", Nothing, EventArgs.Empty)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("Acme", sh.Cells(r, 2).Text)
            Assert.Equal("  1/  2", Ctl(Of Control)(f, "lblCounter").Text)
            ' At the first entry there is nothing earlier to step back to.
            Assert.False(Ctl(Of Control)(f, "btnPrev").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Show_WithoutHistory_SaysSoAndHidesTheGrid()
        Using f As New CustomerHistoryForm()
            f.Show()
            Application.DoEvents()
            ' ZT39 has no log rows.
            Assert.Contains("変更履歴はありませんでした", Show(f, "ZT39"))
            Assert.False(Ctl(Of FpSpread)(f, "HistorySpread").Visible)
            ' The empty counter has spaces around the slash, unlike the filled one.
            Assert.Equal("  0 /   0", Ctl(Of Control)(f, "lblCounter").Text)
        End Using
    End Sub
End Class
