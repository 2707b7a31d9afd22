' Tests the collection schedule screen (LU20) on shared company 0001, so the fixtures are keyed by
' customer ZT20, and Cleanup removes only those rows plus log and active-program rows whose TANID
' starts with ZT. Each test inserts its own data, either inline or through AddCustomer, opens
' FRM_LU20_001 and calls Search. Search fills the period 2026/12/01–2026/12/31 and the billing
' range, then calls btnSearch_Click by name. The tests cover summing by collection method, the
' print button after an empty result, a customer with no rep in the master, and a reversed range.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 008 回収予定表（LU20）：集計（F1）が回収予定（R13）を回収予定日・請求先ごとに足し、回収方法ごとの列に分けること、
''' 請求先の範囲が逆なら集計しないこと。
''' 画面は Main と同じく New FRM_LU20_001 で作って表示し、条件を入れて集計ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に請求先 ZT20 と回収予定を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU20Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' The company is shared with other data, which is why every delete in Cleanup also filters on
    ''' ZT20 or a ZT% TANID.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU20", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Plans are deleted before the customer, and only for SEQSK_CD ZT20, so other rows of
        ' company 0001 survive.
        FK01.gcnnMain.RunSql("DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZT20'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT20'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' The period is entered as text; only the billing codes vary per call. The function returns
    ''' the message texts raised by the handler.
    ''' </summary>
    Private Shared Function Search(ByVal f As Form, ByVal PI_CdFr As String, ByVal PI_CdTo As String) As List(Of String)
        Ctl(Of Control)(f, "txtKikanFr").Text = "20261201"
        Ctl(Of Control)(f, "txtKikanTo").Text = "20261231"
        Ctl(Of Control)(f, "txtSeqskCdFr").Text = PI_CdFr
        Ctl(Of Control)(f, "txtSeqskCdTo").Text = PI_CdTo
        ' Calling the click handler directly runs the search without needing the button to be
        ' enabled or focused.
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_SumsTheExpectedCollectionsByMethod()
        ' The three plans share the customer and dates but differ in KAISYU_SYU_FL (1, 2, 9), each
        ' with its own DATA_NO.
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, EIG_TNT_CD, CNTER) VALUES (@kai, 'ZT20', 'ZT Retail', 'ZTRet', 'ZT', '9999', 0)",
                "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, DATA_NO, CNTER) VALUES (@kai, 'ZT20', '20261130', '20261220', 1, 1000, 1, 0)",
                "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, DATA_NO, CNTER) VALUES (@kai, 'ZT20', '20261130', '20261220', 2, 500, 2, 0)",
                "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, DATA_NO, CNTER) VALUES (@kai, 'ZT20', '20261130', '20261220', 9, 70, 3, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
        Using f As New FRM_LU20_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "ZT20", "ZT20"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Single requires exactly one ZT20 row, proving the three plans collapse into one line
            ' for that date and customer.
            Dim r As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(i) sh.Cells(i, 3).Text.Trim = "ZT20")
            Assert.Equal("ZTRet", sh.Cells(r, 4).Text.Trim)
            '列 6 回収予定金額・7 振込・8 現金・9 手形・10 小切手・11 口座振替・12 その他
            Assert.Equal({1570D, 1000D, 500D, 0D, 0D, 0D, 70D}, Enumerable.Range(6, 7).Select(Function(c) CDec(sh.Cells(r, c).Value)).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Seeds customer ZT20 with the given rep code and a single 1,000 plan; tests pass either an
    ''' arbitrary code or an empty one.
    ''' </summary>
    Private Shared Sub AddCustomer(ByVal PI_TntCd As String)
        For Each sql As String In New String() {
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, TOKSK_KM, EIG_TNT_CD, CNTER) VALUES (@kai, 'ZT20', 'ZT Retail', 'ZTRet', 'ZT', @tnt, 0)",
                "INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN, DATA_NO, CNTER) VALUES (@kai, 'ZT20', '20261130', '20261220', 1, 1000, 1, 0)"}
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@tnt", PI_TntCd)))
        Next
    End Sub

    <Fact>
    Public Sub Search_NothingFoundAfterASearch_PrintIsOutOfUse()
        AddCustomer("9999")
        Using f As New FRM_LU20_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "ZT20", "ZT20"))
            ' ZT29 has no data, so the second search must disable the print button that the first,
            ' successful search enabled.
            Assert.Contains("集計結果は０件でした。", Search(f, "ZT29", "ZT29"))
            Assert.False(Ctl(Of Button)(f, "btnF10").Enabled)      '印刷
        End Using
    End Sub

    <Fact>
    Public Sub Search_ByRep_CustomerWithoutARepInTheMaster()
        ' The rep code is empty, so it matches no rep in the master.
        AddCustomer("")
        Using f As New FRM_LU20_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = 2      '主担当者別回収予定日・請求先コード順
            Assert.Empty(Search(f, "ZT20", "ZT20"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' The customer must still be listed under the rep-based ordering even though it has no
            ' rep.
            Assert.Contains(Enumerable.Range(0, sh.RowCount), Function(i) sh.Cells(i, 3).Text.Trim = "ZT20")
        End Using
    End Sub

    <Fact>
    Public Sub Search_RefusesAReversedCustomerRange()
        Using f As New FRM_LU20_001()
            f.Show()
            Application.DoEvents()
            Assert.Contains("請求先の範囲指定が不正です", Search(f, "ZT29", "ZT20"))
            ' The grid stays hidden, so no result is displayed after the refusal.
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub
End Class
