' Tests the opening-stock screen against warehouse ZTW02 and three products, two stock-managed and
' ZTH09 not. Run is the shared driver. It starts a 200 ms timer that records and closes message
' boxes and hands any other new dialog to PI_Dialog. It then runs the action and, when a worker
' property name is given, pumps messages until that BackgroundWorker is idle and the form is
' enabled again, or 20 s pass. Show and GridRow load the grid and locate product rows, and Stock
' reads back the DATA_NO 0 rows. Cell edits are made by invoking the form's ShowEditor and
' HideEditor and setting its private editor control.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 120 開始在庫登録（F02）：倉庫を指定して表示（F1）すると商品ごとの開始在庫が並び、数量を直して登録（F5）すると開始在庫の行
''' （R31_SOUKO_HIN の DATA_NO 0）を書き直すこと。インポート（F7）はタブ区切りの Shift-JIS ファイルから開始在庫を書き、
''' 在庫管理しない商品を含むファイルは行を示して断り、何も書かないこと。
''' 取消（F6）は確かめてから直した内容を捨て、何も書かないこと。
''' 画面は Main と同じく New OpeningStockForm で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に倉庫 ZTW02、在庫管理する商品 ZTH02・ZTH03 としない商品 ZTH09 を作り、その開始在庫と共に後で消す。
''' </summary>
<Collection("FK01")>
Public Class F02Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("F02", C_KAI, "ZT02", "ZTPC02", "開始在庫登録")
        FK01.gstrMyTmpDirNm = m_dir
        ' Sql asserts a zero result, so a failed insert stops the constructor before any test
        ' runs.
        Sql("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD, SOUKO_NM, SOUKO_RM, CNTER) VALUES (@kai, 'ZTW02', 'Ｚ倉庫', 'Ｚ倉庫', 0)")
        ' The second value goes to ZAIKO_YOUHI: 1 for ZTH02 and ZTH03, 0 for ZTH09. ZTH09 must
        ' stay out of the grid and be refused by F7.
        For Each h As Object() In New Object()() {New Object() {"ZTH02", 1}, New Object() {"ZTH03", 1}, New Object() {"ZTH09", 0}}
            Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, ZAIKO_YOUHI, LOT_FL, CNTER) VALUES (@kai, @hin, @hin, @hin, @zk, 0, 0)",
                New SqlParameter("@hin", h(0)), New SqlParameter("@zk", h(1)))
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        ' @kai is added to every call, so statements may use the company code without the caller
        ' passing it.
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Stock rows are deleted before the products and warehouse they refer to.
        For Each s As String In New String() {"DELETE FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW02'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD IN ('ZTH02', 'ZTH03', 'ZTH09')",
                                              "DELETE FROM M50_SOUKO WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW02'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>倉庫 ZTW02 の開始在庫（商品コード → 数量・金額）</summary>
    Private Shared Function Stock() As Dictionary(Of String, Decimal())
        Dim ds As New DataSet
        ' DATA_NO 0 with an empty DENKU_CD selects only the opening-stock row for each product.
        Assert.True(CInt(FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, SUR, ZEIOFF FROM R31_SOUKO_HIN WHERE KAISYA_CD = @kai AND SOUKO_CD = 'ZTW02' AND DATA_NO = 0 AND DENKU_CD = ''",
                                                      ds, "T", New SqlParameter("@kai", C_KAI))) >= 0)     '0 件は 15
        ' Values are {SUR, ZEIOFF}. ToDictionary throws on a repeated product code, so two opening
        ' rows for one product fail the test.
        Return ds.Tables("T").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("HIN_CD")).Trim, Function(r) New Decimal() {CDec(r("SUR")), CDec(r("ZEIOFF"))})
    End Function

    ''' <summary>
    ''' PI_Action を実行し、PI_Worker の非同期処理が終わって画面が使えるようになるまで（開いた画面があれば PI_Dialog で扱い）、
    ''' メッセージの文言を集めて閉じる
    ''' </summary>
    Private Shared Function Run(ByVal PI_Form As Form, ByVal PI_Action As Action, Optional ByVal PI_Worker As String = Nothing,
                                Optional ByVal PI_Dialog As Action(Of Form) = Nothing) As List(Of String)
        Dim msgs As New List(Of String)
        ' A form stays in this set after it is handled, so a tick that fires before it has closed
        ' neither records it again nor reruns PI_Dialog.
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        ' A form without msgbox_text counts as a dialog only when PI_Dialog is
                        ' given; otherwise it is recorded by caption and closed like a message
                        ' box.
                        If fi Is Nothing AndAlso PI_Dialog IsNot Nothing Then
                            handled.Add(frm)
                            Dim dlg As Form = frm
                            ' The handler is queued with BeginInvoke so it runs after the tick.
                            ' The timer keeps running, so boxes raised while the dialog works are
                            ' still caught.
                            frm.BeginInvoke(New Action(Sub() PI_Dialog(dlg)))
                            Continue For
                        End If
                        handled.Add(frm)
                        msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            ' When the click starts a BackgroundWorker, PerformClick returns before the work ends,
            ' hence the wait below.
            PI_Action()
            If PI_Worker IsNot Nothing Then
                Dim bw = CType(PI_Form.GetType().GetProperty(PI_Worker, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(PI_Form), BackgroundWorker)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop While (bw.IsBusy OrElse Not PI_Form.Enabled) AndAlso sw.Elapsed.TotalSeconds < 20
                ' One more pump processes anything posted as the worker finished.
                Application.DoEvents()
            End If
        End Using
        Return msgs
    End Function

    ''' <summary>倉庫 ZTW02 を表示（F1）する</summary>
    Private Shared Sub Show(ByVal PI_Form As OpeningStockForm)
        Ctl(Of Control)(PI_Form, "txtSoukoCd").Text = "ZTW02"
        ' An empty list means showing the warehouse raised no message box.
        Assert.Empty(Run(PI_Form, Sub() Ctl(Of Button)(PI_Form, "ShowButton").PerformClick(), "bgWorkerHyoji"))
    End Sub

    Private Shared Function GridRow(ByVal PI_Form As OpeningStockForm, ByVal PI_HinCd As String) As Integer
        Dim sh As SheetView = Ctl(Of FpSpread)(PI_Form, "spdMaster").ActiveSheet
        ' Single requires exactly one grid row per product code.
        Return Enumerable.Range(0, sh.RowCount).Single(Function(r) sh.Cells(r, OpeningStockForm.enmCol.HinCd).Text.Trim = PI_HinCd)
    End Function

    <Fact>
    Public Sub Show_ThenF5_RewritesTheOpeningStockOfTheEditedProduct()
        ' Only ZTH02 gets an opening row (quantity 15, amount 3000); ZTH03 has none and should
        ' show 0.
        Sql("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, LOT_RENBAN, LOT_NO, DEN_YMD, INOUT_YMD, DEN_BNR_CD, DATA_NO, DENKU_CD, SUR, JUR, ZEIOFF, CNTER) " &
            "VALUES (@kai, 'ZTW02', 'ZTH02', 0, '', '20260401', '20260401', '', 0, '', 15, 0, 3000, 0)")
        Using f As New OpeningStockForm()
            f.Show()
            Application.DoEvents()
            Show(f)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Dim row As Integer = GridRow(f, "ZTH02")
            Assert.Equal(15D, CDec(sh.Cells(row, OpeningStockForm.enmCol.StKaznSur).Value))
            Assert.Equal(3000D, CDec(sh.Cells(row, OpeningStockForm.enmCol.StKaznKinNuki).Value))
            Assert.Equal(0D, CDec(sh.Cells(GridRow(f, "ZTH03"), OpeningStockForm.enmCol.StKaznSur).Value))
            ' ZTH09 has ZAIKO_YOUHI 0 and must not be listed.
            Assert.DoesNotContain("ZTH09", Enumerable.Range(0, sh.RowCount).Select(Function(r) sh.Cells(r, OpeningStockForm.enmCol.HinCd).Text.Trim))
            '商品 ZTH03 の数量に 7 を入れて登録
            Invoke(f, "ShowEditor", GridRow(f, "ZTH03"), CInt(OpeningStockForm.enmCol.StKaznSur))
            ' m_curEditor holds the editor that ShowEditor opened; the value is set on it and
            ' Modified is set too, as a typed edit would leave it.
            Dim ed = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Ctl_GcColorNum)
            ed.Value = 7D
            ed.Modified = True
            Invoke(f, "HideEditor", True)              'セルを離れる
            ' An enabled F5 shows the edit was taken into the grid.
            Assert.True(f.btnF5.Enabled)
            ' The wait follows bgWorkerKousin, so the database reads below happen after the write.
            Assert.Empty(Run(f, Sub() f.btnF5.PerformClick(), "bgWorkerKousin"))
        End Using
        Dim st As Dictionary(Of String, Decimal()) = Stock()
        ' ZTH02 keeps 15 and 3000, so only the edited product is rewritten; ZTH03 now has quantity
        ' 7.
        Assert.Equal(New Decimal() {15D, 3000D}, st("ZTH02"))
        Assert.Equal(7D, st("ZTH03")(0))
    End Sub

    <Fact>
    Public Sub F6_DiscardsTheEditsWithoutWriting()
        Using f As New OpeningStockForm()
            f.Show()
            Application.DoEvents()
            Show(f)
            Invoke(f, "ShowEditor", GridRow(f, "ZTH03"), CInt(OpeningStockForm.enmCol.StKaznSur))
            Dim ed = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Ctl_GcColorNum)
            ed.Value = 7D
            ed.Modified = True
            Invoke(f, "HideEditor", True)
            Assert.True(f.btnF5.Enabled)
            '「表示内容を破棄してよろしいですか？」に「はい」
            Dim msgs As New List(Of String)
            Dim handled As New HashSet(Of Form)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                            handled.Add(frm)
                            ' Here every box is expected to carry msgbox_text, since only the
                            ' confirmation should appear.
                            msgs.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
                            Dim box As Form = frm
                            ' Setting DialogResult on a modal form closes it with that result,
                            ' which answers Yes to the discard prompt.
                            frm.BeginInvoke(New Action(Sub() box.DialogResult = DialogResult.Yes))
                        Next
                    End Sub
                t.Start()
                f.btnF6.PerformClick()
            End Using
            Assert.Equal(New String() {"表示内容を破棄してよろしいですか？"}, msgs.ToArray)
            ' The grid is emptied and F5 disabled, leaving nothing to register.
            Assert.Equal(0, Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet.RowCount)
            Assert.False(f.btnF5.Enabled)
        End Using
        ' No opening row exists, so the edit to ZTH03 was never written.
        Assert.Empty(Stock())
    End Sub

    ''' <summary>PI_Lines を Shift-JIS のファイルに書き、インポート（F7）の画面でそれを実行して、出たメッセージの文言を返す</summary>
    Private Function Import(ByVal PI_Lines As String()) As List(Of String)
        Dim file As String = Path.Combine(m_dir, "zaiko.txt")
        ' The file is written in Shift-JIS to match the encoding the F7 import reads.
        IO.File.WriteAllLines(file, PI_Lines, Encoding.GetEncoding("shift_jis"))
        Using f As New OpeningStockForm()
            f.Show()
            Application.DoEvents()
            ' No worker name is given: F7 opens its dialog modally, so the click returns only once
            ' that dialog and its boxes are closed.
            Return Run(f, Sub() f.btnF7.PerformClick(), Nothing,
                       Sub(dlg)
                           Ctl(Of Control)(dlg, "txtFilePath").Text = file
                           ' The lines written above are data from the first line on, and chkFrom2
                           ' is cleared for that file.
                           Ctl(Of CheckBox)(dlg, "chkFrom2").Checked = False
                           Ctl(Of Button)(dlg, "btnOK").PerformClick()
                           ' If OK leaves the dialog open, it is closed so the F7 click can
                           ' return.
                           If dlg.Visible Then dlg.Close()
                       End Sub)
        End Using
    End Function

    <Fact>
    Public Sub F7_ImportsTheOpeningStockFromATabSeparatedFile()
        ' Columns are warehouse, product, quantity, 0 and amount; Stock should then read quantity
        ' 12 with amount 2400, and 5 with 1500.
        Dim msgs As List(Of String) = Import({"ZTW02" & vbTab & "ZTH02" & vbTab & "12" & vbTab & "0" & vbTab & "2400",
                                              "ZTW02" & vbTab & "ZTH03" & vbTab & "5" & vbTab & "0" & vbTab & "1500"})
        Assert.Equal(New String() {"2行　インポートしました"}, msgs.ToArray)
        Dim st As Dictionary(Of String, Decimal()) = Stock()
        Assert.Equal(New Decimal() {12D, 2400D}, st("ZTH02"))
        Assert.Equal(New Decimal() {5D, 1500D}, st("ZTH03"))
    End Sub

    <Fact>
    Public Sub F7_WithAProductNotKeptInStock_IsRefusedAndWritesNothing()
        Dim msgs As List(Of String) = Import({"ZTW02" & vbTab & "ZTH02" & vbTab & "12" & vbTab & "0" & vbTab & "2400",
                                              "ZTW02" & vbTab & "ZTH09" & vbTab & "5" & vbTab & "0" & vbTab & "1500"})
        Assert.Equal(New String() {"2行目 商品コード[ZTH09]は登録されていません"}, msgs.ToArray)
        Assert.Empty(Stock())
    End Sub

    ''' <summary>商品マスタと倉庫マスタを1つのデータセットに読むと、倉庫は倉庫マスタの表（M50_SOUKO）に入り、商品の表に混じらないこと</summary>
    <Fact>
    Public Sub ReadProductsAndWarehousesIntoOneDataSet_KeepsWarehousesInTheirOwnTable()
        ' StockDataAccess is reached by name through reflection, and its methods are invoked as
        ' shared members.
        Dim t As Type = GetType(OpeningStockForm).Assembly.GetType("MiteRio.StockDataAccess")
        ' The same argument array goes to both calls, so the product read and the warehouse read
        ' fill one DataSet.
        Dim args() As Object = {New DataSet, ""}
        Assert.Equal(0, CInt(t.GetMethod("Read_M52_HIN").Invoke(Nothing, args)))
        Assert.Equal(0, CInt(t.GetMethod("Read_M50_SOUKO").Invoke(Nothing, args)))
        Dim ds As DataSet = CType(args(0), DataSet)
        Assert.Contains("ZTW02", ds.Tables("M50_SOUKO").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("SOUKO_CD")).Trim))
        ' A warehouse row placed in the product table would have no HIN_CD, so finding none shows
        ' the two reads stay separate.
        Assert.Empty(ds.Tables("M52_HIN").Select("HIN_CD IS NULL"))
    End Sub

End Class
