Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 012 仕入分析表（LS41）：順位表の一覧は先頭4列を固定し、そのうち規格の列（3）を仕入先の集計では隠す。
''' 集計の結果（m_ds）を画面の表示処理（ShowData_Juni）に渡し、金額以降の列が固定列の後ろにそれぞれの見出しの下で
''' 並び、横に送って最後の列まで出せることを見る（表示が要る：xvfb-run）。会社 0001・担当者 9999。
''' </summary>
<Collection("FK01")>
Public Class LS41Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LS41", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Juni_FrozenColumnHidden_AmountColumnsFollowUnderTheirHeaders()
        Dim dt As New DataTable
        For Each nm As String In New String() {"JUNI", "GRP_CD", "GRP_RM", "KIKAKU", "KOUMOKU_SEL", "KOUSEIHI", "RUIKEIHI", "NOBIRITU", "KOUMOKU_ZEN", "KOUMOKU_HOJO"}
            dt.Columns.Add(nm)
        Next
        dt.Rows.Add(1, "S01", "仕入先1", "", 1000, "60.0", "60.0", "110.0", 900, 0)
        dt.Rows.Add(2, "S02", "仕入先2", "", 700, "40.0", "100.0", "90.0", 800, 0)
        dt.Rows.Add("", "", "合計", "", 1700, "", "", "", 1700, 0)
        Dim ds As New DataSet
        ds.Tables.Add(dt)

        Using f As New FRM_LS41_001()
            f.Show()
            Application.DoEvents()
            '集計条件は既定のまま：仕入先（0）・金額（0）
            f.GetType().GetField("m_ds", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, ds)
            Invoke(f, "ShowData_Juni")
            Application.DoEvents()

            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Dim sh As SheetView = spd.ActiveSheet
            Assert.False(sh.Columns(3).Visible)
            Assert.Equal("仕入金額", sh.ColumnHeader.Cells(0, 4).Text)
            '固定列（順位・コード・略名）の後ろに金額の列が続く
            Dim prev As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 2)
            Assert.False(prev.IsEmpty)
            Dim first As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 4)
            Assert.False(first.IsEmpty)
            Assert.Equal(prev.Right, first.Left)
            Assert.Equal(1000D, CDec(sh.Cells(0, 4).Value))
            '最後に見せる列（前年）まで横に送れ、固定列はそのまま
            sh.SetActiveCell(0, 8)
            spd.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Dim last As Rectangle = SpdComm.GetCellRectangle(spd, sh, 0, 8)
            Assert.False(last.IsEmpty)
            Assert.True(last.Left >= SpdComm.GetCellRectangle(spd, sh, 0, 2).Right)
            f.Close()
        End Using
    End Sub

End Class
