' Tests the item kind screen against M62_HIN_SYU. Each test opens FRM_M62_001, waits for it to
' load, types into sheet cells through EditCell, and calls the private F5 handler. It then reads
' the saved row back. One test also lowers the shared permission value on FK01 and restores it
' afterwards.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 019 商品種別登録（M62）：一覧の最後の空行にコード・名称・略名を入れて登録（F5）すると M62_HIN_SYU に書かれること。
''' 画面は New FRM_M62_001 で作って表示し、セルのエディタで入力して F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 断る道（コード・名称の入力漏れ、重複）はここでは試さない。
''' 会社 0001 の商品種別 ZT で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M62Tests
    Inherits ProgramTestBase

    Public Sub New()
        MyBase.New("M62", "0001")
    End Sub

    Protected Overrides Sub Cleanup()
        ' Only kind codes starting with ZT are removed, which covers both ZT1 and ZT9.
        FK01.gcnnMain.RunSql("DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD LIKE 'ZT%'", 0)
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = '0001' AND TANID LIKE 'ZT%'", 0)
        Next
    End Sub

    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            ' The loop exits as soon as both workers are idle and the form is enabled. Otherwise
            ' it gives up after 20 seconds without failing.
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>セル（PI_Row, PI_Col）でエディタを開いて値を入れ、セルへ反映する（画面で入力して確定するのと同じ処理）</summary>
    Private Shared Sub EditCell(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ' Date editors take a Date through Value; any other editor takes the value as text.
        If TypeOf ed Is Ctl_GcColorDate Then
            DirectCast(ed, Ctl_GcColorDate).Value = CDate(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        Invoke(f, "CellUpdateFromEditor")
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub F5_WritesTheAddedKind()
        Using f As New FRM_M62_001()
            f.Show()
            WaitIdle(f)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' The blank last row is where a new kind is entered.
            Dim r As Integer = sh.RowCount - 1
            '列 2 コード・5 名称・6 略名
            EditCell(f, r, 2, "ZT1")
            EditCell(f, r, 5, "ZT Parts")
            EditCell(f, r, 6, "ZTP")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_SYU_NM, HIN_SYU_RM FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = 'ZT1'", ds, "M62")
        ' Single fails if ZT1 was not saved or was saved more than once.
        Dim row As DataRow = ds.Tables("M62").Rows.Cast(Of DataRow).Single()
        Assert.Equal("ZT Parts", row("HIN_SYU_NM").ToString.Trim)
        Assert.Equal("ZTP", row("HIN_SYU_RM").ToString.Trim)
    End Sub

    <Fact>
    Public Sub F5_WithoutAddRights_WritesTheChangedLastRow()
        '追加の権限だけ無い担当者（空行は足されない）が最後の行の名称を変えて登録する
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR, SIYO_JYU, SIYO_URI, SIYO_HTU, SIYO_SIR, SIYO_NSK, SIYO_PRD, CNTER, TRK_YMD, MNT_YMD) " &
            "VALUES ('0001', 'ZT9', 'ZT Old', 'ZTO', 1, 1, 1, 1, 1, 1, 1, 0, GETDATE(), GETDATE())", 0))
        ' m_intKyokaKbn is a private shared field on FK01 and is changed by reflection. Because
        ' other tests share that state, its value is saved here and restored in Finally.
        Dim kbn As FieldInfo = GetType(FK01).GetField("m_intKyokaKbn", BindingFlags.Static Or BindingFlags.NonPublic)
        Dim saved As Object = kbn.GetValue(Nothing)
        ' The expression evaluates to 507, which is 511 with the bit worth 4 cleared.
        kbn.SetValue(Nothing, 511 And Not 4)
        Try
            Using f As New FRM_M62_001()
                f.Show()
                WaitIdle(f)
                Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
                ' The seeded ZT9 must be the last sheet row, which shows no blank row was added
                ' for this user.
                Assert.Equal("ZT9", sh.Cells(sh.RowCount - 1, 2).Text)
                EditCell(f, sh.RowCount - 1, 5, "ZT New")
                Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
            End Using
        Finally
            kbn.SetValue(Nothing, saved)
        End Try
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_SYU_NM FROM M62_HIN_SYU WHERE KAISYA_CD = '0001' AND HIN_SYU_CD = 'ZT9'", ds, "M62")
        ' The name typed into the existing row must have been saved in place of the old one.
        Assert.Equal("ZT New", ds.Tables("M62").Rows(0)(0).ToString.Trim)
    End Sub
End Class
