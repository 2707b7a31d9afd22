' Checks the supplier history inquiry form in the same way as the customer one. Three rows are
' inserted into MR42_SIRSK_LOG for ZT42, the display handler is called with the code typed in, and
' the SIRSK_NM1 grid row is compared before and after the change. The second fact calls the same
' handler without inserting anything and expects the no-history message and an empty counter.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 040 仕入先履歴照会（MR42）：表示が仕入先マスタ履歴（MR42_SIRSK_LOG）の最後の変更を変更前・変更後の並びで出すこと、＜で前の履歴（新規）へ戻ること、履歴の無いコードは「変更履歴はありませんでした」になること。
''' 画面は Main と同じく New SupplierHistoryForm で作って表示し、仕入先コードを入れて表示ボタン・＜ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の仕入先 ZT42 の履歴を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class MR42Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("MR42", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Only ZT42 is deleted, which is the one code either fact uses.
        FK01.gcnnMain.RunSql("DELETE FROM MR42_SIRSK_LOG WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZT42'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Show_ShowsTheLastChangeBeforeAndAfter_Prev_ShowsTheAddition()
        '新規（LOG_FL 0）、変更前（1）と変更後（2、CNTER = 変更前の NEW_CNTER）
        For Each v As String In New String() {"0, 1, 1, 0, 'Acme', '2026-12-01 09:00:00'", "1, 2, 2, 1, 'Acme', '2026-12-02 09:00:00'", "2, 0, 2, 2, 'Acme Ltd', '2026-12-02 09:00:00'"}
            ' Values are LOG_FL, NEW_CNTER, LOG_CNTER, CNTER, name and update time, in column
            ' order. Here the after row shares the before row's time.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
                "INSERT INTO MR42_SIRSK_LOG (KAISYA_CD, SIRSK_CD, LOG_FL, NEW_CNTER, LOG_CNTER, CNTER, SIRSK_NM1, MNT_YMD, INPMAN) VALUES (@kai, 'ZT42', " & v & ", '9999')",
                0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New SupplierHistoryForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtCd").Text = "ZT42"
            ' Messages are collected while the handler runs, and the display must raise none.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "ShowButton_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "HistorySpread").ActiveSheet
            ' Column 0 holds field names, and the single SIRSK_NM1 row is the one compared.
            Dim r As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(i) sh.Cells(i, 0).Text = "SIRSK_NM1")
            Assert.Equal("変更", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("Acme", sh.Cells(r, 2).Text)
            Assert.Equal("Acme Ltd", sh.Cells(r, 3).Text)
            ' There are two entries, the addition and the change, and the latest is shown first.
            Assert.Equal("  2/  2", Ctl(Of Control)(f, "lblCounter").Text)

            Invoke(f, "btnPrev_Click", Nothing, EventArgs.Empty)
            Assert.Equal("新規", Ctl(Of Label)(f, "lblLogFl").Text)
            Assert.Equal("Acme", sh.Cells(r, 2).Text)
            ' After one step back, the counter reads 1 of 2.
            Assert.Equal("  1/  2", Ctl(Of Control)(f, "lblCounter").Text)
        End Using
    End Sub

    ''' <summary>
    ''' Nothing is inserted, so this fact relies on no ZT42 log rows being present when it runs.
    ''' </summary>
    <Fact>
    Public Sub Show_CodeWithoutHistory_SaysNoHistory()
        Using f As New SupplierHistoryForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtCd").Text = "ZT42"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "ShowButton_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
            ' The message only has to contain the no-history text.
            Assert.Contains(msgs, Function(m) m.Contains("変更履歴はありませんでした"))
            Assert.Equal("  0 /   0", Ctl(Of Control)(f, "lblCounter").Text)
        End Using
    End Sub
End Class
