' Tests for the customer-specific product price program FRM_M54_001 and its output dialog
' FRM_M54_002. The constructor does two things: it puts the price, customer and tax classes into
' the Friend module through reflection, and it seeds customer ZT54C, products ZT54A/ZT54B and one
' ZT54A price row. xUnit builds a new instance for each test, so every test starts from that seed.
' Kakutei enters ZT54C and confirms it, which loads the customer's prices into spdMeisai. EditCell
' drives the cell editor, and WaitIdle waits for the display and update workers. Prices reads the
' stored rows back as rate/price-excluding-tax/price-including-tax text for the asserts.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 015 得意先別商品単価登録（M54）：得意先を入れて単価入力へ進むとその得意先の単価が一覧に出て、商品を足して売上単価（抜）を入れると
''' 課税売上の税率で（込）が付き、削除のチェックとともに更新（F5）で M54_TOKSK_HIN_TNK に書かれること。掛率の一括設定が一覧の全行の掛率を
''' 得意先掛率にして、更新で書かれること。出力（F10 の FRM_M54_002）のテキストはその得意先の単価をファイルに書くこと。画面は Main と同じく（得意先・課税のクラスを作って）New FRM_M54_001 で作って表示し、
''' セルのエディタで入力して F5 の処理を呼ぶ（表示が要る：xvfb-run）。会社 0001 の得意先 ZT54C と商品 ZT54A・ZT54B（課税売上 10%）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class M54Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("M54", C_KAI)
        'Main が作るクラス（モジュールは Friend）
        Dim main As Type = GetType(FRM_M54_001).Assembly.GetType("MiteRio.MDL_M54_Main")
        main.GetField("m_clsTokTnk").SetValue(Nothing, New CLS_M54_TokskTnk(FK01.gcnnMain))
        main.GetField("m_clsToksk").SetValue(Nothing, New CLS_M32_Toksk(FK01.gcnnMain))
        main.GetField("m_clsKazei").SetValue(Nothing, New CLS_M01_Kazei(FK01.gcnnMain))
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, TUKA_CD, TAX_PROC_FL, OYA_FL, SIYO_KBN, CNTER, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZT54C', 'ZT54C', 'Ｚ単価先', 'Ｚ単価先', 'JPY', 1, 1, 1, 0, GETDATE(), GETDATE())")
        For Each hin As String In New String() {"ZT54A", "ZT54B"}
            ' Both products use sales tax code A2, under which 1000 excluding tax becomes 1100
            ' including tax in the first test. The code is joined into the SQL from the fixed
            ' two-item list.
            Sql("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, KAZEI_URICD, KAZEI_SIRCD, SIYO_KBN, HGEN_TNK_NUKI, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, '" & hin & "', '" & hin & "', '" & hin & "', '個', 'A2', 'Q2', 1, 300, 'JPY', GETDATE(), GETDATE())")
        Next
        ' The seeded price for ZT54A is 500 excluding tax and 550 including tax at rate 0. The
        ' tests expect it on row 0.
        Sql("INSERT INTO M54_TOKSK_HIN_TNK (KAISYA_CD, TOKSK_CD, HIN_CD, TANKA_FL, KAKE_RATE, URI_TNK_NUKI, URI_TNK_KOMI, CNTER, INPMAN, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZT54C', 'ZT54A', 'P', 0, 500, 550, 0, '9999', GETDATE(), GETDATE())")
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        ' Each seed statement must return 0, or the constructor fails before the test body runs.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Prices are deleted before the products and the customer they refer to.
        For Each s As String In New String() {"DELETE FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT54C'",
                                              "DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD IN ('ZT54A', 'ZT54B')",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT54C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            ' The loop exits once neither worker is busy and the form is enabled again, or after
            ' 20 s without failing.
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 20
    End Sub

    ''' <summary>セル（PI_Row, PI_Col）でエディタを開いて値を入れ、セルへ反映する（画面で入力して確定するのと同じ処理）</summary>
    Private Shared Sub EditCell(ByVal f As Form, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
        Invoke(f, "ShowEditor", PI_Row, PI_Col)
        ' ShowEditor leaves the opened editor in the private field m_curEditor, so it must be
        ' called first.
        Dim ed As Control = CType(f.GetType().GetField("m_curEditor", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), Control)
        ' The numeric editor takes its value as a decimal. Other editors take text, so 1000D is
        ' set as a number while product codes are set as text.
        If TypeOf ed Is Ctl_GcColorNum Then
            DirectCast(ed, Ctl_GcColorNum).Value = CDec(PI_Value)
        Else
            ed.Text = CStr(PI_Value)
        End If
        ' CellUpdateFromEditor copies the editor value into the cell and runs the dependent
        ' updates, such as the price including tax.
        Invoke(f, "CellUpdateFromEditor")
        Application.DoEvents()
    End Sub

    ''' <summary>得意先 ZT54C を入れて単価入力へ進み、出たメッセージを返す</summary>
    Private Shared Function Kakutei(ByVal f As FRM_M54_001) As List(Of String)
        f.Show()
        ' Loading after Show may use the workers, so the test waits before touching the code box.
        WaitIdle(f)
        Dim cd As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd")
        cd.Text = "ZT54C"
        ' Validated loads the customer before the button is clicked, which the button needs to
        ' proceed.
        Invoke(f, "txtTokskCd_Validated", cd, EventArgs.Empty)
        Return WithMessages(f, Sub() Ctl(Of Button)(f, "btnKakutei").PerformClick(), Sub(t) WaitIdle(f))
    End Function

    Private Shared Function Prices() As Dictionary(Of String, String)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT HIN_CD, KAKE_RATE, URI_TNK_NUKI, URI_TNK_KOMI FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT54C'", ds, "M54", New SqlParameter("@kai", C_KAI))
        ' Decimals are formatted with 0.## so that 80 gives "80" and 1000 gives "1000".
        ' ToDictionary throws if a product appears twice.
        Return ds.Tables("M54").Rows.Cast(Of DataRow).ToDictionary(Function(r) r("HIN_CD").ToString.Trim,
            Function(r) CDec(r("KAKE_RATE")).ToString("0.##") & "/" & CDec(r("URI_TNK_NUKI")).ToString("0.##") & "/" & CDec(r("URI_TNK_KOMI")).ToString("0.##"))
    End Function

    <Fact>
    Public Sub F5_WritesTheAddedPriceWithTaxAndDeletesTheTickedOne()
        Using f As New FRM_M54_001()
            Assert.Empty(Kakutei(f))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' Row 0 is the seeded ZT54A price.
            Assert.Equal("ZT54A", sh.Cells(0, FRM_M54_001.enmCol.HinCd).Text)
            Assert.Equal(500D, CDec(sh.Cells(0, FRM_M54_001.enmCol.UriTnkNuki).Value))
            '削除のチェック（一覧のチェックボックスを押したときの処理）
            sh.Cells(0, FRM_M54_001.enmCol.DelBtn).Value = True
            ' Setting the cell value does not run the click handler, so the handler is called with
            ' row 0 and the delete column, as a click would call it.
            Invoke(f, "spdMeisai_ButtonClicked", Ctl(Of FpSpread)(f, "spdMeisai"), New EditorNotifyEventArgs(Nothing, Nothing, 0, FRM_M54_001.enmCol.DelBtn))
            ' The last row is the blank entry row, where the new product is entered.
            Dim r As Integer = sh.RowCount - 1
            EditCell(f, r, FRM_M54_001.enmCol.HinCd, "ZT54B")
            EditCell(f, r, FRM_M54_001.enmCol.UriTnkNuki, 1000D)
            ' 1000 × 1.10 = 1100.
            Assert.Equal(1100D, CDec(sh.Cells(r, FRM_M54_001.enmCol.UriTnkKomi).Value))    '課税売上 A2（10%）の込み単価
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        Dim rows As Dictionary(Of String, String) = Prices()
        ' One row remains: ZT54A was deleted by its tick, and ZT54B was added with rate 0, 1000
        ' and 1100.
        Assert.Equal(1, rows.Count)
        Assert.Equal("0/1000/1100", rows("ZT54B"))
    End Sub

    <Fact>
    Public Sub F10_TextOutput_WritesTheCustomersPrices()
        Dim file As String = Path.Combine(m_dir, "単価.txt")
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(M54Tests).Assembly.Location)   'テンプレート FkHb_ListFmtMst.xlsm のある bin/
        Dim msgs As New List(Of String)
        Using f As New FRM_M54_001()
            Assert.Empty(Kakutei(f))
            ' The stopwatch drives the 10 s cutoff checked in the timer.
            Dim sw As Stopwatch = Stopwatch.StartNew()
            '出力設定（FRM_M54_002）でテキスト、出力項目（MasterOutputForm）で全項目・ファイル名を入れて出力し、メッセージのあと出力設定を閉じる
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' A Tag marks a form as already handled, so each dialog is acted on
                            ' only once across timer ticks.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            Dim box As Form = frm
                            If TypeOf frm Is FRM_M54_002 Then
                                ' The text button is pressed only while no message has arrived
                                ' yet, so a dialog shown again after the message is left for the
                                ' close step below.
                                If msgs.Count = 0 Then
                                    box.Tag = "done"
                                    ' Clicks go through BeginInvoke so that they run after this
                                    ' tick handler returns, inside the dialog's own modal loop.
                                    box.BeginInvoke(New Action(Sub() Ctl(Of Button)(box, "btnText").PerformClick()))
                                End If
                            ElseIf TypeOf frm Is MasterOutputForm Then
                                box.Tag = "done"
                                ' In the item dialog the test selects every item, sets the output
                                ' file name and then outputs.
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Ctl(Of Button)(box, "btnAllSelect").PerformClick()
                                        Ctl(Of Control)(box, "txtFileNm").Text = file
                                        Ctl(Of Button)(box, "btnOutput").PerformClick()
                                    End Sub))
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                                box.Tag = "done"
                                box.BeginInvoke(New Action(AddressOf box.Close))
                            End If
                        Next
                        ' The output dialog is closed once a message has been recorded, or after
                        ' 10 s if none arrives, so that SubF10Syori can return.
                        If msgs.Count > 0 OrElse sw.Elapsed.TotalSeconds > 10 Then     '出力が終わらなければ 10 秒で閉じる
                            For Each frm As Form In Application.OpenForms.OfType(Of FRM_M54_002).Where(Function(x) x.Visible).ToList()
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            Next
                        End If
                    End Sub
                t.Start()
                ' SubF10Syori blocks while the output dialog is modal, and the timer ticks drive
                ' it until it closes.
                Invoke(f, "SubF10Syori")
            End Using
        End Using
        ' Exactly one message is expected.
        Assert.Equal({"出力しました"}, msgs.ToArray)
        ' Only lines containing ZT54 are kept, so other lines in the file do not count.
        Dim lines As String() = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("shift_jis")).Where(Function(l) l.Contains("ZT54")).ToArray
        Assert.Equal(1, lines.Length)
        ' The first four tab-separated fields are the customer code, the customer name and the
        ' product code twice.
        Assert.Equal({"ZT54C", "Ｚ単価先", "ZT54A", "ZT54A"}, lines(0).Split(ChrW(9)).Take(4).ToArray)
        ' Skipping 8 fields must leave exactly two: 500 and 550 from the seed, written with two
        ' decimals.
        Assert.Equal({"500.00", "550.00"}, lines(0).Split(ChrW(9)).Skip(8).ToArray)      '売上単価（抜）・（込）
    End Sub

    <Fact>
    Public Sub SetAllRate_SetsTheCustomersRateOnEveryRow()
        Using f As New FRM_M54_001()
            Assert.Empty(Kakutei(f))
            Ctl(Of Ctl_GcColorNum)(f, "txtTokskRate").Value = 80D
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMeisai").ActiveSheet
            ' btnSetAllRate is clicked through Answer with the form and an empty string.
            Answer(New Form() {f}, "", Sub() Ctl(Of Button)(f, "btnSetAllRate").PerformClick())
            ' Row 0 now carries the customer rate of 80 in the rate column.
            Assert.Equal(80D, CDec(sh.Cells(0, FRM_M54_001.enmCol.KakeRate).Value))
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubF5Syori"), Sub(t) WaitIdle(f)))
        End Using
        ' Only the rate part of the stored ZT54A row is checked, as the 80 before the first slash.
        Assert.StartsWith("80/", Prices()("ZT54A"))
    End Sub

End Class
