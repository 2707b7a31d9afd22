' Drives the deposit-transfer form against a real database. The constructor seeds three billing
' customers, two sharing a deposit group and one with none. It also seeds two deposit slips, each
' with one header and one detail line. Cleanup removes everything under the ZT72 prefix, plus
' operation rows keyed by the ZT tester id. Each test builds the form and loads a slip through
' EnterDenNo. It then edits a transfer cell and runs F5, presses the copy-billed-amount button, or
' expects a refusal. Private handlers and fields are named by string, so renaming one in the form
' fails these tests at run time rather than at compile time.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 022 入金振替処理（D72）：振替元の入金伝票No を入れて Enter すると、その請求先の入金グループの請求先が振替先の一覧に出て、
''' 振替額を入れて更新（F5）すると振替元から振替先への振替伝票（振替元 DATA_NO を親に持つ入金）が書かれること。
''' 「請求額を振替額に設定」は振替元以外の行の振替額を請求額（開始残高から）にすること。入金グループの無い請求先の入金は断ること。画面は Main と同じく New DepositTransferForm で作って表示し、伝票No を入れて
''' Enter の処理、振替額のセルのエディタ、F5 の処理を呼ぶ（表示が要る：xvfb-run）。会社 0001 で入金グループ Z7 の請求先 ZT72A・ZT72B、グループ無しの ZT72N、
''' その入金伝票 997201（ZT72A、10,000円）・997202（ZT72N）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D72Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code for every seeded row, for the base constructor and for every Cleanup filter, so
    ''' changing it moves setup and teardown together.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("D72", C_KAI)
        ' Each pair is a customer code and a deposit group. ZT72A and ZT72B share Z7, so loading a
        ' slip of either lists both. ZT72N gets an empty group and drives the refusal test. The
        ' code also fills SEQSK_CD, making each customer its own billing party.
        For Each t As String() In New String()() {New String() {"ZT72A", "Z7"}, New String() {"ZT72B", "Z7"}, New String() {"ZT72N", ""}}
            ' A seed whose RunSql result is not 0 fails the test here, before any form is opened,
            ' instead of surfacing later as a confusing grid assertion.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, NYUKIN_GRP_KBN, SIME_TYPE, SIME_YMD1, KAISYU_CD1, OYA_FL, SIYO_KBN, CNTER, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @cd, @cd, @cd, @cd, @grp, 0, 99, '0001', 1, 1, 0, GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", t(0)), New SqlParameter("@grp", t(1)))))
        Next
        ' Slip 997201 belongs to ZT72A and is the transfer source in the F5 and button tests;
        ' 997202 belongs to the ungrouped ZT72N. DATA_NO and DEN_NO share one value, so the number
        ' typed into the form is the same key the F5 assertion matches in FURI_OYA_DATA_NO.
        For Each t As Object() In New Object()() {New Object() {997201, "ZT72A"}, New Object() {997202, "ZT72N"}}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, SIME_YMD, TOTAL_KIN, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @no, '20981210', @no, @cd, @cd, '20981299', 10000, 0, GETDATE(), GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@no", t(0)), New SqlParameter("@cd", t(1)))))
            ' One detail line per slip, carrying the same amount as the header's TOTAL_KIN.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
                "INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, @no, 1, 1, '610', 10000, 0, GETDATE(), GETDATE(), GETDATE())", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@no", t(0)))))
        Next
    End Sub

    ''' <summary>
    ''' Children go before parents: the body and body-log deletes find their rows through the
    ''' headers' SEQSK_CD, so the headers must still exist when those statements run. M63 holds the
    ''' balances the button test seeds.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO IN (SELECT DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%')",
                                              "DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%'",
                                              "DELETE FROM DR72_NYUKN_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO IN (SELECT DATA_NO FROM DR71_NYUKN_HD_LOG WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%')",
                                              "DELETE FROM DR71_NYUKN_HD_LOG WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%'",
                                              "DELETE FROM R14_URINYUKNMAE WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%'",
                                              "DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT72%'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Unlike the seeds, results here are not checked.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>伝票No PI_DenNo を入れて Enter の処理を呼び、出たメッセージを返す</summary>
    Private Shared Function EnterDenNo(ByVal f As DepositTransferForm, ByVal PI_DenNo As String) As List(Of String)
        ' Showing the form and pumping messages lets its Load handling run before the slip number
        ' is entered.
        f.Show()
        Application.DoEvents()
        Dim dn As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
        dn.Text = PI_DenNo
        ' Set after Text, so the box reads as user-typed when the Enter handler runs.
        dn.Modified = True
        ' The handler is called directly with an Enter key event. The callback only pumps the
        ' message loop and waits for nothing else.
        Return WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", dn, New KeyEventArgs(Keys.Enter)), Sub(t) Application.DoEvents())
    End Function

    <Fact>
    Public Sub F5_TransfersTheDepositToTheGroupsCustomers()
        Using f As New DepositTransferForm()
            Assert.Empty(EnterDenNo(f, "997201"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "EntrySpread").ActiveSheet
            ' Exactly the two Z7 customers, in code order; ZT72N is left out because it belongs to
            ' no group.
            Assert.Equal(2, sh.RowCount)
            Assert.Equal("ZT72A", sh.Cells(0, 0).Text.Trim)
            Assert.Equal("ZT72B", sh.Cells(1, 0).Text.Trim)
            '振替額（列 4、振替元の行は入力不可）：ZT72B に 4,000
            For Each v As Object() In New Object()() {New Object() {1, 4000D}}
                ' Row 1 is ZT72B. ShowEditor opens the column-4 editor as a click would, the
                ' editor is read from the private m_curEditor field, and CellUpdateFromEditor
                ' writes its value back into the sheet.
                Invoke(f, "ShowEditor", v(0), 4, False, False)
                Dim ed As Ctl_GcColorNum = CType(f.GetType().GetField("m_curEditor", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Ctl_GcColorNum)
                ed.Value = CDec(v(1))
                ' Marks the value as user-edited so CellUpdateFromEditor takes it up.
                ed.Modified = True
                Invoke(f, "CellUpdateFromEditor", New Object() {Nothing})
                Application.DoEvents()
            Next
            ' The update runs on the private bgwKousin worker, which is fetched before F5 so it
            ' can be polled afterwards.
            Dim bw = CType(f.GetType().GetProperty("bgwKousin", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            ' The F5 confirmation is answered Yes. The callback pumps messages every 20 ms until
            ' the worker is idle and the form is enabled again. It gives up after 20 seconds, so a
            ' hang fails the database assertions instead of blocking the run.
            Dim m As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
                Sub(t)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
                End Sub, DialogResult.Yes)
            Assert.Empty(m)
        End Using
        Dim ds As New DataSet
        ' Transfer slips are told apart from the seeded deposits by FURI_OYA_DATA_NO pointing at
        ' the source slip.
        FK01.gcnnMain.ExecuteAdapter("SELECT DATA_NO, SEQSK_CD, TOTAL_KIN, FURI_OYA_DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND SEQSK_CD LIKE 'ZT72%' ORDER BY DATA_NO", ds, "D71", New SqlParameter("@kai", C_KAI))
        '振替伝票：振替元の請求先から -4,000、振替先へ 4,000（振替元の入金はそのまま）
        Dim rows = ds.Tables("D71").Rows.Cast(Of DataRow).Where(Function(r) CInt(r("FURI_OYA_DATA_NO")) = 997201).
            ToDictionary(Function(r) r("SEQSK_CD").ToString.Trim, Function(r) CDec(r("TOTAL_KIN")))
        ' One transfer slip per affected customer. Entering 4,000 for ZT72B yields +4,000 on ZT72B
        ' and the negated sum, -4,000, on ZT72A, so the group's total stays unchanged.
        Assert.Equal(2, rows.Count)
        Assert.Equal(-4000D, rows("ZT72A"))
        Assert.Equal(4000D, rows("ZT72B"))
    End Sub

    <Fact>
    Public Sub SetAllFurikaeKin_CopiesTheBilledAmountToTheOtherCustomers()
        ' Both grouped customers get an opening billed balance of 3,000, which the form shows as
        ' the billed amount in column 3.
        For Each cd As String In New String() {"ZT72A", "ZT72B"}
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN, CNTER) VALUES (@kai, @cd, '20260331', 3000, 0)", 0,
                New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd))))
        Next
        Using f As New DepositTransferForm()
            Assert.Empty(EnterDenNo(f, "997201"))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "EntrySpread").ActiveSheet
            Assert.Equal("3,000", sh.Cells(1, 3).Text.Trim)
            ' The button must raise no message.
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSetAllFurikaeKin").PerformClick(), Sub(t) Application.DoEvents()))
            '振替額（列 4）：ZT72B は請求額、振替元 ZT72A の行はその合計のマイナス
            Assert.Equal(New String() {"ZT72A", "3,000", "-3,000"}, {sh.Cells(0, 0).Text.Trim, sh.Cells(0, 3).Text.Trim, sh.Cells(0, 4).Text.Trim})
            Assert.Equal(New String() {"ZT72B", "3,000"}, {sh.Cells(1, 0).Text.Trim, sh.Cells(1, 4).Text.Trim})
        End Using
    End Sub

    <Fact>
    Public Sub DenNo_CustomerWithoutDepositGroup_Refused()
        Using f As New DepositTransferForm()
            ' ZT72N has no deposit group, so loading its slip must be refused; only the message
            ' prefix is matched, and null entries are skipped.
            Assert.Contains(EnterDenNo(f, "997202"), Function(m) m IsNot Nothing AndAlso m.StartsWith("指定伝票の得意先には入金グループが設定されていません。"))
        End Using
    End Sub

End Class
