' Opens the sales reference form SalesReferenceForm on sales slips that AddSlip inserts straight
' into the sales or sales-log tables, and checks what the form shows. Open puts the data number
' into FK01.gstrAddParam before building the form, shows it, and runs a per-test check while the
' form is still open. The F6 tests and the menu test type a slip number into txtDenNo to load that
' slip's history. The history tests build versions by giving each inserted header and its details
' the same MNT_YMD. Cleanup deletes the fixed data numbers and the customer, and puts the start-up
' parameters back.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 099 売上参照（D11S）：起動引数のデータNoの売上伝票をヘッダ・明細・合計で出し、メモ ボタンがその伝票のメモを出すこと。
''' 売上データが消されて削除の履歴（DR11_URI_HD_LOG）だけが残る伝票は、履歴の内容と削除の表示を出すこと。どちらにも無いデータNoは断ること。取消（F6）して別の伝票Noを入れると、その伝票の更新履歴を最新の版で出し、|< で最初の版に移ること。
''' メニューの売上履歴（FkHb_DR11、データNo なし）から開くと伝票No の入力を待ち、入れた伝票の更新履歴を同じく出すこと。
''' 画面は Main と同じく起動引数（呼出し元・データNo）を入れて New SalesReferenceForm で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に得意先 ZD11S と売上（データNo 990111、2明細）、削除の履歴（データNo 990112）を入れ、後で消す。
''' </summary>
<Collection("FK01")>
Public Class D11STests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Captured when the test class is constructed, because Open and the menu test overwrite this
    ''' global. Cleanup restores it.
    ''' </summary>
    Private ReadOnly m_param As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("D11S", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        ' Rows are deleted by the fixed data numbers 990111 to 990113, since no customer-prefixed
        ' subquery is used here.
        For Each tbl As String In New String() {"D12_URI_BD", "D11_URI_HD", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN (990111, 990112, 990113)", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZD11S'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Restored only when a value was captured, so a Nothing captured at start is not written
        ' back.
        If m_param IsNot Nothing Then FK01.gstrAddParam = m_param
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        ' Every statement must return 0, so a failed insert stops the test before the form opens.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    ''' <summary>得意先 ZD11S と、PI_Hd / PI_Bd（売上または売上履歴）にデータNo PI_No の伝票（伝票毎外税、明細 2 行：10,000 と 5,000、税 1,500。履歴の明細は更新日時でヘッダに結ぶ）</summary>
    Private Shared Sub AddSlip(ByVal PI_Hd As String, ByVal PI_Bd As String, ByVal PI_No As Integer, ByVal PI_LogCols As String, ByVal PI_LogVals As String,
                               Optional ByVal PI_Mnt As String = "2026-12-01 10:00:00", Optional ByVal PI_Lines As Integer = 2, Optional ByVal PI_Customer As Boolean = True)
        ' Callers that insert several versions pass False after the first call, because the
        ' customer row already exists by then.
        If PI_Customer Then
            Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, OYA_FL, TUKA_CD, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, 'ZD11S', 'ZD11S', N'参照得意先', N'参照', 0, 99, 1, 1, 'JPY', GETDATE(), GETDATE())")
        End If
        ' PI_LogCols and PI_LogVals add LOG_FL only for the log tables. The header's MNT_YMD is
        ' PI_Mnt, the same value its details get.
        Sql("INSERT INTO " & PI_Hd & " (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, HAIT_YMD, SIME_YMD, TOKSK_CD, TOKSK_NM1, TAX_PROC_FL, GENKAKE_FL, KEIJO_FL, TAN_CD, TUKA_CD, RATE, MEMO, CNTER, TRK_YMD, MNT_YMD" & PI_LogCols & ")" &
            " VALUES (@kai, " & PI_No & ", " & PI_No & ", '20261201', '20261201', '20261299', 'ZD11S', N'参照得意先', 1, 1, 1, '9999', 'JPY', 1, N'検品後に発送', 0, GETDATE(), '" & PI_Mnt & "'" & PI_LogVals & ")")
        ' Take(PI_Lines) keeps the first line only for one-line versions. Example totals: two
        ' lines give 10000 + 5000 + tax 1500 = 16500, and one line gives 10000 + 1000 = 11000.
        For Each bd As String In {"1, 'ZH11A', 10, 1000, 10000, 1000", "2, 'ZH11B', 5, 1000, 5000, 500"}.Take(PI_Lines)
            ' MEI_SEQ is the first character of the line text, so this works only for single-digit
            ' line numbers. ZEIOFF is the fifth comma field, the amount itself, for example 10000.
            Sql("INSERT INTO " & PI_Bd & " (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, SUR, TANKA, KIN, ZEI, DENKU_CD, ZEIOFF, CNTER, TRK_YMD, MNT_YMD)" &
                " VALUES (@kai, " & PI_No & ", " & bd.Substring(0, 1) & ", " & bd & ", '510', " & bd.Split(","c)(4) & ", 0, GETDATE(), '" & PI_Mnt & "')")
        Next
    End Sub

    ''' <summary>データNo PI_DataNo を起動引数にして画面を表示し、PI_Check で見る。出たメッセージを返す</summary>
    Private Shared Function Open(ByVal PI_DataNo As Integer, ByVal PI_Check As Action(Of SalesReferenceForm)) As List(Of String)
        ' Three start-up arguments, with the data number as the third.
        FK01.gstrAddParam = New String() {"", "0", CStr(PI_DataNo)}
        Using f As New SalesReferenceForm()
            ' Messages are gathered only while the form is shown and loading, and the check runs
            ' afterwards.
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            PI_Check(f)
            Return msgs
        End Using
    End Function

    Private Shared Function GridTexts(ByVal f As Form) As List(Of String)
        Dim sh As SheetView = Ctl(Of FpSpread)(f, "SpreadGrid").ActiveSheet
        ' Flattens every cell's trimmed text, row by row, into one list, so tests can look for
        ' product codes anywhere in the grid.
        Return (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList
    End Function

    <Fact>
    Public Sub Open_ShowsTheSlipWithItsTotals_MemoButtonShowsTheMemo()
        AddSlip("D11_URI_HD", "D12_URI_BD", 990111, "", "")
        Dim memo As String = Nothing
        ' Empty and null messages are filtered out, and nothing else may remain after opening slip
        ' 990111.
        Assert.Empty(Open(990111,
            Sub(f)
                Assert.Equal({"ZD11S", "参照得意先"}, {Ctl(Of Label)(f, "lblTokskCd").Text, Ctl(Of Label)(f, "lblTokskNm1").Text})
                ' The expected sums come from the two inserted lines: 10000 + 5000 = 15000, tax
                ' 1000 + 500 = 1500, total 16500.
                Assert.Equal({"15,000", "1,500", "16,500"}, {Ctl(Of Label)(f, "lblInpKinSum").Text.Trim, Ctl(Of Label)(f, "lblZeiSum").Text.Trim, Ctl(Of Label)(f, "lblGokeiKin").Text.Trim})
                Dim cells As List(Of String) = GridTexts(f)
                Assert.Contains("ZH11A", cells)
                Assert.Contains("ZH11B", cells)
                ' A live slip shows no deletion notice.
                Assert.False(Ctl(Of Label)(f, "lblNotice").Visible)
                ' The timer is started before the click so its ticks can find the memo dialog once
                ' it is shown, read the label and close it. The Using block disposes the timer
                ' afterwards.
                Using t As New Timer With {.Interval = 200}
                    AddHandler t.Tick,
                        Sub()
                            For Each dlg As FRM_DR11_002 In Application.OpenForms.OfType(Of FRM_DR11_002).Where(Function(x) x.Visible).ToList()
                                memo = Ctl(Of Label)(dlg, "lblMemo").Text
                                ' Close is queued through BeginInvoke, so it runs after this tick
                                ' handler returns.
                                dlg.BeginInvoke(New Action(AddressOf dlg.Close))
                            Next
                        End Sub
                    t.Start()
                    Ctl(Of Button)(f, "btnMemo").PerformClick()
                End Using
            End Sub).Where(Function(m) Not String.IsNullOrEmpty(m)))
        ' The dialog must have shown the header's MEMO text inserted by AddSlip.
        Assert.Equal("検品後に発送", memo)
    End Sub

    <Fact>
    Public Sub Open_DeletedSlip_ShowsTheDeletionFromTheLog()
        ' Only log rows are inserted for 990112, so the form has to fall back to DR11_URI_HD_LOG.
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990112, ", LOG_FL", ", 4")
        Assert.Empty(Open(990112,
            Sub(f)
                Assert.Equal("ZD11S", Ctl(Of Label)(f, "lblTokskCd").Text)
                Assert.Equal("16,500", Ctl(Of Label)(f, "lblGokeiKin").Text.Trim)
                ' The notice label being visible is how the deletion shows on screen. The total
                ' 16500 comes from the log's two lines.
                Assert.True(Ctl(Of Label)(f, "lblNotice").Visible)
            End Sub).Where(Function(m) Not String.IsNullOrEmpty(m)))
    End Sub

    <Fact>
    Public Sub F6_AnotherSlipNo_ShowsItsHistory_FirstButtonShowsTheFirstVersion()
        AddSlip("D11_URI_HD", "D12_URI_BD", 990111, "", "")
        '990113：12/1 に 1 明細で登録（11,000）、12/2 に 2 明細に修正（16,500）した履歴と、修正後の売上データ
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990113, ", LOG_FL", ", 1", "2026-12-01 10:00:00", 1, False)
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990113, ", LOG_FL", ", 3", "2026-12-02 10:00:00", 2, False)
        AddSlip("D11_URI_HD", "D12_URI_BD", 990113, "", "", "2026-12-02 10:00:00", 2, False)
        Assert.Empty(Open(990111,
            Sub(f)
                Dim den As Control = Ctl(Of Control)(f, "txtDenNo")
                Assert.Empty(WithMessages(f,
                    Sub()
                        ' F6 clears the screen first, then the new slip number is entered and
                        ' confirmed with Enter.
                        Invoke(f, "SubF6Syori")
                        den.Text = "990113"
                        ' Modified is set through reflection because den is typed only as Control.
                        den.GetType().GetProperty("Modified").SetValue(den, True)
                        Invoke(f, "txtDenNo_KeyDown", den, New KeyEventArgs(Keys.Enter))
                    End Sub, Sub(t) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
                ' Two history versions exist, and the latest is shown first: position 2 of 2,
                ' total 16500.
                Assert.Equal({"2", "2", "16,500"}, {Ctl(Of Label)(f, "lblRirekiCnt").Text, Ctl(Of Label)(f, "lblRirekiPos").Text, Ctl(Of Label)(f, "lblGokeiKin").Text.Trim})
                Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
                Assert.Equal({"1", "11,000"}, {Ctl(Of Label)(f, "lblRirekiPos").Text, Ctl(Of Label)(f, "lblGokeiKin").Text.Trim})
                Assert.DoesNotContain("ZH11B", GridTexts(f))
            End Sub).Where(Function(m) Not String.IsNullOrEmpty(m)))
    End Sub

    <Fact>
    Public Sub F6_NormalSlipAfterATaxOnlySlip_ShowsTheProfitAgain()
        '990112：消費税だけの伝票（伝票No 999999999）、990113：普通の伝票とその履歴
        AddSlip("D11_URI_HD", "D12_URI_BD", 990112, "", "")
        ' DEN_NO 999999999 is the case this test needs: the form hides the profit label for it.
        Sql("UPDATE D11_URI_HD SET DEN_NO = 999999999 WHERE KAISYA_CD = @kai AND DATA_NO = 990112")
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990113, ", LOG_FL", ", 1", "2026-12-01 10:00:00", 2, False)
        AddSlip("D11_URI_HD", "D12_URI_BD", 990113, "", "", "2026-12-01 10:00:00", 2, False)
        Open(990112,
            Sub(f)
                Assert.False(Ctl(Of Label)(f, "lblArariGak").Visible)
                Dim den As Control = Ctl(Of Control)(f, "txtDenNo")
                ' Messages are not asserted here. Only the profit label's visibility before and
                ' after switching slips is checked.
                WithMessages(f,
                    Sub()
                        Invoke(f, "SubF6Syori")
                        den.Text = "990113"
                        den.GetType().GetProperty("Modified").SetValue(den, True)
                        Invoke(f, "txtDenNo_KeyDown", den, New KeyEventArgs(Keys.Enter))
                    End Sub, Sub(t) Application.DoEvents())
                ' After F6 and the normal slip 990113, the profit label must be visible again.
                Assert.True(Ctl(Of Label)(f, "lblArariGak").Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub FromTheMenu_DenNoEnter_ShowsTheHistory_FirstButtonShowsTheFirstVersion()
        '990113：12/1 に 1 明細で登録（11,000）、12/2 に 2 明細に修正（16,500）
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990113, ", LOG_FL", ", 1", "2026-12-01 10:00:00", 1)
        AddSlip("DR11_URI_HD_LOG", "DR12_URI_BD_LOG", 990113, ", LOG_FL", ", 3", "2026-12-02 10:00:00", 2, False)
        AddSlip("D11_URI_HD", "D12_URI_BD", 990113, "", "", "2026-12-02 10:00:00", 2, False)
        ' A one-element argument array carries no data number, so the form should open and wait
        ' for a slip number.
        FK01.gstrAddParam = New String() {""}      'メニュー（売上履歴、FkHb_DR11）からの起動：データNo なし
        Using f As New SalesReferenceForm()
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim den As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtDenNo")
            den.Text = "990113"
            ' Modified is set because the text was assigned in code, before KeyDown with Enter
            ' loads the history.
            den.Modified = True
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtDenNo_KeyDown", den, New KeyEventArgs(Keys.Enter)), Sub(t) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Assert.Equal({"2", "2", "16,500"}, {Ctl(Of Label)(f, "lblRirekiCnt").Text, Ctl(Of Label)(f, "lblRirekiPos").Text, Ctl(Of Label)(f, "lblGokeiKin").Text.Trim})
            Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
            ' Same history as the F6 test: moving to the first version gives position 1 and total
            ' 11000.
            Assert.Equal({"1", "11,000"}, {Ctl(Of Label)(f, "lblRirekiPos").Text, Ctl(Of Label)(f, "lblGokeiKin").Text.Trim})
        End Using
    End Sub

    <Fact>
    Public Sub Open_UnknownDataNo_IsRefused()
        ' Nothing is inserted for 990111 in this test. The check does nothing, and only the
        ' collected messages matter.
        Dim msgs As List(Of String) = Open(990111, Sub(f) Exit Sub)
        Assert.Contains(msgs, Function(m) m IsNot Nothing AndAlso m.StartsWith("指定された売上伝票は存在しません。"))
    End Sub
End Class
