' Tests the deposit entry form. Each test shows the form, enters a billing customer, an operator
' and amounts through its private handlers, and saves with F5. The tests then read back with SQL
' the deposit header and body, the receivable and advance ledgers and the link between sale and
' receipt, or they inspect the detail sheet directly. The foreign-currency test seeds a USD
' currency, a rate for the current month and a sale. A timer then picks that sale in the selection
' dialog while the button handler is still running. Cleanup removes everything keyed by the ZT71
' customer prefix, the fixed sale 997101 and the USD rows, children before parents.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 058 入金入力（D71）：新規の入金伝票を更新（F5）で入金ヘッダ（D71_NYUKN_HD）と明細（D72_NYUKN_BD）に書くこと。
''' 画面は Main と同じく New DepositEntryForm で作って表示し、請求先を入れて Enter（明細入力へ）、担当者を入れ、
''' 1行目（電区 610）の入金額を入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。会社 0001・担当者 9999 で、
''' 得意先はコード ZT71 で始まる行を作り、その得意先の入金伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D71Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' This code falls under the ZT71 prefix that Cleanup deletes by.
    ''' </summary>
    Private Const C_TOK As String = "ZT71A"

    Public Sub New()
        MyBase.New("D71", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        Dim kai As New SqlParameter("@kai", C_KAI)
        ' Body rows are found through the headers of ZT71 customers, so this delete runs before
        ' the header delete.
        FK01.gcnnMain.RunSql("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO IN (SELECT DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT71%')", 0, kai)
        FK01.gcnnMain.RunSql("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT71%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT71%'", 0, New SqlParameter("@kai", C_KAI))
        ' These are the ledger rows written for the test customers by saving receipts.
        For Each tbl As String In New String() {"R11_URINYUKN", "R14_URINYUKNMAE"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT71%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' The seeded sale is removed link rows first, then body, then header.
        For Each tbl As String In New String() {"D16_URI_KESI", "D12_URI_BD", "D11_URI_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO = 997101", 0, New SqlParameter("@kai", C_KAI))
        Next
        ' Rates are deleted before the currency row they belong to.
        For Each tbl As String In New String() {"M66_RATE", "M65_TUKA"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TUKA_CD = 'USD'", 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先を1件（月末締・円）</summary>
    Private Shared Sub AddCustomer()
        ' SEQSK_CD is the customer's own code, so the customer bills itself; the saved header's
        ' SEQSK_CD is expected to equal C_TOK.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, GENKAKE_FL," &
            " SEK_PRN_FL, JIGYOU_CD, SEIQ_SIM_YMD, NYUKIN_GRP_KBN, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, '', @nm, 0, 99, 1, 1, 1, '', '20261099', '', 'JPY', '0', '0', '2026/01/01 00:00', '2026/01/01 00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@nm", "入金テスト得意先"))))
    End Sub

    <Fact>
    Public Sub F5_NewReceipt_WritesHeaderAndDetail()
        AddCustomer()
        Dim msgs As List(Of String)
        Using f As New DepositEntryForm()
            f.Show()
            Application.DoEvents()
            '請求先を入れて Enter：明細入力（電区の初期明細）へ
            Dim tok As TextBox = Ctl(Of TextBox)(f, "txtTokskCd")
            tok.Text = C_TOK
            ' Assigning Text from code clears a WinForms TextBox's Modified flag, so it is set
            ' again before the Enter handler runs.
            tok.Modified = True
            Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim tan As TextBox = Ctl(Of TextBox)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            ' Validating is called directly with a fresh CancelEventArgs, standing in for focus
            ' leaving the operator field.
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            '1件目の明細（2段）の入金額：下段・5列目
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "DetailSheet").ActiveSheet
            Assert.Equal("610", sh.Cells(1, 8).Text)   '電区コード（隠し列）
            ' The amount is entered in the lower row of the first two-row record.
            sh.Cells(1, 5).Value = 12345D
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DEN_NO, H.SEQSK_CD, H.TAN_CD, H.TOTAL_KIN, H.MNT_PG_ID, B.DENKU_CD, B.KIN FROM D71_NYUKN_HD H" &
                                     " INNER JOIN D72_NYUKN_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd", ds, "D71",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Dim rows As DataRowCollection = ds.Tables("D71").Rows
        ' There is one joined row: a single header with its single 610 line.
        Assert.Equal(1, rows.Count)
        Assert.Equal(C_TOK, rows(0)("SEQSK_CD").ToString.Trim)
        Assert.Equal("9999", rows(0)("TAN_CD").ToString.Trim)
        ' The header total equals the one line amount of 12,345.
        Assert.Equal(12345D, CDec(rows(0)("TOTAL_KIN")))
        ' MNT_PG_ID holds the program id D71 that the constructor passed to the base class.
        Assert.Equal("D71", rows(0)("MNT_PG_ID").ToString.Trim)
        Assert.Equal("610", rows(0)("DENKU_CD").ToString.Trim)
        Assert.Equal(12345D, CDec(rows(0)("KIN")))
        ' The expected message is built from the DEN_NO read back, so it checks the number the
        ' user was shown.
        Assert.Contains("伝票No[" & CStr(rows(0)("DEN_NO")) & "]で登録しました。", msgs)
        '入金は売掛（R11）を入金額だけ下げ、前受（R14）には入らない（伝区 610 の売掛符号 -1・前受符号 0）
        Dim rui As New DataSet
        ' R11 sums ZEIOFF + ZEI over the rows with DEN_BNR_CD '6'; R14 only counts the customer's
        ' rows.
        FK01.gcnnMain.ExecuteAdapter("SELECT (SELECT SUM(ZEIOFF + ZEI) FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd AND DEN_BNR_CD = '6') AS R11," &
                                     " (SELECT COUNT(*) FROM R14_URINYUKNMAE WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd) AS R14", rui, "RUI",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        ' A value of −12,345 means the receivable fell by exactly the amount deposited.
        Assert.Equal(-12345D, CDec(rui.Tables("RUI").Rows(0)("R11")))
        Assert.Equal(0, CInt(rui.Tables("RUI").Rows(0)("R14")))
    End Sub

    ''' <summary>
    ''' 外貨の得意先（ZT71G、USD）の外貨売上（DATA_NO 997101：円 14,500・外貨 100.00）を売上伝票指定で選び、レート 150 で F5：
    ''' 振込額 610 が 15,000、差額の行 61B が -500（確認なしで保存）、選んだ売上が入金に結び付く（D16_URI_KESI）
    ''' </summary>
    <Fact>
    Public Sub F5_ForeignSaleReceipt_WritesDifferenceRowAndLinksTheSale()
        ' The rate row and the sale date both use the current month, so the form finds rate 150
        ' whatever day the test runs.
        Dim ym As String = Date.Today.ToString("yyyyMM")
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, KIN_KETA, TANKA_KETA, TUKA_NM, TUKA_KIGO, CNTER) VALUES (@kai, 'USD', 2, 2, 'USD', '$', 0)", 0,
                                                  New SqlParameter("@kai", C_KAI))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql("INSERT INTO M66_RATE (KAISYA_CD, TUKA_CD, YM, RATE, CNTER) VALUES (@kai, 'USD', @ym, 150, 0)", 0,
                                                  New SqlParameter("@kai", C_KAI), New SqlParameter("@ym", ym))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, SIME_TYPE, SIME_YMD1, SIYO_KBN, GENKAKE_FL," &
            " SEK_PRN_FL, JIGYOU_CD, SEIQ_SIM_YMD, NYUKIN_GRP_KBN, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, GAIKOKU_FL, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZT71G', 'ZT71G', 'ZT71G', '', 'ZT71G', 0, 99, 1, 1, 1, '', '20261099', '', 'USD', '0', '0', '2026/01/01 00:00', '2026/01/01 00:00', 1, GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI))))
        ' The sale was booked at rate 145. So 100.00 USD is 14,500 yen on the sale but 15,000 at
        ' this month's rate of 150.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, KEIJO_FL, TAX_PROC_FL, TENSO_FL, TAN_CD, GENKAKE_FL, TUKA_CD, RATE, CNTER)" &
            " VALUES (@kai, 997101, @ymd, 997101, 'ZT71G', 'ZT71G', 1, 0, 0, '9999', 1, 'USD', 145, 0)", 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@ymd", ym & "01"))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, SUR, TANKA, KIN, ZEIOFF, ZEI, IKKATUZEI, GAI_KIN, GAI_TANKA, CNTER)" &
            " VALUES (@kai, 997101, 1, 1, '510', 1, 14500, 14500, 14500, 0, 0, 100, 100, 0)", 0, New SqlParameter("@kai", C_KAI))))
        Dim msgs As List(Of String)
        Using f As New DepositEntryForm()
            f.Show()
            Application.DoEvents()
            Dim tok As TextBox = Ctl(Of TextBox)(f, "txtTokskCd")
            tok.Text = "ZT71G"
            tok.Modified = True
            Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            Dim tan As TextBox = Ctl(Of TextBox)(f, "txtTanCd")
            tan.Text = "9999"
            tan.Modified = True
            Invoke(f, "txtTanCd_Validating", tan, New CancelEventArgs())
            '売上伝票指定：検索が終わって（画面が使えるようになって）出た一覧の1行目をマウスで選んで OK
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        Dim dlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) TypeOf x Is ReceiptSelectForm AndAlso x.Visible)
                        ' Ticks return early until the selection dialog exists and is enabled
                        ' again after its search.
                        If dlg Is Nothing OrElse Not dlg.Enabled Then Return
                        ' Stopping the timer first means the row pick and OK happen only once.
                        t.Stop()
                        Dim spd As FpSpread = Ctl(Of FpSpread)(dlg, "ResultSpread")
                        ' This is the cell rectangle of the first result row in column 1; its
                        ' centre becomes the click point.
                        Dim rect As Drawing.Rectangle = spd.GetCellRectangle(0, 0, 0, 1)
                        ' OnMouseDown is protected on FpSpread, so it is called through reflection
                        ' to select the row as a real left click would.
                        GetType(FpSpread).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(spd,
                            New Object() {New MouseEventArgs(MouseButtons.Left, 1, rect.X + rect.Width \ 2, rect.Y + rect.Height \ 2, 0)})
                        Invoke(dlg, "SubOkSyori")
                    End Sub
                t.Start()
                ' The select-button handler runs while the timer ticks. Its sender is Nothing
                ' because the handler is called directly.
                Invoke(f, "btnUriDenSelect_Click", Nothing, EventArgs.Empty)
            End Using
            Application.DoEvents()
            msgs = WithMessages(f, Sub() Invoke(f, "SubF5Syori"))
        End Using
        ' No message containing 通常は means the difference line was saved without a confirmation
        ' question.
        Assert.DoesNotContain(msgs, Function(m) m IsNot Nothing AndAlso m.Contains("通常は"))

        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.DATA_NO, B.DENKU_CD, B.KIN FROM D71_NYUKN_HD H INNER JOIN D72_NYUKN_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = 'ZT71G' ORDER BY B.LINE_NO", ds, "D71", New SqlParameter("@kai", C_KAI))
        ' Lines are ordered by LINE_NO and formatted as code:amount, so the list comparison checks
        ' order and values together.
        Dim rows As List(Of String) = ds.Tables("D71").Rows.Cast(Of DataRow).Select(Function(r) r("DENKU_CD").ToString.Trim & ":" & CDec(r("KIN")).ToString("0")).ToList()
        ' The 610 line carries 100 × 150 = 15,000, and 61B carries the difference 14,500 − 15,000
        ' = −500.
        Assert.Equal(New List(Of String) From {"610:15000", "61B:-500"}, rows)
        ' The same DataSet gains a D16 table alongside the D71 one.
        FK01.gcnnMain.ExecuteAdapter("SELECT NYUKN_DATA_NO, KESI_KIN FROM D16_URI_KESI WHERE KAISYA_CD = @kai AND DATA_NO = 997101", ds, "D16", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, ds.Tables("D16").Rows.Count)
        ' The link must name the receipt header's DATA_NO; every joined D71 row shares that value,
        ' so row 0 is enough.
        Assert.Equal(CInt(ds.Tables("D71").Rows(0)("DATA_NO")), CInt(ds.Tables("D16").Rows(0)("NYUKN_DATA_NO")))
        ' The cleared amount is the sale's yen amount of 14,500, not the 15,000 received.
        Assert.Equal(14500D, CDec(ds.Tables("D16").Rows(0)("KESI_KIN")))
    End Sub

    ''' <summary>
    ''' 請求先コードのダブルクリックで M32 を待たずに開いたあと：待ち（bgwKick_NoWait）が M32 の登録を見つけ、
    ''' メッセージなしで入金入力がまた入力を受ける
    ''' </summary>
    <Fact>
    Public Sub KickMstNoWait_EnablesFormAgain()
        Using f As New DepositEntryForm()
            f.Show()
            Application.DoEvents()
            ' KickNoWait is given the master program id M32. An empty result means no message
            ' appeared while waiting.
            Dim msgs As List(Of String) = KickNoWait(f, "M32")
            Assert.Empty(msgs)
            Assert.True(f.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' 明細の行メニュー「行を上に移動」：2件目の明細（電区 611、入金額 222）が1件目（電区 610、入金額 111）と入れ替わる
    ''' </summary>
    <Fact>
    Public Sub RowMenu_MovesDetailUp()
        AddCustomer()
        Using f As New DepositEntryForm()
            Dim sh As SheetView = Nothing
            ' The whole setup runs inside WithMessages, so messages from showing the form and from
            ' the customer Enter are captured too.
            Dim msgs As List(Of String) = WithMessages(f,
                Sub()
                    f.Show()
                    Application.DoEvents()
                    Dim tok As TextBox = Ctl(Of TextBox)(f, "txtTokskCd")
                    tok.Text = C_TOK
                    tok.Modified = True
                    Invoke(f, "txtTokskCd_KeyDown", tok, New KeyEventArgs(Keys.Enter))
                    Application.DoEvents()
                    '明細は2段：1件目が 0-1 行、2件目が 2-3 行（下段・5列目が入金額、8列目が電区コード）
                    sh = Ctl(Of FpSpread)(f, "DetailSheet").ActiveSheet
                    ' No operator is entered in this test. The first record's amount goes on row 1
                    ' and the second record's on row 3.
                    sh.Cells(1, 5).Value = 111D
                    sh.Cells(3, 5).Value = 222D
                    ' Opening the editor on the second record's amount cell makes that record the
                    ' current one for the row menu.
                    Invoke(f, "ShowEditor", 3, 5, True, False)
                    Invoke(f, "mnuRowUp_Click", Nothing, EventArgs.Empty)
                End Sub,
                Sub(texts) Application.DoEvents())
            Assert.Empty(msgs)
            ' Both the DENKU code and the amount moved, so whole records were swapped, not just
            ' the edited cell.
            Assert.Equal("611", sh.Cells(1, 8).Text)
            Assert.Equal(222D, CDec(sh.Cells(1, 5).Value))
            Assert.Equal("610", sh.Cells(3, 8).Text)
            Assert.Equal(111D, CDec(sh.Cells(3, 5).Value))
        End Using
    End Sub

End Class
