Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 025 移動平均原価再計算（D15）：期間を入れて実行（F5）すると、倉庫別移動平均の商品の売上明細の原単価・原価が、その倉庫のその日までの
''' 入庫（前日までの出庫を引く）の平均で付け直され、実行ログに書かれること。入力可能年月日より前の期間は断ること。
''' 画面は New FRM_D15_001 で作って表示し、期間を入れて F5 の処理を呼び、確認に「はい」で答える（表示が要る：xvfb-run）。
''' 会社 0001 で倉庫 ZS15・商品 ZT15H（原価法 倉庫別移動平均）、その入庫2件（2098/12/01 10個 1,000円・12/02 10個 3,000円）と
''' 12/03 の売上 991501（2個、原単価 0）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D15Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Holds the log directory that was in force before this test, because FK01 is shared by every
    ''' class in the "FK01" collection and Cleanup must put it back.
    ''' </summary>
    Private m_savedLogDir As String

    Public Sub New()
        MyBase.New("D15", C_KAI)
        m_savedLogDir = FK01.gstrMyLogDirNm
        ' This must happen before any F5 run, since the first test opens 移動平均原価再計算_実行ログ.log under
        ' m_dir.
        FK01.gstrMyLogDirNm = m_dir
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, OYA_FL, SIYO_KBN, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT15C', 'ZT15C', 'ZT15C', 'ZT15C', 1, 1, 0, GETDATE(), GETDATE())")
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, SIYO_KBN) VALUES (@kai, 'ZS15', 'ZS15', 'ZS15', 1)")
        ' GENKA_HOU is written from the SoukoMovingAvg enum value, which puts item ZT15H under
        ' warehouse moving-average costing.
        Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, GENKA_HOU, KAZEI_URICD, SIYO_KBN, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZT15H', 'ZT15H', 'ZT15H', 1, " & CInt(FKDef.genmGenkaHou.SoukoMovingAvg) & ", 'A2', 1, 'JPY', GETDATE(), GETDATE())")
        Sql("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR) VALUES (@kai, 'ZT15', 'ZT15', 'ZT15', 0)")
        ' Each row is DATA_NO, date, quantity and amount: 10 for 1,000 on 12/01 and 10 for 3,000
        ' on 12/02, both before the 12/03 sale.
        For Each r As Object() In New Object()() {New Object() {991511, "20981201", 10, 1000}, New Object() {991512, "20981202", 10, 3000}}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, DEN_YMD, INOUT_YMD, DENKU_CD, SUR, JUR, ZEIOFF, G_TANKA_FL, CNTER, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, 'ZS15', 'ZT15H', '1', @no, 1, @ymd, @ymd, '710', @sur, 0, @kin, 'P', 0, GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@no", r(0)), New SqlParameter("@ymd", r(1)), New SqlParameter("@sur", r(2)), New SqlParameter("@kin", r(3)))))
        Next
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, SIME_YMD, KEIJO_FL, GENKAKE_FL, TAX_PROC_FL, PACKLIST_FL, INVOICE_FL, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 991501, '20981203', 991501, 'ZT15C', 'ZT15C', '20981299', 1, 1, 1, '0', '0', 0, GETDATE(), GETDATE(), GETDATE())")
        ' The sale line has quantity 2 with GENTANKA and GEN_ZEIOFF both 0, the baseline that the
        ' refused-period test expects to stay unchanged.
        Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SOUKO_CD, HIN_CD, HIN_SYU_CD, G_TANKA_FL, TANKA_FL, SUR, TANKA, KIN, ZEIOFF, ZEI, ZEIRIT, GENTANKA, GEN_ZEIOFF, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 991501, 1, 1, '510', 'ZS15', 'ZT15H', 'ZT15', 'P', 'P', 2, 500, 1000, 1000, 100, 10, 0, 0, 0, GETDATE(), GETDATE(), GETDATE())")
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        ' Only @kai is bound, so fixture SQL passed here may use no other placeholder, and any
        ' result other than 0 fails the test during setup.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Sales details go before headers, and stock movements before the item and warehouse they
        ' refer to. The log tables and R11 rows for the customer are cleared too.
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 991501",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 991501",
                                              "DELETE FROM DR12_URI_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = 991501",
                                              "DELETE FROM DR11_URI_HD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = 991501",
                                              "DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT15C'",
                                              "DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT15H'",
                                              "DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = @kai AND HIN_SYU_CD = 'ZT15'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT15H'",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZS15'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT15C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Return codes are ignored, so cleanup goes on even when setup stopped partway.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
        ' The shared directory is written back only when one was saved, so Nothing is never
        ' restored.
        If m_savedLogDir IsNot Nothing Then FK01.gstrMyLogDirNm = m_savedLogDir
    End Sub

    ''' <summary>期間 PI_Fr～PI_To で F5 の処理を呼び（確認には「はい」）、出たメッセージを返す</summary>
    Private Shared Function Run(ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        Using f As New FRM_D15_001()
            f.Show()
            Application.DoEvents()
            ' Both ends of the period are set; Run("20981203", "20981203") limits recalculation to
            ' the single sale day.
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_Fr").Text = PI_Fr
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_To").Text = PI_To
            ' The F5 handler is invoked by name, and the confirmation is answered with
            ' DialogResult.Yes.
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) Application.DoEvents(), DialogResult.Yes)
        End Using
    End Function

    Private Shared Function Genka() As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT GENTANKA, GEN_ZEIOFF FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 991501", ds, "D12", New SqlParameter("@kai", C_KAI))
        Return CDec(ds.Tables("D12").Rows(0)("GENTANKA")).ToString("0.##") & "/" & CDec(ds.Tables("D12").Rows(0)("GEN_ZEIOFF")).ToString("0.##")
    End Function

    <Fact>
    Public Sub F5_RedatesTheSalesCostWithTheWarehouseAverage()
        Assert.Contains(Run("20981203", "20981203"), Function(t) t IsNot Nothing AndAlso t.StartsWith("1件の売上明細の原単価と原価を再計算値で更新しました。"))
        '(1,000 + 3,000) / (10 + 10) = 200、原価 2個 × 200
        Assert.Equal("200/400", Genka())
        ' The log is read with the system default encoding and must contain the same count message
        ' as the screen.
        Assert.Contains("1件の売上明細の原単価と原価を再計算値で更新しました。", File.ReadAllText(Path.Combine(m_dir, "移動平均原価再計算_実行ログ.log"), Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub F5_PeriodBeforeTheFirstInputDate_Refused()
        ' A 1999 period lies before the input-possible date, so the refusal message is expected
        ' and the cost must still read "0/0".
        Assert.Contains(Run("19991201", "19991231"), Function(t) t IsNot Nothing AndAlso t.StartsWith("期間の範囲は、入力可能年月日自("))
        Assert.Equal("0/0", Genka())
    End Sub

End Class
