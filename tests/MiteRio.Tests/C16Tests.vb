' Drives the operation-log screen against the database and checks four things: the search grid,
' the detail-condition toggle, the stored log-keep months and the text export. Each test writes
' its own start and close log rows under fake program ids for the test company, opens the form and
' clicks its buttons. Any dialog a click opens is answered from inside that click by WithDialogs.
' WithDialogs polls the open forms on a timer while the button's modal loop runs, and hands each
' new visible dialog to a per-test answer function. Cleanup deletes the test company's rows from
' the log, settings and active-program tables.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 023 操作ログ（C16）：検索の条件、詳細条件の表示／非表示、ログ保持期間（運用情報 LOGSAVE_MONTH）、テキスト出力。
''' 画面は Main と同じく New OperationLogForm で作って表示し、ボタンを押す（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver、127.0.0.1、既定ポート 1433、MSSQL_PORT で変更）と db/ の基本データが前提。
''' ログの行と運用情報はテスト用の会社 ZT01 に書き、後で消す。
''' </summary>
<Collection("FK01")>
Public Class C16Tests
    Inherits ProgramTestBase

    ''' <summary>
    ''' Test company code. Every row this class writes or deletes is scoped to it.
    ''' </summary>
    Private Const C_KAI As String = "ZT01"

    Public Sub New()
        MyBase.New("C16", C_KAI, PI_LoadLogin:=False)
        ' Points the program's temp directory at this test's own directory, so files the program
        ' writes there can be read back and removed by the test.
        FK01.gstrMyTmpDirNm = m_dir
        'テンプレート FkHb_ListFmtMst.xlsm（setup/ から bin/ へ）
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(C16Tests).Assembly.Location)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Each table is cleared only for the test company, so the base data loaded from db/ is
        ' left as it was.
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C15_UNYO", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>ほかのプログラム PI_PgId の起動と終了を FK01_WriteOpeLog で書く</summary>
    Private Shared Sub StartAndClose(ByVal PI_PgId As String)
        ' FK01_WriteOpeLog stamps each row with the current global program id, which is why the
        ' grid later shows ZTA or ZTB. The id is switched for the two writes and set back to C16
        ' so later log writes are not attributed to the fake program.
        FK01.gstrPgID = PI_PgId
        ' Each call adds two log rows, a start and a close. Calling it for ZTA and ZTB gives the
        ' four rows the search test expects.
        Assert.Equal(0, FK01.FK01_WriteOpeLog("起動", ""))
        Assert.Equal(0, FK01.FK01_WriteOpeLog("終了", ""))
        FK01.gstrPgID = "C16"
    End Sub

    ''' <summary>
    ''' PI_Action（ボタン）を実行する間、開いたダイアログを PI_Answer に渡す（メッセージループから呼ぶ）。
    ''' PI_Answer は対応したら True を返す。60秒たったら残ったダイアログを閉じる。
    ''' </summary>
    Private Shared Sub WithDialogs(ByVal PI_Main As Form, ByVal PI_Action As Action, ByVal PI_Answer As Func(Of Form, Boolean))
        ' Forms already answered are remembered. A dialog closed with BeginInvoke can still be
        ' open on the next tick, and it must not be answered twice.
        Dim handled As New HashSet(Of Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        ' The Windows Forms timer ticks on the UI thread. PI_Action blocks inside the modal loop
        ' of the dialog it opens, and that loop still dispatches Tick, so the handler can reach
        ' the dialogs. Disposing the timer at the end of Using stops the polling once the action
        ' returns.
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    ' ToList takes a snapshot first, because closing a form would otherwise change
                    ' OpenForms while it is being enumerated.
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Main OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        ' After 60 seconds, remaining dialogs are closed rather than answered, so
                        ' a dialog that PI_Answer never handles cannot hang the run. The test then
                        ' fails on its asserts.
                        If sw.Elapsed.TotalSeconds > 60 Then
                            ' BeginInvoke queues the close to run after this Tick handler returns,
                            ' instead of closing a form in the middle of the loop.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        ElseIf PI_Answer(frm) Then
                            handled.Add(frm)
                        End If
                    Next
                End Sub
            t.Start()
            ' Runs synchronously and returns only after the modal dialogs it opened have been
            ' closed.
            PI_Action()
        End Using
    End Sub

    ''' <summary>メッセージボックス（文字入力もチェックボックスも無い画面）を閉じる</summary>
    Private Shared Function CloseMessage(ByVal PI_Form As Form) As Boolean
        ' Returning True lets WithDialogs add the form to its handled set.
        PI_Form.BeginInvoke(New Action(AddressOf PI_Form.Close))
        Return True
    End Function

    <Fact>
    Public Sub Search_ExcludesOwnLog_NarrowsByPgAndOpeKbn()
        StartAndClose("ZTA")
        StartAndClose("ZTB")
        Using f As New OperationLogForm()
            f.Show()
            Application.DoEvents()
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet

            '既定の操作日（6日前～今日）：ZTA・ZTB の4行。操作ログ自身（C16 の 検索）は出ない
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            ' Column 8 holds the program id, as the narrowed search below also shows.
            Assert.Equal(4, sh.RowCount)
            Assert.DoesNotContain("C16", Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, 8).Text))

            'PG と操作区分で絞る
            Ctl(Of Control)(f, "txtPGID").Text = "ZTB"
            Ctl(Of Control)(f, "txtOpeKbn").Text = "終了"
            Ctl(Of Button)(f, "btnSearch").PerformClick()
            ' Program ZTB plus kind 終了 leaves exactly one of the four rows.
            Assert.Equal(1, sh.RowCount)
            Assert.Equal("ZTB", sh.Cells(0, 8).Text)
            Assert.Equal("終了", sh.Cells(0, 4).Text)
            '端末（ライセンスID）
            Assert.Equal("ZT01", sh.Cells(0, 9).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Syousai_TogglesTheDetailConditions()
        Using f As New OperationLogForm()
            f.Show()
            Application.DoEvents()
            Dim btn As Button = Ctl(Of Button)(f, "btnSyousai")
            Dim grp As GroupBox = Ctl(Of GroupBox)(f, "grpJoken1")
            ' The height before the toggle is recorded. Opening the group must grow the form by
            ' exactly the group's growth, and closing it must bring the form back to this height.
            Dim h As Integer = f.Height
            Assert.Equal("表示", btn.Text)
            Assert.Equal(20, grp.Height)

            btn.PerformClick()
            Assert.Equal("非表示", btn.Text)
            Assert.True(grp.Height > 20)
            ' For example, if the group opens to 120, the form must be 100 taller than h.
            Assert.Equal(h + grp.Height - 20, f.Height)

            btn.PerformClick()
            Assert.Equal("表示", btn.Text)
            Assert.Equal(20, grp.Height)
            Assert.Equal(h, f.Height)
        End Using
    End Sub

    <Fact>
    Public Sub LogTerm_RefusesOutside1To12_StoresLogSaveMonth()
        ' The queue order drives the input dialogs. The first gets the out-of-range value, and the
        ' second, shown after the refusal, gets the valid one. A third input dialog would make
        ' Dequeue throw.
        Dim answers As New Queue(Of String)(New String() {"13", "6"})
        Dim refused As Integer = 0
        Using f As New OperationLogForm()
            f.Show()
            Application.DoEvents()
            WithDialogs(f, AddressOf Ctl(Of Button)(f, "btnLogTerm").PerformClick,
                        Function(dlg)
                            ' A dialog without a TextBox is taken to be a message box. It is
                            ' counted as a refusal and closed.
                            Dim tb As TextBox = dlg.Controls.OfType(Of TextBox)().FirstOrDefault()
                            If tb Is Nothing Then
                                refused += 1
                                Return CloseMessage(dlg)
                            End If
                            '入力ダイアログ：月数を入れて OK
                            tb.Text = answers.Dequeue()
                            Dim ok As Button = dlg.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK")
                            ' The OK click is queued so that it runs inside the dialog's own loop
                            ' after the Tick handler has returned.
                            dlg.BeginInvoke(New Action(AddressOf ok.PerformClick))
                            Return True
                        End Function)
            Assert.Equal("ログ保持期間： 6ヶ月", Ctl(Of Label)(f, "lblSaveLogM").Text)
        End Using

        '13 は断られて聞き直し、6 が運用情報 LOGSAVE_MONTH に入る
        Assert.Equal(0, answers.Count)
        ' Only one message box appears in total, the refusal of 13. Saving 6 shows none.
        Assert.Equal(1, refused)
        Dim saveMonth As String = ""
        ' Reads the setting back through the program's own reader into saveMonth, so the stored
        ' value is checked and not just the label.
        FK01.FK01_ReadUnyo_SaveLogMonth(saveMonth)
        Assert.Equal("6", saveMonth)
    End Sub

    <Fact>
    Public Sub F10TextExport_WritesTheSearchedRowsWithTheChosenDelimiter()
        ' Only ZTA's start and close rows exist, so filtering on ZTA gives the export its two data
        ' lines.
        StartAndClose("ZTA")
        Dim outFile As String = Path.Combine(m_dir, "操作ログ.txt")
        ' These two flags sequence the export option form. The first visit clicks text export.
        ' Later visits wait until the completion message has been seen, and then press OK.
        Dim textClicked As Boolean = False
        Dim done As Boolean = False
        Using f As New OperationLogForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtPGID").Text = "ZTA"
            Ctl(Of Button)(f, "btnSearch").PerformClick()

            WithDialogs(f, AddressOf f.btnF10.PerformClick,
                        Function(dlg)
                            Select Case dlg.Name
                                Case "ExportOptionForm"
                                    'テキスト出力を押し、出力の後で閉じる
                                    If Not textClicked Then
                                        textClicked = True
                                        Dim btn As Button = Ctl(Of Button)(dlg, "btnText")
                                        dlg.BeginInvoke(New Action(AddressOf btn.PerformClick))
                                    ElseIf done Then
                                        Dim btnOk As Button = Ctl(Of Button)(dlg, "btnOK")
                                        dlg.BeginInvoke(New Action(AddressOf btnOk.PerformClick))
                                        Return True
                                    End If
                                    ' Returning False keeps the form out of the handled set, so
                                    ' the next tick offers it again.
                                    Return False
                                Case "FRM_FK09_001"
                                    '列名あり、カンマ区切り、囲みなし
                                    Ctl(Of Control)(dlg, "txtFileNm").Text = outFile
                                    Ctl(Of CheckBox)(dlg, "chkColTitle").Checked = True
                                    Ctl(Of RadioButton)(dlg, "radKugiriComma").Checked = True
                                    Dim btn As Button = Ctl(Of Button)(dlg, "btnOutput")
                                    dlg.BeginInvoke(New Action(AddressOf btn.PerformClick))
                                    Return True
                                ' Any other dialog is taken to be the completion message. Seeing
                                ' it sets done, so a later tick can close the option form.
                                Case Else
                                    '「出力しました」
                                    done = True
                                    Return CloseMessage(dlg)
                            End Select
                        End Function)
        End Using

        Assert.True(done)
        ' Read back as Shift_JIS. Another encoding would garble the Japanese header and log
        ' values.
        Dim lines() As String = File.ReadAllLines(outFile, Encoding.GetEncoding("shift_jis"))
        ' One header line plus the two log rows.
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("操作日時,ﾛｸﾞｲﾝ担当者ｺｰﾄﾞ", lines(0))
        ' A plain comma split works only while no field contains a comma. Each data line has 11
        ' fields.
        Dim first() As String = lines(1).Split(","c)
        Assert.Equal(11, first.Length)
        Assert.Equal("起動", first(4))
        ' In the file, field 8 holds the company and field 9 the program id, the reverse of grid
        ' columns 8 and 9.
        Assert.Equal(C_KAI, first(8))
        Assert.Equal("ZTA", first(9))
        ' The rows keep start-then-close order.
        Assert.Equal("終了", lines(2).Split(","c)(4))
    End Sub
End Class
