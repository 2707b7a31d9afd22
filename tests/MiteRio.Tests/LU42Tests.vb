' Tests the total summary screen in three areas: exporting customer totals to a book, refusing a
' grouping whose second key is set without the first, and saving report definitions under a name.
' The constructor first records the current JokenMaxNo setting, then inserts two customers and
' three sales slips. Cleanup deletes every saved definition whose name starts with ZT, restores or
' deletes JokenMaxNo, and removes the data. Open shows the form and fills in one standard set of
' conditions. Run clicks inside a timer that records and closes messages and answers save dialogs.
' Saved reads back the definition named ZT合計 from C15_UNYO.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 131 合計集計表（LU42）：売上を得意先で集計し、選んだ項目（純売上額・売上数量）をエクセル（F10）でひな形
''' FkHb_ListFmtLU42_合計集計表.xlsx の合計表に得意先ごとの行と合計行として書くこと。集計項目を上から選ばない指定は断ること。
''' 帳票種類の追加は設定を帳票種類名と共に運用設定（C15_UNYO）に保存し、同じ名前の追加は断ること。
''' 画面は Main と同じく New TotalSummaryForm で作って表示する（表示が要る：xvfb-run）。保存先のダイアログは示されたファイル名で「保存」する。
''' 会社 0001 に得意先 ZTA42・ZTB42 と 2098 年 11 月の売上（ZTA42 に 2 件 12,000・8,000、ZTB42 に 1 件 5,000）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class LU42Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private m_maxNo As Object                 '帳票種類の最新の管理番号（C15_UNYO の JokenMaxNo、無ければ DBNull）。Cleanup で戻す

    Public Sub New()
        MyBase.New("LU42", C_KAI, "ZT42", "ZTPC42", "合計集計表")
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(LU42Tests).Assembly.Location)
        ' The value is read before any test action so Cleanup can put it back. A missing row is
        ' stored as DBNull.
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY = 'JokenMaxNo'", ds, "T", New SqlParameter("@kai", C_KAI))
        m_maxNo = If(ds.Tables("T").Rows.Count = 0, CObj(DBNull.Value), ds.Tables("T").Rows(0)("UNYO_VAL"))
        For Each cd As String In New String() {"ZTA42", "ZTB42"}
            ' Each name is 名 plus the code, which is the text the book shows in its customer-name
            ' column.
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, CNTER) VALUES (@kai, @cd, @cd, @nm, @cd, 1, 0)",
                New SqlParameter("@cd", cd), New SqlParameter("@nm", "名" & cd))
        Next
        ' Each array holds DATA_NO, customer, slip date, amount and quantity. ZTA42 has 12,000
        ' with quantity 3 and 8,000 with quantity 2, and ZTB42 has 5,000 with quantity 1.
        For Each u As Object() In New Object()() {New Object() {994201, "ZTA42", "20981105", 12000D, 3D}, New Object() {994202, "ZTA42", "20981115", 8000D, 2D},
                                                  New Object() {994203, "ZTB42", "20981120", 5000D, 1D}}
            Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, KEIJO_FL, JIGYOU_CD, MON_SIMYMD, CNTER) VALUES (@kai, @no, @ymd, @no, @cd, @cd, 1, '0001', '20981199', 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@cd", u(1)), New SqlParameter("@ymd", u(2)))
            Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_CD, KIN, ZEIOFF, GEN_ZEIOFF, SUR, CNTER) VALUES (@kai, @no, 1, 1, '510', 'ZTH42', @kin, @kin, 0, @sur, 0)",
                New SqlParameter("@no", u(0)), New SqlParameter("@kin", u(3)), New SqlParameter("@sur", u(4)))
        Next
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray)))
    End Sub

    Protected Overrides Sub Cleanup()
        'このテストが保存した帳票種類（名前が ZT で始まる）の設定をすべて消し、管理番号を戻す
        FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND LEFT(UNYO_KEY, 6) IN " &
                             "(SELECT LEFT(UNYO_KEY, 6) FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY LIKE '%JokenNm' AND UNYO_VAL LIKE 'ZT%')",
                             0, New SqlParameter("@kai", C_KAI))
        ' Nothing means the value was never read, so JokenMaxNo is left untouched. DBNull means no
        ' row existed, so any row the tests created is deleted. Any other value is written back.
        If m_maxNo IsNot Nothing Then
            If IsDBNull(m_maxNo) Then
                FK01.gcnnMain.RunSql("DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY = 'JokenMaxNo'", 0, New SqlParameter("@kai", C_KAI))
            Else
                FK01.gcnnMain.RunSql("UPDATE C15_UNYO SET UNYO_VAL = @v WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY = 'JokenMaxNo'", 0,
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@v", m_maxNo))
            End If
        End If
        ' Body lines are deleted before headers, then customers and the log rows.
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO BETWEEN 994201 AND 994203",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO BETWEEN 994201 AND 994203",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZTA42', 'ZTB42')",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>PI_Action の間に開いたメッセージの文言を集めて閉じ、保存先のダイアログは示されたファイル名のまま「保存」する</summary>
    Private Shared Function Run(ByVal PI_Form As Form, ByVal PI_Action As Action) As List(Of String)
        Dim msgs As New List(Of String)
        ' Windows already handled are skipped on later ticks, while their posted click or close is
        ' still pending.
        Dim handled As New HashSet(Of Form)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm Is PI_Form OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse handled.Contains(frm) Then Continue For
                        handled.Add(frm)
                        Dim box As Form = frm
                        ' A window that lacks the msgbox_text field but has a Save button is
                        ' treated as the save dialog. Its click is posted and nothing is recorded
                        ' for it. Every other window is recorded by its msgbox_text or its title,
                        ' then closed.
                        Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        Dim save As Button = frm.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Save")
                        If fi Is Nothing AndAlso save IsNot Nothing Then
                            frm.BeginInvoke(New Action(AddressOf save.PerformClick))
                            Continue For
                        End If
                        msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                        frm.BeginInvoke(New Action(AddressOf frm.Close))
                    Next
                End Sub
            t.Start()
            ' PI_Action runs on the UI thread, and ticks are served by the message loops that open
            ' while it blocks.
            PI_Action()
        End Using
        Return msgs
    End Function

    ''' <summary>画面を出し、売上・合計集計表形式・集計項目 1 は得意先（既定）で、2098 年 11 月・得意先 ZTA42～ZTB42、純売上額と売上数量を選ぶ</summary>
    Private Function Open() As TotalSummaryForm
        ' The caller owns the returned form and disposes it with Using.
        Dim f As New TotalSummaryForm()
        f.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdFr").Text = "20981101"
        Ctl(Of Ctl_GcColorDate)(f, "txtDenYmdTo").Text = "20981130"
        Ctl(Of Control)(f, "txtTokskCdFr").Text = "ZTA42"
        Ctl(Of Control)(f, "txtTokskCdTo").Text = "ZTB42"
        ' The output folder is the test folder. The F10 test reads the book back as ZT合計.xlsx, the
        ' same text as the report name entered below.
        Ctl(Of Control)(f, "DirectoryNameText").Text = m_dir
        Ctl(Of Control)(f, "txtJokenNm").Text = "ZT合計"
        Ctl(Of CheckBox)(f, "TotalCheck1").Checked = True
        Dim lst As CheckedListBox = Ctl(Of CheckedListBox)(f, "lstOutputItem")
        For Each item As String In New String() {"純売上額", "売上数量"}
            lst.SelectedIndex = lst.Items.IndexOf(item)      '画面でクリックしたときと同じく、選んでからチェック
            lst.SetItemChecked(lst.SelectedIndex, True)
        Next
        ' The checked items must appear in lstSelectItem in the order they were checked. Otherwise
        ' Open fails before any test action runs.
        Assert.Equal(New String() {"純売上額", "売上数量"}, Ctl(Of ListBox)(f, "lstSelectItem").Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray)
        Return f
    End Function

    <Fact>
    Public Sub F10_WritesTheCustomerTotalsIntoTheBook()
        ' Run's messages are not asserted here, so the checks rest on the book's contents.
        Using f As TotalSummaryForm = Open()
            '保存のあと開くブックは xdg-open に渡る
            Run(f, Sub() f.btnF10.PerformClick())
        End Using
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "ZT合計.xlsx")))
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets(1)
            ' Reads every cell of the used range as one bar-joined line per row, so an empty
            ' column A shows up as a leading bar.
            Dim rows As List(Of String) = Enumerable.Range(1, ws.Dimension.End.Row).Select(Function(r) String.Join("|", Enumerable.Range(1, ws.Dimension.End.Column).Select(Function(c) ws.Cells(r, c).Text.Trim))).ToList()
            Assert.Contains(rows, Function(r) r.Contains("伝票日付：2098年11月01日～2098年11月30日"))
            ' The last four rows are the header, one row per customer and the total. ZTA42 has
            ' 12,000 + 8,000 = 20,000 with quantity 3 + 2 = 5, ZTB42 has 5,000 and 1, and the
            ' total is 25,000 and 6.
            Assert.Equal(New String() {"|得意先名１|純売上額|売上数量", "|名ZTA42|20,000|5", "|名ZTB42|5,000|1", "||25,000|6"}, rows.Skip(rows.Count - 4).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub F10_WithTheSecondKeyButNotTheFirst_IsRefused()
        Using f As TotalSummaryForm = Open()
            ' The first key is at index 0 and the second at index 2, so the second is set while
            ' the first is not. F10 must refuse this with one message.
            Ctl(Of Ctl_GcColorCombo)(f, "AggregateCombo1").SelectedIndex = 0
            Ctl(Of Ctl_GcColorCombo)(f, "AggregateCombo2").SelectedIndex = 2
            Assert.Equal(New String() {"集計項目は上から選択してください"}, Run(f, Sub() f.btnF10.PerformClick()).ToArray)
        End Using
        ' The refusal comes before any book is written.
        Assert.False(File.Exists(Path.Combine(m_dir, "ZT合計.xlsx")))
    End Sub

    ''' <summary>帳票種類「ZT合計」の保存した設定（キーの管理番号を除いた名前 → 値）</summary>
    Private Shared Function Saved() As Dictionary(Of String, String)
        ' Finds the six-character key prefix of the definition named ZT合計 and returns every key
        ' with that prefix, prefix removed, so callers look up JokenNm, TaisyoDen and the like.
        ' ToDictionary throws if two definitions share the name, because their shortened keys
        ' would collide.
        Dim ds As New DataSet
        Assert.True(CInt(FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND LEFT(UNYO_KEY, 6) IN " &
                                                      "(SELECT LEFT(UNYO_KEY, 6) FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY LIKE '%JokenNm' AND UNYO_VAL = 'ZT合計')",
                                                      ds, "T", New SqlParameter("@kai", C_KAI))) >= 0)     '0 件は 15
        Return ds.Tables("T").Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("UNYO_KEY")).Substring(6), Function(r) CStr(r("UNYO_VAL")).Trim)
    End Function

    <Fact>
    Public Sub Add_SavesTheReportDefinition()
        Using f As TotalSummaryForm = Open()
            ' An add that raises no message disables Add and enables Update on the same form.
            Assert.Empty(Run(f, Sub() Ctl(Of Button)(f, "btnJokenAdd").PerformClick()))
            Assert.False(Ctl(Of Button)(f, "btnJokenAdd").Enabled)
            Assert.True(Ctl(Of Button)(f, "btnJokenUpd").Enabled)
        End Using
        Dim st As Dictionary(Of String, String) = Saved()
        Assert.Equal("ZT合計", st("JokenNm"))
        Assert.Equal("0", st("TaisyoDen"))                 '売上
        Assert.Equal("1", st("Syukei0"))                   '得意先
        Assert.Equal("1", st("GokeiOn0"))
        ' OutputItem is the checked items, each preceded by a comma.
        Assert.Equal(",純売上額,売上数量", st("OutputItem"))
    End Sub

    <Fact>
    Public Sub Add_WithANameAlreadySaved_IsRefused()
        Using f As TotalSummaryForm = Open()
            Assert.Empty(Run(f, Sub() Ctl(Of Button)(f, "btnJokenAdd").PerformClick()))
        End Using
        ' Number of keys in the first definition, to compare after the refused add.
        Dim before As Integer = Saved().Count
        Using f As TotalSummaryForm = Open()
            ' The second Open enters the same name, so Add must refuse it with this single
            ' message.
            Assert.Equal(New String() {"既に同じ帳票種類名が登録されています。帳票種類名を変更してください"}, Run(f, Sub() Ctl(Of Button)(f, "btnJokenAdd").PerformClick()).ToArray)
        End Using
        Dim ds As New DataSet
        ' Exactly one JokenNm row may carry the name, which shows that the refused add saved no
        ' second definition.
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'LU42' AND UNYO_KEY LIKE '%JokenNm' AND UNYO_VAL = 'ZT合計'", ds, "T", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("T").Rows.Count)
        Assert.Equal(before, Saved().Count)
    End Sub

End Class
