' Drives the code-change screen to rename customer ZC70A to ZC70B, then checks the rename in the
' customer master, the sales header and the sales/payment totals. Cleanup deletes rows under both
' the old and the new code, in the tables of s_Tables plus the master log and the matching F70
' settings. A run therefore leaves nothing behind, whichever code its rows ended with. Dialogs are
' handled by a timer instead of WithMessages. The timer records the text of each new dialog,
' answers the confirmation with Yes and closes the others, while the fact pumps messages until a
' completion or failure text appears.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 032 コード変更（F70）：得意先コードを手入力で旧→新に変え、更新（F5、確認に「はい」）で得意先マスタ、売上伝票、
''' 得意先売上入金累計（R11、ロックに CNTER を読む）のそのコードがすべて新コードになること。
''' 画面は Main と同じく New CodeChangeForm で作って表示する（表示が要る：xvfb-run）。SQL Server の代替と db/ の基本データが前提。
''' 会社 0001・担当者 9999 で、得意先 ZC70A（変更後 ZC70B）とその売上伝票 970001 を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F70Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' The same three tables are cleaned and then checked after F5, so a table added here is
    ''' covered in both places.
    ''' </summary>
    Private Shared ReadOnly s_Tables As String() = {"M32_TOKSK", "D11_URI_HD", "R11_URINYUKN"}

    Public Sub New()
        MyBase.New("F70", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In s_Tables
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZC70A', 'ZC70B')", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZC70A', 'ZC70B')", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'F70' AND UNYO_VAL LIKE '%ZC70A%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub Run(ByVal PI_Sql As String)
        ' Every setup insert must return exactly 0.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    <Fact>
    Public Sub F5_ChangesCustomerCodeEverywhere()
        Run("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN) VALUES (@kai, 'ZC70A', 'ZC70A', N'変更前得意先', N'変更前', 1)")
        Run("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD, SEQSK_CD) VALUES (@kai, 970001, 970001, '20261214', 'ZC70A', 'ZC70A')")
        ' SEQSK_CD is also ZC70A in every inserted row, so the final check covers that column too.
        Run("INSERT INTO R11_URINYUKN (KAISYA_CD, DATA_NO, DEN_BNR_CD, DENKU_CD, DEN_YMD, TOKSK_CD, SEQSK_CD, ZEIOFF) VALUES (@kai, 970001, '5', '510', '20261214', 'ZC70A', 'ZC70A', 1000)")
        Dim msgs As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using f As New CodeChangeForm()
            f.Show()
            Application.DoEvents()
            ' The target combo must default to 得意先コード, and the fact leaves it there.
            Assert.Equal("得意先コード", Ctl(Of Ctl_GcColorCombo)(f, "cboTaisyo").Text)
            Ctl(Of RadioButton)(f, "radConvHandInput").Checked = True
            Ctl(Of Control)(f, "txtOldCd").Text = "ZC70A"
            Ctl(Of Control)(f, "txtNewCd").Text = "ZC70B"
            '確認には「はい」、ほかのメッセージは文言を記録して閉じる
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' handled.Add returns False for a dialog already seen on an earlier
                            ' tick, so each dialog is recorded once. The main form, hidden forms
                            ' and FRM_COM09_001 are skipped.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse Not handled.Add(frm) Then Continue For
                            ' The text is rebuilt by joining every private String field of the
                            ' dialog's class. It can hold more than the visible message, which is
                            ' why the checks use Contains.
                            Dim text As String = String.Join("", frm.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                                     Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(frm))))
                            msgs.Add(text)
                            If text.Contains("よろしいですか") Then
                                ' Setting DialogResult on a modal form closes it with that result,
                                ' which answers the confirmation with Yes.
                                frm.DialogResult = DialogResult.Yes
                            Else
                                ' Any other dialog is closed through BeginInvoke, so the close
                                ' runs after the Tick handler has returned.
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                Invoke(f, "SubF5Syori")
                Dim sw As Stopwatch = Stopwatch.StartNew()
                ' Waits up to 20 seconds for a completion or failure text, sleeping 20 ms between
                ' message pumps. If neither appears, the assertion below fails and lists every
                ' text collected.
                Do While Not msgs.Any(Function(m) m.Contains("変更しました") OrElse m.Contains("失敗")) AndAlso sw.Elapsed.TotalSeconds < 20
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop
            End Using
        End Using
        Assert.True(msgs.Any(Function(m) m.Contains("変更しました")), String.Join(" / ", msgs))
        For Each tbl As String In s_Tables
            Dim ds As New DataSet
            FK01.gcnnMain.ExecuteAdapter("SELECT TOKSK_CD, SEQSK_CD FROM " & tbl & " WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZC70A', 'ZC70B')", ds, "T", New SqlParameter("@kai", C_KAI))
            ' Exactly one row per table may remain under either code, and it must hold ZC70B in
            ' both columns. That shows the row was renamed rather than copied.
            Assert.Equal(1, ds.Tables("T").Rows.Count)
            Assert.Equal("ZC70B", ds.Tables("T").Rows(0)("TOKSK_CD").ToString.Trim)
            Assert.Equal("ZC70B", ds.Tables("T").Rows(0)("SEQSK_CD").ToString.Trim)
        Next
    End Sub

End Class
