' Runs the monthly ledger screen end to end against the database. The constructor inserts a
' customer master row, its opening balance and two ledger rows for company 0001. Cleanup deletes
' those rows and any payee rows the payables test adds. Run shows the form, fills in the ledger
' type, period, code range and preview flag, clicks search, and then passes the form to an action
' chosen by each test. While that happens, a 200 ms timer answers save dialogs, exports and counts
' previews, and records and closes every other window. Each test therefore checks the grid or
' workbook contents and also that no message appeared.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 031 月次元帳（LU33）：請求の月次元帳を集計すると請求先の月ごとの売上・入金・残高が一覧に出ること、印刷（F10、プレビュー）で
''' ひな形 FkHb_ListFmtLU33_月次元帳.xlsx（setup/ から bin/ へ）に書かれること。画面は Main と同じく New MonthlyLedgerForm で
''' 作って表示し、期間・請求先を入れて集計ボタン・F10・F11（エクセル：一覧を 月次元帳.xlsx に書く）を押す（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に請求先 ZTM01（開始残高 50,000・2098/12 の売上 100,000＋税 10,000 と入金 30,000）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU33Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("LU33", C_KAI, "ZT33", "ZTPC33", "月次元帳")
        ' Output books are written to the base class's per-test folder, where the tests read them
        ' back. Templates are looked up in the test assembly's own folder.
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU33Tests).Assembly.Location)
        ' The customer is its own billing party, since TOKSK_CD and SEQSK_CD are both ZTM01. Its
        ' rows therefore collect under one billing code.
        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_RM,SIME_TYPE,SIME_YMD1,OYA_FL,SIYO_KBN,GENKAKE_FL,JIGYOU_CD,CNTER",
            "ZTM01", "ZTM01", "得意先ZTM01", "略ZTM01", 0, 99, 1, 1, 1, "0001", 0)
        ' This opening balance of 50,000 is the ledger's first row and the base for the month's
        ' closing balance.
        Ins("M63_SEQSK_ZAN", "SEQSK_CD,ST_URZN_YMD,ST_URZN_KIN,CNTER", "ZTM01", "20260331", 50000D, 0)
        ' Each array holds DENKU_CD, DEN_BNR_CD, DATA_NO, amount and tax. Following the class
        ' summary, the first row is the 100,000 sale with 10,000 tax. The second is the 30,000
        ' deposit, stored as a negative amount with no tax. The tax goes into both ZEI and
        ' IKKATUZEI.
        For Each r As Object() In New Object()() {New Object() {"510", "5", 933301, 100000D, 10000D}, New Object() {"610", "6", 933302, -30000D, 0D}}
            Ins("R11_URINYUKN", "DEN_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI,JIGYOU_CD",
                "20981210", "ZTM01", "ZTM01", r(0), r(1), 1, r(2), r(3), r(4), r(4), "0001")
        Next
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql("INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                                                               String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")", 0, prms.ToArray))
    End Sub

    ''' <summary>
    ''' Rows are deleted by the fixed test codes, so the payables rows that only one test creates
    ''' are cleared as well. Results are not checked, so a statement that matches no rows is not an
    ''' error. Log and active-program rows are matched on a TANID starting with ZT, which is the
    ''' prefix of the identifiers passed to the base constructor.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTM01'",
                                              "DELETE FROM R21_SIRSHA WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTS01'",
                                              "DELETE FROM M64_SIHSK_ZAN WHERE KAISYA_CD = @kai AND SIHSK_CD = 'ZTS01'",
                                              "DELETE FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = 'ZTS01'",
                                              "DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTM01'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTM01'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を開いて 2098/12 の請求先 ZTM01 を集計し、PI_After を呼ぶ。開いたメッセージとプレビューの数を返す</summary>
    Private Function Run(ByVal PI_After As Action(Of MonthlyLedgerForm), ByRef PO_Previews As Integer,
                         Optional ByVal PI_Tyohyo As Integer = 0, Optional ByVal PI_Cd As String = "ZTM01") As List(Of String)
        Dim msgs As New List(Of String)
        Dim previews As Integer = 0
        Using f As New MonthlyLedgerForm()
            ' This Windows Forms timer ticks on the UI thread. A modal dialog pumps its own
            ' message loop, so ticks keep arriving while a button click is blocked inside it. That
            ' is how the handler reaches windows opened by search, F10 or F11.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        ' ToList takes a snapshot, because closing windows changes OpenForms while
                        ' it is being enumerated.
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            ' A window is treated as a save dialog only if it has a button
                            ' captioned Save and its type name starts with the common-dialog type
                            ' name. The click is posted, so it runs after this tick handler
                            ' returns.
                            Dim save As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                            If save IsNot Nothing AndAlso frm.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog") Then
                                frm.BeginInvoke(New Action(AddressOf save.PerformClick))   '保存先は示されたまま（一時フォルダの帳票名）
                                Continue For
                            End If
                            ' A preview is counted and exported straight to Excel, producing the
                            ' book the F10 test opens. It is then closed like any other window.
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews += 1
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                ' The message text is read from the non-public instance field
                                ' msgbox_text when the window's type has one, and from the window
                                ' title otherwise. As a result, any unexpected window makes the
                                ' returned list non-empty.
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Close is posted so that it runs after the handler has finished
                            ' enumerating the snapshot.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                f.Show()
                ' DoEvents lets the form finish showing and loading before its controls are set.
                Application.DoEvents()
                ' The default 0 is the ledger the F10 test prints under the billing-party title.
                ' The payables test passes 1.
                Ctl(Of Ctl_GcColorCombo)(f, "cboTyohyo").SelectedIndex = PI_Tyohyo
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanFr").Text = "20981201"
                Ctl(Of Ctl_GcColorDate)(f, "txtKikanTo").Text = "20981231"
                ' From and To are set to the same code, which limits the ledger to one party.
                Ctl(Of Control)(f, "txtCdFr").Text = PI_Cd
                Ctl(Of Control)(f, "txtCdTo").Text = PI_Cd
                ' Preview is switched on so that F10 opens a preview window, which the timer
                ' counts and exports.
                Ctl(Of CheckBox)(f, "chkPreview").Checked = True
                Ctl(Of Button)(f, "btnSearch").PerformClick()
                ' The second DoEvents flushes messages queued by the search before PI_After
                ' inspects the form.
                Application.DoEvents()
                PI_After(f)
            End Using
        End Using
        ' The count is copied after the timer has been disposed, so no later tick can change it.
        PO_Previews = previews
        Return msgs
    End Function

    <Fact>
    Public Sub Search_ListsTheMonthsSalesDepositAndBalance()
        Dim rows As New List(Of String)
        Dim n As Integer
        Assert.Empty(Run(Sub(f)
                             Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
                             For r As Integer = 0 To sh.RowCount - 1
                                 ' Enumerable.Range(2, 5) gives columns 2 through 6. Their trimmed
                                 ' texts are joined with slashes, so blank cells appear as doubled
                                 ' slashes, as in the opening-balance row.
                                 rows.Add(String.Join("/", Enumerable.Range(2, 5).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                             Next
                         End Sub, n))
        '月・期間・売上（税込）・入金・残高：前残、2098/12、請求先の合計
        Assert.Equal("前残////50,000", rows(0))
        ' Sales with tax are 100,000 + 10,000 = 110,000. The balance is 50,000 + 110,000 - 30,000
        ' = 130,000, and the total row repeats both figures.
        Assert.Equal("2098/12/2098/12/01～2098/12/31/110,000/30,000/130,000", rows(1))
        Assert.Equal("合計//110,000/30,000/130,000", rows(2))
    End Sub

    ''' <summary>買掛の月次元帳：支払先 ZTS01（開始残高 50,000・2098/12 の仕入 100,000＋税 10,000 と税のある支払 30,000＋税 3,000）の支払は税込で、残高と合う</summary>
    <Fact>
    Public Sub Search_Payables_PaymentsIncludeTheirTax()
        ' Payee data is inserted only in this test. Cleanup removes it by the ZTS01 code.
        Ins("M42_SIRSK", "SIRSK_CD,SIHSK_CD,SIRSK_NM1,SIRSK_RM,SIYO_KBN,GENKAKE_FL,JIGYOU_CD,CNTER", "ZTS01", "ZTS01", "支払先ZTS01", "略ZTS01", 1, 1, "0001", 0)
        Ins("M64_SIHSK_ZAN", "SIHSK_CD,ST_KAZN_YMD,ST_KAZN_KIN,CNTER", "ZTS01", "20260331", 50000D, 0)
        ' The layout matches the receivables rows. Here the second row is the payment, with amount
        ' -30,000 and tax -3,000, so unlike the deposit it carries tax.
        For Each r As Object() In New Object()() {New Object() {"110", "1", 933311, 100000D, 10000D}, New Object() {"310", "3", 933312, -30000D, -3000D}}
            Ins("R21_SIRSHA", "DEN_YMD,SIHSK_CD,SIRSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,ZEI,IKKATUZEI,JIGYOU_CD",
                "20981210", "ZTS01", "ZTS01", r(0), r(1), 1, r(2), r(3), r(4), r(4), "0001")
        Next
        Dim rows As New List(Of String)
        Dim n As Integer
        ' This runs with ledger type 1 and code ZTS01. The payment is expected as 30,000 + 3,000 =
        ' 33,000, which gives a balance of 50,000 + 110,000 - 33,000 = 127,000.
        Assert.Empty(Run(Sub(f)
                             Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMain").ActiveSheet
                             For r As Integer = 0 To sh.RowCount - 1
                                 rows.Add(String.Join("/", Enumerable.Range(2, 5).Select(Function(c) sh.Cells(r, c).Text.Trim)))
                             Next
                         End Sub, n, 1, "ZTS01"))
        '月・期間・仕入（税込）・支払（税込）・残高
        Assert.Equal("2098/12/2098/12/01～2098/12/31/110,000/33,000/127,000", rows(1))
    End Sub

    <Fact>
    Public Sub F10_PrintsTheLedgerInTheTemplate()
        Dim previews As Integer
        ' With preview on, F10 must open exactly one preview. The timer exports it to 月次元帳.xlsx in
        ' the test folder and then closes it.
        Assert.Empty(Run(Sub(f) f.btnF10.PerformClick(), previews))
        Assert.Equal(1, previews)
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "月次元帳.xlsx")))
            ' Collects the trimmed display text of every non-empty cell on the first sheet. The
            ' assertions therefore check that a value appears somewhere, not at a particular cell.
            Dim vals As List(Of String) = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
            Assert.Contains("請求先売掛月次元帳", vals)
            Assert.Contains("略ZTM01", vals)
            Assert.Contains("2098/12/01～2098/12/31", vals)
            Assert.Contains("130,000", vals)                  '2098/12 の残高
            Assert.Contains(vals, Function(v) v.StartsWith("期間: 2098/12/01～2098/12/31 請求先: ZTM01"))    '条件
            Assert.DoesNotContain(vals, Function(v) v.StartsWith("**"))
        End Using
    End Sub

    <Fact>
    Public Sub F11_WritesTheListIntoABook()
        ' F11 writes the grid to a book. The timer answers its save dialog with the proposed name,
        ' which the test expects to be 月次元帳.xlsx in the test folder.
        Dim previews As Integer
        '保存のあと開くブックは xdg-open に渡る
        Assert.Empty(Run(Sub(f) f.btnF11.PerformClick(), previews))
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "月次元帳.xlsx")))
            Dim vals As List(Of String) = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Text).Trim).ToList()
            Assert.Contains("2098/12/01～2098/12/31", vals)
            ' 110,000 is the sales with tax and 130,000 is the closing balance, the same figures
            ' as in the grid.
            Assert.Contains("110,000", vals)
            Assert.Contains("130,000", vals)
            Assert.Contains(vals, Function(v) v.Contains("請求先: ZTM01"))
        End Using
    End Sub

End Class
