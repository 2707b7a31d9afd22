Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 103 奉行仕訳科目設定（C83）：一覧の伝区を個別設定画面で編集し、更新（F5）で C83_BUGYO に書き、読み直した一覧に出ること。
''' 画面は Main と同じく New SettingsForm で作って表示し、編集ボタンの処理で個別設定画面（AccountDetailForm）を開き、
''' その OK の処理のあと F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 会社 0001・担当者 9999（全権限）で、売上の伝区 Z51（C06_DENKU）を作り、その仕訳（C83_BUGYO）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class C83Tests
    Implements IDisposable

    Private Const C_KAI As String = "0001"
    Private ReadOnly m_dir As String
    Private ReadOnly m_saved As Object()

    Public Sub New()
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrMyPgIniFullPath}
        m_dir = Path.Combine(Path.GetTempPath(), "C83Tests_" & Guid.NewGuid.ToString("N"))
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
        FK01.gstrPgID = "C83"
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_C83.ini")
        'FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む
        Dim args As Object() = {""}
        Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
        Cleanup()
        '売上（伝票分類 5）の仕訳対象・使用中の伝区 Z51
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL, DEN_BNR_CD, SIWAKE_FL, SIYO_KBN, CNTER) VALUES (@kai, 'Z51', 'TestZ51', 1, '5', 1, 1, 0)",
            0, New SqlParameter("@kai", C_KAI)))
    End Sub

    Private Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM C83_BUGYO WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'", 0, New SqlParameter("@kai", C_KAI))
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

    Private Shared Function Ctl(Of T As Control)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        Return CType(PI_Form.Controls.Find(PI_Name, True)(0), T)
    End Function

    Private Shared Sub Invoke(ByVal PI_Form As Form, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object)
        PI_Form.GetType().GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Form, If(PI_Args.Length = 0, Nothing, PI_Args))
    End Sub

    ''' <summary>
    ''' PI_Action の間に開いた画面を扱う：個別設定画面は借方・貸方科目と摘要を入れて OK の処理を呼び、
    ''' メッセージボックスは文言を集めて閉じる
    ''' </summary>
    Private Shared Function WithDialogs(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        If TypeOf frm Is AccountDetailForm Then
                            Ctl(Of Control)(frm, "DebitAccountCodeText").Text = "1110"
                            Ctl(Of Control)(frm, "CreditAccountCodeText").Text = "4110"
                            Ctl(Of Control)(frm, "txtTekiyou").Text = "ZTEST"
                            Invoke(frm, "SubOkSyori")
                            Continue For
                        End If
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            PI_Action()
            Application.DoEvents()
        End Using
        Return texts
    End Function

    Private Shared Function RowOf(ByVal PI_Sheet As SheetView, ByVal PI_Cd As String) As Integer
        Return Enumerable.Range(0, PI_Sheet.RowCount).First(Function(r) PI_Sheet.Cells(r, 0).Text = PI_Cd)
    End Function

    <Fact>
    Public Sub F5_WritesTheEditedMappingAndReadsItBack()
        Using f As New SettingsForm()
            f.Show()
            Application.DoEvents()
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spd1")
            '売上のシートの Z51 を選んで編集（個別設定画面）、OK のあと F5
            spd.ActiveSheetIndex = 0
            Dim sh As SheetView = spd.Sheets(0)
            sh.SetActiveCell(RowOf(sh, "Z51"), 0)
            Dim msgs As List(Of String) = WithDialogs(f, Sub() Invoke(f, "btnEditor_Click", Nothing, EventArgs.Empty))
            Assert.Empty(msgs)
            msgs = WithDialogs(f, Sub() Invoke(f, "SubF5Syori"))
            Assert.Empty(msgs)
            '読み直した一覧
            Dim r As Integer = RowOf(spd.Sheets(0), "Z51")
            Assert.Equal("1110", spd.Sheets(0).Cells(r, 4).Text)
            Assert.Equal("4110", spd.Sheets(0).Cells(r, 6).Text)
        End Using
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT TENKI_KBN, KARI_KMK, KASI_KMK, KARI_TORISK_KBN, TEKIYOU, INPMAN, CNTER FROM C83_BUGYO WHERE KAISYA_CD = @kai AND DENKU_CD = 'Z51'",
            ds, "C83", New SqlParameter("@kai", C_KAI)))
        Dim row As DataRow = ds.Tables("C83").Rows.Cast(Of DataRow).Single()
        Assert.Equal(1, CInt(row("TENKI_KBN")))
        Assert.Equal("1110", row("KARI_KMK").ToString.Trim)
        Assert.Equal("4110", row("KASI_KMK").ToString.Trim)
        '売上の Z51 は借方が得意先のみ設定可能なので、未登録の初期値は得意先
        Assert.Equal(1, CInt(row("KARI_TORISK_KBN")))
        Assert.Equal("ZTEST", row("TEKIYOU").ToString.Trim)
        Assert.Equal("9999", row("INPMAN").ToString.Trim)
        Assert.Equal(0, CInt(row("CNTER")))
    End Sub

End Class
