' Exercises the Com01 connection class directly against the database. It covers the return codes
' of ExecuteAdapter and RunSql, transactions, locking, server time, settings read from a .udl
' file, and SQL Server behaviours that other modules rely on. xUnit builds a new instance for each
' test, so the constructor writes a fresh .udl into its own temp folder, connects through
' NewConnection and rebuilds ZT_COM01_TEST with the single row A. Dispose rolls back, drops the
' table and the test product, and removes the folder. Two tests point the shared FK01 globals at
' this connection and restore them in Finally.
Option Explicit On

Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' Com01（データベース接続）の戻り値・トランザクション・.udl の読み込み。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）が動いていること。
''' 作業用の表 ZT_COM01_TEST をテストごとに作り直す。
''' </summary>
Public Class Com01Tests
    Implements IDisposable

    ''' <summary>
    ''' Per-instance temp folder, made unique by a GUID, holding the .udl file and the connection's
    ''' log files.
    ''' </summary>
    Private ReadOnly m_dir As String
    Private ReadOnly m_udl As String
    Private ReadOnly m_cnn As Com01

    Public Sub New()
        m_dir = Path.Combine(Path.GetTempPath(), "Com01Tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        m_udl = Path.Combine(m_dir, "MainDB.udl")
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        Dim server As String = "127.0.0.1" & If(String.IsNullOrEmpty(port), "", "," & port)
        ' MakeUDLFile（074）と同じ形の UTF-16 ファイル
        File.WriteAllText(m_udl, "[oledb]" & vbCrLf &
                          "; Everything after this line is an OLE DB initstring" & vbCrLf &
                          "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=sa;Initial Catalog=MiteRio;Data Source=" & server & vbCrLf,
                          Encoding.Unicode)
        m_cnn = NewConnection()
        ' Dropped first so a table left by an aborted run does not make CREATE fail; the drop's
        ' return is not checked.
        m_cnn.RunSql("DROP TABLE IF EXISTS ZT_COM01_TEST")
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql("CREATE TABLE ZT_COM01_TEST (KAISYA_CD varchar(4) NOT NULL, CD varchar(10) NOT NULL, NM nvarchar(20) NULL, YMD datetime NULL, CONSTRAINT PK_ZT_COM01_TEST PRIMARY KEY (KAISYA_CD, CD))"))
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql("INSERT INTO ZT_COM01_TEST (KAISYA_CD, CD, NM) VALUES ('0001', 'A', N'商品A')"))
    End Sub

    Private Function NewConnection() As Com01
        ' SetConnectionString, given an empty first argument and the .udl path, must return 0. The
        ' log folder is pointed at the temp folder so Dispose removes the logs too.
        Dim c As New Com01
        Assert.Equal(0, c.SetConnectionString("", m_udl))
        c.m_logDir = m_dir
        Return c
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Rolled back first so a transaction left open by a failed test does not keep locks while
        ' the table is dropped. RollBack with no transaction is harmless, as
        ' Commit_Keeps_RollBack_Undoes shows.
        m_cnn.RollBack()
        m_cnn.RunSql("DROP TABLE IF EXISTS ZT_COM01_TEST")
        ' Removes the product inserted by TSql_EmptyStringAgainstDatetime_Is1900, whether or not
        ' that test ran.
        m_cnn.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = '0001' AND HIN_CD = 'ZTC01H'")
        m_cnn.Dispose()
        ' Errors deleting the folder, such as a log file still open, are ignored so they do not
        ' fail the test.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub Udl_GivesServerAndDatabase_AndOpens()
        ' Database and server come from Initial Catalog and Data Source in the .udl. StartsWith
        ' allows the ,port suffix.
        Assert.Equal("MiteRio", m_cnn.DatabaseNm)
        Assert.StartsWith("127.0.0.1", m_cnn.DBServerNm)
        Assert.Equal(Com01Def.genmDBServerFl.Local, m_cnn.m_DBServerFl)
        ' Open returns 0 on success.
        Assert.Equal(0, m_cnn.Open())
    End Sub

    <Fact>
    Public Sub ExecuteAdapter_RowsGiveOk_NoRowsGiveInvWithTable()
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.ExecuteAdapter("SELECT NM FROM ZT_COM01_TEST WHERE CD = 'A'", ds, ""))
        Assert.Equal("商品A", CStr(ds.Tables(0).Rows(0)("NM")))

        Dim ds2 As New DataSet
        ' No rows gives Inv rather than Ok, but the named table is still added, empty, so callers
        ' can read it.
        Assert.Equal(Com01Def.Com01Err.Inv, m_cnn.ExecuteAdapter("SELECT NM FROM ZT_COM01_TEST WHERE CD = 'Z'", ds2, "Denpyo"))
        Assert.Equal(0, ds2.Tables("Denpyo").Rows.Count)

        ' A failing statement gives a negative code rather than throwing.
        Assert.True(m_cnn.ExecuteAdapter("SELECT NM FROM NO_SUCH_TABLE", New DataSet, "") < 0)
    End Sub

    <Fact>
    Public Sub RunSql_CountsRows_AndDuplicateKeyGivesPrKeyErr()
        Dim cnt As Integer = -1
        ' The second argument receives the affected row count. It starts at -1 so the 1 must come
        ' from RunSql.
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql("UPDATE ZT_COM01_TEST SET NM = N'更新' WHERE CD = 'A'", cnt))
        Assert.Equal(1, cnt)
        ' Row A already exists under the same primary key, so the insert must map to PrKeyErr.
        Assert.Equal(Com01Def.Com01Err.PrKeyErr, m_cnn.RunSql("INSERT INTO ZT_COM01_TEST (KAISYA_CD, CD, NM) VALUES ('0001', 'A', N'重複')", cnt))
    End Sub

    <Fact>
    Public Sub TSql_TopIsNullConvert_AndUpdateFromWithAlias()
        ' Row B, with a NULL name, is the only row above A, so TOP 1 with ORDER BY returns B.
        m_cnn.RunSql("INSERT INTO ZT_COM01_TEST (KAISYA_CD, CD, NM) VALUES ('0001', 'B', NULL)")
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.ExecuteAdapter(
            "SELECT TOP 1 T.CD, ISNULL(T.NM, '') + '*' AS NM, CONVERT(varchar, CONVERT(datetime, '20261214', 112), 111) AS YMD " &
            "FROM ZT_COM01_TEST AS T WHERE T.CD > 'A' ORDER BY T.CD", ds, ""))
        Assert.Equal(1, ds.Tables(0).Rows.Count)
        ' ISNULL turns B's NULL into '' and the concatenation gives *. Style 112 parses
        ' eight-digit yyyymmdd text and style 111 prints it as yyyy/mm/dd.
        Assert.Equal("*", CStr(ds.Tables(0).Rows(0)("NM")))
        Assert.Equal("2026/12/14", CStr(ds.Tables(0).Rows(0)("YMD")))

        Dim cnt As Integer = 0
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql(
            "UPDATE T SET NM = S.NM FROM ZT_COM01_TEST AS T INNER JOIN ZT_COM01_TEST AS S ON S.KAISYA_CD = T.KAISYA_CD AND S.CD = 'A' WHERE T.CD = 'B'", cnt))
        Assert.Equal(1, cnt)
        Dim ds2 As New DataSet
        m_cnn.ExecuteAdapter("SELECT NM FROM ZT_COM01_TEST WHERE CD = 'B'", ds2, "")
        Assert.Equal("商品A", CStr(ds2.Tables(0).Rows(0)("NM")))
    End Sub

    <Fact>
    Public Sub Commit_Keeps_RollBack_Undoes()
        ' B is committed and C rolled back, so only A and B remain at the end.
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.BeginTrans())
        m_cnn.RunSql("INSERT INTO ZT_COM01_TEST (KAISYA_CD, CD) VALUES ('0001', 'B')")
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.Commit())

        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.BeginTrans())
        m_cnn.RunSql("INSERT INTO ZT_COM01_TEST (KAISYA_CD, CD) VALUES ('0001', 'C')")
        m_cnn.RollBack()
        ' トランザクションがなくても RollBack は害がない
        m_cnn.RollBack()

        ' Close の後も同じインスタンスで続けられる
        m_cnn.Close()
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.ExecuteAdapter("SELECT CD FROM ZT_COM01_TEST ORDER BY CD", ds, ""))
        Assert.Equal(New String() {"A", "B"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("CD"))).ToArray())
    End Sub

    <Fact>
    Public Sub RowLockedByAnotherConnection_GivesLockErr()
        ' C_lockTimeout is shared, so it is saved and restored in Finally to keep other tests on
        ' the usual timeout.
        Dim saved As Integer = Com01Def.C_lockTimeout
        Dim other As Com01 = Nothing
        Try
            Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.BeginTrans())
            ' UPDLOCK inside the open transaction keeps an update lock on row A until the rollback
            ' in Finally.
            Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.ExecuteAdapter("SELECT CD FROM ZT_COM01_TEST WITH (UPDLOCK) WHERE CD = 'A'", New DataSet, ""))

            ' Lowered before the second connection is made, so that connection's blocked update
            ' gives up after 500 rather than the usual wait and reports LockErr.
            Com01Def.C_lockTimeout = 500
            other = NewConnection()
            Assert.Equal(Com01Def.Com01Err.LockErr, other.RunSql("UPDATE ZT_COM01_TEST SET NM = N'x' WHERE CD = 'A'", 0))
        Finally
            Com01Def.C_lockTimeout = saved
            m_cnn.RollBack()
            If other IsNot Nothing Then other.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GetSvrTime_GivesServerDateInBothForms()
        Dim full As String = m_cnn.GetSvrTime(False)
        Dim ymd As String = m_cnn.GetSvrTime(True)
        Assert.Matches("^\d{4}/\d{2}/\d{2} \d{2}:\d{2}:\d{2}$", full)
        ' The date part of the full form, reformatted as yyyyMMdd, must equal the short form.
        Assert.Equal(CDate(full).ToString("yyyyMMdd"), ymd)
    End Sub

    ''' <summary>'' against a number is 0 (SQL Server converts it): 109's slip lookup by number with history (DR31) has CASE … THEN 0 … ELSE '' on integer columns</summary>
    <Fact>
    Public Sub TSql_EmptyStringAgainstNumber_IsZero()
        ' The shared connection and company are saved as objects and restored in Finally so other
        ' tests see their previous values.
        Dim saved As Object() = {FK01.gcnnMain, FK01.gstrKaiCd}
        Try
            FK01.gcnnMain = m_cnn
            FK01.gstrKaiCd = "0001"
            Dim list As New List(Of FK03Sir.gtypFK03Sir)
            Dim msg As String = ""
            ' no such slip: the query runs and finds nothing (15), not a failure (-255)
            Assert.Equal(15, FK03Sir.GetDenpyoLstWithLog(987654, list, msg))
            Assert.Equal("", msg)
        Finally
            FK01.gcnnMain = CType(saved(0), Com01)
            FK01.gstrKaiCd = CStr(saved(1))
        End Try
    End Sub

    ''' <summary>'' against a datetime is 1900-01-01: M54's list of all products UNIONs '' AS MNT_YMD_Tok with the price master's MNT_YMD</summary>
    <Fact>
    Public Sub TSql_EmptyStringAgainstDatetime_Is1900()
        Dim saved As String = FK01.gstrKaiCd
        Try
            FK01.gstrKaiCd = "0001"
            Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql(
                "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, TANKA_FL, KAZEI_URICD, KAZEI_SIRCD, SIYO_KBN, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES ('0001', 'ZTC01H', N'単価テスト商品', N'単価テスト商品', N'個', 'P', 'A2', 'Q2', 1, 'JPY', GETDATE(), GETDATE())"))
            ' The product range is ZTC01H to ZTC01H, so Single below finds the one product this
            ' test inserted.
            Dim cls As New CLS_M54_TokskTnk(m_cnn)
            cls.m_Joken.Initialize()
            cls.m_Joken.TokskCd = "ZTC01"
            cls.m_Joken.TankaFl = "P"
            cls.m_Joken.AllHin = True
            cls.m_Joken.HinCd1 = "ZTC01H"
            cls.m_Joken.HinCd2 = "ZTC01H"
            Dim ds As New DataSet
            Dim msg As String = ""
            Assert.Equal(0, cls.GetTokskTnk(ds, "T", msg))
            Dim row As DataRow = ds.Tables("T").Rows.Cast(Of DataRow).Single(Function(r) CStr(r("HIN_CD")).Trim = "ZTC01H")
            Assert.Equal(New Date(1900, 1, 1), CDate(row("MNT_YMD_Tok")))
        Finally
            FK01.gstrKaiCd = saved
        End Try
    End Sub

    ''' <summary>
    ''' A datetime read back compares equal to itself written as DR01 writes it (yyyy/MM/dd HH:mm:ss:fff, FRM_DR01_001.7.vb):
    ''' SQL Server's literal form is read, and GETDATE keeps datetime's 1/300 s so the milliseconds read are the ones stored
    ''' </summary>
    <Fact>
    Public Sub TSql_DatetimeReadBack_ComparesEqualInColonMillisecondForm()
        ' Five passes add 1 to 5 ms, so several millisecond endings, after datetime rounding, go
        ' through the write, read and compare path.
        For i As Integer = 1 To 5
            Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.RunSql("UPDATE ZT_COM01_TEST SET YMD = DATEADD(ms, " & i & ", GETDATE()) WHERE CD = 'A'"))
            Dim ds As New DataSet
            m_cnn.ExecuteAdapter("SELECT YMD FROM ZT_COM01_TEST WHERE CD = 'A'", ds, "")
            ' Invariant culture keeps the separators fixed whatever the machine's culture. The
            ' query must find row A by this text.
            Dim ymd As String = CDate(ds.Tables(0).Rows(0)("YMD")).ToString("yyyy/MM/dd HH:mm:ss:fff", Globalization.DateTimeFormatInfo.InvariantInfo)
            Dim ds2 As New DataSet
            Assert.Equal(Com01Def.Com01Err.Ok, m_cnn.ExecuteAdapter("SELECT CD FROM ZT_COM01_TEST WHERE YMD = '" & ymd & "'", ds2, ""))
            Assert.Equal("A", CStr(ds2.Tables(0).Rows(0)("CD")))
        Next
    End Sub
End Class
