' Drives the C81 account-mapping screen end to end against the database. Each test opens
' FRM_C81_001 through Open, acts on the 510 list row found by Row510, and registers through
' Register. It then checks either the screen or the rows read back by Rows510. Add510 seeds one
' 510 row where a test needs an existing mapping; the other tests start with none. Cleanup deletes
' every 510 row for the company and the ZT operation-log rows, whichever test made them.
Option Explicit On

Imports System.Data.SqlClient
Imports Xunit

''' <summary>
''' 053 弥生仕訳科目設定（C81）：一覧（FRM_C81_001）は転記区分「伝票」の売上の伝区ごとに登録済みの仕訳科目を出し、
''' 個別設定（VoucherEntryForm の OK）で入れた借方・貸方科目を登録（F5）で C81_YAYOI に書くこと。
''' 登録のチェックを外した行は登録で消し、何も変えずに登録すると断ること。
''' 画面は Main と同じく New FRM_C81_001 で作って表示し、個別設定ボタン・登録ボタンの処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の伝区 510 の転記区分 1 の行を作り（db/ の基本データに C81_YAYOI の行は無い）、後で消す。
''' </summary>
<Collection("FK01")>
Public Class C81Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Company code shared by the constructor, the seeding insert, the deletes and the reads, so
    ''' all of them touch the same rows.
    ''' </summary>
    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("C81", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM C81_YAYOI WHERE KAISYA_CD = @kai AND DENKU_CD = '510'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Return codes are not checked, so an empty table does not stop the second delete from
            ' running.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Function Row510(ByVal PI_Form As FRM_C81_001) As ListViewItem
        ' Matches on the second column, trimmed. Single throws when the list has no 510 row or
        ' more than one, which fails the test instead of acting on the wrong row.
        Return Ctl(Of ListView)(PI_Form, "lvwKmk").Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(1).Text.Trim = "510")
    End Function

    Private Shared Function Rows510() As DataRowCollection
        Dim ds As New DataSet
        ' Only the company's 510 rows are read. A count of 0 after registering means the row was
        ' deleted, and Single in a test means exactly one mapping was written.
        FK01.gcnnMain.ExecuteAdapter("SELECT KARI_KMK, KASI_KMK, TENKI_KBN FROM C81_YAYOI WHERE KAISYA_CD = @kai AND DENKU_CD = '510'", ds, "C81", New SqlParameter("@kai", C_KAI))
        Return ds.Tables("C81").Rows
    End Function

    ''' <summary>登録（F5）を押して「はい」で答え、出たメッセージを返す</summary>
    Private Shared Function Register(ByVal PI_Form As FRM_C81_001) As List(Of String)
        ' WithMessages answers with DialogResult.Yes, the confirmation. The callback only pumps
        ' pending messages so the screen can finish what F5 queued.
        Return WithMessages(PI_Form, Sub() Invoke(PI_Form, "btnF5_Click", Nothing, Nothing), Sub(texts) Application.DoEvents(), DialogResult.Yes)
    End Function

    ''' <summary>Main と同じく画面を作って表示する（作るときのメッセージは失敗にする）</summary>
    Private Shared Function Open() As FRM_C81_001
        ' f is assigned inside the lambda, so it is declared here as Nothing and read after
        ' WithMessages returns.
        Dim f As FRM_C81_001 = Nothing
        Dim msgs As List(Of String) = WithMessages(Nothing, Sub()
                                                                f = New FRM_C81_001()
                                                                f.Show()
                                                                Application.DoEvents()
                                                            End Sub, Sub(texts)
                                                                     End Sub)
        ' Empty texts are dropped first. Any remaining message raised while building or showing
        ' the screen is joined with | so the failing assertion shows all of them.
        Assert.Equal("", String.Join("|", msgs.Where(Function(m) Not String.IsNullOrEmpty(m))))
        Return f
    End Function

    Private Shared Sub Add510()
        ' Asserted Ok so a failed insert stops the test here rather than showing up later as a
        ' missing list row.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, '510', 1, '売掛金', '売上高', 0, '9999', GETDATE(), GETDATE())", 0, New SqlParameter("@kai", C_KAI)))
    End Sub

    <Fact>
    Public Sub List_ShowsTheRegisteredAccountsOfTheDenku()
        Add510()
        Using f As FRM_C81_001 = Open()
            Dim itm As ListViewItem = Row510(f)
            ' A registered mapping appears checked; column 3 holds the debit account and column 5
            ' the credit account.
            Assert.True(itm.Checked)
            Assert.Equal("売掛金", itm.SubItems(3).Text.Trim)
            Assert.Equal("売上高", itm.SubItems(5).Text.Trim)
        End Using
    End Sub

    <Fact>
    Public Sub IndividualSettingThenRegister_WritesTheAccounts()
        Using f As FRM_C81_001 = Open()
            Row510(f).Selected = True
            '個別設定の画面（モーダル）に借方・貸方科目を入れて OK
            Dim handled As New HashSet(Of Form)
            ' This is a Windows Forms timer, so Tick runs on the UI thread. It keeps ticking while
            ' btnKobetu_Click waits in the dialog's modal loop, which is how the dialog gets
            ' filled at all.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As VoucherEntryForm In Application.OpenForms.OfType(Of VoucherEntryForm).ToList()
                            ' The handled set stops a dialog from being filled twice when later
                            ' ticks still see it open before OK closes it.
                            If Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                            handled.Add(frm)
                            Dim box As VoucherEntryForm = frm
                            ' BeginInvoke queues the input and the OK until this Tick handler
                            ' returns, so the dialog is filled from the message loop rather than
                            ' inside the timer callback.
                            box.BeginInvoke(New Action(
                                Sub()
                                    Ctl(Of Ctl_GcColorText)(box, "DebitAccountCode").Text = "現金"
                                    Ctl(Of Ctl_GcColorText)(box, "CreditAccountCode").Text = "売上高"
                                    Invoke(box, "btnOk_Click", box, EventArgs.Empty)
                                End Sub))
                        Next
                    End Sub
                t.Start()
                Invoke(f, "btnKobetu_Click", Nothing, Nothing)
            End Using
            ' Exactly one dialog was seen. The list already shows the new debit account before F5,
            ' so OK writes back into the row and F5 persists it.
            Assert.Single(handled)
            Assert.Equal("現金", Row510(f).SubItems(3).Text.Trim)
            Assert.Contains("登録しました。", Register(f))
        End Using
        ' No row was seeded in this test, so Single proves registering inserted exactly one, with
        ' transfer kind 1.
        Dim r As DataRow = Rows510().Cast(Of DataRow).Single()
        Assert.Equal("現金", r("KARI_KMK").ToString.Trim)
        Assert.Equal("売上高", r("KASI_KMK").ToString.Trim)
        Assert.Equal(1, CInt(r("TENKI_KBN")))
    End Sub

    <Fact>
    Public Sub UncheckThenRegister_DeletesTheRow()
        Add510()
        Using f As FRM_C81_001 = Open()
            ' Unchecking is the only change, so the success message plus zero rows shows that
            ' registering deletes an unchecked mapping.
            Row510(f).Checked = False
            Assert.Contains("登録しました。", Register(f))
        End Using
        Assert.Equal(0, Rows510().Count)
    End Sub

    <Fact>
    Public Sub Register_RefusesWhenNothingChanged()
        ' Nothing is seeded or edited here, so F5 sees no changes and the refusal text must be
        ' among the messages.
        Using f As FRM_C81_001 = Open()
            Assert.Contains("変更された項目がありません。", Register(f))
        End Using
    End Sub

End Class
