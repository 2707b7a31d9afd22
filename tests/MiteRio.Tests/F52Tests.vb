' Tests the direct-debit request screen end to end. The fact sets up an account, a collection
' method, customers and collection plans, runs the form's private SearchData and MakeFbTxt through
' reflection, and parses the written file as 120-byte Shift_JIS records. This class does not use
' ProgramTestBase. Its constructor saves the FK01 globals, opens its own connection from a
' generated UDL file and loads login info. Dispose then writes back the company account code and
' the saved globals in the order they were captured. Cleanup runs both at the start and at the
' end, so rows left by an aborted run cannot break the next one.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

''' <summary>
''' 007 FB振替依頼作成（F52）：回収日の口座振替対象（自動引落要の親得意先、回収方法の種別 5）を集計して一覧にし、
''' 出力にした行から口座振替依頼ファイル（120 バイトのヘッダー・データ・トレーラー・エンド、Shift_JIS）を作ること。
''' 画面は Main と同じく New DirectDebitRequestForm で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 の会社マスタの振替依頼口座をテスト中だけ ZF5201 にし、コード ZF52 で始まる行を作って後で消す。
''' </summary>
<Collection("FK01")>
Public Class F52Tests
    Implements IDisposable

    Private Const C_KAI As String = "0001"
    Private ReadOnly m_dir As String
    ''' <summary>
    ''' Snapshot of the FK01 globals that the constructor overwrites. Dispose restores indexes 0 to
    ''' 6 one by one.
    ''' </summary>
    Private ReadOnly m_saved As Object()
    ''' <summary>
    ''' The original KOZA_CD of company 0001, read before the fact redirects it to ZF5201 and
    ''' written back in Dispose.
    ''' </summary>
    Private ReadOnly m_kozaCd As String

    Public Sub New()
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gstrInpMan, FK01.gstrTanmatu, FK01.gstrTanmatuName, FK01.gstrPgID,
                                FK01.gstrMyPgIniFullPath}
        m_dir = Path.Combine(Path.GetTempPath(), "F52Tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        Dim udl As String = Path.Combine(m_dir, "MainDB.udl")
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        ' The UDL text is written as UTF-16, the encoding UDL files use. When MSSQL_PORT is set,
        ' the port is appended after a comma, which is SQL Server's host,port form.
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
        FK01.gstrPgID = "F52"
        FK01.gstrMyPgIniFullPath = Path.Combine(m_dir, "FkHb_F52.ini")
        'FK01_Initialize と同じく会社・担当者・このプログラムの権限を読む
        Dim args As Object() = {""}
        ' FK01_LoadLoginInfo is private and shared, so it is reached through reflection. A return
        ' of 0 is taken as success.
        Assert.Equal(0, CInt(GetType(FK01).GetMethod("FK01_LoadLoginInfo", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)))
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KOZA_CD FROM M02_KAISYA WHERE KAISYA_CD = @kai", ds, "kaisya", New SqlParameter("@kai", C_KAI))
        m_kozaCd = ds.Tables("kaisya").Rows(0)("KOZA_CD").ToString
        ' Runs before any insert, so rows left by an interrupted earlier run cannot collide with
        ' the new ones.
        Cleanup()
    End Sub

    Private Sub Sql(ByVal PI_Sql As String, ParamArray PI_Prms() As SqlParameter)
        ' Only a negative RunSql result fails, and the SQL text becomes the failure message.
        Assert.True(FK01.gcnnMain.RunSql(PI_Sql, 0, PI_Prms) >= 0, PI_Sql)
    End Sub

    Private Sub Cleanup()
        ' Rows are matched by the ZF52 prefix, which covers every plan, customer, collection
        ' method and account this class creates.
        Sql("DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZF52%'", New SqlParameter("@kai", C_KAI))
        Sql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZF52%'", New SqlParameter("@kai", C_KAI))
        Sql("DELETE FROM M23_KAISYU WHERE KAISYA_CD = @kai AND KAISYU_CD LIKE 'ZF52%'", New SqlParameter("@kai", C_KAI))
        Sql("DELETE FROM M24_KOZA WHERE KAISYA_CD = @kai AND KOZA_CD LIKE 'ZF52%'", New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            Sql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Cleanup()
        ' The company's original account code is written back before the connection below is
        ' disposed, because this statement needs that connection.
        Sql("UPDATE M02_KAISYA SET KOZA_CD = @koza WHERE KAISYA_CD = @kai", New SqlParameter("@koza", m_kozaCd), New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gstrInpMan = CStr(m_saved(2))
        FK01.gstrTanmatu = CStr(m_saved(3))
        FK01.gstrTanmatuName = CStr(m_saved(4))
        FK01.gstrPgID = CStr(m_saved(5))
        FK01.gstrMyPgIniFullPath = CStr(m_saved(6))
        ' Errors from deleting the folder are swallowed. The globals have already been restored by
        ' this point.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>得意先（自動引落要・親・回収方法 ZF525）を1件作る</summary>
    Private Sub AddToksk(ByVal PI_Cd As String, ByVal PI_Youhi As Integer, ByVal PI_BankCd As String, ByVal PI_KozaNo As String)
        ' Every customer is a parent (OYA_FL 1) with collection method ZF525, account kind 1 and
        ' branch 222. PI_Youhi goes into JIDO_HIKI_YOUHI, and the fact passes 0 for the customer
        ' that must be left out.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, KAISYU_CD1, OYA_FL, JIDO_HIKI_YOUHI, JIDO_HIKI_KOZA_FL, " &
            "JIDO_BANK_CD, JIDO_BANK_NM, JIDO_SITEN_CD, JIDO_SITEN_NM, JIDO_KOZA_SYU, JIDO_KOZA_NO, JIDO_MEIGI) " &
            "VALUES (@kai, @cd, @cd, 'ZF525', 1, @youhi, 1, @bank, 'ﾋｷｵﾄｼ', '222', 'ｴｷﾏｴ', 1, @koza, 'ｾﾞﾂﾄ')",
            New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd), New SqlParameter("@youhi", PI_Youhi),
            New SqlParameter("@bank", PI_BankCd), New SqlParameter("@koza", PI_KozaNo))
    End Sub

    Private Sub AddYotei(ByVal PI_Cd As String, ByVal PI_Ymd As String, ByVal PI_Kin As Decimal)
        Sql("INSERT INTO R13_KAISYU_YOTEI (SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYA_CD, KAISYU_KIN) " &
            "VALUES (@cd, '20261130', @ymd, 5, @kai, @kin)",
            New SqlParameter("@cd", PI_Cd), New SqlParameter("@ymd", PI_Ymd), New SqlParameter("@kai", C_KAI), New SqlParameter("@kin", PI_Kin))
    End Sub

    <Fact>
    Public Sub Create_WritesOneDataRecordPerCheckedRequestOfTheDate()
        Sql("INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, KOZA_SYU, BANK_CD, BANK_KM, SITEN_CD, SITEN_KM, KOZA_NO, ITAKU_CD, ITAKU_NM) " &
            "VALUES (@kai, 'ZF5201', 1, '0001', 'ﾃｽﾄ', '101', 'ﾎﾝﾃﾝ', '1234567', '9876543210', 'ﾐﾃﾘｵ')", New SqlParameter("@kai", C_KAI))
        ' Company 0001 now uses the ZF5201 row. Its bank code 0001 and ITAKU_CD 9876543210 show up
        ' in the header checked below.
        Sql("UPDATE M02_KAISYA SET KOZA_CD = 'ZF5201' WHERE KAISYA_CD = @kai", New SqlParameter("@kai", C_KAI))
        Sql("INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, LINE_NO, KAISYU_SYU_FL_1) VALUES (@kai, 'ZF525', 1, 5)", New SqlParameter("@kai", C_KAI))
        AddToksk("ZF52C01", 1, "0005", "7654321")
        AddToksk("ZF52C02", 1, "0009", "1111111")
        AddToksk("ZF52C03", 0, "0005", "2222222")
        ' Expected grouping on 20261225: ZF52C01 totals 5000 + 3000 = 8000, and ZF52C02 totals
        ' 12000 because its 999 falls on 20261226. ZF52C03 has JIDO_HIKI_YOUHI 0 and is not
        ' expected, which leaves two grid rows.
        AddYotei("ZF52C01", "20261225", 5000)
        AddYotei("ZF52C01", "20261225", 3000)
        AddYotei("ZF52C02", "20261225", 12000)
        AddYotei("ZF52C02", "20261226", 999)
        AddYotei("ZF52C03", "20261225", 4000)

        Dim fileNm As String = Path.Combine(m_dir, "hiki.txt")
        Using f As New DirectDebitRequestForm()
            f.Show()
            Application.DoEvents()
            Dim ctl = Function(nm As String) f.Controls.Find(nm, True)(0)
            ctl("txtKaisyuYmd").Text = "20261225"
            Dim args As Object() = {""}
            ' SearchData is private, so it is invoked through reflection with a one-element
            ' argument array. A result of 0 means the search succeeded.
            Assert.Equal(0, CInt(GetType(DirectDebitRequestForm).GetMethod("SearchData", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
            Application.DoEvents()
            Dim grd As DataGridView = CType(ctl("grdHiki"), DataGridView)
            Assert.Equal(2, grd.Rows.Count)
            '2行目（ZF52C02）の出力を外す
            Assert.Equal("ZF52C02", grd.Rows(1).Cells("colToksk").Value.ToString)
            grd.Rows(1).Cells("colOutOn").Value = False
            args = New Object() {fileNm, 0, ""}
            ' MakeFbTxt receives a file name, a count and a string. Reflection copies ByRef
            ' results back into args, so args(1) must then read 1, matching the single row still
            ' checked.
            Assert.Equal(0, CInt(GetType(DirectDebitRequestForm).GetMethod("MakeFbTxt", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, args)))
            Assert.Equal(1, CInt(args(1)))
        End Using

        ' The file is decoded with code page 932 and split on CRLF, and empty entries are dropped.
        Dim recs As String() = File.ReadAllText(fileNm, Encoding.GetEncoding(932)).Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(4, recs.Length)
        ' Bytes are counted in code page 932, so every record, half-width kana included, must be
        ' exactly 120 bytes.
        Assert.All(recs, Sub(r) Assert.Equal(120, Encoding.GetEncoding(932).GetByteCount(r)))
        ' The header starts with a fixed prefix followed by ITAKU_CD 9876543210. Offset 54 holds
        ' month-day 1225 from 20261225, then bank code 0001 from M24_KOZA.
        Assert.StartsWith("19109876543210", recs(0))
        Assert.Equal("1225" & "0001", recs(0).Substring(54, 8))
        ' The data record for ZF52C01 starts with 2 and bank 0005. Offset 42 holds account kind 1,
        ' then account number 7654321.
        Assert.StartsWith("20005", recs(1))
        Assert.Equal("17654321", recs(1).Substring(42, 8))
        ' Offset 80 holds the amount 8000 zero-padded to ten digits, then a single 0, then the
        ' customer code ZF52C01.
        Assert.Equal("0000008000" & "0" & "ZF52C01", recs(1).Substring(80, 18))
        ' The trailer is 8, a six-digit count of 1 and a twelve-digit total of 8000, which is
        ' ZF52C01's sum alone. The last record starts with 9 and a space.
        Assert.StartsWith("8" & "000001" & "000000008000", recs(2))
        Assert.StartsWith("9 ", recs(3))
    End Sub

End Class
