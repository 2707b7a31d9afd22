' Checks that the staff permission screen keeps a right ticked in one category after switching
' categories away and back, and that F5 stores it in M30_KENGEN. The test seeds its own staff row,
' then drives the form through its private handlers in the order a user would: enter code, clear
' all, tick, switch category, save. It waits for the form's background worker and counts the
' stored granted rows. Cleanup removes ZT30-prefixed permissions and staff rows, plus ZT-prefixed
' log rows.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 089 担当者機能制限（M30）：担当者を選んで機能の権限を付け、分類を切り替えて戻っても付けたままで、更新（F5）で
''' 権限マスタ（M30_KENGEN）に書くこと。画面は Main と同じく New TantoPermissionForm で作って表示し、担当者コードを入れて
''' Enter、一覧（ListView）の項目にチェックを付け、分類のラジオボタンを切り替え、F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001・担当者 9999 で、担当者はコード ZT30 で始まる行を作り、その権限とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class M30Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' The code starts with ZT30, so cleanup's LIKE 'ZT30%' removes it together with its
    ''' permissions.
    ''' </summary>
    Private Const C_TAN As String = "ZT30A"

    Public Sub New()
        MyBase.New("M30", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Permissions are deleted before the staff rows they belong to.
        For Each tbl As String In New String() {"M30_KENGEN", "M29_TANTO"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TAN_CD LIKE 'ZT30%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub F5_SavesRightsCheckedBeforeACategorySwitch()
        ' Seeds a minimal staff row, with the name and the short name both bound to @nm.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @nm, 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TAN), New SqlParameter("@nm", "権限テスト担当"))))
        Dim msgs As List(Of String)
        Using f As New TantoPermissionForm()
            Dim lst As ListView = Ctl(Of ListView)(f, "lstView")
            msgs = WithMessages(f,
                Sub()
                    f.Show()
                    Application.DoEvents()
                    Dim tan As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtTanCd")
                    tan.Text = C_TAN
                    ' Calling the Enter key handler loads this staff member; DoEvents lets the
                    ' list fill.
                    Invoke(f, "txtTanCd_KeyDown", tan, New KeyEventArgs(Keys.Enter))
                    Application.DoEvents()
                    ' Clearing all first leaves item 0 as the only ticked right, whatever was
                    ' stored before, which is why exactly one row is expected.
                    Invoke(f, "btnAllClear_Click", Nothing, EventArgs.Empty)
                    lst.Items(0).Checked = True
                    '分類を切り替えて戻る：付けたチェックは残る
                    Ctl(Of RadioButton)(f, "radBunrui1").Checked = True
                    Application.DoEvents()
                    Ctl(Of RadioButton)(f, "radBunrui0").Checked = True
                    Application.DoEvents()
                    Assert.True(lst.Items(0).Checked)
                    Assert.False(lst.Items(1).Checked)
                    Invoke(f, "SubF5Syori")
                End Sub,
                Sub(texts)
                    ' Waits until the worker is idle and the form is enabled again, or 30 s have
                    ' passed.
                    Dim bw = CType(f.GetType().GetProperty("bgWorker", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), BackgroundWorker)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 30
                End Sub)
        End Using
        Assert.Empty(msgs)

        Dim ds As New DataSet
        ' KYOKA_KBN <> 0 counts only granted rights; the single tick should produce one row.
        FK01.gcnnMain.ExecuteAdapter("SELECT PG_ID, KYOKA_KBN FROM M30_KENGEN WHERE KAISYA_CD = @kai AND TAN_CD = @cd AND KYOKA_KBN <> 0", ds, "M30",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TAN))
        Dim rows As DataRowCollection = ds.Tables("M30").Rows
        Assert.Equal(1, rows.Count)
    End Sub

End Class
