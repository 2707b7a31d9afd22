' Tests the era maintenance screen against C21_NENGO. That table is shared by every company, so it
' is snapshotted and restored around each test rather than filtered by company. Tests drive the
' grid through the form's non-public members by reflection. WaitIdle waits for the form's two
' background workers, and EditCell opens a cell editor, sets it and commits it. After that, F5 or
' the grid's button-click handler is invoked directly. Messages shown during an action are
' gathered with WithMessages and must be empty.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 036 年号登録（C21）：一覧の最後の年号の終了日を入れると足される行の開始日がその翌日になり、新しい年号を足して登録（F5）すると
''' C21_NENGO がその並びで書き替わること。
''' 画面は New FRM_C21_001 で作って表示し、セルのエディタで入力して F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 断る道（名称が 2 文字でない等）はここでは試さない。
''' C21_NENGO は会社を持たない表：テストの前の行を覚え、後でその行に戻す。
''' </summary>
<Collection("FK01")>
Public Class C21Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Snapshot of C21_NENGO ordered by start date. It is Nothing until the first Cleanup call, and
    ''' tests use its row count to find the grid row of the last era.
    ''' </summary>
    Private m_nengo As DataTable

    Public Sub New()
        MyBase.New("C21", "0001")
    End Sub

    ''' <summary>初めに C21_NENGO の行を覚え、後でその行に戻す</summary>
    Protected Overrides Sub Cleanup()
        If m_nengo Is Nothing Then
            m_nengo = ReadNengo()
            Return
        End If
        ' F5 rewrites the table's contents, so the only way back is to delete every row and
        ' re-insert the snapshot. CNTER is reset to 0 on the way.
        FK01.gcnnMain.RunSql("DELETE FROM C21_NENGO", 0)
        For Each r As DataRow In m_nengo.Rows
            FK01.gcnnMain.RunSql("INSERT INTO C21_NENGO (NENGO, START_YMD, END_YMD, CNTER, TRK_YMD, MNT_YMD) VALUES (@nm, @st, @ed, 0, @trk, @mnt)", 0,
                                 New SqlParameter("@nm", r("NENGO")), New SqlParameter("@st", r("START_YMD")), New SqlParameter("@ed", r("END_YMD")),
                                 New SqlParameter("@trk", r("TRK_YMD")), New SqlParameter("@mnt", r("MNT_YMD")))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Only log and active-program rows of terminals starting with ZT are removed; other
            ' rows of company 0001 stay.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    Private Shared Function ReadNengo() As DataTable
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT NENGO, START_YMD, END_YMD, TRK_YMD, MNT_YMD FROM C21_NENGO ORDER BY START_YMD", ds, "C21")
        Return ds.Tables("C21")
    End Function

    ''' <summary>
    ''' Pumps messages until neither background worker (read as a non-public property) is busy and
    ''' the form is enabled again, or until 20 seconds pass. It does not fail on timeout; the
    ''' asserts that follow do.
    ''' </summary>
    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>セル（PI_Row, PI_Col）でエディタを開いて値を入れ、セルへ反映する（画面で入力して確定するのと同じ処理）</summary>
    Private Shared Sub EditCell(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        ' ShowEditor stores the editor it opened in m_curEditor. A date editor takes a Date; any
        ' other editor takes text.
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        If TypeOf ed Is Ctl_GcColorDate Then
            DirectCast(ed, Ctl_GcColorDate).Value = CDate(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        ' Pushing the editor value into the cell is what makes the form react, for example by
        ' filling in the next row's start date.
        Invoke(f, "CellUpdateFromEditor")
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub F5_ReplacesTheErasWithTheEditedList()
        Using f As New FRM_C21_001()
            f.Show()
            WaitIdle(f)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim last As Integer = m_nengo.Rows.Count - 1
            ' The grid lists the eras in the snapshot's start-date order, so grid row last holds
            ' the last era.
            Assert.Equal(m_nengo.Rows(last)("NENGO").ToString.Trim, sh.Cells(last, 2).Text.Trim)
            '列 2 年号・3 開始日・4 終了日
            EditCell(f, last, 4, New Date(2029, 12, 31))
            ' Ending the last era on 2029/12/31 makes the added row start the next day,
            ' 2030/01/01.
            Assert.Equal("2030/01/01", sh.Cells(last + 1, 3).Text)
            EditCell(f, last + 1, 2, "ZT")
            EditCell(f, last + 1, 4, New Date(9999, 12, 31))
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        Dim rows As DataTable = ReadNengo()
        ' One row more than the snapshot. Read back by start date, the new ZT era comes last and
        ' the edited era second to last.
        Assert.Equal(m_nengo.Rows.Count + 1, rows.Rows.Count)
        Dim n As Integer = rows.Rows.Count
        Assert.Equal("20291231", rows.Rows(n - 2)("END_YMD").ToString.Trim)
        Assert.Equal({"ZT", "20300101", "99991231"}, {rows.Rows(n - 1)("NENGO").ToString.Trim, rows.Rows(n - 1)("START_YMD").ToString.Trim, rows.Rows(n - 1)("END_YMD").ToString.Trim})
    End Sub

    ''' <summary>先頭行（明治）の削除チェックを付けて外すと、エラーにならず先頭行の開始日が最小日、次の行の開始日が先頭行の終了日の翌日になること</summary>
    <Fact>
    Public Sub DelCheck_TickedAndUntickedOnTheFirstRow_SetsTheStartDates()
        Using f As New FRM_C21_001()
            f.Show()
            WaitIdle(f)
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMaster")
            Dim sh As SheetView = spd.ActiveSheet
            ' Remembered before the toggle. Ticking and unticking row 0 must leave the second
            ' row's start date as it was.
            Dim nextStart As String = sh.Cells(1, 3).Text
            Assert.Empty(WithMessages(f, Sub()
                                             For Each v As Boolean In {True, False}
                                                 sh.Cells(0, 1).Value = v
                                                 ' Calls the grid's button-click handler directly for
                                                 ' row 0, column 1. The cell value is set beforehand
                                                 ' on each pass.
                                                 Invoke(f, "spdMaster_ButtonClicked", spd, New EditorNotifyEventArgs(Nothing, Nothing, 0, 1))
                                             Next
                                         End Sub, Sub(t) Application.DoEvents()))
            Assert.Equal({"0001/01/01", nextStart}, {sh.Cells(0, 3).Text, sh.Cells(1, 3).Text})
        End Using
    End Sub
End Class
