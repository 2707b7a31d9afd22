' Open inserts staff ZT11, shows the skip-settings form, enters the code and runs the
' lookup-confirm handler. Save invokes F5 and waits for the update worker. Count runs an aggregate
' over ZT11's C11_KOUMOKU rows. The tests cover writing every item for a staff member with no
' settings, keeping checks across a category switch, and deleting only after Yes. Cleanup removes
' ZT11's item rows, its staff row and the ZT log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 063 項目スキップ設定（C11）：担当者を確定すると全担当者用の項目（C11_KOUMOKU、TAN_CD 空）が発注の一覧に出ること、
''' 全て選択して更新（F5）すると設定の無かった担当者に全項目の行を書き、表示中の分類だけ CHECK_FL 1 にすること、
''' 削除（F9）に「はい」でその担当者の行を全て消し、「いいえ」なら消さないこと。
''' 画面は Main と同じく New SkipSettingsForm で作って表示し、担当者コードを入れて確定・ボタン・F キーの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の担当者 ZT11 の設定を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class C11Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("C11", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Item rows are deleted before the staff row they belong to.
        FK01.gcnnMain.RunSql("DELETE FROM C11_KOUMOKU WHERE KAISYA_CD = @kai AND TAN_CD = 'ZT11'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M29_TANTO WHERE KAISYA_CD = @kai AND TAN_CD = 'ZT11'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>C11_KOUMOKU の担当者 ZT11 の行に SQL の集計 PI_Expr（条件 PI_Where）をかけた値</summary>
    Private Shared Function Count(ByVal PI_Expr As String, Optional ByVal PI_Where As String = "") As Integer
        Dim ds As New DataSet
        ' PI_Expr and PI_Where are pasted into the SQL text, so callers pass fixed fragments such
        ' as COUNT(*) or an AND clause with a leading space.
        Assert.True(FK01.gcnnMain.ExecuteAdapter("SELECT " & PI_Expr & " AS N FROM C11_KOUMOKU WHERE KAISYA_CD = '" & C_KAI & "' AND TAN_CD = 'ZT11'" & PI_Where, ds, "t") >= 0)
        ' SUM over no rows yields NULL, which is returned as 0.
        Return CInt(If(IsDBNull(ds.Tables("t").Rows(0)(0)), 0, ds.Tables("t").Rows(0)(0)))
    End Function

    ''' <summary>担当者 ZT11 を入れて確定（参照で選んだのと同じ処理）した画面</summary>
    Private Shared Function Open() As SkipSettingsForm
        ' The staff row is inserted before the form opens, so the code lookup finds it; Cleanup
        ' removes it.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, SIYO_KBN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT11', 'ZT Staff', 'ZT Staff', 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI)))
        Dim f As New SkipSettingsForm()
        f.Show()
        Application.DoEvents()
        Ctl(Of Control)(f, "txtTanCd").Text = "ZT11"
        ' Passing Nothing for sender and args runs the same path as picking the staff member from
        ' the lookup.
        Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtTanCd_SansyoSelected", Nothing, Nothing), Sub(texts) Application.DoEvents()))
        Return f
    End Function

    ''' <summary>更新（F5）：保存の処理が終わるまで待ち、出たメッセージを返す</summary>
    Private Shared Function Save(ByVal f As SkipSettingsForm) As List(Of String)
        Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
            Sub(texts)
                ' Waits until the update worker is idle and the form is re-enabled, giving up
                ' after 20 seconds.
                Dim bw = CType(f.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
            End Sub)
    End Function

    <Fact>
    Public Sub Update_WritesEveryItemForANewStaffWithTheShownAreaChecked()
        Using f As SkipSettingsForm = Open()
            Assert.Equal("未設定", Ctl(Of Label)(f, "lblSetumei").Text)
            Dim lst As ListView = Ctl(Of ListView)(f, "lstView")
            ' The order category is shown first and has 45 items, none checked for a staff member
            ' with no settings.
            Assert.Equal(45, lst.Items.Count)
            Assert.False(lst.Items.Cast(Of ListViewItem).Any(Function(it) it.Checked))
            Invoke(f, "btnAllCheck_Click", Nothing, EventArgs.Empty)
            Assert.True(lst.Items.Cast(Of ListViewItem).All(Function(it) it.Checked))

            Assert.Empty(Save(f))
        End Using
        '全担当者用の 9 分類の全項目（333 行）を書き、チェックは発注（DEN_BNR_CD 0）の 45 項目だけ
        Assert.Equal(333, Count("COUNT(*)"))
        Assert.Equal(45, Count("SUM(CHECK_FL)"))
        Assert.Equal(45, Count("SUM(CHECK_FL)", " AND DEN_BNR_CD = '0'"))
    End Sub

    ''' <summary>分類を替えて戻っても付けたチェックが一覧に残り、更新でそのまま書かれる</summary>
    <Fact>
    Public Sub Update_KeepsTheChecksOfAnAreaLeftAndComeBackTo()
        Using f As SkipSettingsForm = Open()
            Invoke(f, "btnAllCheck_Click", Nothing, EventArgs.Empty)
            ' Switches to the purchase category and back to orders; the checks made before the
            ' switch must survive the round trip.
            Ctl(Of RadioButton)(f, "radBunruiSir").Checked = True
            Ctl(Of RadioButton)(f, "radBunruiHtu").Checked = True
            Assert.True(Ctl(Of ListView)(f, "lstView").Items.Cast(Of ListViewItem).All(Function(it) it.Checked))
            Assert.Empty(Save(f))
        End Using
        Assert.Equal(45, Count("SUM(CHECK_FL)", " AND DEN_BNR_CD = '0'"))
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheStaffSettingsOnlyWhenConfirmed()
        ' Each string fills DEN_BNR_CD, KOUMOKU, EDABAN and CHECK_FL in that order, giving one row
        ' in category 0 and one in category 1.
        For Each v As String In New String() {"'0', 'ZT_A', 1, 1", "'1', 'ZT_B', 1, 0"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
                "INSERT INTO C11_KOUMOKU (KAISYA_CD, TAN_CD, DEN_BNR_CD, KOUMOKU, EDABAN, CHECK_FL, HYOUJI_MEI, SIYO_KBN, INPMAN) VALUES (@kai, 'ZT11', " & v & ", 'ZT item', 1, '9999')",
                0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As SkipSettingsForm = Open()
            ' The rows inserted above exist before opening, so the label reports existing
            ' settings.
            Assert.Equal("設定あり", Ctl(Of Label)(f, "lblSetumei").Text)
            ' Answering No must leave both rows and the entered staff code in place.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF9Syori"), Sub(texts) Application.DoEvents(), DialogResult.No)
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("この担当者の設定を全て削除します"))
            Assert.Equal(2, Count("COUNT(*)"))
            Assert.Equal("ZT11", Ctl(Of Control)(f, "txtTanCd").Text)
            ' The same command answered with Yes deletes every ZT11 row.
            WithMessages(f, Sub() Invoke(f, "SubF9Syori"), Sub(texts) Application.DoEvents(), DialogResult.Yes)
            Assert.Equal(0, Count("COUNT(*)"))
            '全担当者用の設定（TAN_CD 空）は残る
            Dim ds As New DataSet
            ' Rows with an empty TAN_CD belong to the all-staff set, and the 333 rows from the
            ' first test must still be there.
            Assert.True(FK01.gcnnMain.ExecuteAdapter("SELECT COUNT(*) AS N FROM C11_KOUMOKU WHERE KAISYA_CD = '" & C_KAI & "' AND TAN_CD = ''", ds, "t") >= 0)
            Assert.Equal(333, CInt(ds.Tables("t").Rows(0)(0)))
        End Using
    End Sub
End Class
