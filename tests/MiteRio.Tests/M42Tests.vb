' Tests for the supplier registration program (FRM_M42_001 and its print dialog FRM_M42_002), run
' against the shared FK01 connection with company 0001. The tests do four things. They enter a
' code and save (F5), then reload and update the record. They type a class-5 code into a list
' cell. They print a preview into an Excel workbook and read it back. They check the URL/mail
' buttons and the progress display. WaitIdle is the shared wait: it pumps messages until the
' form's two background workers are idle and the form is enabled again. EnterCode and the F5 calls
' go through WithMessages with WaitIdle as the pump, so any message box raised during the
' asynchronous work is collected. Rows are created with codes starting ZQ, and Cleanup deletes
' them by that prefix.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports Xunit

''' <summary>
''' 141 仕入先登録（M42）：個別表示でコードを入れて新規にし、名称・略名・営業担当・事業所・締日１の決済方法・仕入先分類１を入れて
''' 登録（F5）すると M42_SIRSK に行ができ、同じコードを入れ直すと読み出されて修正（F5）で更新されること。
''' 画面は Main と同じく New FRM_M42_001 で作って表示する（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データ（担当者 9999・事業所 0001・回収条件 0001）が前提。
''' 仕入先・仕入先分類はコード ZQ で始まる行を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M42Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        ' The base class gets program ID M42 and this company, and every query here filters on the
        ' same C_KAI.
        MyBase.New("M42", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Suppliers and their log table are cleared by the ZQ prefix, and so are the supplier
        ' classes, so a failed test leaves nothing behind for the next one.
        For Each tbl As String In New String() {"M42_SIRSK", "MR42_SIRSK_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M41_SIRSK_BNR WHERE KAISYA_CD = @kai AND SIRSK_BNR_CD LIKE 'ZQ%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面の非同期処理（表示・登録）が終わるまでメッセージを回す</summary>
    Private Shared Sub WaitIdle(ByVal PI_Form As Form)
        ' The stopwatch caps the wait at 30 s. After that the loop just ends without failing, and
        ' the test's own asserts decide.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            ' Pumping both before and after the sleep lets completion callbacks posted during the
            ' sleep run before the busy check.
            Application.DoEvents()
            Dim busy As Boolean = False
            For Each nm As String In New String() {"bgWorkerHyoji", "bgWorkerKousin"}
                ' Both workers are read through non-public instance properties. Every form passed
                ' here must expose both, or GetValue is called on Nothing and throws.
                Dim bw = CType(PI_Form.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(PI_Form), ComponentModel.BackgroundWorker)
                busy = busy OrElse bw.IsBusy
            Next
            ' A worker that is idle is not enough; the loop also waits until the form is enabled
            ' again before returning.
            If Not busy AndAlso PI_Form.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>コード欄に入れて離れたとき（Validated）と同じ処理：無ければ新規、有れば読み出して修正</summary>
    Private Shared Sub EnterCode(ByVal PI_Form As Form, ByVal PI_Cd As String)
        Ctl(Of Control)(PI_Form, "txtCd").Text = PI_Cd
        ' Validated is called directly rather than through focus changes. Any message box during
        ' the lookup fails the assert, because the list must be empty.
        Assert.Empty(ProgramTestBase.WithMessages(PI_Form, Sub() Invoke(PI_Form, "txtCd_Validated", Nothing, EventArgs.Empty), Sub(texts) WaitIdle(PI_Form)))
    End Sub

    Private Shared Function ReadRow(ByVal PI_Cd As String) As DataRow
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SIRSK_NM1, SIRSK_RM, EIG_TNT_CD, JIGYOU_CD, SIHSK_CD, SIME_YMD1, KAISYU_CD1, SIRSK_BNR_CD1, CNTER FROM M42_SIRSK WHERE KAISYA_CD = @kai AND SIRSK_CD = @cd",
                                     ds, "M42", New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd))
        ' Exactly one row must match the company and code, so a missing save or a duplicate fails
        ' here before any column is read.
        Assert.Equal(1, ds.Tables("M42").Rows.Count)
        Return ds.Tables("M42").Rows(0)
    End Function

    <Fact>
    Public Sub F5_Kobetu_AddsSupplierThenEditsIt()
        ' The class row uses SIRSK_BNR_KBN '1', which makes ZQ1 a valid code for supplier class 1
        ' on the screen.
        FK01.gcnnMain.RunSql("INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_KBN, SIRSK_BNR_NM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZQ1', '1', 'ZQ分類', 0, '9999', @d, @d)",
                             0, New SqlParameter("@kai", C_KAI), New SqlParameter("@d", Now))
        Using f As New FRM_M42_001()
            f.Show()
            Application.DoEvents()
            EnterCode(f, "ZQ141")
            ' 新規 means ZQ141 was not found, so F5 will insert.
            Assert.Equal("新規", Ctl(Of Control)(f, "lblMode").Text)
            Ctl(Of Control)(f, "txtNm1").Text = "ZQ Supplier"
            Ctl(Of Control)(f, "txtRm").Text = "ZQ RM"
            Ctl(Of Control)(f, "txtEigTntCd").Text = "9999"
            ' The office combo is set from code 0001 through FK04_GetComboSelectIndex instead of
            ' by index.
            FK04.FK04_GetComboSelectIndex(Ctl(Of Control)(f, "cboJigyou"), "0001")
            Ctl(Of Control)(f, "txtKaisyuCd1").Text = "0001"
            Ctl(Of Control)(f, "txtSirskBnrCd1").Text = "ZQ1"
            ' SubF5Syori is the F5 handler. It must finish with no message, which means validation
            ' passed and the insert completed.
            Assert.Empty(ProgramTestBase.WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))

            Dim r As DataRow = ReadRow("ZQ141")
            Assert.Equal("ZQ Supplier", r("SIRSK_NM1").ToString.Trim)
            Assert.Equal("ZQ RM", r("SIRSK_RM").ToString.Trim)
            Assert.Equal("9999", r("EIG_TNT_CD").ToString.Trim)
            Assert.Equal("0001", r("JIGYOU_CD").ToString.Trim)
            ' Nothing was typed for the payment destination, yet the stored value equals the
            ' supplier's own code.
            Assert.Equal("ZQ141", r("SIHSK_CD").ToString.Trim)      '支払先として使用する：自分が支払先
            Assert.Equal(99, CInt(r("SIME_YMD1")))                   '月締め 末日
            Assert.Equal("0001", r("KAISYU_CD1").ToString.Trim)
            Assert.Equal("ZQ1", r("SIRSK_BNR_CD1").ToString.Trim)
            ' A new row starts with CNTER 0. After the second save at the end it is expected to be
            ' 1, so each update adds one.
            Assert.Equal(0, CInt(r("CNTER")))

            '同じコードを入れ直すと読み出して修正になる
            EnterCode(f, "ZQ141")
            Assert.Equal("修正", Ctl(Of Control)(f, "lblMode").Text)
            Assert.Equal("ZQ Supplier", Ctl(Of Control)(f, "txtNm1").Text.Trim)
            Ctl(Of Control)(f, "txtRm").Text = "ZQ RM2"
            ' Messages from the update are collected but not asserted; only the stored values
            ' below are checked.
            ProgramTestBase.WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f))
        End Using
        ' The row is read after the form is disposed, so the check sees only what the save
        ' committed.
        Dim r2 As DataRow = ReadRow("ZQ141")
        Assert.Equal("ZQ RM2", r2("SIRSK_RM").ToString.Trim)
        Assert.Equal(1, CInt(r2("CNTER")))
    End Sub

    ''' <summary>一覧で登録済みの仕入先の仕入先分類５のコードを入れると（分類１～４と同じく）そのセルに入り、名称が右の列に出る</summary>
    <Fact>
    Public Sub Itiran_SirskBnrCd5_IsEnteredInTheList()
        FK01.gcnnMain.RunSql("INSERT INTO M41_SIRSK_BNR (KAISYA_CD, SIRSK_BNR_CD, SIRSK_BNR_KBN, SIRSK_BNR_NM, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZQ5', '5', 'ZQ分類5', 0, '9999', @d, @d)",
                             0, New SqlParameter("@kai", C_KAI), New SqlParameter("@d", Now))
        ' The SQL parameters are named, so their order in the call does not matter.
        FK01.gcnnMain.RunSql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_YMD1, KAISYU_CD1, SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZQ145', 'ZQ145 商事', 'ZQ145RM', 'ZQ145', 99, '0001', 1, 0, '9999', @d, @d)",
                             0, New SqlParameter("@d", Now), New SqlParameter("@kai", C_KAI))
        Using f As New FRM_M42_001()
            f.Show()
            Application.DoEvents()
            Invoke(f, "ShowItiranPanel")
            ' The radio button is typed only as Control here, so Checked is set late-bound with
            ' CallByName.
            CallByName(Ctl(Of Control)(f, "radSearchCd"), "Checked", CallType.Let, True)
            Ctl(Of Control)(f, "txtJoken").Text = "ZQ145"
            Assert.Empty(ProgramTestBase.WithMessages(f, Sub() Invoke(f, "FncShowItiran"), Sub(texts) WaitIdle(f)))
            Dim sv As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)(f, "spdMaster").ActiveSheet
            ' The list shows the code in column 2, and row 0 is the only match for the search text
            ' ZQ145.
            Assert.Equal("ZQ145", sv.Cells(0, 2).Text)
            ' Column 39 holds the class-5 code, and its name goes to column 40. The editor is
            ' opened on that cell the same way a user edit would open it.
            Invoke(f, "ShowEditor", 0, 39)
            Ctl(Of Control)(f, "txtItiranMstCd").Text = "ZQ5"
            ' Passing True to HideEditor commits the editor text into the cell and triggers the
            ' name lookup checked below.
            Invoke(f, "HideEditor", True)
            Assert.Equal("ZQ5", sv.Cells(0, 39).Text)
            Assert.Equal("ZQ分類5", sv.Cells(0, 40).Text)
        End Using
    End Sub

    ''' <summary>
    ''' 印刷ダイアログ（FRM_M42_002）のプレビュー：ひな形 FkHb_ListFmtM42_仕入先登録.xlsx の仕入先リストに、範囲の仕入先が
    ''' 1 件 3 行ずつ並ぶ（ひな形が無い・マークが無いとメッセージが出る）。プレビューは開いたところで Excel に書き出して閉じる。
    ''' </summary>
    <Fact>
    Public Sub PrintPreview_ListsSuppliersInTemplate()
        For Each cd As String In New String() {"ZQ142", "ZQ143"}
            FK01.gcnnMain.RunSql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_YMD1, KAISYU_CD1, SIYO_KBN, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, @cd, @nm, @rm, @cd, 99, '0001', 1, 0, '9999', @d, @d)",
                                 0, New SqlParameter("@d", Now), New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd), New SqlParameter("@nm", cd & " 商事"), New SqlParameter("@rm", cd & "RM"))
        Next
        ' The workbook is later read from m_dir as the program name plus .xlsx, so gstrPgNm and
        ' gstrMyTmpDirNm must be set before printing.
        FK01.gstrPgNm = "仕入先登録"
        FK01.gstrMyTmpDirNm = m_dir
        ' Templates are looked up in the folder of the test assembly.
        FK01.gstrXlsDirNm = IO.Path.GetDirectoryName(GetType(M42Tests).Assembly.Location)
        'Main と同じく仕入先マスタクラスを作っておく（MDL_M42_Main は Friend）
        Dim asm As Assembly = GetType(FRM_M42_002).Assembly
        ' The module field is set through reflection because the module is Friend. FRM_M42_002
        ' relies on this supplier class instance.
        asm.GetType("MiteRio.MDL_M42_Main").GetField("m_clsSirsk").SetValue(Nothing, New CLS_M42_Sirsk(FK01.gcnnMain))
        Dim msgs As New List(Of String)
        Dim previews As Integer = 0
        Using f As New FRM_M42_002()
            ' The dialogs open modally, so a 200 ms timer handles them from inside their message
            ' loops: it counts and exports each preview and records every other visible form as a
            ' message.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' The dialog under test, hidden forms and FRM_COM09_001 are skipped,
                            ' so only the preview and message boxes are handled.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews += 1
                                ' ExcelOutDirect writes the preview to the workbook checked at the
                                ' end.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                ' A message form's text is read from its private msgbox_text field
                                ' when it has one, and from its caption otherwise.
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Closing goes through BeginInvoke, so the form is closed after this
                            ' tick handler returns instead of during the enumeration.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                f.Show()
                ' About 400 ms of pumping lets the dialog finish loading. Messages from that phase
                ' are then cleared and not asserted.
                For i As Integer = 1 To 20
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Next
                '印刷デザインの設定を保存して印刷する
                msgs.Clear()
                Ctl(Of Control)(f, "txtDesignSheetNm").Text = "仕入先リスト"
                ' The numeric boxes are typed only as Control, so their Value is set late-bound
                ' with decimals. Data starts at row 6, each item takes 3 rows and a page holds 68
                ' rows.
                CallByName(Ctl(Of Control)(f, "txtDesignStartRow"), "Value", CallType.Let, 6D)
                CallByName(Ctl(Of Control)(f, "txtDesignItemRow"), "Value", CallType.Let, 3D)
                CallByName(Ctl(Of Control)(f, "txtDesignPageRow"), "Value", CallType.Let, 68D)
                ' The design settings are applied before the range is entered and the preview is
                ' clicked.
                Invoke(f, "btnDesignTekiyou_Click", Nothing, EventArgs.Empty)
                Ctl(Of Control)(f, "txtCd1").Text = "ZQ142"
                Ctl(Of Control)(f, "txtCd2").Text = "ZQ143"
                ' PerformClick blocks while the preview is modal, and the timer above exports the
                ' preview and closes it.
                Ctl(Of Button)(f, "btnPreview").PerformClick()
            End Using
        End Using
        Assert.Empty(msgs)
        ' Exactly one preview must have opened for the two-supplier range.
        Assert.Equal(1, previews)
        Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(IO.Path.Combine(m_dir, "仕入先登録.xlsx")))
            Dim ws As OfficeOpenXml.ExcelWorksheet = pkg.Workbook.Worksheets("仕入先リスト")
            ' First throws if ZQ142 was never written, which fails the test.
            Dim cd As OfficeOpenXml.ExcelRangeBase = ws.Cells.First(Function(c) "ZQ142".Equals(c.Value))
            ' With 3 rows per item, a supplier starting at row n is followed by the next one at
            ' row n + 3, for example row 6 then row 9.
            Assert.Equal("ZQ143", CStr(ws.Cells(cd.Start.Row + 3, cd.Start.Column).Value))     '次の仕入先は 3 行下
            Assert.Contains(ws.Cells.Select(Function(c) CStr(c.Value)), Function(v) v = "ZQ143 商事")
            ' No cell value in the written sheet may start with **.
            Assert.DoesNotContain(ws.Cells.Select(Function(c) CStr(c.Value)), Function(v) v IsNot Nothing AndAlso v.StartsWith("**"))
        End Using
    End Sub

    ''' <summary>コードを入れて呼び出した仕入先の URL のボタンはその URL を、メールのボタンは mailto: を付けたアドレスを xdg-open に渡す</summary>
    <Fact>
    Public Sub UrlAndMailButtons_OpenTheStoredUrlAndAddress()
        ' Only this supplier carries the mail and URL values, so the buttons can open nothing
        ' else.
        FK01.gcnnMain.RunSql("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIRSK_RM, SIHSK_CD, SIME_YMD1, KAISYU_CD1, SIYO_KBN, MAIL, URL, CNTER, INPMAN, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZQ144', 'ZQ144 商事', 'ZQ144RM', 'ZQ144', 99, '0001', 1, @mail, @url, 0, '9999', @d, @d)",
                             0, New SqlParameter("@d", Now), New SqlParameter("@kai", C_KAI), New SqlParameter("@mail", "buy@zq144.example.jp"), New SqlParameter("@url", "https://zq144.example.jp/"))
        Using f As New FRM_M42_001()
            f.Show()
            Application.DoEvents()
            EnterCode(f, "ZQ144")
            Assert.Equal("修正", Ctl(Of Control)(f, "lblMode").Text)
            ' Opened returns what the click passed to xdg-open: the URL as stored, and for mail
            ' the address with mailto: in front.
            Assert.Equal({"https://zq144.example.jp/"}, Opened(Sub() Ctl(Of Button)(f, "btnUrl").PerformClick()))
            Assert.Equal({"mailto:buy@zq144.example.jp"}, Opened(Sub() Ctl(Of Button)(f, "btnMail").PerformClick()))
        End Using
    End Sub

    ''' <summary>登録（F5）で入力チェックが通ると、更新の非同期処理の間は処理中の表示が動いている</summary>
    <Fact>
    Public Sub F5_ShowsProgressWhileSaving()
        Using f As New FRM_M42_001()
            f.Show()
            Application.DoEvents()
            ' The list panel is shown and nothing is entered, so F5 runs on an empty list.
            Invoke(f, "ShowItiranPanel")
            Dim prog As Control = Ctl(Of Control)(f, "Ani_ProgressRev1")
            Dim running As Boolean = False
            ProgramTestBase.WithMessages(f, Sub()
                                                Invoke(f, "SubF5Syori")
                                                ' m_Running is read right after SubF5Syori returns,
                                                ' while the update worker is still running and
                                                ' before WaitIdle pumps it to completion.
                                                running = CBool(prog.GetType().GetField("m_Running", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(prog))
                                            End Sub, Sub(texts) WaitIdle(f))
            Assert.True(running)
        End Using
    End Sub
End Class
