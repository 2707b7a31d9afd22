' Drives the shipping-instruction form end to end against a real database. Each test seeds a
' customer and a two-line order, shows the form, fills fields found by name through Ctl and clicks
' buttons. It then checks the grid, the workbook exported from the preview, the stored issue flag
' or the saved print settings. Windows that open while a click runs are handled by a timer that
' ticks inside that click's message loop: it exports previews, records message texts, completes
' the detail dialog and closes what it handled. Cleanup deletes the seeded rows by company and
' order number, so each run can insert the same numbers again.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 113 出荷指示書（DL02）：得意先で未発行の受注を検索（F1）して一覧に出し、発行（F10、プレビュー）で帳票のひな形
''' FkHb_ListFmtDL02_出荷指示書.xlsx（setup/ から bin/ へ）に受注と明細を流し込み、発行フラグ（DEN_FL）を立てること。
''' 納期の範囲が逆なら検索しないこと。詳細設定（ShippingDetailForm）の件名で絞って検索し直し、数量の小数の印字を共有の設定（C15_UNYO）に書くこと。
''' 画面は Main と同じく New FRM_DL02_001 で作って表示し、検索ボタン・発行ボタンを押す（表示が要る：xvfb-run）。プレビューは開いたところで Excel に書き出して閉じる。
''' 会社 0001 に得意先 ZD02 と 2 明細の受注（データNo 990201）を作り（詳細設定では件名の違う 990202 も）、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL02Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_JDATA_NO As Integer = 990201

    Public Sub New()
        MyBase.New("DL02", C_KAI, "ZT02", "ZTPC02", "出荷指示書")
        ' The program's temp folder is pointed at this test's own directory, because the preview
        ' export is read back from m_dir.
        FK01.gstrMyTmpDirNm = m_dir
        ' Template workbooks are looked up in the folder that holds the test assembly.
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(DL02Tests).Assembly.Location)
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_JDATA_NO))))
    End Sub

    ''' <summary>
    ''' Deletes detail rows before headers, then the DL02 decimal-print settings, the customer, and
    ''' the log and active-program rows of users starting with ZT. Return codes are not checked, so
    ''' a missing row is not an error.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D07_JYU_BD WHERE KAISYA_CD = @kai AND JDATA_NO IN (@no, 990202)",
                                              "DELETE FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO IN (@no, 990202)",
                                              "DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL02' AND UNYO_KEY LIKE '%_INJI_DEC_ZERO'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZD02'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Every statement gets both parameters, including those that use only @kai.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_JDATA_NO))
        Next
    End Sub

    ''' <summary>
    ''' Seeds customer ZD02 and order 990201 with DEN_FL 0, meaning not yet issued, and two detail
    ''' lines.
    ''' </summary>
    Private Shared Sub AddOrder()
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIYO_KBN, OYA_FL, TUKA_CD, CNTER) VALUES (@kai, 'ZD02', 'ZD02', N'Ｚ出荷先', N'Ｚ出荷', 1, 1, 'JPY', 0)")
        ' JYU_NO is padded with three leading spaces to nine characters, and KENMEI Ｚ出荷件名 is the
        ' subject the detail-dialog test filters on.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, DEN_YMD, NOUKI_YMD, TAN_CD, KENMEI, DEN_FL, TAX_PROC_FL, TUKA_CD, CNTER, INPMAN, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @no, '   990201', 'ZD02', N'Ｚ出荷先', '20261210', '20261220', '9999', N'Ｚ出荷件名', 0, 1, 'JPY', 0, '9999', GETDATE(), GETDATE(), GETDATE())")
        ' Each string holds line number, item code, item name and quantity. Its first character is
        ' also used as JMEI_SEQ, so "2, 'ZH02B', …" gives JMEI_SEQ 2 and LINE_NO 2; this requires
        ' single-digit line numbers.
        For Each m As String In {"1, 'ZH02A', N'Ｚ出荷品Ａ', 12", "2, 'ZH02B', N'Ｚ出荷品Ｂ', 7"}
            Sql("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, DENKU_CD, KAZEI_CD, TANKA, KIN, CNTER)" &
                " VALUES (@kai, @no, " & m.Substring(0, 1) & ", " & m & ", '310', 'A2', 100, 100, 0)")
        Next
    End Sub

    ''' <summary>得意先 ZD02・納期 PI_NoukiFr～PI_NoukiTo で検索し、出たメッセージを返す</summary>
    Private Shared Function Search(ByVal f As Form, Optional ByVal PI_NoukiFr As Date? = Nothing, Optional ByVal PI_NoukiTo As Date? = Nothing) As List(Of String)
        ' Only the customer is set; the delivery dates keep whatever the form shows unless a value
        ' is passed.
        Ctl(Of Control)(f, "txtTokskCd").Text = "ZD02"
        If PI_NoukiFr.HasValue Then Ctl(Of Ctl_GcColorDate)(f, "txtNoukiYmdFr").Value = PI_NoukiFr.Value
        If PI_NoukiTo.HasValue Then Ctl(Of Ctl_GcColorDate)(f, "txtNoukiYmdTo").Value = PI_NoukiTo.Value
        ' The returned list holds the messages shown during the click, so an empty list means the
        ' search raised no warning.
        Return WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(texts) Application.DoEvents())
    End Function

    <Fact>
    Public Sub Search_ListsTheOrder_F10FillsTheTemplateAndMarksItIssued()
        ' The order must exist before the form is created and searched.
        AddOrder()
        Dim previews As New List(Of String)
        Dim msgs As New List(Of String)
        Using f As New FRM_DL02_001()
            f.Show()
            Application.DoEvents()
            ' The search must run without a message. Its single row is then identified by finding
            ' the order number in any column, so the test does not depend on column positions.
            Assert.Empty(Search(f))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            Assert.Contains("990201", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim))
            ' Only the shipping instruction is printed, not the warehouse copy, and in preview
            ' mode, so the timer can catch the preview window.
            Ctl(Of CheckBox)(f, "chkInsatuSyukka").Checked = True
            Ctl(Of CheckBox)(f, "chkInsatuSoukoSyukka").Checked = False
            Ctl(Of CheckBox)(f, "chkPreview").Checked = True
            ' The timer runs on the UI thread, so its ticks are handled by the modal loops that
            ' F10 opens, every 200 ms.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main form, hidden forms and any FRM_COM09_001 window,
                            ' which are left to run on their own.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                previews.Add(frm.Text)
                                ' ExcelOutDirect writes the previewed report into the temp folder,
                                ' where the checks after the form closes read it.
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                ' Any other window is treated as a message box. Its private
                                ' msgbox_text field supplies the text when it exists; otherwise
                                ' the caption is recorded.
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                            End If
                            ' Close is posted rather than called directly, so each window leaves
                            ' its own loop after this tick returns.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' The click returns after issuing ends, with the timer having handled every window
                ' in between.
                f.btnF10.PerformClick()
            End Using
        End Using
        ' Success means no message at all and exactly one preview.
        Assert.Empty(msgs)
        Assert.Single(previews)
        Dim cells As List(Of String)
        ' Every non-empty cell of every sheet is read as a trimmed string, so the checks compare
        ' whole cell values.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "出荷指示書.xlsx")))
            cells = pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Where(Function(c) c.Value IsNot Nothing).Select(Function(c) CStr(c.Value).Trim)).ToList()
        End Using
        ' Any value starting with "**" fails the test.
        Assert.DoesNotContain(cells, Function(v) v.StartsWith("**"))
        ' The order number, customer name, both item names and the quantities 12 and 7 must each
        ' equal some cell exactly.
        For Each s As String In {"990201", "Ｚ出荷先", "Ｚ出荷品Ａ", "Ｚ出荷品Ｂ", "12", "7"}
            Assert.Contains(s, cells)
        Next
        Dim ds As New DataSet
        ' DEN_FL must read 1 after issuing; it was inserted as 0.
        FK01.gcnnMain.ExecuteAdapter("SELECT DEN_FL FROM D06_JYU_HD WHERE KAISYA_CD = @kai AND JDATA_NO = " & C_JDATA_NO, ds, "T", New SqlParameter("@kai", C_KAI))
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("DEN_FL")))
    End Sub

    <Fact>
    Public Sub Search_ReversedDeliveryRange_IsRefused()
        AddOrder()
        Using f As New FRM_DL02_001()
            f.Show()
            Application.DoEvents()
            ' The From date is later than the To date, so the form must refuse with this message.
            Assert.Contains("納期の範囲指定が不正です", Search(f, New Date(2026, 12, 31), New Date(2026, 12, 1)))
            ' The grid stays hidden, which shows that no result was displayed.
            Assert.False(Ctl(Of FpSpread)(f, "spdBody").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Detail_KenmeiNarrowsTheSearch_AndThePrintStyleIsShared()
        AddOrder()
        ' Second order for the same customer with subject 別件 and its own delivery date; the
        ' subject filter must drop it.
        Sql("INSERT INTO D06_JYU_HD (KAISYA_CD, JDATA_NO, JYU_NO, TOKSK_CD, TOKSK_NM1, DEN_YMD, NOUKI_YMD, TAN_CD, KENMEI, DEN_FL, TAX_PROC_FL, TUKA_CD, CNTER, INPMAN, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 990202, '   990202', 'ZD02', N'Ｚ出荷先', '20261210', '20261221', '9999', N'別件', 0, 1, 'JPY', 0, '9999', GETDATE(), GETDATE(), GETDATE())")
        Sql("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, HIN_NM1, SUR, DENKU_CD, KAZEI_CD, TANKA, KIN, CNTER) VALUES (@kai, 990202, 1, 1, 'ZH02A', N'Ｚ出荷品Ａ', 1, '310', 'A2', 100, 100, 0)")
        Using f As New FRM_DL02_001()
            f.Show()
            Application.DoEvents()
            ' Only the customer is typed; the search itself runs from the detail dialog's OK.
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZD02"
            Dim msgs As New List(Of String)
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Tag marks forms already handled, so a dialog still open on the next
                            ' tick is not handled twice.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            Dim box As Form = frm
                            box.Tag = "done"
                            If TypeOf frm Is ShippingDetailForm Then
                                ' The fields are set through BeginInvoke, so they run after this
                                ' tick inside the dialog's own loop. The subject Ｚ出荷 matches Ｚ出荷件名
                                ' but not 別件, and the radio button picks the zero style for
                                ' quantity decimals.
                                box.BeginInvoke(New Action(
                                    Sub()
                                        Ctl(Of Control)(box, "txtKenmei").Text = "Ｚ出荷"
                                        Ctl(Of RadioButton)(box, "radSurDecInjiZero").Checked = True
                                        Ctl(Of Button)(box, "btnOk").PerformClick()
                                    End Sub))
                            Else
                                Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                msgs.Add(If(fi Is Nothing, frm.Text, CStr(fi.GetValue(frm))))
                                ' Any other window is recorded and closed, so an unexpected
                                ' message fails the check below.
                                box.BeginInvoke(New Action(AddressOf box.Close))
                            End If
                        Next
                    End Sub
                t.Start()
                ' The timer completes the detail dialog while this click runs.
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            Assert.Empty(msgs)
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            ' One row holding 990201 shows that 990202 was filtered out by its subject.
            Assert.Equal(1, sh.RowCount)
            Assert.Contains("990201", Enumerable.Range(0, sh.ColumnCount).Select(Function(c) sh.Cells(0, c).Text.Trim))
        End Using
        Dim ds As New DataSet
        ' The quantity decimal style is saved under program DL02 in C15_UNYO with key
        ' SUR_INJI_DEC_ZERO; Cleanup removes every DL02 key ending in _INJI_DEC_ZERO.
        FK01.gcnnMain.ExecuteAdapter("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL02' AND UNYO_KEY = 'SUR_INJI_DEC_ZERO'", ds, "T", New SqlParameter("@kai", C_KAI))
        Assert.Equal("1", CStr(ds.Tables("T").Rows(0)(0)).Trim)   'radSurDecInjiZero は enmInjiDecimalZero.Zero（1）
    End Sub

    <Fact>
    Public Sub DetailOk_KeepsTheKeyThePrintOnOffIsSavedUnder()
        AddOrder()
        Using f As New FRM_DL02_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Control)(f, "txtTokskCd").Text = "ZD02"
            ' The shipping-instruction print box is turned off; its saved state is what the test
            ' reads at the end.
            Ctl(Of CheckBox)(f, "chkInsatuSyukka").Checked = False
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            Dim box As Form = frm
                            box.Tag = "done"
                            ' The detail dialog only gets OK pressed, and any other window is
                            ' closed.
                            box.BeginInvoke(New Action(Sub() If TypeOf box Is ShippingDetailForm Then Ctl(Of Button)(box, "btnOk").PerformClick() Else box.Close()))
                        Next
                    End Sub
                t.Start()
                Ctl(Of Button)(f, "btnSyosai").PerformClick()
            End Using
            ' The form is closed before the ini file is read.
            f.Close()
        End Using
        Dim v As String = ""
        ' Reads key ZenkaiInsatuOn_Syukka from section FRM_DL02_001 of the program ini. "0"
        ' matches the unchecked box, so OK in the detail dialog left the value under this key.
        Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_DL02_001", "ZenkaiInsatuOn_Syukka", v)
        Assert.Equal("0", v)
    End Sub
End Class
