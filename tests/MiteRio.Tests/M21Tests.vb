' Checks that the subsidiary classification form, set to units, lists the company's unit master in
' code order. The test inserts units ZT2 and ZT1 in that order and opens the form. It waits for
' the display worker to finish the startup load, selects the unit target and runs the display
' handler. It then looks for the ZT rows among the base data.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 070 補助分類登録（M21）：対象「単位」で表示すると会社の単位マスタ（M21_TANI）をコード順に一覧に出すこと。
''' 画面は Main と同じく New FRM_M21_001 で作って表示し、対象を選んで表示ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に単位 ZT1・ZT2 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M21", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M21_TANI WHERE KAISYA_CD = @kai AND TANI_CD LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Show_ListsTheUnitsOfTheCompanyByCode()
        ' Inserted in reverse code order, so the listed order must come from the form's query, not
        ' from insertion.
        For Each v As String In New String() {"'ZT2', 'Box'", "'ZT1', 'Pc'"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
                "INSERT INTO M21_TANI (KAISYA_CD, TANI_CD, TANI_NM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, " & v & ", 0, '9999', GETDATE(), GETDATE())",
                0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New FRM_M21_001()
            f.Show()
            ' The same display worker is polled both for the startup load and for the display
            ' after the target changes.
            Dim bw = CType(f.GetType().GetProperty("bgWorkerHyoji", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Dim sw0 As Stopwatch = Stopwatch.StartNew()
            Do    '起動時の一覧の読み込みが終わるまで待つ
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw0.Elapsed.TotalSeconds < 20
            ' SelectedIndex is set through reflection on the control's own type, so this works
            ' whatever combo class the control is.
            Ctl(Of Control)(f, "cboTaisyo").GetType().GetProperty("SelectedIndex").SetValue(Ctl(Of Control)(f, "cboTaisyo"), 16) '単位
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "btnHyoji_Click", Nothing, EventArgs.Empty),
                Sub(texts)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
                End Sub)
            Assert.Empty(msgs)
            Assert.Equal("単位", Ctl(Of Control)(f, "lblTaisyo").Text)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            '列 2 コード・3 名称
            Dim rows = Enumerable.Range(0, sh.RowCount).Where(Function(r) sh.Cells(r, 2).Text.StartsWith("ZT")).ToList()
            Assert.Equal({"ZT1", "ZT2"}, rows.Select(Function(r) sh.Cells(r, 2).Text).ToArray())
            Assert.Equal({"Pc", "Box"}, rows.Select(Function(r) sh.Cells(r, 3).Text).ToArray())
            ' ZT2 must directly follow ZT1, with no other row between them.
            Assert.Equal(rows(0) + 1, rows(1))
        End Using
    End Sub
End Class
