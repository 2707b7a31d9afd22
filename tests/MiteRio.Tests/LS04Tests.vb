' Checks the payment detail list and its totals against payments written to company ZT24. The
' constructor inserts a slip type, a supplier that is also its own payee, and two payments, one
' inside the searched period and one after it. Each test sets the period, presses search and reads
' the sheet's cell texts. Other cases switch the first output item to the summary text, group
' totals by domestic/overseas with a second payee flagged overseas, and reverse the period.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 124 支払明細表（LS04）：支払日の範囲で集計（F1）すると、その範囲の支払伝票だけが金額つきで出る。範囲の逆転は拒む。
''' 画面は Main と同じく New PaymentDetailForm で作って表示する（表示が要る：xvfb-run）。
''' 伝区・支払先・支払伝票はテスト用の会社 ZT24 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LS04Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "ZT24"

    Public Sub New()
        MyBase.New("LS04", C_KAI, "ZT24", "ZTPC24", "支払明細表", PI_LoadLogin:=False)
        FK01.gstrMyTmpDirNm = m_dir

        Ins("C06_DENKU", "DENKU_CD,DEN_BNR_CD,DENKU_NM,DENKU_RM,KAIK_FUGO,SIYO_KBN", "310", "3", "振込", "振込", -1, 1)
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN", "Z04S1", "支払先Z04S1", "Z04S1", "Z04S1", 1)
        ' 12/10 の 7,000 は範囲内、1/10 の 9,000 は範囲外
        For Each d As Object() In New Object()() {New Object() {990401, "20261210", 7000D}, New Object() {990402, "20270110", 9000D}}
            ' For each payment, the header's TOTAL_KIN and its single line's KIN carry the same
            ' amount, d(2).
            Ins("D81_SHA_HD", "DATA_NO,DEN_NO,DEN_YMD,SIHSK_CD,SIRSK_CD,TOTAL_KIN,CNTER", d(0), d(0), d(1), "Z04S1", "Z04S1", d(2), 0)
            Ins("D82_SHA_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", d(0), 1, 1, "310", d(2), 0)
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        ' KAISYA_CD is bound as @p0 to ZT24, and the values follow as @p1 onward in the order of
        ' PI_Cols.
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"C06_DENKU", "M42_SIRSK", "D81_SHA_HD", "D82_SHA_BD", "WLS04_SHA_KESI",
                                                "C15_UNYO", "C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    <Fact>
    Public Sub Search_ListsOnlyThePaymentsInThePeriod()
        Using f As New PaymentDetailForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261201"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
            ' Clicking the button runs its handler; an empty message list means the search raised
            ' no error.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(m) Application.DoEvents()))

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            Dim texts = (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount)
                         Select sh.Cells(r, c).Text.Trim()).ToList()
            Assert.Contains("990401", texts)
            ' Amounts are matched as text with the thousands separator, so 7000 must appear as
            ' 7,000.
            Assert.Contains("7,000", texts)
            Assert.DoesNotContain("990402", texts)
            ' The 9,000 payment is dated after the period end, so neither its slip number nor its
            ' amount may appear.
            Assert.DoesNotContain("9,000", texts)
        End Using
    End Sub

    <Fact>
    Public Sub Search_WithTekiyou1Column_ShowsTheSlipsTekiyou()
        ' Every payment header of the company gets the summary text, so the text is there
        ' whichever slip is listed.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("UPDATE D81_SHA_HD SET TEKI_NM1 = N'Z摘要一' WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI)))
        Using f As New PaymentDetailForm()
            f.Show()
            Application.DoEvents()
            '詳細設定の出力項目の先頭を 摘要１ に変えて OK
            Using d As New LedgerSearchForm(Ctl(Of Ctl_GcColorCombo)(f, "cboJoken").SelectedItem.Text)
                d.Show()
                Application.DoEvents()
                Dim cell = Ctl(Of FpSpread)(d, "spdOutputItem").ActiveSheet.Cells(0, 0)
                cell.Tag = "摘要１"
                cell.Text = "摘要１"
                Ctl(Of Button)(d, "btnOk").PerformClick()
            End Using
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261201"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(m) Application.DoEvents()))

            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
            ' Only slip 990401 falls in the period, so the summary text can only come from its
            ' header.
            Assert.Contains("Z摘要一", From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount)
                                      Select sh.Cells(r, c).Text.Trim())
        End Using
    End Sub

    ''' <summary>国内/海外で並べた合計表は、支払先（仕入先マスタ）の国内/海外で分かれる（相殺得意先の無い海外の支払先も海外に出る）</summary>
    <Fact>
    Public Sub Totals_ByDomesticOverseas_TakeTheSuppliersFlag()
        ' Z04S2 has GAIKOKU_FL = 1, while Z04S1 leaves that column unset.
        Ins("M42_SIRSK", "SIRSK_CD,SIRSK_NM1,SIRSK_RM,SIHSK_CD,SIYO_KBN,GAIKOKU_FL", "Z04S2", "支払先Z04S2", "Z04S2", "Z04S2", 1, 1)
        Ins("D81_SHA_HD", "DATA_NO,DEN_NO,DEN_YMD,SIHSK_CD,SIRSK_CD,TOTAL_KIN,CNTER", 990403, 990403, "20261215", "Z04S2", "Z04S2", 5000D, 0)
        Ins("D82_SHA_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN,CNTER", 990403, 1, 1, "310", 5000D, 0)
        Dim saved As Integer = FK01.gunyGAIKOKU_RIYO
        ' Foreign use is switched on for this test only; Finally restores it because the value is
        ' a shared global.
        FK01.gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Ari
        Try
            Using f As New PaymentDetailForm()
                f.Show()
                Application.DoEvents()
                ' The private handler is called with the layout name, which switches the screen to
                ' the totals layout before its key combos are set.
                Invoke(f, "JokenSelectChanged", "支払合計表")
                Ctl(Of Ctl_GcColorCombo)(f, "cboKey1").SelectedIndex = 7 '国内/海外
                Ctl(Of Ctl_GcColorCombo)(f, "cboKey2").SelectedIndex = 0
                Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20261201"
                Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
                Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(m) Application.DoEvents()))

                Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
                ' Each row becomes its trimmed cells joined by |, so a group label and the row's
                ' final amount can be matched in one string.
                Dim rows = (From r In Enumerable.Range(0, sh.RowCount)
                            Select String.Join("|", From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim())).ToList()
                ' The overseas row holds only slip 990403: 5,000.
                Assert.Contains(rows, Function(r) r.Contains("|海外|") AndAlso r.EndsWith("|5,000"))
                ' The domestic total is 7,000 and not 16,000, because the 9,000 payment lies after
                ' the period end.
                Assert.Contains(rows, Function(r) r.Contains("|国内|") AndAlso r.EndsWith("|7,000"))
            End Using
        Finally
            FK01.gunyGAIKOKU_RIYO = saved
        End Try
    End Sub

    <Fact>
    Public Sub Search_ReversedPeriod_IsRefused()
        Using f As New PaymentDetailForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20270101"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20261231"
            Dim msgs As List(Of String) = WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
            ' A reversed period must raise this message.
            Assert.Contains("支払日の範囲指定が不正です", msgs)
            ' The sheet must stay hidden.
            Assert.False(Ctl(Of FpSpread)(f, "spdMain").Visible)
        End Using
    End Sub
End Class
