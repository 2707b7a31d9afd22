' These tests check FK11's stock totals, open order quantities and open purchase order quantities
' against a live database connection. The constructor saves FK01's shared globals, points them at
' a fresh connection and the ZT11 company, then wipes that company's rows. Each test inserts rows
' with Exec and asserts FK11's sums. Dispose wipes the rows again and puts the saved globals back.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' FK11 の規則：入出庫累計（実在庫・有効在庫）、受注残、発注残。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ のスキーマが前提。
''' 行は会社 ZT11 で作り、後で消す。FK01 のグローバル変数を書き換えるのでコレクション "FK01" に入れる。
''' </summary>
<Collection("FK01")>
Public Class FK11Tests
    Implements IDisposable

    ''' <summary>
    ''' Every insert and delete is scoped to this company code, so Cleanup only touches rows these
    ''' tests create.
    ''' </summary>
    Private Const KAI As String = "ZT11"
    Private ReadOnly m_dir As String
    ''' <summary>
    ''' Holds the connection, company code, stock basis and stock start date in that order; Dispose
    ''' casts them back by index.
    ''' </summary>
    Private ReadOnly m_saved As Object()

    Public Sub New()
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gunyZAIKO_KJN, FK01.gunyZAIKO_KAISI_YMD}
        m_dir = Path.Combine(Path.GetTempPath(), "FK11Tests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        FK01.gcnnMain = ProgramTestBase.OpenMainDb(m_dir)
        FK01.gstrKaiCd = KAI
        ' Defaults to the slip-date basis; RuikeiSum_InoutBasis switches to the in/out-date basis
        ' for its own run.
        FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.DenYmd
        ' Read_M53_SOUKO_HIN falls back to this date as the opening date when no warehouse item
        ' master row exists (see the S2 check).
        FK01.gunyZAIKO_KAISI_YMD = "20260101"
        ' Clears rows left by an earlier run that stopped before Dispose, so sums start from an
        ' empty company.
        Cleanup()
    End Sub

    Private Sub Cleanup()
        ' Covers every table the tests insert into.
        For Each t In {"R31_SOUKO_HIN", "M53_SOUKO_HIN", "M52_HIN", "D07_JYU_BD", "D08_JYU_SYUKKA", "D22_HTU_BD", "D23_HTU_NYUUKA", "D31_SIR_HD"}
            Exec("DELETE FROM " & t & " WHERE KAISYA_CD = @p0", KAI)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Must run before the connection is disposed, because Exec goes through FK01.gcnnMain.
        Cleanup()
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gunyZAIKO_KJN = CInt(m_saved(2))
        FK01.gunyZAIKO_KAISI_YMD = CStr(m_saved(3))
        ' Failure to remove the temp folder is ignored so teardown still restores everything.
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>値を @p0, @p1 … で渡して SQL を実行する</summary>
    Private Sub Exec(ByVal sql As String, ParamArray values() As Object)
        Dim prms As New List(Of SqlParameter)
        For i As Integer = 0 To values.Length - 1
            ' Parameters are named by position: values(0) binds to @p0, values(1) to @p1, and so
            ' on.
            prms.Add(New SqlParameter("@p" & i, values(i)))
        Next
        ' A failed statement fails the test here instead of leaving partial data.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Private Sub AddR31(ByVal denBnr As String, ByVal dataNo As Integer, ByVal denYmd As String, ByVal inoutYmd As String, ByVal sur As Decimal)
        ' JUR is always twice SUR, so each JUR assertion is double its SUR one.
        Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, DEN_YMD, INOUT_YMD, LOT_RENBAN, SUR, JUR) " &
             "VALUES (@p0, 'S1', 'H1', @p1, @p2, @p3, @p4, 0, @p5, @p6)", KAI, denBnr, dataNo, denYmd, inoutYmd, sur, sur * 2)
    End Sub

    <Fact>
    Public Sub RuikeiSum_CountsSlipsAfterOpeningUpToBaseDate_WithoutCarryRowAndOwnSlip()
        Exec("INSERT INTO M53_SOUKO_HIN (KAISYA_CD, HIN_CD, SOUKO_CD, ST_KAZN_YMD, ST_KAZN_SUR, ST_KAZN_JUR, SAITEI_ZAI, SAIDAI_ZAI) " &
             "VALUES (@p0, 'H1', 'S1', '20260301', 100, 200, 5, 500)", KAI)
        AddR31("", 0, "20260301", "20260301", 100)        '繰越行（期首在庫）
        AddR31("1", 11, "20260301", "20260301", 7)        '期首在庫日当日の仕入：期首在庫に含まれる
        AddR31("1", 12, "20260310", "20260310", 30)       '仕入
        AddR31("5", 51, "20260315", "20260315", -8)       '売上
        AddR31("5", 52, "20260320", "20260320", -5)       '修正中の自伝票
        AddR31("1", 13, "20260401", "20260401", 50)       '基準日の後

        Dim zm As FK11.gtypFK11ZaikoM = Nothing
        Dim youhi As FKDef.genmZaikoYouhi
        Dim err As String = ""
        Assert.Equal(0, FK11.Read_M53_SOUKO_HIN("S1", "H1", zm, youhi, err, 0D))
        Assert.Equal(100D, zm.ST_KAZN_SUR)
        Dim sum As FK11.gtypFK11RuikeiSum = Nothing
        ' Excludes slip class "5", number 52, which is the slip being edited.
        Assert.Equal(0, FK11.GetRuikeiSum("S1", "H1", zm.ST_KAZN_YMD, "20260331", sum, err, "5", 52, True, "", 0))
        ' Only 30 (3/10) and -8 (3/15) count: the carry row, the opening-day slip, the own slip
        ' and the 4/01 slip all drop out.
        Assert.Equal(22D, sum.SUR)                          '30 - 8
        Assert.Equal(44D, sum.JUR)
        '倉庫品目マスタがなければ 15、期首在庫日は在庫開始年月日
        Assert.Equal(15, FK11.Read_M53_SOUKO_HIN("S2", "H1", zm, youhi, err, 0D))
        Assert.Equal("20260101", zm.ST_KAZN_YMD)
        Assert.Equal(0D, zm.ST_KAZN_SUR)
    End Sub

    <Fact>
    Public Sub RuikeiSum_InoutBasisDatesByInoutYmd_MotoBySlipDateWithShipped()
        ' On this basis GetRuikeiSum filters by INOUT_YMD, so the -8 moved out on 4/02 falls after
        ' 3/31.
        FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd
        AddR31("1", 12, "20260310", "20260312", 30)
        AddR31("5", 51, "20260330", "20260402", -8)       '伝票は基準日まで、出庫は基準日の後
        Dim sum As FK11.gtypFK11RuikeiSum = Nothing
        Dim moto As FK11.gtypFK11RuikeiSum = Nothing
        Dim err As String = ""
        Assert.Equal(0, FK11.GetRuikeiSum("S1", "H1", "20260301", "20260331", sum, err, "", 0, True, "", 0))
        Assert.Equal(30D, sum.SUR)
        ' By slip date the 3/30 sale counts: 30 - 8 = 22, and the shipped quantity 8 (amount 16)
        ' is reported as a positive value.
        Assert.Equal(0, FK11.GetRuikeiSum_Moto("S1", "H1", "20260301", "20260331", moto, err, "", 0))
        Assert.Equal(22D, moto.SUR)
        Assert.Equal(8D, moto.SYUKKA_SUR)
        Assert.Equal(16D, moto.SYUKKA_JUR)
    End Sub

    <Fact>
    Public Sub JyuZanSur_IsOpenOrderQuantityLessShipments()
        Dim ins As String = "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, SOUKO_CD, HIN_CD, SUR, JUR, SYUKKA_FL, LOT_RENBAN) " &
                            "VALUES (@p0, @p1, @p2, @p3, 'H1', @p4, @p5, @p6, 0)"
        Exec(ins, KAI, 1, 1, "S1", 10D, 20D, FKDef.genmSyukkaFl.Itibu)   '10 のうち 3 出荷済 → 7
        Exec(ins, KAI, 1, 2, "S1", 4D, 8D, FKDef.genmSyukkaFl.All)       '出荷済
        Exec(ins, KAI, 2, 1, "S1", 6D, 12D, FKDef.genmSyukkaFl.Mi)       '6
        Exec(ins, KAI, 3, 1, "S2", 9D, 18D, FKDef.genmSyukkaFl.Mi)       '別の倉庫
        Exec("INSERT INTO D08_JYU_SYUKKA (KAISYA_CD, JDATA_NO, JMEI_SEQ, URI_DATA_NO, MEI_SEQ, URI_SUR, URI_JUR) VALUES (@p0, 1, 1, 900, 1, 3, 6)", KAI)

        Dim sur As Decimal, jur As Decimal, err As String = ""
        Assert.Equal(0, FK11.GetJyuZanSur("S1", "H1", sur, jur, err, 0, 0, 0, 0))
        Assert.Equal(13D, sur)
        Assert.Equal(26D, jur)
        '修正中の受注（JDATA_NO 2）を除く
        Assert.Equal(0, FK11.GetJyuZanSur("S1", "H1", sur, jur, err, 2, 0, 0, 0))
        Assert.Equal(7D, sur)
        '画面で計算する明細（1-1）を除く
        Dim jogai As New List(Of FK11.gtypFK11JogaiMeisai) From {New FK11.gtypFK11JogaiMeisai With {.DATA_NO = 1, .MEI_SEQ = 1}}
        ' The overload taking a list skips the listed order lines, here 1-1, leaving only the 6 on
        ' order 2.
        Assert.Equal(0, FK11.GetJyuZanSur("S1", "H1", sur, jur, err, jogai, 0, 0, 0))
        Assert.Equal(6D, sur)
    End Sub

    <Fact>
    Public Sub HtuZanSur_CountsLinesDueByDateLessReceiptsByDate()
        Dim ins As String = "INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, SOUKO_CD, HIN_CD, SUR, JUR, NYUUKA_FL, NOUKI_YMD) " &
                            "VALUES (@p0, @p1, @p2, 'S1', 'H1', @p3, @p4, @p5, @p6)"
        Exec(ins, KAI, 1, 1, 20D, 40D, FKDef.genmNyuukaFl.Itibu, "20260320")  '20 のうち 5 入荷（3/25）、4 入荷（4/05）
        Exec(ins, KAI, 1, 2, 10D, 20D, FKDef.genmNyuukaFl.All, "20260320")    '入荷済
        Exec(ins, KAI, 2, 1, 8D, 16D, FKDef.genmNyuukaFl.Mi, "20260410")      '納期が基準日の後
        Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES (@p0, 71, '20260325')", KAI)
        Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES (@p0, 72, '20260405')", KAI)
        Exec("INSERT INTO D23_HTU_NYUUKA (KAISYA_CD, HDATA_NO, HMEI_SEQ, SIR_DATA_NO, MEI_SEQ, SIR_SUR, SIR_JUR) VALUES (@p0, 1, 1, 71, 1, 5, 10)", KAI)
        Exec("INSERT INTO D23_HTU_NYUUKA (KAISYA_CD, HDATA_NO, HMEI_SEQ, SIR_DATA_NO, MEI_SEQ, SIR_SUR, SIR_JUR) VALUES (@p0, 1, 1, 72, 1, 4, 8)", KAI)

        Dim sur As Decimal, jur As Decimal, err As String = ""
        '基準日 3/31：納期 3/31 までの明細から 3/31 までの入荷を引く → 20 - 5
        Assert.Equal(0, FK11.GetHtuZanSur("S1", "H1", "20260331", "20260331", sur, jur, err, 0, 0, 0))
        Assert.Equal(15D, sur)
        Assert.Equal(30D, jur)
        '日付なし（倉庫の発注残）：20 - 9 + 8
        Assert.Equal(0, FK11.GetHtuZanSur("S1", "H1", "", "", sur, jur, err, 0, 0, 0))
        Assert.Equal(19D, sur)
        '修正中の発注（HDATA_NO 1）を除く
        Assert.Equal(0, FK11.GetHtuZanSur("S1", "H1", "", "", sur, jur, err, 1, 0, 0))
        Assert.Equal(8D, sur)
    End Sub

End Class
