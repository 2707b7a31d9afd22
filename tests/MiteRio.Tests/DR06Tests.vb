' Tests the order reference screen. AddOrderWithLog inserts order 990642 as a current header and
' detail (6,000) plus one earlier logged version (4,000). The screen is opened either through
' Open, which passes the data number as the third startup argument, or from the menu with no
' number, after which the Enter handler is called on the order number box. One test checks that
' the memo, ship-via and vessel buttons each open a popup with the order's own text. The last test
' drives the shared FK03Jyu lookup in multi-select mode with a timer. Cleanup deletes orders
' 990642 to 990644 and ZT% rows, then puts back the captured startup arguments.
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 042 受注参照（DR06）：呼出し元と同じくデータNo を起動引数にして開くと、その受注（ヘッダと明細）をすぐ出し、
''' 履歴表示では変更前のログと今の受注を版として出して前の版へ移れること。メモ・Ship Via・船名のボタンはその受注の文を出すこと。無いデータNo なら断ること。
''' メニューから（データNo なし）開くと受注No の入力を待ち、入れた受注の履歴を出して最初の版へ移れること。
''' 受注の参照画面を複数選択で開くと、下矢印は選択を変えずに動き、Space が行を外すこと。
''' 画面は Main と同じく起動引数を入れて New FRM_DR06_001 で作って表示する（表示が要る：xvfb-run）。受注の検索画面は開かない。
''' 会社 0001 に受注（データNo・受注No 990642）とその変更前のログを作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DR06Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Captured when the instance is created, before any test overwrites the shared global.
    ''' </summary>
    Private ReadOnly m_param As String() = FK01.gstrAddParam

    Public Sub New()
        MyBase.New("DR06", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        For Each tbl As String In New String() {"D06_JYU_HD", "D07_JYU_BD", "DR06_JYU_HD_LOG", "DR07_JYU_BD_LOG"}
            ' The range covers the three orders inserted by the multi-select lookup test.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND JDATA_NO BETWEEN 990642 AND 990644", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' The arguments are restored only when some were captured.
        If m_param IsNot Nothing Then FK01.gstrAddParam = m_param
    End Sub

    ''' <summary>データNo PI_DataNo を起動引数にして画面を表示し、PI_Check で見る。出たメッセージを返す</summary>
    Private Shared Function Open(ByVal PI_DataNo As Integer, ByVal PI_Check As Action(Of FRM_DR06_001)) As List(Of String)
        ' Only the third argument, the data number, is filled.
        FK01.gstrAddParam = New String() {"", "", CStr(PI_DataNo)}
        Using f As New FRM_DR06_001()
            Dim msgs As List(Of String) = WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents())
            PI_Check(f)
            ' Empty message texts are dropped before returning.
            Return msgs.Where(Function(m) Not String.IsNullOrEmpty(m)).ToList()
        End Using
    End Function

    Private Shared Function Cells(ByVal PI_Form As Form) As List(Of String)
        Dim sh As SheetView = Ctl(Of FpSpread)(PI_Form, "spd1").ActiveSheet
        ' Flattens every grid cell into trimmed text so a value can be found wherever it is.
        Return (From r In Enumerable.Range(0, sh.RowCount) From c In Enumerable.Range(0, sh.ColumnCount) Select sh.Cells(r, c).Text.Trim).ToList()
    End Function

    ''' <summary>受注 990642（Ｚ件名新・6,000）とその変更前のログ（Ｚ件名旧・4,000）</summary>
    Private Shared Sub AddOrderWithLog()
        ' The column lists are left open so the log inserts can add LOG_FL or MNT_YMD.
        Const C_HD As String = "(KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, DEN_YMD, KENMEI, TUKA_CD, TAN_CD, CNTER, INPMAN, TRK_YMD, MNT_YMD"
        Const C_BD As String = "(KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER"
        ' Current amount 12 × 500 = 6,000; log amount 8 × 500 = 4,000.
        For Each sql As String In New String() {
                "INSERT INTO D06_JYU_HD " & C_HD & ") VALUES (@kai, 990642, '   990642', 'ZT42', '20261210', 'Ｚ件名新', 'JPY', '9999', 1, '9999', '2026-12-10 09:00:00', '2026-12-11 09:00:00')",
                "INSERT INTO D07_JYU_BD " & C_BD & ") VALUES (@kai, 990642, 1, 1, 'ZT42H', 'Ｚ受注品', 12, 500, 6000, 1)",
                "INSERT INTO DR06_JYU_HD_LOG " & C_HD & ", LOG_FL) VALUES (@kai, 990642, '   990642', 'ZT42', '20261210', 'Ｚ件名旧', 'JPY', '9999', 0, '9999', '2026-12-10 09:00:00', '2026-12-10 09:00:00', 1)",
                "INSERT INTO DR07_JYU_BD_LOG " & C_BD & ", MNT_YMD) VALUES (@kai, 990642, 1, 1, 'ZT42H', 'Ｚ受注品', 8, 500, 4000, 0, '2026-12-10 09:00:00')"}
            ' Each insert has to succeed before the form is opened.
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI)))
        Next
    End Sub

    <Fact>
    Public Sub QuickDisplay_ShowsTheOrderAndHistoryStepsToTheEarlierVersion()
        AddOrderWithLog()
        Dim msgs As List(Of String) = Open(990642,
            Sub(f)
                Assert.Equal("990642", Ctl(Of Control)(f, "txtJyuNo").Text.Trim)
                Assert.Equal("ZT42", Ctl(Of Label)(f, "lblTokskCd").Text.Trim)
                Assert.Equal("Ｚ件名新", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
                Assert.Contains("Ｚ受注品", Cells(f))
                Assert.Contains("6,000", Cells(f))
                '履歴表示（受注No の確定と同じ処理）：今の受注が最新の版、前の版は変更前のログ
                Assert.Empty(WithMessages(f, Sub() Invoke(f, "SubModeRirekiDsp"), Sub(texts) Application.DoEvents()))
                ' Two versions: the current order and one log row.
                Assert.Equal("2", Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim)
                Invoke(f, "btnMove_Click", Ctl(Of Button)(f, "btnMovePrevious"), EventArgs.Empty)
                Assert.Equal("Ｚ件名旧", Ctl(Of Label)(f, "lblKenmei").Text.Trim)
                Assert.Contains("4,000", Cells(f))
                ' Moving back one version replaces the amounts as well, not just the header.
                Assert.DoesNotContain("6,000", Cells(f))
            End Sub)
        Assert.Empty(msgs)
    End Sub

    <Fact>
    Public Sub FromTheMenu_JyuNoEnter_ShowsTheHistory_FirstButtonShowsTheFirstVersion()
        AddOrderWithLog()
        ' A single empty argument means no data number, so the form waits for an order number.
        FK01.gstrAddParam = New String() {""}      'メニューからの起動：データNo なし
        Using f As New FRM_DR06_001()
            Assert.Empty(WithMessages(f, Sub() f.Show(), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            Dim no As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtJyuNo")
            no.Text = "990642"
            ' Modified is set as typing would set it before the KeyDown handler is called.
            no.Modified = True
            Assert.Empty(WithMessages(f, Sub() Invoke(f, "txtJyuNo_KeyDown", no, New KeyEventArgs(Keys.Enter)), Sub(texts) Application.DoEvents()).Where(Function(m) Not String.IsNullOrEmpty(m)))
            ' Count 2 with position 2 means the newest version, the current order, is shown first.
            Assert.Equal({"2", "2", "Ｚ件名新"}, {Ctl(Of Label)(f, "lblRirekiCnt").Text.Trim, Ctl(Of Label)(f, "lblRirekiPos").Text.Trim, Ctl(Of Label)(f, "lblKenmei").Text.Trim})
            ' A real button click is used here, where the other history test calls the handler
            ' directly.
            Ctl(Of Button)(f, "btnMoveFirst").PerformClick()
            Assert.Equal({"1", "Ｚ件名旧"}, {Ctl(Of Label)(f, "lblRirekiPos").Text.Trim, Ctl(Of Label)(f, "lblKenmei").Text.Trim})
            Assert.Contains("4,000", Cells(f))
        End Using
    End Sub

    <Fact>
    Public Sub MemoShipViaVesselButtons_ShowTheOrdersTexts()
        ' Only a minimal header is written, carrying the three texts the buttons should show.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, DEN_YMD, TUKA_CD, MEMO, SHIP_VIA, VESSEL_NAME, CNTER, MNT_YMD) VALUES (@kai, 990642, '990642', 'ZT42', '20261210', 'JPY', 'Ｚメモ', 'Ｚ便', 'Ｚ丸', 1, '2026-12-11 09:00:00')",
            0, New SqlParameter("@kai", C_KAI)))
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(
            "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, SUR, CNTER) VALUES (@kai, 990642, 1, 1, 'ZT42H', 1, 1)", 0, New SqlParameter("@kai", C_KAI)))
        Dim shown As New Dictionary(Of String, String)
        Dim msgs As List(Of String) = Open(990642,
            Sub(f)
                ' The button caption changes when the order has a memo.
                Assert.Equal("メモ 有", Ctl(Of Button)(f, "btnMemo").Text)
                Using t As New Timer With {.Interval = 100}
                    AddHandler t.Tick,
                        Sub()
                            For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                ' The main form, hidden forms and forms already tagged are
                                ' skipped, so each popup is read only once.
                                If frm Is f OrElse Not frm.Visible OrElse frm.Tag IsNot Nothing Then Continue For
                                frm.Tag = "done"
                                ' Each popup's lblMemo text is recorded under its form type name,
                                ' which the assertions below look up.
                                shown(frm.GetType().Name) = Ctl(Of Label)(frm, "lblMemo").Text
                                ' Close is posted rather than called from inside the tick.
                                frm.BeginInvoke(New Action(AddressOf frm.Close))
                            Next
                        End Sub
                    t.Start()
                    For Each btn As String In New String() {"btnMemo_Click", "btnShipVia_Click", "btnVessel_Click"}
                        ' Each click handler is called by name with the form as sender.
                        Invoke(f, btn, f, EventArgs.Empty)
                    Next
                End Using
            End Sub)
        Assert.Empty(msgs)
        Assert.Equal("Ｚメモ", shown("FRM_DR06_002"))
        Assert.Equal("Ｚ便", shown("FRM_DR06_003"))
        Assert.Equal("Ｚ丸", shown("FRM_DR06_004"))
    End Sub

    <Fact>
    Public Sub QuickDisplay_RefusesADataNoWithoutOrder()
        Dim msgs As List(Of String) = Open(990642, Sub(f) Exit Sub)
        Assert.Contains(msgs, Function(m) m.StartsWith("指定された受注伝票は存在しません。"))
    End Sub

    ''' <summary>
    ''' 受注の参照画面（FK03Jyu.ShowSansyo）を複数選択で開き、得意先 ZT42M で検索すると（3受注が全て選ばれる）、下矢印は選択を変えずに
    ''' 2行目へ移り、Space がその行を外し、「選択」で残る1行目と3行目の受注が返ること（Spread の MultiSelect のキー）
    ''' </summary>
    <Fact>
    Public Sub JyuLookupMultiSelect_DownThenSpace_LetsTheSecondOrderGo()
        ' Three orders for customer ZT42M, all dated today, so the search finds all of them.
        For Each no As Integer In {990642, 990643, 990644}
            For Each sql As String In New String() {
                    "INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, DEN_YMD, TUKA_CD, TAN_CD, CNTER, INPMAN, TRK_YMD, MNT_YMD, CHG_YMD) VALUES (@kai, @no, CAST(@no AS VARCHAR(9)), 'ZT42M', N'Ｚ受注先', @ymd, 'JPY', '9999', 0, '9999', GETDATE(), GETDATE(), GETDATE())",
                    "INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, TANKA, KIN, CNTER) VALUES (@kai, @no, 1, 1, 'ZT42H', N'Ｚ受注品', 1, 500, 500, 0)"}
                ' @no also fills JYU_NO through CAST, so the order number matches the data number.
                Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", no), New SqlParameter("@ymd", Now.ToString("yyyyMMdd"))))
            Next
        Next
        Dim chosen As New List(Of FK03Jyu.gtypFK03Jyu)
        Dim ret As Integer
        Dim searched As Boolean = False
        ' Called before and after the test so no leftover lookup form sits in
        ' FK03Jyu.m_SansyoForm.
        FK03Jyu.EndSansyo()
        Using owner As New Form(), t As New Timer With {.Interval = 200}
            owner.Show()
            AddHandler t.Tick,
                Sub()
                    '検索の間、参照画面は使用不可
                    Dim dlg As FRM_FK03_JYU = FK03Jyu.m_SansyoForm
                    ' Ticks are ignored until the lookup form exists, is visible and is enabled
                    ' again after a search.
                    If dlg Is Nothing OrElse Not dlg.Visible OrElse Not dlg.Enabled Then Return
                    ' The first usable tick fills in the customer and presses F1, then returns so
                    ' that a later tick sees the results.
                    If Not searched Then
                        searched = True
                        Ctl(Of Control)(dlg, "txtTokskCd").Text = "ZT42M"
                        Invoke(dlg, "FRM_FK03_JYU_KeyDown", dlg, New KeyEventArgs(Keys.F1))
                        Return
                    End If
                    ' The timer is stopped so the key and select steps run only once.
                    t.Stop()
                    Dim spd As FpSpread = Ctl(Of FpSpread)(dlg, "spd1")
                    For Each k As Keys In {Keys.Down, Keys.Space}
                        ' OnKeyDown is protected, so it is reached through reflection; Down and
                        ' then Space are sent in that order.
                        GetType(FpSpread).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(spd, New Object() {New KeyEventArgs(k)})
                    Next
                    Ctl(Of Button)(dlg, "btnSelect").PerformClick()
                    '選ばれた行が無ければ参照画面は開いたまま：閉じる
                    If dlg.Visible Then Ctl(Of Button)(dlg, "btnCancel").PerformClick()
                End Sub
            t.Start()
            ' Blocks until the lookup closes; chosen receives the rows that were returned.
            ret = FK03Jyu.ShowSansyo(owner, chosen, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, True)
        End Using
        FK03Jyu.EndSansyo()
        Assert.Equal(0, ret)
        ' Sorted before comparing, so the order of the returned rows does not matter.
        Assert.Equal({990642, 990644}, chosen.Select(Function(j) j.JDATA_NO).OrderBy(Function(n) n))
    End Sub

End Class
