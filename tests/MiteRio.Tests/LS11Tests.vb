' Tests the LS11 payment-list form with a fixture of its own rather than a base class. The
' constructor saves the FK01 globals and writes a UDL file for the local SQL Server. It then opens
' a new Com01 connection, sets the globals for company ZT27, and seeds slip types, two suppliers,
' an opening balance and R22_SIHA rows. Dispose deletes the seeded rows, disposes the test
' connection and restores every saved global. xUnit builds a new instance for each test, so each
' test gets fresh data and its own temporary folder.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 027 支払一覧表（LS11）：集計（F1）の支払先別の前回支払残・今回支払額・繰越・今回仕入・今回支払残と合計行。
''' 画面は Main と同じく New FRM_LS11_001 で作って表示し、検索ボタンを押す（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の表（ワーク WLS11_SIHA_ITIRAN を含む）が前提。
''' 伝区・仕入先・残高・支払累積の行はテスト用の会社 ZT27 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS11Tests
    Implements IDisposable

    ''' <summary>
    ''' Every row this class writes belongs to company ZT27, so Cleanup deletes by company code
    ''' alone.
    ''' </summary>
    Private Const C_KAI As String = "ZT27"
    Private ReadOnly m_dir As String
    Private ReadOnly m_saved As Object()

    Public Sub New()
        ' The order of this array is fixed, because Dispose reads each global back by its index.
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrPgNm, FK01.gstrMyTmpDirNm, FK01.gstrMyPgIniFullPath}
        m_dir = Path.Combine(Path.GetTempPath(), "LS11Tests_" & Guid.NewGuid.ToString("N"))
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
        FK01.gstrTanmatu = "ZT27"
        FK01.gstrTanmatuName = "ZTPC27"
        FK01.gstrPgID = "LS11"
        FK01.gstrPgNm = "支払一覧表"
        FK01.gstrMyTmpDirNm = m_dir
        ' The ini path lies inside the temporary folder, so anything the form saves there is
        ' deleted along with it.
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_LS11.ini")
        ' Clears rows left behind by an earlier run that failed before Dispose, so the seeded
        ' figures are the only ones summed.
        Cleanup()

        '伝区：仕入 110・支払 310（掛）
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,GENKAKE_FL,SIYO_KBN", "110", "1", "仕入", "仕入", 1, 1)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,GENKAKE_FL,SIYO_KBN", "310", "3", "支払", "支払", 1, 1)
        '月末締の支払先2件（ZSA01 は期首残 50,000）
        For Each cd As String In New String() {"ZSA01", "ZSA02"}
            ' Each supplier is its own payee, with SIME_TYPE 0 and SIME_YMD1 99, the month-end
            ' setting the other tests use.
            Ins("M42_SIRSK", "SIRSK_CD,SIHSK_CD,SIRSK_NM1,SIRSK_NM2,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,JIGYOU_CD",
                cd, cd, "仕入先" & cd, "", 0, 99, 1, 1, "")
        Next
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_SHZN_YMD,ST_SHZN_KIN,CNTER", "ZSA01", "20260331", 50000D, 0)
        '支払累積：前回（10月末）と今回（11月末）の仕入（1）と支払（3、負）
        R22("20261099", "ZSA01", "110", "1", 1, 20000D, 2000D)
        R22("20261099", "ZSA01", "310", "3", 2, -30000D, 0D)
        R22("20261199", "ZSA01", "110", "1", 3, 100000D, 10000D)
        R22("20261199", "ZSA01", "310", "3", 4, -40000D, 0D)
        R22("20261199", "ZSA02", "110", "1", 5, 30000D, 3000D)
        R22("20261199", "ZSA02", "310", "3", 6, -5000D, 0D)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Private Shared Sub R22(ByVal PI_Ymd As String, ByVal PI_Sihsk As String, ByVal PI_Denku As String, ByVal PI_DenBnr As String,
                           ByVal PI_DataNo As Integer, ByVal PI_ZeiOff As Decimal, ByVal PI_Ikkatu As Decimal)
        ' ZEI is written as 0, so tax reaches the list only through IKKATUZEI. That is why the
        ' expected tax columns equal the IKKATUZEI figures.
        Ins("R22_SIHA", "SIH_SIMYMD,SIHSK_CD,SIRSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,IKKATUZEI,ZEI",
            PI_Ymd, PI_Sihsk, PI_Sihsk, PI_Denku, PI_DenBnr, 1, PI_DataNo, PI_ZeiOff, PI_Ikkatu, 0D)
    End Sub

    Private Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M42_SIRSK", "M64_SIHSK_ZAN", "R22_SIHA", "WLS11_SIHA_ITIRAN", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Cleanup runs first because it still needs the test connection; that connection is then
        ' disposed before the saved one is put back.
        Cleanup()
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gstrInpMan = CStr(m_saved(2))
        FK01.gstrTanmatu = CStr(m_saved(3))
        FK01.gstrTanmatuName = CStr(m_saved(4))
        FK01.gstrPgID = CStr(m_saved(5))
        FK01.gstrPgNm = CStr(m_saved(6))
        FK01.gstrMyTmpDirNm = CStr(m_saved(7))
        FK01.gstrMyPgIniFullPath = CStr(m_saved(8))
        ' A failure to delete the temporary folder is ignored, so it cannot fail a test that has
        ' already passed.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    Private Shared Function Ctl(Of T As Control)(ByVal PI_Form As Form, ByVal PI_Name As String) As T
        ' Searches child controls at every depth and takes the first match. A name that matches
        ' nothing throws at the index, and a control of the wrong type throws at the cast.
        Return CType(PI_Form.Controls.Find(PI_Name, True)(0), T)
    End Function

    <Fact>
    Public Sub Search_TotalsPurchasesPaymentsAndBalancesPerSupplier()
        Using f As New FRM_LS11_001()
            f.Show()
            Application.DoEvents()
            Dim msgs As New List(Of String)
            Ctl(Of Control)(f, "txtSimeDate").Text = "2026/11/30"
            ' The search click blocks while a message box is open, and the timer ticks inside that
            ' loop. For each box it records the private msgbox_text through reflection, or the
            ' form title when that field is absent, then closes the box. msgs therefore stays
            ' empty only if no box appeared; FRM_COM09_001 forms are skipped.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                            msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnSearch").PerformClick()
            End Using
            Assert.Empty(msgs)

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Two supplier rows plus the total row, whose code cell is blank.
            Assert.Equal(3, sh.RowCount)
            '前回支払残・今回支払額・繰越金額・仕入額(税抜)・消費税額・今回仕入額・今回支払残
            Dim expected()() As Decimal = {
                New Decimal() {42000, 40000, 2000, 100000, 10000, 110000, 112000},
                New Decimal() {0, 5000, -5000, 30000, 3000, 33000, 28000},
                New Decimal() {42000, 45000, -3000, 130000, 13000, 143000, 140000}}
            Assert.Equal("ZSA01", sh.Cells(0, 0).Text)
            Assert.Equal("ZSA02", sh.Cells(1, 0).Text)
            Assert.Equal("", sh.Cells(2, 0).Text)
            For r As Integer = 0 To 2
                ' Compares grid columns 3 to 9 of each row with that row's seven expected figures.
                Assert.Equal(expected(r), Enumerable.Range(3, 7).Select(Function(c) CDec(sh.Cells(r, c).Value)).ToArray())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Syosai_OkWithNoPrinterListed_ClosesWithOk()
        Using d As New FRM_LS11_002()
            d.Show()
            Application.DoEvents()
            ' With the printer list emptied, OK must still close the dialog with DialogResult.OK
            ' and show no message; here any other visible form counts as a message.
            Ctl(Of Ctl_GcColorCombo)(d, "cboPrinter").Items.Clear()
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot d AndAlso x.Visible).ToList()
                            msgs.Add(frm.Text)
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(d, "btnOk").PerformClick()
            End Using
            Assert.Empty(msgs)
            Assert.Equal(DialogResult.OK, d.DialogResult)
        End Using
    End Sub
End Class
