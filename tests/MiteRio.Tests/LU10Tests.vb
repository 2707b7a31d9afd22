' Exercises the billing-close screen with two billing customers: one closes at month end and one
' on the 20th, and both were last closed in October. A search with a closing date lists only the
' customer whose closing day matches. F5 then advances that customer's billing close, writes the
' close list and builds the collection plan. The reference dialog shows each closing's billing
' worked forward from a stored balance, and a search without a date is refused. Rows come from
' AddCustomers and Sql, and Cleanup removes everything tied to the ZL10 codes plus this program's
' work, setting and log rows.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 096 請求締切処理（LU10）：締切日 2026/11/30 で検索（F1）すると月末締の請求先だけを前回締切日とともに一覧に出し、
''' 実行（F5）で選んだ請求先の請求締日（M32_TOKSK.SEIQ_SIM_YMD）を進め、締切の一覧（LU10_SEIQ）に載せ、11 月締の売上の回収予定
''' （R13_KAISYU_YOTEI）を作ること。締切日が無ければ検索しないこと。請求額参考（FRM_LU10_002）が 9 月末の残高からの締日ごとの前回請求・入金・売上・今回請求を出すこと。
''' 画面は Main と同じく New FRM_LU10_001 で作って表示し、条件を入れて検索ボタンの処理と F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に事業所 0001・回収方法 0001 の月末締の請求先 ZL10A（10 月まで締切済み、11 月の掛売上 11,000）と 20 日締の ZL10B を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU10Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU10", C_KAI, "ZT10", "ZTPC10")
    End Sub

    ''' <summary>
    ''' Detail rows go before headers. The R12_SEIQ and M63_SEQSK_ZAN rows are made only by the
    ''' reference test, but they are cleared after every test.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 990101",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 990101",
                                              "DELETE FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%'",
                                              "DELETE FROM R12_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%'",
                                              "DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%'",
                                              "DELETE FROM LU10_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZL10%'",
                                              "DELETE FROM WLU10_SEIQ_SIME_2 WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU10' AND UNYO_VAL = 'ZTPC10'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' The zero-result assertion makes a failed insert stop the test at the setup step.
    ''' </summary>
    Private Shared Sub Sql(ByVal PI_Sql As String)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Private Shared Sub AddCustomers()
        ' Each string is spliced into VALUES as code, name and closing day. 99 goes with the
        ' month-end customer and 20 with the 20th-day one.
        For Each c As String In {"'ZL10A', N'月末締請求先', 99", "'ZL10B', N'二十日締請求先', 20"}
            ' The first seven characters are the code with its quotes, for example 'ZL10A'. It is
            ' reused as SEQSK_CD, so each customer bills itself.
            Dim cd As String = c.Substring(0, 7)
            ' Both customers start closed at '20261099', which the grid shows as the previous
            ' closing date 2026/10/31.
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SIME_YMD1, SEQSK_CD, TOKSK_RM, SIME_TYPE, SIYO_KBN, GENKAKE_FL, OYA_FL, TAX_PROC_FL, SEIQ_SIM_YMD, SEIQ_KAKUTEI_YMD, JIGYOU_CD, KAISYU_CD1, TUKA_CD, CNTER, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, " & c & ", " & cd & ", 'Z', 0, 1, 1, 1, 1, '20261099', '', '0001', '0001', 'JPY', 0, GETDATE(), GETDATE())")
        Next
        ' A November credit sale for ZL10A, filed under closing '20261199', the period that the
        ' 11/30 search covers.
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, TOKSK_CD, SEQSK_CD, GENKAKE_FL, TAX_PROC_FL, KEIJO_FL, TUKA_CD, RATE, CNTER, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 990101, 990101, '20261115', '20261199', 'ZL10A', 'ZL10A', 1, 1, 1, 'JPY', 1, 0, GETDATE(), GETDATE())")
        ' 10 units at 1000 plus 1000 tax: the 11,000 expected in the collection plan.
        Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, SUR, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, KAZEI_CD, ZEIRIT, CNTER)" &
            " VALUES (@kai, 990101, 1, 1, '510', 'ZH10', 10, 1000, 10000, 10000, 1000, 1000, 'A2', 10, 0)")
    End Sub

    ''' <summary>締切日 PI_Sime・請求先 ZL10A～ZL10B で検索し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal f As Form, ByVal PI_Sime As Date?) As List(Of String)
        ' A Nothing date leaves the field empty; the refusal test relies on this.
        Ctl(Of Ctl_GcColorDate)(f, "txtSimeYmd").Value = PI_Sime
        Ctl(Of Control)(f, "txtSeqskCd_Fr").Text = "ZL10A"
        Ctl(Of Control)(f, "txtSeqskCd_To").Text = "ZL10B"
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    Private Shared Function Rows(ByVal PI_Sql As String) As String()
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Decimals are formatted without a fraction and other values are trimmed, so a row reads
        ' like "ZL10A:11000".
        Return ds.Tables("T").Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0"), CStr(v).Trim)))).ToArray
    End Function

    <Fact>
    Public Sub Search_ListsTheMonthEndParty_F5ClosesItsBilling()
        AddCustomers()
        Using f As New FRM_LU10_001()
            f.Show()
            Application.DoEvents()
            ' Only ZL10A has a closing day that matches 11/30, so exactly one row is expected.
            Assert.Empty(Search(f, New Date(2026, 11, 30)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Column 3 of the grid holds the previous closing date.
            Assert.Equal({"ZL10A", "月末締請求先", "2026/10/31"}, {sh.Cells(0, 0).Text, sh.Cells(0, 1).Text, sh.Cells(0, 3).Text})
            ' F5 runs on the listed row and must raise no message.
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) Application.DoEvents()))
        End Using
        ' ZL10A moved from the October to the November closing code. ZL10B was not listed and
        ' keeps October.
        Assert.Equal({"ZL10A:20261199", "ZL10B:20261099"}, Rows("SELECT TOKSK_CD, SEIQ_SIM_YMD FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZL10%' ORDER BY TOKSK_CD"))
        Assert.Equal({"ZL10A"}, Rows("SELECT SEQSK_CD FROM LU10_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%'"))
        ' 10000 pre-tax plus 1000 tax, summed over ZL10A's November collection rows.
        Assert.Equal({"ZL10A:11000"}, Rows("SELECT SEQSK_CD, SUM(KAISYU_KIN) FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZL10%' AND SIME_YMD = '20261199' GROUP BY SEQSK_CD"))
    End Sub

    <Fact>
    Public Sub Sankou_ShowsEachClosingsBillingSinceTheBalance()
        AddCustomers()
        '9/30 の請求残 50,000、10 月締に売上 22,000（税 2,000）と入金 30,000、11 月締に売上 11,000（税 1,000）
        Sql("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, CNTER) VALUES (@kai, 'ZL10A', '20260930', 50000, '20260930', 50000, 0)")
        ' Each string is a closing code, a document class, a pre-tax amount and a tax amount. The
        ' receipt is stored as a negative amount.
        For Each r As String In {"'20261099', '5', 20000, 2000", "'20261099', '6', -30000, 0", "'20261199', '5', 10000, 1000"}
            Sql("INSERT INTO R12_SEIQ (KAISYA_CD, SEQSK_CD, TOKSK_CD, SEIQ_YMD, DEN_BNR_CD, ZEIOFF, ZEI, KEIJO_FL, CNTER) VALUES (@kai, 'ZL10A', 'ZL10A', " & r & ", 1, 0)")
        Next
        Dim grid As New List(Of String)
        Using f As New FRM_LU10_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, New Date(2026, 11, 30)))
            ' The dialog opened by btnSankou is modal. The timer reads its grid and closes it so
            ' that PerformClick can return.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each dlg As FRM_LU10_002 In Application.OpenForms.OfType(Of FRM_LU10_002).Where(Function(x) x.Visible).ToList()
                            Dim sh As SheetView = Ctl(Of FpSpread)(dlg, "spd1").ActiveSheet
                            For r As Integer = 0 To sh.RowCount - 1
                                ' Seven columns are read per row, with commas stripped so amounts
                                ' compare as plain digits.
                                grid.Add(String.Join(":", Enumerable.Range(0, 7).Select(Function(c) sh.Cells(r, c).Text.Replace(",", ""))))
                            Next
                            dlg.BeginInvoke(New Action(AddressOf dlg.Close))
                        Next
                    End Sub
                t.Start()
                ' October's billing is worked forward from the 50000 balance: the 30000 receipt
                ' leaves 20000, and 20000+2000 of sales makes 42000. November carries that 42000
                ' with no receipt and adds 11000, giving 53000. The newest closing is listed
                ' first.
                Ctl(Of Button)(f, "btnSankou").PerformClick()
            End Using
        End Using
        '締日・前回請求・入金・繰越・売上・内消費税・今回請求（新しい締日が上）
        Assert.Equal({"2026/11/30:42000:0:42000:11000:1000:53000", "2026/10/31:50000:30000:20000:22000:2000:42000"}, grid.ToArray)
    End Sub

    <Fact>
    Public Sub Search_WithoutAClosingDate_IsRefused()
        AddCustomers()
        Using f As New FRM_LU10_001()
            f.Show()
            Application.DoEvents()
            ' With the date left empty, only the prompt message is expected.
            Assert.Contains("請求締切日を入力して下さい。", Search(f, Nothing))
            ' After the refusal the grid holds no rows.
            Assert.Equal(0, Ctl(Of FpSpread)(f, "spd1").ActiveSheet.RowCount)
        End Using
    End Sub
End Class
