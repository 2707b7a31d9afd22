' Covers the C84 account screen AccountItemForm. OpenList shows the form and sends Enter on the
' transfer-kind combo to load the grid. EditFirst opens the detail dialog through the edit button
' and fills it while a timer captures any message box. ReadKmk reads the saved 510 row back. One
' test seeds a row and reads the grid, one edits and waits for the background F5 update before
' checking the database, and one checks that a missing credit account is refused.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 001 大臣仕訳科目設定（C84）：転記種類を選んで Enter で伝区ごとの科目を一覧に出すこと、編集の個別設定画面で科目を入れて
''' 更新（F5）で C84_DAIJIN に書くこと、個別設定画面が貸方科目の無い OK を断ること。
''' 画面は Main と同じく New AccountItemForm で作って表示し、編集ボタン・F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の売上の最初の伝区 510（伝票転記）に行を作り、後で消す（db/ の基本データに C84_DAIJIN の行は無い）。
''' </summary>
<Collection("FK01")>
Public Class C84Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("C84", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Deleted by company and slip kind only, so rows of every transfer kind for 510 go,
        ' including the seeded one.
        FK01.gcnnMain.RunSql("DELETE FROM C84_DAIJIN WHERE KAISYA_CD = @kai AND DENKU_CD = '510'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を開き、転記種類（伝票転記）で Enter を押して一覧を出す</summary>
    Private Shared Function OpenList() As AccountItemForm
        Dim f As New AccountItemForm()
        f.Show()
        Application.DoEvents()
        ' The key handler is called directly, with the combo as sender and an Enter key event. The
        ' DoEvents after it lets anything the handler queued run before the form is returned.
        Invoke(f, "cboTenkiKbn_KeyDown", Ctl(Of Control)(f, "cboTenkiKbn"), New KeyEventArgs(Keys.Enter))
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' 編集ボタンで個別設定画面を開き、PI_Fill で入力して OK、閉じなければキャンセルする。出たメッセージの文言を返す
    ''' </summary>
    Private Shared Function EditFirst(ByVal PI_Main As Form, ByVal PI_Fill As Action(Of Form)) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        ' Windows Forms timer ticking on the UI thread while btnEditor_Click waits on the modal
        ' dialog. The handled set keeps each window from being processed twice.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        Dim box As Form = frm
                        ' Fill, OK and cancel run together from BeginInvoke after Tick returns. A
                        ' message box raised by OK pumps messages, so the timer sees it and
                        ' records its text while OK is still running.
                        If TypeOf frm Is JournalEntryForm Then
                            frm.BeginInvoke(New Action(
                                Sub()
                                    PI_Fill(box)
                                    Invoke(box, "btnOk_Click", Nothing, EventArgs.Empty)
                                    ' If OK refused the input, the dialog is still visible.
                                    ' Cancelling it lets btnEditor_Click return instead of waiting
                                    ' indefinitely.
                                    If Not box.IsDisposed AndAlso box.Visible Then Invoke(box, "btnCancel_Click", Nothing, EventArgs.Empty)
                                End Sub))
                        Else
                            ' Any other window is taken as a message box, and each of its string
                            ' fields adds one text. This is how the refusal in
                            ' Edit_RefusesAnEmptyCreditAccount is seen.
                            For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                                If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                            Next
                            frm.BeginInvoke(New Action(AddressOf box.Close))
                        End If
                    Next
                End Sub
            t.Start()
            Invoke(PI_Main, "btnEditor_Click", Nothing, EventArgs.Empty)
        End Using
        Return texts
    End Function

    Private Shared Function ReadKmk() As DataRow
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT KARI_KMK, KASI_KMK, TEKIYOU FROM C84_DAIJIN WHERE KAISYA_CD = @kai AND DENKU_CD = '510' AND TENKI_KBN = 1", ds, "C84", New SqlParameter("@kai", C_KAI))
        ' Returns Nothing when the query gave no table or no rows, so Assert.NotNull tells "not
        ' written" apart from "written wrong".
        If Not ds.Tables.Contains("C84") OrElse ds.Tables("C84").Rows.Count = 0 Then Return Nothing
        Return ds.Tables("C84").Rows(0)
    End Function

    <Fact>
    Public Sub Enter_ListsTheAccountsOfEachCategory()
        ' The insert result is unchecked; if it failed, the Contains checks on the grid fail
        ' instead.
        FK01.gcnnMain.RunSql("INSERT INTO C84_DAIJIN (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, TEKIYOU, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, '510', 1, '8222', '4333', '', 0, '9999', '2026-12-01', '2026-12-01')", 0, New SqlParameter("@kai", C_KAI))
        Using f As AccountItemForm = OpenList()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "SpreadControl").Sheets(0)
            ' Flattens every column of the first two grid rows, trimmed, so the checks pass
            ' wherever in those rows the code and accounts sit.
            Dim cells As List(Of String) = (From r In Enumerable.Range(0, 2) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
            Assert.Contains("510", cells)
            Assert.Contains("8222", cells)
            Assert.Contains("4333", cells)
        End Using
    End Sub

    <Fact>
    Public Sub Edit_F5_WritesTheAccounts()
        Using f As AccountItemForm = OpenList()
            ' No row is seeded here, so F5 has to insert the mapping rather than update it.
            Dim msgs As List(Of String) = EditFirst(f,
                Sub(dlg)
                    Ctl(Of Control)(dlg, "DebitAccountCode").Text = "8111"
                    Ctl(Of Control)(dlg, "CreditAccountCode").Text = "4111"
                    Ctl(Of Control)(dlg, "SummaryText").Text = "ZT Sales"
                End Sub)
            Assert.Empty(msgs)
            Invoke(f, "SubF5Syori")
            ' bgwKousin is read by reflection as a non-public instance property, so the loop below
            ' can wait on this worker after SubF5Syori.
            Dim bw = CType(GetType(AccountItemForm).GetProperty("bgwKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            ' Pumps messages every 20 ms until the worker is idle and the form is enabled again,
            ' for at most 20 seconds. Running out of time does not fail here; the row checks below
            ' do.
            Do
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
        End Using
        Dim row As DataRow = ReadKmk()
        Assert.NotNull(row)
        Assert.Equal("8111", row("KARI_KMK").ToString.Trim)
        Assert.Equal("4111", row("KASI_KMK").ToString.Trim)
        Assert.Equal("ZT Sales", row("TEKIYOU").ToString.Trim)
    End Sub

    <Fact>
    Public Sub Edit_RefusesAnEmptyCreditAccount()
        Using f As AccountItemForm = OpenList()
            ' Only the debit is filled, so OK must refuse, and the returned texts hold the request
            ' for a credit account.
            Dim msgs As List(Of String) = EditFirst(f, Sub(dlg) Ctl(Of Control)(dlg, "DebitAccountCode").Text = "8111")
            Assert.Contains("貸方科目を入力して下さい。", msgs)
            ' g_bC84_OkClick is a shared field of MDL_Main, read by reflection. False shows the
            ' refused OK left it unset.
            Assert.False(CBool(GetType(AccountItemForm).Assembly.GetType("MiteRio.MDL_Main").GetField("g_bC84_OkClick").GetValue(Nothing)))
        End Using
    End Sub
End Class
