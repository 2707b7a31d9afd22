' Runs the billing-confirm screen over two customers that differ only in the flag for changes
' after closing. SearchAndConfirm opens a fresh form, searches the closing date over a code range,
' selects every row and runs F5, returning the messages. KakuteiYmd reads the stored confirm date
' back. One test confirms the unchanged customer alone, one includes the changed customer and
' expects nothing to be confirmed, and one rolls a confirmed customer back from the confirmed-list
' screen.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 014 請求確定処理（LU13）：締日（月締め 20 日）の請求先を検索（F1）し、全て選択して実行（F5）すると得意先マスタに請求確定日が書かれること、
''' 選んだ中に締切後の変更がある請求先があれば何も確定しないこと。
''' 画面は New FRM_LU13_001 で作って表示し、検索ボタン・全て選択ボタン・F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001（ログイン担当者の事業所 0001）に請求先 ZT13A（変更なし）・ZT13B（締切後の変更あり）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU13Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU13", C_KAI)
        ' ZT13A gets 0 and ZT13B gets 1 in SIME_GO_HENKO_FL.
        For Each v As KeyValuePair(Of String, Integer) In New Dictionary(Of String, Integer) From {{"ZT13A", 0}, {"ZT13B", 1}}
            ' Both close on the 20th, with billing closed at 20261120 and confirmed at 20261020,
            ' so confirming should move the confirm date up to the close date.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SIME_GO_HENKO_FL, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, SIYO_KBN, GENKAKE_FL, SIME_TYPE, SIME_YMD1, SIME_YMD2, SIME_YMD3, " &
                "SEIQ_SIM_YMD, SEIQ_KAKUTEI_YMD, NYUKIN_GRP_KBN, JIGYOU_CD, CNTER) VALUES (@kai, @cd, @fl, 'ZT Bill', @cd, @cd, 1, 1, 1, 0, 20, 0, 0, '20261120', '20261020', '', '0001', 0)",
                0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", v.Key), New SqlParameter("@fl", v.Value)))
        Next
    End Sub

    Protected Overrides Sub Cleanup()
        ' Customer rows are deleted by the ZT13 prefix and log rows by the ZT staff prefix.
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT13%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求締切日 2026/11/20・請求先 ZT13A～PI_To で検索して全て選び、F5 で確定する。出たメッセージを返す</summary>
    Private Shared Function SearchAndConfirm(ByVal PI_To As String) As List(Of String)
        Using f As New FRM_LU13_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSimeYmd").Text = "20261120"
            Ctl(Of Control)(f, "txtSeqskCd_Fr").Text = "ZT13A"
            ' The end of the range decides whether ZT13B is included.
            Ctl(Of Control)(f, "txtSeqskCd_To").Text = PI_To
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' One row for ZT13A alone, two when the range reaches ZT13B.
            Assert.Equal(If(PI_To = "ZT13A", 1, 2), sh.RowCount)
            ' Every listed row is selected before F5, so ZT13A is always part of the run.
            Invoke(f, "btnAll_Click", Nothing, EventArgs.Empty)
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents())
        End Using
    End Function

    Private Shared Function KakuteiYmd(ByVal PI_Cd As String) As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SEIQ_KAKUTEI_YMD FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd", ds, "M32",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd))
        ' Fails if the customer row is missing. The value is trimmed before it is compared.
        Return ds.Tables("M32").Rows(0)(0).ToString.Trim
    End Function

    <Fact>
    Public Sub F5_ConfirmsTheBillingOfTheSelectedCustomers()
        Assert.Empty(SearchAndConfirm("ZT13A"))
        Assert.Equal("20261120", KakuteiYmd("ZT13A"))
    End Sub

    <Fact>
    Public Sub F5_RefusesWhenACustomerChangedAfterClosing()
        Dim msgs As List(Of String) = SearchAndConfirm("ZT13B")
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("最終締切後に伝票更新している請求先があります"))
        ' ZT13A was selected as well but keeps its old date, which shows that the whole run was
        ' refused.
        Assert.Equal("20261020", KakuteiYmd("ZT13A"))
    End Sub

    <Fact>
    Public Sub Kakuteizumi_DoubleClick_RollsBackToThePreviousClosingDay()
        '締日 10 日・25 日で 2026/11/10 に確定済の請求先を確定済一覧（FRM_LU13_002）でダブルクリックし「はい」：前回締日 10/25 に戻る
        FK01.gcnnMain.RunSql("UPDATE M32_TOKSK SET SIME_YMD1 = 10, SIME_YMD2 = 25, SEIQ_KAKUTEI_YMD = '20261110' WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT13A'", 0, New SqlParameter("@kai", C_KAI))
        Using f As New FRM_LU13_002()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtSeqskCd_Fr").Text = "ZT13A"
            Ctl(Of Control)(f, "txtSeqskCd_To").Text = "ZT13A"
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents()))
            ' A double-click on row 0 is followed by DialogResult.Yes for the prompt that follows.
            WithMessages(f, Sub() Invoke(f, "spdMain_CellDoubleClick", Nothing, New CellClickEventArgs(Nothing, 0, 0, 0, 0, MouseButtons.Left, False, False)),
                         Sub(texts) Application.DoEvents(), DialogResult.Yes)
        End Using
        ' With closing days 10 and 25, the closing before 11/10 is 10/25.
        Assert.Equal("20261025", KakuteiYmd("ZT13A"))
    End Sub
End Class
