' Drives the currency master screen FRM_M65_001 end to end against M65_TUKA for company 0001.
' Helpers seed currencies (AddTuka), edit cells through the form's private editor methods
' (EditCell), tick a row's delete box and run its click handler (TickDelete), and find rows by
' code (RowOf). Tests then run F5 or F10 through the form's private handlers and wait in WaitIdle.
' Results are read back with Tuka, or from the exported workbook for F10. Cleanup removes the
' ZT65H product, the ZT currencies and the ZT operator rows, deleting the product before the
' currency it uses.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 002 通貨登録（M65）：一覧で通貨を追加・変更・削除して登録（F5）すると M65_TUKA に書かれること、商品で使われている通貨の
''' 削除は断られること。エクセル（F10）は通貨の一覧をひな形 FkHb_ListFmtMst.xlsm の形で 通貨リスト.xlsx に書くこと。画面は Main と同じく New FRM_M65_001 で作って表示し（Application.Run での表示は FormInputTests）、
''' セルのエディタで入力し、削除のチェックは一覧のボタンの処理を通して F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 の通貨 ZT で始まる行と商品 ZT65H を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M65Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M65", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' The product row is deleted first, because it refers to a ZT currency.
        For Each sql As String In New String() {
                "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD = 'ZT65H'",
                "DELETE FROM M65_TUKA WHERE KAISYA_CD = @kai AND TUKA_CD LIKE 'ZT%'",
                "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub AddTuka(ByVal PI_Cd As String, ByVal PI_Nm As String)
        ' Each seeded currency starts with symbol '$', 2 amount and 2 price decimals, and CNTER 0.
        ' The F5 test relies on this 0 to see the update count rise to 1.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, TUKA_NM, TUKA_KIGO, KIN_KETA, TANKA_KETA, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, '$', 2, 2, 0, '9999', GETDATE(), GETDATE())", 0,
            New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Cd), New SqlParameter("@nm", PI_Nm))))
    End Sub

    ''' <summary>
    ''' Unlike the other screens' waits, this one checks the workers after each pump and leaves as
    ''' soon as both are idle and the form is enabled. Otherwise it gives up after 20 seconds
    ''' without failing.
    ''' </summary>
    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            ' Both worker properties are read by reflection; a missing name throws instead of
            ' being treated as idle.
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>セル（PI_Row, PI_Col）でエディタを開いて値を入れ、セルへ反映する（画面で入力して確定するのと同じ処理）</summary>
    Private Shared Sub EditCell(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As String)
        ' The editor is opened on the given cell first, so m_curEditor refers to that cell's
        ' editor when it is read back.
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ed.Text = PI_Value
        ' The value reaches the sheet only through this call; setting the editor text alone leaves
        ' the cell unchanged.
        Invoke(f, "CellUpdateFromEditor")
        Application.DoEvents()
    End Sub

    ''' <summary>通貨 PI_Cd の行の削除にチェックを入れる（一覧のチェックボックスを押したときの処理）</summary>
    Private Shared Sub TickDelete(ByVal f As Form, ByVal sh As SheetView, ByVal PI_Cd As String)
        Dim r As Integer = RowOf(sh, PI_Cd)
        ' The cell value is set before the handler runs, so the handler sees the box as ticked.
        sh.Cells(r, FRM_M65_001.enmCol.DelBtn).Value = True
        ' The code must already be listed; a -1 from RowOf would be used as the row index here.
        Invoke(f, "spdMaster_ButtonClicked", Ctl(Of FpSpread)(f, "spdMaster"), New EditorNotifyEventArgs(Nothing, Nothing, r, FRM_M65_001.enmCol.DelBtn))
    End Sub

    Private Shared Function RowOf(ByVal sh As SheetView, ByVal PI_Cd As String) As Integer
        For r As Integer = 0 To sh.RowCount - 1
            ' Compares Text exactly, without trimming, and returns the first match; -1 means no
            ' row holds the code.
            If sh.Cells(r, FRM_M65_001.enmCol.Cd).Text = PI_Cd Then Return r
        Next
        Return -1
    End Function

    Private Shared Function Tuka() As Dictionary(Of String, String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT TUKA_CD, TUKA_NM, TUKA_KIGO, CNTER FROM M65_TUKA WHERE KAISYA_CD = @kai AND TUKA_CD LIKE 'ZT%'", ds, "M65", New SqlParameter("@kai", C_KAI))
        ' Maps each trimmed code to "name/symbol/update count", for example "Ａ通貨改/$/1";
        ' ToDictionary throws if two rows trim to the same code.
        Return ds.Tables("M65").Rows.Cast(Of DataRow).ToDictionary(
            Function(r) r("TUKA_CD").ToString.Trim, Function(r) r("TUKA_NM").ToString.Trim & "/" & r("TUKA_KIGO").ToString.Trim & "/" & CInt(r("CNTER")))
    End Function

    <Fact>
    Public Sub F5_WritesAddedChangedAndDeletedCurrencies()
        AddTuka("ZTA", "Ａ通貨")
        AddTuka("ZTB", "Ｂ通貨")
        Using f As New FRM_M65_001()
            f.Show()
            WaitIdle(f)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' Only the name changes, so the symbol '$' and the counter going from 0 to 1 are what
            ' F5 should record.
            EditCell(f, RowOf(sh, "ZTA"), FRM_M65_001.enmCol.Nm, "Ａ通貨改")
            TickDelete(f, sh, "ZTB")
            ' The last sheet row is used as the blank entry row for the new currency ZTC.
            Dim r As Integer = sh.RowCount - 1
            EditCell(f, r, FRM_M65_001.enmCol.Cd, "ZTC")
            EditCell(f, r, FRM_M65_001.enmCol.Nm, "Ｃ通貨")
            EditCell(f, r, FRM_M65_001.enmCol.Kigo, "C$")
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(texts) WaitIdle(f)))
            '登録のあと一覧を読み直す
            Assert.Equal(-1, RowOf(sh, "ZTB"))
            Assert.NotEqual(-1, RowOf(sh, "ZTC"))
        End Using
        Dim rows As Dictionary(Of String, String) = Tuka()
        ' Two rows remain: ZTB deleted, ZTA updated and ZTC inserted.
        Assert.Equal(2, rows.Count)
        Assert.Equal("Ａ通貨改/$/1", rows("ZTA"))     '更新回数が増える
        ' A new row keeps counter 0 and the symbol typed in, C$.
        Assert.Equal("Ｃ通貨/C$/0", rows("ZTC"))
    End Sub

    <Fact>
    Public Sub F10_WritesTheCurrenciesIntoABook()
        AddTuka("ZTA", "Ａ通貨")
        ' The workbook template is looked up next to the test assembly, and the output goes to the
        ' per-test folder m_dir.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(M65Tests).Assembly.Location)   'テンプレート FkHb_ListFmtMst.xlsm のある bin/
        FK01.gstrMyTmpDirNm = m_dir
        Using f As New FRM_M65_001()
            f.Show()
            WaitIdle(f)
            '保存先のダイアログは示されたファイル名（一時フォルダの 通貨リスト）のまま「保存」する
            Using t As New Timer With {.Interval = 200}
                ' Every 200 ms, any visible common dialog has its "Save" button clicked, accepting
                ' the proposed file name; First throws if such a dialog has no button with that
                ' text.
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso x.GetType().FullName.StartsWith("System.Windows.Forms.CommonDialog")).ToList()
                            Dim save As Button = frm.Controls.OfType(Of Button).First(Function(b) b.Text = "Save")
                            ' BeginInvoke queues the click onto the dialog's message loop instead
                            ' of running it inside the timer tick.
                            frm.BeginInvoke(New Action(AddressOf save.PerformClick))
                        Next
                    End Sub
                t.Start()
                '保存のあとブックは COM08_OpenFile（xdg-open）に渡る。メッセージの文言は問わない
                WithMessages(f, Sub() Invoke(f, "SubF10Syori"), Sub(texts) WaitIdle(f))
            End Using
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "通貨リスト.xlsx")))
            ' Worksheets(1) is the sheet the test reads; rows are joined with "|" from row 1 to
            ' the last used row and column.
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            Dim rows As List(Of String) = Enumerable.Range(1, ws.Dimension.End.Row).Select(Function(r) String.Join("|", Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(r, c).Text.Trim))).ToList()
            Assert.Equal("通貨コード|通貨名称|通貨記号|単価小数点以下桁数|金額小数点以下桁数|登録日時|更新日時|入力担当者|更新回数", rows(0))
            Dim zta As String() = rows.Single(Function(r) r.StartsWith("ZTA|")).Split("|"c)
            ' Columns 0-4 and 8 are compared, skipping the registration date, update date and
            ' input operator (5-7), which vary from run to run. Example: ZTA, Ａ通貨, $, 2, 2 and
            ' update count 0.
            Assert.Equal(New String() {"ZTA", "Ａ通貨", "$", "2", "2", "0"}, zta.Take(5).Concat({zta(8)}).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F5_CurrencyUsedByAProduct_DeleteRefused()
        AddTuka("ZTB", "Ｂ通貨")
        ' ZT65H refers to ZTB through TUKA_CD, so ZTB counts as used by a product.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, SIYO_KBN, TUKA_CD) VALUES (@kai, 'ZT65H', 'ZT65H', 'ZT65H', 1, 'ZTB')", 0,
            New SqlParameter("@kai", C_KAI))))
        Dim texts As List(Of String)
        Using f As New FRM_M65_001()
            f.Show()
            WaitIdle(f)
            TickDelete(f, Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet, "ZTB")
            texts = WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f))
        End Using
        ' Null entries in the message list are skipped before the text match.
        Assert.Contains(texts, Function(t) t IsNot Nothing AndAlso t.Contains("使用されているため削除できません(通貨コード[ZTB])"))
        ' The refusal must also leave the database row in place, not just show the message.
        Assert.True(Tuka().ContainsKey("ZTB"))
    End Sub

End Class
