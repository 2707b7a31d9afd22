Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 107 発注入力（D21）：新規の発注伝票を更新（F5）で発注ヘッダ（D21_HTU_HD）と明細（D22_HTU_BD）に書くこと。
''' 画面は Main と同じく New FRM_D21_001 で作って表示し、仕入先を入れて Enter（新規入力へ）、納入期日・担当者を入れ、
''' 1行目の商品コード・発注数量・発注単価を画面のエディタから入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 仕入先・商品はコード ZT21 で始まる行を作り、その仕入先の発注伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D21Tests
    Implements IDisposable

    Private Const C_KAI As String = "0001"
    Private Const C_SIR As String = "ZT21S"
    Private Const C_HIN As String = "ZT21H"
    Private ReadOnly m_dir As String
    Private ReadOnly m_saved As Object()

    Public Sub New()
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrMyPgIniFullPath}
        m_dir = Path.Combine(Path.GetTempPath(), "D21Tests_" & Guid.NewGuid.ToString("N"))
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
        FK01.gstrPgID = "D21"
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_D21.ini")
        'FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む
        Dim args As Object() = {""}
        Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
        Cleanup()
    End Sub

    Private Sub Cleanup()
        Const C_HDATA As String = "(SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%')"
        For Each tbl As String In New String() {"D22_HTU_BD", "DR22_HTU_BD_LOG", "DR21_HTU_HD_LOG", "D21_HTU_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND HDATA_NO IN " & C_HDATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT21%'", 0, New SqlParameter("@kai", C_KAI))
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

    ''' <summary>自身が支払先の仕入先（円・掛・請求時外税）と商品（数量単価 P、仕入課税 Q2、倉庫 0001）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, OYA_FL, SIME_YMD1, SIYO_KBN, GENKAKE_FL, TAX_PROC_FL," &
            " SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 1, 99, 1, 1, 0, '0', '0', '0', 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR), New SqlParameter("@nm", "発注テスト仕入先"))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HSIR_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 250, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "発注テスト商品"))))
    End Sub

    ''' <summary>画面のコントロール（デザイナの WithEvents メンバー）</summary>
    Private Shared Function Ctl(Of T As Control)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        Return CType(PI_Form.GetType().GetProperty(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(PI_Form), T)
    End Function

    ''' <summary>画面の処理（キー・F キーの処理など）を呼ぶ</summary>
    Private Shared Sub Invoke(ByVal PI_Form As Form, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object)
        PI_Form.GetType().GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Form, If(PI_Args.Length = 0, Nothing, PI_Args))
    End Sub

    ''' <summary>1明細目の項目 PI_Fld のセルでエディタを開き、値を入れてセルへ反映する（画面で入力して Enter と同じ処理）</summary>
    Private Shared Sub EnterCell(ByVal PI_Form As Form, ByVal PI_Fld As Integer, ByVal PI_Value As Object)
        Dim info As SpdComm2.gtypSpdInfo = CType(PI_Form.GetType().GetField("m_SpdInfo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), SpdComm2.gtypSpdInfo)
        Invoke(PI_Form, "ShowEditor", info.Fld(PI_Fld).Dan, info.Fld(PI_Fld).Retu, False, False)
        Dim ed As Control = CType(PI_Form.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), Control)
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
            DirectCast(ed, Ctl_GcColorNum).Modified = True
        Else
            DirectCast(ed, Ctl_GcColorText).Text = CStr(PI_Value)
            DirectCast(ed, Ctl_GcColorText).Modified = True
        End If
        Invoke(PI_Form, "CellUpdateFromEditor", New Object() {Nothing})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' PI_Action を実行して更新の非同期処理が終わるまで、開いたメッセージボックスの文言を集めて閉じる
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
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            PI_Action()
            Dim bw = CType(PI_Main.GetType().GetProperty("bgwKousin", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(PI_Main), BackgroundWorker)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do
                Application.DoEvents()
                Threading.Thread.Sleep(20)
                Application.DoEvents()
            Loop While (bw.IsBusy OrElse Not PI_Main.Enabled OrElse texts.Count = 0) AndAlso sw.Elapsed.TotalSeconds < 30
        End Using
        Return texts
    End Function

    <Fact>
    Public Sub F5_NewOrder_WritesHeaderAndDetail()
        AddMasters()
        Dim nouki As Date = Date.Today.AddDays(7)
        Dim msgs As List(Of String)
        Using f As New FRM_D21_001()
            f.Show()
            Application.DoEvents()
            '仕入先を入れて Enter：新規入力（明細の初期行）へ
            Dim sir As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtSirskCd")
            sir.Text = C_SIR
            sir.Modified = True
            Invoke(f, "txtSirskCd_KeyDown", sir, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim ymd As Ctl_GcColorDate = Ctl(Of Ctl_GcColorDate)(f, "txtNoukiYmd")
            ymd.Value = nouki
            ymd.Modified = True
            Invoke(f, "txtNoukiYmd_Validated", ymd, EventArgs.Empty)
            Dim tan As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            '1明細目：商品コード（項目3）・発注数量（項目12）・発注単価（項目18）
            EnterCell(f, 3, C_HIN)
            EnterCell(f, 12, 10D)
            EnterCell(f, 18, 250D)
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.HTU_NO, H.TAN_CD, H.NOUKI_YMD AS H_NOUKI, B.DENKU_CD, B.HIN_CD, B.KAZEI_CD, B.SUR, B.TANKA, B.KIN, B.ZEI, B.NOUKI_YMD" &
                                     " FROM D21_HTU_HD H INNER JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = @cd", ds, "D21",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_SIR))
        Dim rows As DataRowCollection = ds.Tables("D21").Rows
        Assert.Equal(1, rows.Count)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("H_NOUKI").ToString.Trim)
        Assert.Equal("010", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal("Q2", rows(0)("KAZEI_CD").ToString.Trim)
        Assert.Equal(10D, CDec(rows(0)("SUR")))
        Assert.Equal(250D, CDec(rows(0)("TANKA")))
        Assert.Equal(2500D, CDec(rows(0)("KIN")))
        Assert.Equal(250D, CDec(rows(0)("ZEI")))
        Assert.Equal(nouki.ToString("yyyyMMdd"), rows(0)("NOUKI_YMD").ToString.Trim)
        Assert.Contains("発注No[" & rows(0)("HTU_NO").ToString.Trim & "]で登録しました。", msgs)
    End Sub

End Class
