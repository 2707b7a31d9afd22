' Runs under test company ZT92 without loading a login, inserts three programs and one forbidden
' pair (ZA2 blocks ZA1), and opens the concurrent-run form. SelectZA2 shows the form, selects ZA2
' as the base program and returns the list of programs with their checks. One test checks that the
' list reflects the seeded pair. The other changes the checks, saves with F5 and reads
' C13_KINSI_PG back. Cleanup deletes every ZT92 row in the four tables.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 092 同時稼動制御（C13）：基準のプログラムを選ぶと、同時に動かせないプログラムにチェックの付いた一覧が出て、
''' チェックを変えて更新（F5）すると同時稼動禁止（C13_KINSI_PG）をその通りに書き直す。
''' 画面は Main と同じく New ConcurrentRunForm で作って表示する（表示が要る：xvfb-run）。
''' プログラム（C12）と禁止の行はテスト用の会社 ZT92 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class C13Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT92"

    Public Sub New()
        MyBase.New("C13", C_KAI, "ZT92", "ZTPC92", "同時稼動制御", PI_LoadLogin:=False)
        ' Points the temp directory at the base class's m_dir.
        FK01.gstrMyTmpDirNm = m_dir
        For Each pg As String() In {New String() {"ZA1", "売上入力"}, New String() {"ZA2", "請求締切"}, New String() {"ZA3", "在庫更新"}}
            Ins("C12_PROGRAM", "PG_ID,PG_NM,SIYO_KBN,CNTER", pg(0), pg(1), 1, 0)
        Next
        ' This seeded pair is why ZA1 is expected to be checked when ZA2 is chosen.
        Ins("C13_KINSI_PG", "PG_ID,KINSI_PGID,CNTER", "ZA2", "ZA1", 0)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' @p0 always carries the company and @p1 onward follow PI_Cols in order. For example,
        ' Ins("C13_KINSI_PG", "PG_ID,KINSI_PGID,CNTER", "ZA2", "ZA1", 0) builds INSERT INTO
        ' C13_KINSI_PG (KAISYA_CD,PG_ID,KINSI_PGID,CNTER) VALUES (@p0,@p1,@p2,@p3).
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                     String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C12_PROGRAM", "C13_KINSI_PG", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' The whole company is test-only, so all of its rows are removed with no further
            ' filter.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>基準のプログラム「請求締切(ZA2)」を選び、右の一覧（表示名とチェック）を返す</summary>
    Private Shared Function SelectZA2(ByVal PI_Form As Form) As ListView
        Assert.Empty(WithMessages(PI_Form, Sub() PI_Form.Show(), Sub(texts) Application.DoEvents()))
        ' Setting SelectedItem raises the selection handling that fills the right-hand list; items
        ' read as name(ID).
        Assert.Empty(WithMessages(PI_Form, Sub() Ctl(Of ListBox)(PI_Form, "lstKijunPg").SelectedItem = "請求締切(ZA2)", Sub(texts) Application.DoEvents()))
        Return Ctl(Of ListView)(PI_Form, "ListView1")
    End Function

    <Fact>
    Public Sub SelectProgram_ChecksTheProgramsThatMayNotRunWithIt()
        Using f As New ConcurrentRunForm()
            Dim lv As ListView = SelectZA2(f)
            ' ZA2 also appears in its own list, unchecked.
            Assert.Equal({"売上入力(ZA1):True", "請求締切(ZA2):False", "在庫更新(ZA3):False"},
                         lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ":" & i.Checked.ToString).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F5_RewritesTheForbiddenProgramsAsChecked()
        Using f As New ConcurrentRunForm()
            Dim lv As ListView = SelectZA2(f)
            lv.Items(0).Checked = False
            ' Unchecks ZA1 and checks ZA3, so the saved set must replace the old pair rather than
            ' add to it.
            lv.Items(2).Checked = True
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents()))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT PG_ID, KINSI_PGID FROM C13_KINSI_PG WHERE KAISYA_CD = @kai ORDER BY KINSI_PGID", ds, "C13", New SqlParameter("@kai", C_KAI))
        ' Only ZA2:ZA3 may remain, which proves the earlier ZA2:ZA1 row was deleted.
        Assert.Equal({"ZA2:ZA3"}, ds.Tables("C13").Rows.Cast(Of DataRow).Select(Function(r) r("PG_ID").ToString.Trim & ":" & r("KINSI_PGID").ToString.Trim).ToArray)
    End Sub
End Class
