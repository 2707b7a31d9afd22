' Tests for the warehouse registration program's list mode. They seed warehouses with
' CLS_M50_Souko and open WarehouseMasterForm through OpenList, which switches to list mode (F8)
' and shows codes containing ZS. They then edit spreadsheet cells and run the F5 handler. The
' local WithMessages hides the base version: it pumps with WaitIdle, so message boxes raised while
' the form's background workers run are collected. Results are checked by reading M50_SOUKO
' directly through ReadSouko. Cleanup removes every ZS warehouse and the ZT operator log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 044 倉庫登録（M50）：一覧の登録（F5）で追加・変更・削除を1回で書くこと、登録済みのコードの追加を断ること。
''' 画面は Main と同じく New WarehouseMasterForm で作って表示し、一覧表示（F8）・表示（F1）のあと一覧のセルを入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 会社 0001・担当者 9999（全権限）で、倉庫はコード ZS で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M50Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M50", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Only warehouses whose code starts with ZS are deleted, so the base data of company 0001
        ' stays intact.
        FK01.gcnnMain.RunSql("DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZS%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>倉庫を1件、倉庫マスタのクラスで登録する</summary>
    Private Shared Sub AddSouko(ByVal PI_Cd As String, ByVal PI_Nm As String)
        Dim rec As New CLS_M50_Souko.gtypSouko
        ' Initialize is called before any field is set, so the fields not assigned here keep the
        ' structure's initial values.
        rec.Initialize()
        rec.Code = PI_Cd
        rec.Name = PI_Nm
        rec.Remarks = PI_Nm
        rec.INPMAN = "9999"
        Dim msg As String = ""
        ' FncInsert must return 0. The message text it fills is not checked.
        Assert.Equal(0, New CLS_M50_Souko(FK01.gcnnMain).FncInsert(rec, True, msg))
    End Sub

    ''' <summary>テストの倉庫（ZS～）：コード → 名称</summary>
    Private Shared Function ReadSouko() As Dictionary(Of String, String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SOUKO_CD, SOUKO_NM FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZS%'", ds, "M50", New SqlParameter("@kai", C_KAI))
        Dim ret As New Dictionary(Of String, String)
        ' The table may be missing from the DataSet, in which case an empty dictionary is returned
        ' and the count asserts still work.
        If ds.Tables.Contains("M50") Then
            For Each r As DataRow In ds.Tables("M50").Rows
                ' Codes and names are trimmed because the columns may come back padded.
                ret(r("SOUKO_CD").ToString.Trim) = r("SOUKO_NM").ToString.Trim
            Next
        End If
        Return ret
    End Function

    ''' <summary>画面の非同期処理（表示・登録）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim busy As Boolean = False
            For Each nm As String In New String() {"bgWorkerHyoji", "bgWorkerKousin"}
                ' Both workers are read through non-public properties, and the form must expose
                ' both of them.
                Dim bw = CType(PI_Form.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
                busy = busy OrElse bw.IsBusy
            Next
            ' The loop exits once neither worker is busy and the form is enabled again, or after
            ' 30 s without failing.
            If Not busy AndAlso PI_Form.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>
    ''' PI_Action を実行して画面の処理（表示・登録）が終わるまで、開いたメッセージボックスの文言を集めて閉じる
    ''' </summary>
    Private Shared Shadows Function WithMessages(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        Return ProgramTestBase.WithMessages(PI_Main, PI_Action, Sub(texts) WaitIdle(PI_Main))
    End Function

    ''' <summary>一覧表示（F8）にしてコード ZS～を表示（F1）した画面</summary>
    Private Shared Function OpenList() As WarehouseMasterForm
        Dim f As New WarehouseMasterForm()
        f.Show()
        Application.DoEvents()
        ' The F8 handler switches to the list, and WaitIdle lets its load finish before the search
        ' fields are set.
        Invoke(f, "SubF8Syori")
        WaitIdle(f)
        'コードに ZS を含む倉庫を表示（F1）：画面の F1 キーと同じ処理
        Ctl(Of RadioButton)(f, "radSearchCd").Checked = True
        Ctl(Of Control)(f, "txtJoken").Text = "ZS"
        ' The search runs on the display worker, so the wait is required before the sheet is read.
        Invoke(f, "btnHyoji_Click", Nothing, EventArgs.Empty)
        WaitIdle(f)
        Return f
    End Function

    Private Shared Sub F5(ByVal PI_Form As Form)
        Invoke(PI_Form, "SubF5Syori")
    End Sub

    ''' <summary>最後の空行にコード・名称・略名を入れる（入力した最後の行の下に、画面と同じく空行を足す）</summary>
    Private Shared Sub NewRow(ByVal PI_Form As Form, ByVal PI_Sheet As SheetView, ByVal PI_Cd As String, ByVal PI_Nm As String, ByVal PI_Rm As String)
        ' The last row is the blank entry row. Filling it and then calling SpdAddRow appends a new
        ' blank row, as the screen does after an entry.
        Dim r As Integer = PI_Sheet.RowCount - 1
        PI_Sheet.Cells(r, 2).Text = PI_Cd
        PI_Sheet.Cells(r, 3).Text = PI_Nm
        PI_Sheet.Cells(r, 4).Text = PI_Rm
        Invoke(PI_Form, "SpdAddRow")
    End Sub

    Private Shared Function RowOf(ByVal PI_Sheet As SheetView, ByVal PI_Cd As String) As Integer
        ' First throws if the code is not shown, which fails the test at the lookup itself.
        Return Enumerable.Range(0, PI_Sheet.RowCount).First(Function(r) PI_Sheet.Cells(r, 2).Text = PI_Cd)
    End Function

    <Fact>
    Public Sub F5_List_AddsChangesAndDeletesInOneSave()
        AddSouko("ZS01", "East")
        AddSouko("ZS02", "West")
        Using f As WarehouseMasterForm = OpenList()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' Two seeded rows plus the blank entry row make 3.
            Assert.Equal(3, sh.RowCount)
            '変更：名称と変更フラグ（列0）、削除：削除チェック（列1）、追加：最後の空行にコード・名称・略名
            Dim r As Integer = RowOf(sh, "ZS01")
            sh.Cells(r, 3).Text = "East 2"
            ' The name edit is saved only because the change flag in column 0 is set to "1" as
            ' well.
            sh.Cells(r, 0).Value = "1"
            sh.Cells(RowOf(sh, "ZS02"), 1).Value = True
            NewRow(f, sh, "ZS03", "North", "N")
            Dim msgs As List(Of String) = WithMessages(f, Sub() F5(f))
            Assert.Empty(msgs)
        End Using
        Dim db As Dictionary(Of String, String) = ReadSouko()
        ' ZS02 is deleted and ZS03 is added in the same save, which leaves 2 rows: ZS01 with its
        ' new name, and ZS03.
        Assert.Equal(2, db.Count)
        Assert.Equal("East 2", db("ZS01"))
        Assert.Equal("North", db("ZS03"))
    End Sub

    <Fact>
    Public Sub F5_List_RefusesACodeAlreadyRegistered()
        AddSouko("ZS01", "East")
        Using f As WarehouseMasterForm = OpenList()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            NewRow(f, sh, "ZS01", "Dup", "D")
            Dim msgs As List(Of String) = WithMessages(f, Sub() F5(f))
            ' Only the start of the message is matched, because text may follow the fixed
            ' sentence.
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("指定されたｺｰﾄﾞは既に登録されています。"))
        End Using
        Dim db As Dictionary(Of String, String) = ReadSouko()
        ' The refused save changes nothing: ZS01 still has its original name and no second row
        ' exists.
        Assert.Equal(1, db.Count)
        Assert.Equal("East", db("ZS01"))
    End Sub

End Class
