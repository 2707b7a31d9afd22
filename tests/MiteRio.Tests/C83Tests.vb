' Checks that editing the mapping of the sales slip kind Z51 in SettingsForm and pressing F5
' writes one C83 row and reloads the list. The constructor seeds Z51 in C06_DENKU so the list has
' a row to pick, and RowOf finds it. WithDialogs wraps the edit and F5 calls while a timer fills
' the detail dialog and captures the text of any other window. The test checks the reloaded grid
' cells, then every written column read straight from the database.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 103 奉行仕訳科目設定（C83）：一覧の伝区を個別設定画面で編集し、更新（F5）で C83_BUGYO に書き、読み直した一覧に出ること。
''' 画面は Main と同じく New SettingsForm で作って表示し、編集ボタンの処理で個別設定画面（AccountDetailForm）を開き、
''' その OK の処理のあと F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' 会社 0001・担当者 9999（全権限）で、売上の伝区 Z51（C06_DENKU）を作り、その仕訳（C83_BUGYO）とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class C83Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("C83", C_KAI)
        '売上（伝票分類 5）の仕訳対象・使用中の伝区 Z51
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL, DEN_BNR_CD, SIWAKE_FL, SIYO_KBN, CNTER) VALUES (@kai, 'Z51', 'TestZ51', 1, '5', 1, 1, 0)",
            0, New SqlParameter("@kai", C_KAI)))
    End Sub

    Protected Overrides Sub Cleanup()
        ' LIKE 'Z%' removes Z51 and any other Z code, including ones left behind by an interrupted
        ' run.
        FK01.gcnnMain.RunSql("DELETE FROM C83_BUGYO WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            ' Both tables are filtered the same way, by company and ZT user ids.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' PI_Action の間に開いた画面を扱う：個別設定画面は借方・貸方科目と摘要を入れて OK の処理を呼び、
    ''' メッセージボックスは文言を集めて閉じる
    ''' </summary>
    Private Shared Function WithDialogs(ByVal PI_Main As Form, ByVal PI_Action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        ' The timer polls every 200 ms on the UI thread while PI_Action blocks in a modal dialog
        ' or message box, so windows opened by the action are handled as they appear.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        ' The detail dialog is filled and its OK routine is run straight from the
                        ' Tick handler. It is not added to texts, so only other windows can make
                        ' the result non-empty.
                        If TypeOf frm Is AccountDetailForm Then
                            Ctl(Of Control)(frm, "DebitAccountCodeText").Text = "1110"
                            Ctl(Of Control)(frm, "CreditAccountCodeText").Text = "4110"
                            Ctl(Of Control)(frm, "txtTekiyou").Text = "ZTEST"
                            Invoke(frm, "SubOkSyori")
                            Continue For
                        End If
                        ' Any other window is treated as a message box, and every string field,
                        ' public or not, adds one entry. Assert.Empty therefore means no such
                        ' window with string fields appeared.
                        For Each fi As FieldInfo In frm.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
                            If fi.FieldType Is GetType(String) Then texts.Add(CStr(fi.GetValue(frm)))
                        Next
                        ' Closing is queued with BeginInvoke so it runs after the field read and
                        ' outside the OpenForms loop.
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            PI_Action()
            ' One more DoEvents lets queued closes run before the timer is disposed.
            Application.DoEvents()
        End Using
        Return texts
    End Function

    Private Shared Function RowOf(ByVal PI_Sheet As SheetView, ByVal PI_Cd As String) As Integer
        ' First throws when no row's first column equals the code, so a Z51 missing from the list
        ' fails here.
        Return Enumerable.Range(0, PI_Sheet.RowCount).First(Function(r) PI_Sheet.Cells(r, 0).Text = PI_Cd)
    End Function

    <Fact>
    Public Sub F5_WritesTheEditedMappingAndReadsItBack()
        Using f As New SettingsForm()
            f.Show()
            Application.DoEvents()
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spd1")
            '売上のシートの Z51 を選んで編集（個別設定画面）、OK のあと F5
            spd.ActiveSheetIndex = 0
            Dim sh As SheetView = spd.Sheets(0)
            ' Sheet 0 is the sales sheet; the active cell chooses the row the edit button works
            ' on.
            sh.SetActiveCell(RowOf(sh, "Z51"), 0)
            Dim msgs As List(Of String) = WithDialogs(f, Sub() Invoke(f, "btnEditor_Click", Nothing, EventArgs.Empty))
            Assert.Empty(msgs)
            ' A message box during F5 would make the result non-empty, so both steps must finish
            ' without one.
            msgs = WithDialogs(f, Sub() Invoke(f, "SubF5Syori"))
            Assert.Empty(msgs)
            '読み直した一覧
            Dim r As Integer = RowOf(spd.Sheets(0), "Z51")
            ' On the reloaded sheet, column 4 holds the debit account and column 6 the credit
            ' account.
            Assert.Equal("1110", spd.Sheets(0).Cells(r, 4).Text)
            Assert.Equal("4110", spd.Sheets(0).Cells(r, 6).Text)
        End Using
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT TENKI_KBN, KARI_KMK, KASI_KMK, KARI_TORISK_KBN, TEKIYOU, INPMAN, CNTER FROM C83_BUGYO WHERE KAISYA_CD = @kai AND DENKU_CD = 'Z51'",
            ds, "C83", New SqlParameter("@kai", C_KAI)))
        ' Single means exactly one row was written for Z51. INPMAN 9999 is the user the tests run
        ' as, and CNTER starts at 0 on a new row.
        Dim row As DataRow = ds.Tables("C83").Rows.Cast(Of DataRow).Single()
        Assert.Equal(1, CInt(row("TENKI_KBN")))
        Assert.Equal("1110", row("KARI_KMK").ToString.Trim)
        Assert.Equal("4110", row("KASI_KMK").ToString.Trim)
        '売上の Z51 は借方が得意先のみ設定可能なので、未登録の初期値は得意先
        Assert.Equal(1, CInt(row("KARI_TORISK_KBN")))
        Assert.Equal("ZTEST", row("TEKIYOU").ToString.Trim)
        Assert.Equal("9999", row("INPMAN").ToString.Trim)
        Assert.Equal(0, CInt(row("CNTER")))
    End Sub

End Class
