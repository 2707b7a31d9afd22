' Drives the budget registration form end to end against the database. Each fact inserts a
' customer and, where needed, budget or product rows, then calls the form's own handlers through
' reflection and reads the result from the grid or from M91_TOKSK_YOSAN. Kakutei fills the search
' conditions and presses the proceed button. WaitIdle pumps messages until the form's background
' workers finish, so every step that starts display or registration must be followed by it before
' the grid or table is read. Two facts call BudgetMaster directly, without a form, to check both
' GetYsn overloads, and Cleanup removes every ZT91 row any fact may have inserted.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 013 予算登録（M91）：得意先予算を表示（F1）し、年間予算を 12 分割（F9、端数は切り捨て）して登録（F5）すると M91_TOKSK_YOSAN に
''' 年間と各月が書かれること、得意先の範囲が逆なら表示しないこと。
''' 画面は Main と同じく New BudgetRegistrationForm で作って表示し、予算入力へ進むボタン・F9・F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に得意先 ZT91 を作り、その予算とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class M91Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code used by every insert, query and delete here, so the test rows stay inside
    ''' company 0001.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M91", C_KAI)
    End Sub

    ''' <summary>
    ''' Budget rows are deleted before the customer and product masters. The operation-log and
    ''' active-program rows of any user whose ID starts with ZT are removed too.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        FK01.gcnnMain.RunSql("DELETE FROM M91_TOKSK_YOSAN WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT91'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT91'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M95_HIN_YOSAN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT91'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT91'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>表示・登録の非同期処理が終わり、画面が使えるようになるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal f As Form)
        ' Polls about every 20 ms for at most 20 seconds. On timeout it returns quietly, and the
        ' asserts that follow fail instead.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            ' The sleep between the two DoEvents calls gives a worker's completion time to post
            ' back to the UI thread before it is pumped again.
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            ' Both workers are read through non-public properties by name, so renaming either one
            ' in the form breaks this wait. The loop also waits for the form to be enabled again.
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>得意先予算・売上、得意先 PI_Fr～PI_To で予算入力へ進む</summary>
    Private Shared Function Kakutei(ByVal f As Form, ByVal PI_Fr As String, ByVal PI_To As String) As List(Of String)
        ' Customer budget and sales are chosen and the check box is unticked before the range is
        ' typed and the button handler runs. The messages shown while it runs are returned.
        Ctl(Of RadioButton)(f, "radYosanToksk").Checked = True
        Ctl(Of RadioButton)(f, "radUri").Checked = True
        Ctl(Of CheckBox)(f, "chkJogaiAllZero").Checked = False
        Ctl(Of Control)(f, "txtTaisyoCdFr").Text = PI_Fr
        Ctl(Of Control)(f, "txtTaisyoCdTo").Text = PI_To
        ' The callback ignores the message texts and only waits for the background display work.
        Return WithMessages(f, Sub() Invoke(f, "btnKakutei_Click", Nothing, EventArgs.Empty), Sub(texts) WaitIdle(f))
    End Function

    <Fact>
    Public Sub F9_SplitsTheYearOverTwelveMonths_F5_WritesTheBudget()
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, JIGYOU_CD, CNTER) VALUES (@kai, 'ZT91', 'ZT Budget', 'ZTBud', 'ZT91', 1, '', 0)",
            0, New SqlParameter("@kai", C_KAI)))
        Using f As New BudgetRegistrationForm()
            f.Show()
            Application.DoEvents()
            ' An empty list means the single-code range ZT91 to ZT91 raised no message.
            Assert.Empty(Kakutei(f, "ZT91", "ZT91"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' The new customer has no budget yet, so this one row comes from the customer master
            ' alone.
            Assert.Equal(1, sh.RowCount)
            '列 6 年間予算、7～18 各月
            '年間予算のセルで入力欄を開いて入れる（画面で入力するのと同じ）
            Invoke(f, "ShowEditor", 0, 6)
            ' Setting the value while the editor is open on row 0, column 6 is what puts 1000 into
            ' the annual cell.
            Ctl(Of Ctl_GcColorNum)(f, "txtItiranNum").Value = 1000D
            ' DialogResult.Yes answers the split confirmation so that F9 goes ahead.
            Dim msgs As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF9Syori"), Sub(texts) WaitIdle(f), DialogResult.Yes)
            Assert.Single(msgs.Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("全ての行の年間予算を12分割しますか？")))
            ' 1000 / 12 = 83.33…, cut down to 83 for the first month.
            Assert.Equal(83D, CDec(sh.Cells(0, 7).Value))
            ' F5 writes the grid to M91_TOKSK_YOSAN; its messages are not checked.
            WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT * FROM M91_TOKSK_YOSAN WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT91'", ds, "M91", New SqlParameter("@kai", C_KAI))
        ' Single fails if F5 wrote no row, or more than one row, for ZT91.
        Dim r As DataRow = ds.Tables("M91").Rows.Cast(Of DataRow).Single()
        ' 0 is the flag stored for the sales option chosen in Kakutei.
        Assert.Equal(0, CInt(r("URI_ARA_FL")))
        Assert.Equal(1000D, CDec(r("NEN_YSN")))
        ' All twelve months hold 83, which adds up to 996 while the annual figure stays 1000. The
        ' remainder of 4 is not spread over the months.
        Assert.Equal(Enumerable.Repeat(83D, 12).ToArray(), Enumerable.Range(1, 12).Select(Function(m) CDec(r("TUKI_YSN_" & m))).ToArray())
    End Sub

    ''' <summary>
    ''' ZT99 sorts after ZT91, so the range is reversed. The refusal message must appear and the
    ''' grid must stay empty; no insert is needed.
    ''' </summary>
    <Fact>
    Public Sub Kakutei_RefusesAReversedCodeRange()
        Using f As New BudgetRegistrationForm()
            f.Show()
            Application.DoEvents()
            Assert.Contains(Kakutei(f, "ZT99", "ZT91"), Function(m) m IsNot Nothing AndAlso m.EndsWith("の範囲指定が不正です"))
            Assert.Equal(0, Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet.RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' A product budget is read through BudgetMaster's condition object. The budget row is written
    ''' with business code ZJ1, and that code must come back on the single record.
    ''' </summary>
    <Fact>
    Public Sub GetYsn_ProductBudget_CarriesTheBudgetsBusinessCode()
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_RM, HIN_NM2, SIYO_KBN) VALUES (@kai, 'ZT91', 'ZTHin', 'ZT spec', 1)", 0, New SqlParameter("@kai", C_KAI)))
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M95_HIN_YOSAN (KAISYA_CD, HIN_CD, JIGYOU_CD, SETL_YMD, NEN_YSN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT91', 'ZJ1', '20270399', 500, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI)))
        Dim ysn As New BudgetMaster(FK01.gcnnMain)
        ysn.m_Joken.Taisyo = BudgetMaster.enmYsnType.Product
        ysn.m_Joken.SetlYmd = "20270399"
        ysn.m_Joken.CodeFrom = "ZT91"
        ysn.m_Joken.CodeTo = "ZT91"
        ysn.m_Joken.yosanJigyouCd = "ZJ1"
        Dim lst As New List(Of BudgetMaster.BudgetRecord)
        ' 0 is GetYsn's success result, and the list is filled with one BudgetRecord per matching
        ' budget.
        Assert.Equal(0, ysn.GetYsn(lst, ""))
        Assert.Equal("ZJ1", lst.Single().BusinessCode)
    End Sub

    ''' <summary>
    ''' The DataSet overload takes the type, settlement key, code range, target DataSet and table
    ''' name as arguments instead of a condition object.
    ''' </summary>
    <Fact>
    Public Sub GetYsn_DataSet_TakesTheSettlementDateAndCodeRange()
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIYO_KBN, JIGYOU_CD, CNTER) VALUES (@kai, 'ZT91', 'ZT Budget', 'ZTBud', 'ZT91', 1, '', 0)",
            0, New SqlParameter("@kai", C_KAI)))
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO M91_TOKSK_YOSAN (KAISYA_CD, TOKSK_CD, SETL_YMD, URI_ARA_FL, NEN_YSN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT91', '20270399', 0, 700, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI)))
        Dim ds As New DataSet
        Assert.Equal(0, New BudgetMaster(FK01.gcnnMain).GetYsn(BudgetMaster.enmYsnType.toksk, "20270399", "ZT91", "ZT91", ds, "YSN", ""))
        ' The row lands in the table named YSN and carries the annual budget of 700 inserted
        ' above.
        Assert.Equal(700D, CDec(ds.Tables("YSN").Rows.Cast(Of DataRow).Single()("NEN_YSN")))
    End Sub
End Class
