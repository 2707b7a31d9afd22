' Each test starts and ends with no ZT99 rows in the seven tables it touches. The constructor
' saves three FK01 globals, points gcnnMain at a fresh Com01 from ProgramTestBase.OpenMainDb and
' the company at ZT99, then deletes; Dispose deletes again before restoring the globals. Rows are
' added only through Insert, which always writes the company code first so Cleanup's filter finds
' them.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 伝票処理が頼る共通モジュールの規則：Com07 の丸めと税の分離、MstDef の区分リスト、
''' FK07 の伝区リスト、FK08 の売上単価の探索順、FK20 の売掛残高、FK02 の得意先参照。
''' FK07/FK08/FK20/FK02 は SQL Server の代替（127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）に
''' テスト会社 ZT99 の行を入れて読み、後で消す。FK01 のグローバル変数を使うのでコレクション "FK01"。
''' </summary>
<Collection("FK01")>
Public Class SharedRulesTests
    Implements IDisposable

    Private Const C_KAISYA As String = "ZT99"
    Private ReadOnly m_dir As String
    Private ReadOnly m_saved As Object()

    Public Sub New()
        ' The unit-price decimal digits are saved because the unit-price test changes them.
        m_saved = New Object() {FK01.gcnnMain, FK01.gstrKaiCd, FK01.gKetaTANKA_SYOSU_DISP}
        m_dir = Path.Combine(Path.GetTempPath(), "SharedRulesTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(m_dir)
        FK01.gcnnMain = ProgramTestBase.OpenMainDb(m_dir)
        FK01.gstrKaiCd = C_KAISYA
        Cleanup()
    End Sub

    Private Sub Cleanup()
        ' Any table Insert writes to must be in this list, or its rows would outlive the test.
        For Each tbl As String In {"C06_DENKU", "M54_TOKSK_HIN_TNK", "M56_T_N_HIN_SUR_TNK", "M63_SEQSK_ZAN", "R11_URINYUKN", "M32_TOKSK", "M42_SIRSK"}
            ' Only the table name is concatenated, and it comes from the fixed list; the company
            ' code is passed as a parameter.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @p0", 0, New SqlParameter("@p0", C_KAISYA)))
        Next
    End Sub

    ''' <summary>テスト会社の 1 行を入れる（値はパラメータで渡す）</summary>
    Private Sub Insert(tbl As String, cols As String, ParamArray vals() As Object)
        ' @p0 is always the company; values become @p1, @p2 and so on. For example,
        ' Insert("M42_SIRSK", "SIRSK_CD, SIRSK_RM", "ZTR2", "自社相殺") runs VALUES (@p0, @p1, @p2),
        ' so cols must name exactly as many columns as vals holds.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAISYA)}
        For i = 0 To vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), vals(i)))
        Next
        Dim names As String = String.Join(", ", prms.Select(Function(p) p.ParameterName))
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO " & tbl & " (KAISYA_CD, " & cols & ") VALUES (" & names & ")", 0, prms.ToArray))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Rows are deleted while the test connection is still current, before the globals go back.
        Cleanup()
        FK01.gcnnMain.Dispose()
        FK01.gcnnMain = CType(m_saved(0), Com01)
        FK01.gstrKaiCd = CStr(m_saved(1))
        FK01.gKetaTANKA_SYOSU_DISP = CInt(m_saved(2))
        Try
            Directory.Delete(m_dir, True)
        Catch
        End Try
    End Sub

    <Fact>
    Public Sub RoundDecimal_HalfUpWorksOnTheMagnitude()
        ' 四捨五入は絶対値で行い符号を戻す：-2.345 → -2.35、-2.344 → -2.34
        Assert.Equal(-2.35D, CDec(Com07.COM07_RoundDecimal(-2.345D, 2, Com07.Com07_RoundKbn.UpDown)))
        Assert.Equal(-2.34D, CDec(Com07.COM07_RoundDecimal(-2.344D, 2, Com07.Com07_RoundKbn.UpDown)))
    End Sub

    <Fact>
    Public Sub RoundDecimal_TwoStage_RoundsOnePlaceDeeperFirst_OnlyWithTheFlag()
        ' 1.045 を小数 1 桁へ：二段丸めは 1.05 → 1.1、フラグなしは普通の四捨五入で 1.0
        Assert.Equal(1.1D, CDec(Com07.COM07_RoundDecimal(1.045D, 1, Com07.Com07_RoundKbn.UpDown_2dan, True)))
        Assert.Equal(1D, CDec(Com07.COM07_RoundDecimal(1.045D, 1, Com07.Com07_RoundKbn.UpDown_2dan, False)))
    End Sub

    <Fact>
    Public Sub CalcZeiOff_InclusiveAmount_TaxIsRoundedAndTheRestIsNet()
        Dim zeiOff As Decimal, zei As Decimal
        ' 内税 1099 円・10%：税 1099×10/110 = 99.9 → 切り捨て 99、税抜 1000
        Com07.COM07_CalcZeiOff(1099D, 10D, Com07.TaxDirection.Inside, Com07.Com07_RoundKbn.Down, zeiOff, zei)
        Assert.Equal(99D, zei)
        Assert.Equal(1000D, zeiOff)
    End Sub

    <Fact>
    Public Sub ValListIdx_TrimsTheSearchedCode()
        Dim lst As New List(Of MstDef.gtypValList) From {
            New MstDef.gtypValList With {.value = "1", .nm = "使用する"},
            New MstDef.gtypValList With {.value = "3", .nm = "使用停止"}}
        ' " 3 " is trimmed to "3" and found at index 1; a code that is absent gives -1.
        Assert.Equal(1, MstDef.GetValListIdx(lst, " 3 "))
        Assert.Equal(-1, MstDef.GetValListIdx(lst, "2"))
    End Sub

    <Fact>
    Public Sub ValListNm_IntegerCodeMatchesItsTextForm()
        Dim lst As New List(Of MstDef.gtypValList) From {
            New MstDef.gtypValList With {.value = "05", .nm = "ゼロ付き"},
            New MstDef.gtypValList With {.value = "5", .nm = "五"}}
        ' 5 matches "5" and not "05"; a code with no match gives an empty string.
        Assert.Equal("五", MstDef.GetValListNm(lst, 5))
        Assert.Equal("", MstDef.GetValListNm(lst, 6))
    End Sub

    <Fact>
    Public Sub DenkuList_UsableKindsOfTheSlipClass_InCodeOrder_AfterTheBlank()
        Const COLS As String = "DEN_BNR_CD, DENKU_CD, DENKU_NM, DENKU_RM, SUR_FUGO, SIYO_KBN"
        ' Of the four rows, 030 is in SIYO_KBN 2 and 005 belongs to class Y, so only 010 and 020
        ' should be listed.
        Insert("C06_DENKU", COLS, "Z", "020", "返品", "返品", -1, 1)
        Insert("C06_DENKU", COLS, "Z", "010", "通常", "通常", 1, 1)
        Insert("C06_DENKU", COLS, "Z", "030", "停止", "停止", 1, 2)
        Insert("C06_DENKU", COLS, "Y", "005", "他分類", "他分類", 1, 1)

        Dim denku() As FK07.gtypFK07Denku = Nothing
        Dim cbo As Ctl_GcColorCombo = Nothing
        Dim msg As String = ""
        Assert.Equal(0, FK07.FK07_SetDenkuLst("Z", denku, cbo, msg, PI_FirstBlank:=True))
        ' A blank entry comes first, then the codes in ascending order even though 020 was
        ' inserted before 010.
        Assert.Equal({"", "010", "020"}, denku.Select(Function(d) d.DENKU_CD).ToArray)
        Assert.Equal(-1, denku(2).SUR_FUGO)
        ' 伝票側の伝区コードは前後の空白を除いて探す
        Assert.Equal(2, FK07.FK07_GetDenkuIdx(denku, " 020 "))
        ' 030 was left out of the list, so it is not found.
        Assert.Equal(-1, FK07.FK07_GetDenkuIdx(denku, "030"))
    End Sub

    <Fact>
    Public Sub UriTnk_QuantityTierComesBeforeTheCustomerItemPrice()
        ' Two display digits make 1000.555 round half up to 1000.56 in the second call.
        FK01.gKetaTANKA_SYOSU_DISP = 2
        Const TOK As String = "ZTT1", HIN As String = "ZTH1"
        ' 納入先なし（14 桁の空白）の数量別単価：12 個は 50 個までの段
        Insert("M56_T_N_HIN_SUR_TNK", "TOKSK_CD, NOUNYU_CD, HIN_CD, TANKA_FL, TO_SUR, URI_TNK_NUKI, URI_TNK_KOMI", TOK, Space(14), HIN, "S", 10D, 900D, 990D)
        ' The tiers end at quantities 10 and 50; quantity 12 exceeds 10, so the 50 tier applies
        ' and gives 950, not the customer-item price of 1000.555.
        Insert("M56_T_N_HIN_SUR_TNK", "TOKSK_CD, NOUNYU_CD, HIN_CD, TANKA_FL, TO_SUR, URI_TNK_NUKI, URI_TNK_KOMI", TOK, Space(14), HIN, "S", 50D, 950D, 1045D)
        Insert("M54_TOKSK_HIN_TNK", "TOKSK_CD, HIN_CD, TANKA_FL, KAKE_RATE, URI_TNK_NUKI, URI_TNK_KOMI", TOK, HIN, "S", 0D, 1000.555D, 1100D)

        Dim arg As New FK08.gtypFK08UriTnkArg
        arg.Initialize()
        arg.TOKSK_CD = TOK
        arg.KNG_HSU_FL = FKDef.genmKngHsuFl.UpDown
        Dim tnk As Decimal, src As FK08.FK08GetUriTnk_SorceTable

        arg.TOKHIN_TANKA_KBN = FKDef.genmTokhinTankaKbn.TokNouHin
        Assert.Equal(0, FK08.GetUriTnk(arg, "", HIN, "S", 12D, 0D, 0D, tnk, src, FKDef.genmKakerituYouhi.Need))
        Assert.Equal(950D, tnk)
        Assert.Equal(FK08.FK08GetUriTnk_SorceTable.SurTnk, src)

        ' 得意先別商品単価だけを使う区分では数量別単価は読まず、単価は表示桁で丸める
        arg.TOKHIN_TANKA_KBN = FKDef.genmTokhinTankaKbn.TokHin
        Assert.Equal(0, FK08.GetUriTnk(arg, "", HIN, "S", 12D, 0D, 0D, tnk, src, FKDef.genmKakerituYouhi.Need))
        Assert.Equal(1000.56D, tnk)
        Assert.Equal(FK08.FK08GetUriTnk_SorceTable.TokHinTnk, src)
    End Sub

    <Fact>
    Public Sub UrikakeZan_OpeningPlusPostedMovementAfterTheCutOff()
        Const SEQ As String = "ZTS1"
        ' An opening balance of 500000 as of 20260331, the cut-off date.
        Insert("M63_SEQSK_ZAN", "SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN", SEQ, "20260331", 500000D)
        ' 入金の伝区（売掛に効く）
        Insert("C06_DENKU", "DEN_BNR_CD, DENKU_CD, URIK_FUGO, SIYO_KBN", "6", "610", 1, 1)
        Const COLS As String = "SEQSK_CD, DEN_YMD, DEN_BNR_CD, DENKU_CD, KEIJO_FL, DATA_NO, ZEIOFF, ZEI, IKKATUZEI"
        Insert("R11_URINYUKN", COLS, SEQ, "20260331", "5", "991", 1, 1, 70000D, 7000D, 7000D)   '締日当日：期首に含まれる
        Insert("R11_URINYUKN", COLS, SEQ, "20260410", "5", "991", 1, 2, 100000D, 8000D, 10000D) '売上：一括税で
        Insert("R11_URINYUKN", COLS, SEQ, "20260420", "6", "610", 1, 3, -50000D, 0D, 0D)        '入金
        Insert("R11_URINYUKN", COLS, SEQ, "20260425", "5", "991", 0, 4, 30000D, 3000D, 3000D)   '未計上
        Insert("R11_URINYUKN", COLS, SEQ, "20260510", "5", "991", 1, 5, 20000D, 2000D, 2000D)   '集計日より後

        Dim kin As Decimal, msg As String = ""
        Assert.Equal(0, FK20.GetUrikakeZanGak(SEQ, "20260430", kin, msg))
        Assert.Equal("", msg)
        ' Traced: the 20260331 row falls on the cut-off date and is left out; the 20260410 sale
        ' adds ZEIOFF 100000 plus IKKATUZEI 10000 (its ZEI of 8000 is not used); the 610 deposit
        ' adds -50000; the unposted row and the 20260510 row are excluded. That gives 500000 +
        ' 110000 - 50000 = 560000.
        Assert.Equal(500000D + 110000D - 50000D, kin)
    End Sub

    <Fact>
    Public Sub TokskLookup_OffsetSupplierNameIsTheCustomersOwn()
        ' 得意先 ZTT2 の相殺仕入先は ZTR2、その請求先 ZTT3 の相殺仕入先は ZTR3
        Insert("M42_SIRSK", "SIRSK_CD, SIRSK_RM", "ZTR2", "自社相殺")
        Insert("M42_SIRSK", "SIRSK_CD, SIRSK_RM", "ZTR3", "請求先相殺")
        ' The billing customer is inserted first with its own offset supplier, so a lookup that
        ' followed the billing customer would return ZTR3.
        Insert("M32_TOKSK", "TOKSK_CD, SEQSK_CD, SOUSAI_SIRSK_CD", "ZTT3", "ZTT3", "ZTR3")
        Insert("M32_TOKSK", "TOKSK_CD, SEQSK_CD, SOUSAI_SIRSK_CD", "ZTT2", "ZTT3", "ZTR2")
        ' Looking up ZTT2 must give its own offset supplier ZTR2 and that supplier's name, not
        ' those of billing customer ZTT3.
        Assert.Equal(0, FK02.FK02_Search_Toksk("ZTT2", False))
        Assert.Equal("ZTR2", FK02.gusrFK02_Toksk.SOUSAI_SIRSK_CD)
        Assert.Equal("自社相殺", FK02.gusrFK02_Toksk.SOUSAI_SIRSK_RM)
    End Sub
End Class
