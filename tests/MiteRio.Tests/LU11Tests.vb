' Checks the billing list screen against a separate test company, so every seeded row can be
' removed by company code alone. The constructor writes slip classes, two month-end billing
' customers, an opening balance and cumulative billing rows for two closings through Ins and R12.
' Search fills the closing date, clicks search and collects any dialogs that open meanwhile. The
' tests compare per-customer sums and the total row, a prepaid customer that has only a carried
' balance, and a date for which no customer closes.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 087 請求一覧表（LU11）：検索（F1）の請求先別集計と合計行、請求の無い締切日のメッセージ。
''' 画面は Main と同じく New FRM_LU11_001 で作って表示し、検索ボタンを押す（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の表（ワーク WLU11_SEIQ_ITIRAN を含む）が前提。
''' 伝区・得意先・残高・請求累積の行はテスト用の会社 ZT87 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU11Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT87"

    Public Sub New()
        MyBase.New("LU11", C_KAI, "ZT87", "ZTPC87", "請求一覧表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        '伝区：売上 510・入金 610（掛）
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,GENKAKE_FL,SIYO_KBN", "510", "5", "売上", "売上", 1, 1)
        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,GENKAKE_FL,SIYO_KBN", "610", "6", "入金", "入金", 1, 1)
        '月末締の請求先2件（ZTA01 は期首残 50,000）
        For Each cd As String In New String() {"ZTA01", "ZTA02"}
            Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_NM2,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,SEK_PRN_FL,JIGYOU_CD,SEIQ_SIM_YMD,NYUKIN_GRP_KBN",
                cd, cd, "得意先" & cd, "", 0, 99, 1, 1, 1, "", "20261099", "")
        Next
        ' Only ZTA01 has an opening balance; ZTA02 starts from nothing.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_SEZN_YMD,ST_SEZN_KIN,CNTER", "ZTA01", "20260331", 50000D, 0)
        '請求累積：前回（10月末）と今回（11月末）の売上（5）と入金（6、負）
        R12("20261099", "ZTA01", "510", "5", 1, 20000D, 2000D)
        R12("20261099", "ZTA01", "610", "6", 2, -30000D, 0D)
        R12("20261199", "ZTA01", "510", "5", 3, 100000D, 10000D)
        R12("20261199", "ZTA01", "610", "6", 4, -40000D, 0D)
        R12("20261099", "ZTA02", "510", "5", 5, 8000D, 800D)
        R12("20261199", "ZTA02", "510", "5", 6, 10000D, 1000D)
        R12("20261199", "ZTA02", "510", "5", 7, 20000D, 2000D)
        R12("20261199", "ZTA02", "610", "6", 8, -5000D, 0D)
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

    ''' <summary>
    ''' PI_Seqsk fills both SEQSK_CD and TOKSK_CD, the tax goes into IKKATUZEI, and ZEI is always 0.
    ''' </summary>
    Private Shared Sub R12(ByVal PI_Ymd As String, ByVal PI_Seqsk As String, ByVal PI_Denku As String, ByVal PI_DenBnr As String,
                           ByVal PI_DataNo As Integer, ByVal PI_ZeiOff As Decimal, ByVal PI_Ikkatu As Decimal)
        Ins("R12_SEIQ", "SEIQ_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,IKKATUZEI,ZEI",
            PI_Ymd, PI_Seqsk, PI_Seqsk, PI_Denku, PI_DenBnr, 1, PI_DataNo, PI_ZeiOff, PI_Ikkatu, 0D)
    End Sub

    ''' <summary>
    ''' Deleting by company alone covers every seeded row, including the work table that the search
    ''' fills.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M32_TOKSK", "M63_SEQSK_ZAN", "R12_SEIQ", "WLU11_SEIQ_ITIRAN", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>締切日を入れて検索（F1）を押す。その間に出たメッセージの本文を返す（出なければ空）</summary>
    Private Shared Function Search(ByVal PI_Form As Form, ByVal PI_SimeYmd As String) As List(Of String)
        Dim msgs As New List(Of String)
        Ctl(Of Control)(PI_Form, "txtSimeDate").Text = PI_SimeYmd
        ' Ticks arrive only while a modal dialog's message loop is running inside PerformClick, so
        ' messages are caught during the search itself.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        ' The searched form, hidden forms and FRM_COM09_001 are not treated as
                        ' messages.
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                        Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        ' Close is posted so that it runs after this tick handler finishes.
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            Ctl(Of Button)(PI_Form, "btnSearch").PerformClick()
        End Using
        Return msgs
    End Function

    <Fact>
    Public Sub Search_TotalsSalesReceiptsAndBalancesPerBillingCustomer()
        Using f As New FRM_LU11_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "2026/11/30"))

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Two customers plus the total row.
            Assert.Equal(3, sh.RowCount)
            '前回請求額・今回入金額・繰越金額・売上額(税抜)・消費税額・今回売上額・今回請求額
            Dim expected()() As Decimal = {
                New Decimal() {42000, 40000, 2000, 100000, 10000, 110000, 112000},
                New Decimal() {8800, 5000, 3800, 30000, 3000, 33000, 36800},
                New Decimal() {50800, 45000, 5800, 130000, 13000, 143000, 148800}}
            Assert.Equal("ZTA01", sh.Cells(0, 0).Text)
            Assert.Equal("ZTA02", sh.Cells(1, 0).Text)
            ' The total row has no customer code.
            Assert.Equal("", sh.Cells(2, 0).Text)
            ' ZTA01: previous billing is 50000 + (20000+2000-30000) = 42000. Receipts of 40000
            ' leave 2000, and 110000 of sales brings it to 112000. ZTA02: 8800 - 5000 + 33000 =
            ' 36800. The third row sums the two customers.
            For r As Integer = 0 To 2
                ' Columns 3 to 9 hold the seven amounts in the order given above.
                Assert.Equal(expected(r), Enumerable.Range(3, 7).Select(Function(c) CDec(sh.Cells(r, c).Value)).ToArray())
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Search_ListsAdvanceCustomerTheCloseBills()
        '前受（GENKAKE_FL 3）の月末締の請求先：今回の請求累積は無く、前残 7,000 だけ（請求締切 LU10 はこれも締める）
        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_NM2,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,SEK_PRN_FL,JIGYOU_CD,SEIQ_SIM_YMD,NYUKIN_GRP_KBN",
            "ZTA03", "ZTA03", "前受得意先", "", 0, 99, 1, 3, 1, "", "20261199", "")
        ' The carried balance of 7000 is the only figure this customer has.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_SEZN_YMD,ST_SEZN_KIN,CNTER", "ZTA03", "20260331", 7000D, 0)
        Using f As New FRM_LU11_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(Search(f, "2026/11/30"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' Single fails if ZTA03 is missing or appears twice.
            Dim r As Integer = Enumerable.Range(0, sh.RowCount).Single(Function(i) sh.Cells(i, 0).Text = "ZTA03")
            ' Column 9 is current billing, which here is just the carried 7000.
            Assert.Equal(7000D, CDec(sh.Cells(r, 9).Value))
        End Using
    End Sub

    <Fact>
    Public Sub Search_DateWithoutBills_ShowsNoDataMessage()
        Using f As New FRM_LU11_001()
            f.Show()
            Application.DoEvents()
            '15日締の請求先は無い
            Assert.Equal(New String() {"集計結果は０件でした。"}, Search(f, "2026/12/15").ToArray())
            ' When there is no data the grid is hidden and printing is disabled.
            Assert.False(Ctl(Of FpSpread)(f, "spdBody").Visible)
            Assert.False(f.btnF10.Enabled)
        End Using
    End Sub
End Class
