Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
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
    Implements IDisposable

    Private Const C_KAI As String = "0001"
    Private ReadOnly m_dir As String
    Private ReadOnly m_saved As Object()

    Public Sub New()
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrMyPgIniFullPath}
        m_dir = Path.Combine(Path.GetTempPath(), "M50Tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        Dim udl As String = Path.Combine(m_dir, "MainDB.udl")
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        File.WriteAllText(udl, "[oledb]" & vbCrLf &
                          "; Everything after this line is an OLE DB initstring" & vbCrLf &
                          "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=sa;Initial Catalog=MiteRio;Data Source=127.0.0.1" &
                          If(String.IsNullOrEmpty(port), "", "," & port) & vbCrLf, Encoding.Unicode)
        FK01.gcnnMain = New Com01
        Assert.Equal(0, FK01.gcnnMain.SetConnectionString("", udl))
        FK01.gcnnMain.m_logDir = m_dir
        FK01.gstrKaiCd = C_KAI
        FK01.gstrInpMan = "9999"
        FK01.gstrTanmatu = "ZT01"
        FK01.gstrTanmatuName = "ZTPC1"
        FK01.gstrPgID = "M50"
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_M50.ini")
        'FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む
        Dim args As Object() = {""}
        Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
        Cleanup()
    End Sub

    Private Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZS%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup()
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gstrInpMan = CStr(m_saved(2))
        FK01.gstrTanmatu = CStr(m_saved(3))
        FK01.gstrTanmatuName = CStr(m_saved(4))
        FK01.gstrPgID = CStr(m_saved(5))
        FK01.gstrMyPgIniFullPath = CStr(m_saved(6))
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>倉庫を1件、倉庫マスタのクラスで登録する</summary>
    Private Shared Sub AddSouko(ByVal PI_Cd As String, ByVal PI_Nm As String)
        Dim rec As New CLS_M50_Souko.gtypSouko
        rec.Initialize()
        rec.Code = PI_Cd
        rec.Name = PI_Nm
        rec.Remarks = PI_Nm
        rec.INPMAN = "9999"
        Dim msg As String = ""
        Assert.Equal(0, New CLS_M50_Souko(FK01.gcnnMain).FncInsert(rec, True, msg))
    End Sub

    ''' <summary>テストの倉庫（ZS～）：コード → 名称</summary>
    Private Shared Function ReadSouko() As Dictionary(Of String, String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SOUKO_CD, SOUKO_NM FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD LIKE 'ZS%'", ds, "M50", New SqlParameter("@kai", C_KAI))
        Dim ret As New Dictionary(Of String, String)
        If ds.Tables.Contains("M50") Then
            For Each r As DataRow In ds.Tables("M50").Rows
                ret(r("SOUKO_CD").ToString.Trim) = r("SOUKO_NM").ToString.Trim
            Next
        End If
        Return ret
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        Return CType(PI_Form.Controls.Find(PI_Name, True)(0), T)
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
                Dim bw = CType(PI_Form.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
                busy = busy OrElse bw.IsBusy
            Next
            If Not busy AndAlso PI_Form.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>
    ''' PI_Action を実行して画面の処理が終わるまで、開いたメッセージボックスの文言を集めて閉じる
    ''' </summary>
    Private Shared Function WithMessages(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        '文言はメッセージボックスの文字列のフィールドにある
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            PI_Action()
            WaitIdle(PI_Main)
        End Using
        Return texts
    End Function

    ''' <summary>一覧表示（F8）にしてコード ZS～を表示（F1）した画面</summary>
    Private Shared Function OpenList() As WarehouseMasterForm
        Dim f As New WarehouseMasterForm()
        f.Show()
        Application.DoEvents()
        Invoke(f, "SubF8Syori")
        WaitIdle(f)
        'コードに ZS を含む倉庫を表示（F1）：画面の F1 キーと同じ処理
        Ctl(Of RadioButton)(f, "radSearchCd").Checked = True
        Ctl(Of Control)(f, "txtJoken").Text = "ZS"
        Invoke(f, "btnHyoji_Click", Nothing, EventArgs.Empty)
        WaitIdle(f)
        Return f
    End Function

    ''' <summary>画面の処理（F キーの処理など）を呼ぶ</summary>
    Private Shared Sub Invoke(ByVal PI_Form As Form, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object)
        PI_Form.GetType().GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Form, If(PI_Args.Length = 0, Nothing, PI_Args))
    End Sub

    Private Shared Sub F5(ByVal PI_Form As Form)
        Invoke(PI_Form, "SubF5Syori")
    End Sub

    ''' <summary>最後の空行にコード・名称・略名を入れる（入力した最後の行の下に、画面と同じく空行を足す）</summary>
    Private Shared Sub NewRow(ByVal PI_Form As Form, ByVal PI_Sheet As SheetView, ByVal PI_Cd As String, ByVal PI_Nm As String, ByVal PI_Rm As String)
        Dim r As Integer = PI_Sheet.RowCount - 1
        PI_Sheet.Cells(r, 2).Text = PI_Cd
        PI_Sheet.Cells(r, 3).Text = PI_Nm
        PI_Sheet.Cells(r, 4).Text = PI_Rm
        Invoke(PI_Form, "SpdAddRow")
    End Sub

    Private Shared Function RowOf(ByVal PI_Sheet As SheetView, ByVal PI_Cd As String) As Integer
        Return Enumerable.Range(0, PI_Sheet.RowCount).First(Function(r) PI_Sheet.Cells(r, 2).Text = PI_Cd)
    End Function

    <Fact>
    Public Sub F5_List_AddsChangesAndDeletesInOneSave()
        AddSouko("ZS01", "East")
        AddSouko("ZS02", "West")
        Using f As WarehouseMasterForm = OpenList()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Assert.Equal(3, sh.RowCount)
            '変更：名称と変更フラグ（列0）、削除：削除チェック（列1）、追加：最後の空行にコード・名称・略名
            Dim r As Integer = RowOf(sh, "ZS01")
            sh.Cells(r, 3).Text = "East 2"
            sh.Cells(r, 0).Value = "1"
            sh.Cells(RowOf(sh, "ZS02"), 1).Value = True
            NewRow(f, sh, "ZS03", "North", "N")
            Dim msgs As List(Of String) = WithMessages(f, Sub() F5(f))
            Assert.Empty(msgs)
        End Using
        Dim db As Dictionary(Of String, String) = ReadSouko()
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
            Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("指定されたｺｰﾄﾞは既に登録されています。"))
        End Using
        Dim db As Dictionary(Of String, String) = ReadSouko()
        Assert.Equal(1, db.Count)
        Assert.Equal("East", db("ZS01"))
    End Sub

End Class
