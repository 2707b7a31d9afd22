Option Explicit On

Imports System.Data.SqlClient
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 115 請求書（DL18）：締切日で請求先を検索（F1）すると、前月残高・入金・繰越・売上・今回残高が一覧に並ぶこと。
''' 締切日の無い検索と、正・控のどちらも選ばない発行（F10）は断ること。発行（F10）は選んだ請求先の請求書（正）を既定のプリンタ
''' （プリンタの代わり stubs/printer の MiteRioPrinter、印刷した面は一時フォルダの VBReportPrinter に PNG で出る）に印刷し、請求先を発行済みにすること。
''' 明細は売上行・入金行の金額を円（小数なし）で、消費税行は伝票の消費税（IKKATUZEI）を金額に出すこと。
''' 画面は Main と同じく New FRM_DL18_001 で作って表示する（表示が要る：xvfb-run）。
''' 会社 0001 に月末締の請求先 ZTD18（回収方法 0001）と 10 月末締（売上）・11 月末締（売上・入金）の請求累積、11 月の売上伝票（商品行と消費税行）・入金伝票を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class DL18Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("DL18", C_KAI, "ZT18", "ZTPC18", "請求書")
        FK01.gstrMyTmpDirNm = m_dir
        ' The customer is its own billing target, with SEQSK_CD equal to TOKSK_CD. SEIQ_FL 0
        ' starts it unissued; tests expect 1 after F10 or F7 and 0 after refusals.
        Ins("M32_TOKSK", "TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_NM2,TOKSK_RM,SIME_TYPE,SIME_YMD1,SIYO_KBN,GENKAKE_FL,SEK_PRN_FL,SEIQ_FL,JIGYOU_CD,SEIQ_SIM_YMD,NYUKIN_GRP_KBN,KAISYU_CD1,CNTER",
            "ZTD18", "ZTD18", "Ｚ請求先", "", "Ｚ請求", 0, 99, 1, 1, 1, 0, "0001", "20261099", "", "0001", 0)
        ' Billing total for the searched closing: sales of 120,000 before tax plus 12,000 tax,
        ' tied to slip 991801.
        Ins("R12_SEIQ", "SEIQ_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,IKKATUZEI,ZEI",
            "20261199", "ZTD18", "ZTD18", "510", "5", 1, 991801, 120000D, 12000D, 0D)
        ' Payment for the same closing, stored as minus 30,000 and tied to payment slip 991802.
        Ins("R12_SEIQ", "SEIQ_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,IKKATUZEI,ZEI",
            "20261199", "ZTD18", "ZTD18", "610", "6", 1, 991802, -30000D, 0D, 0D)
        ' Sales of 20,000 plus 2,000 tax for the earlier closing; together they give the previous
        ' balance of 22,000.
        Ins("R12_SEIQ", "SEIQ_YMD,SEQSK_CD,TOKSK_CD,DENKU_CD,DEN_BNR_CD,KEIJO_FL,DATA_NO,ZEIOFF,IKKATUZEI,ZEI",
            "20261099", "ZTD18", "ZTD18", "510", "5", 1, 991803, 20000D, 2000D, 0D)
        ' The slip header's SIME_YMD matches the searched closing so its lines are printed on this
        ' invoice.
        Ins("D11_URI_HD", "DATA_NO,DEN_NO,DEN_YMD,TOKSK_CD,SEQSK_CD,TOKSK_NM1,TOKSK_NM2,SIME_YMD,KEIJO_FL,TAX_PROC_FL",
            991801, 991801, "20261120", "ZTD18", "ZTD18", "Ｚ請求先", "", "20261199", 1, 1)
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_NM1,KIN,ZEIOFF,IKKATUZEI,KAZEI_CD,ZEIRIT",
            991801, 1, 1, "510", "Ｚ商品", 120000D, 120000D, 0D, "A2", 10D)
        ' The tax line has KIN and ZEIOFF of 0 and carries 12,000 only in IKKATUZEI, which the
        ' print test expects to see as the amount.
        Ins("D12_URI_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,HIN_NM1,KIN,ZEIOFF,IKKATUZEI,KAZEI_CD,ZEIRIT",
            991801, 2, 99, "961", "消費税", 0D, 0D, 12000D, "A2", 10D)
        Ins("D71_NYUKN_HD", "DATA_NO,DEN_NO,DEN_YMD,TOKSK_CD,SEQSK_CD,SIME_YMD", 991802, 991802, "20261125", "ZTD18", "ZTD18", "20261199")
        ' The payment line amount of 30,000 is positive here, unlike the negative billing row.
        Ins("D72_NYUKN_BD", "DATA_NO,MEI_SEQ,LINE_NO,DENKU_CD,KIN", 991802, 1, 1, "610", 30000D)
    End Sub

    Private Shared Sub Ins(ByVal PI_Tbl As String, ByVal PI_Cols As String, ByVal ParamArray PI_Vals() As Object)
        Dim prms As New List(Of SqlParameter) From {New SqlParameter("@p0", C_KAI)}
        For i As Integer = 0 To PI_Vals.Length - 1
            prms.Add(New SqlParameter("@p" & (i + 1), PI_Vals(i)))
        Next
        Dim sql As String = "INSERT INTO " & PI_Tbl & " (KAISYA_CD," & PI_Cols & ") VALUES (" &
                            String.Join(",", prms.Select(Function(p) p.ParameterName)) & ")"
        ' The insert must return Com01Err.Ok, so a bad seed row fails the constructor.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.RunSql(sql, 0, prms.ToArray))
    End Sub

    Protected Overrides Sub Cleanup()
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 991801",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 991801",
                                              "DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO = 991802",
                                              "DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND DATA_NO = 991802",
                                              "DELETE FROM C15_UNYO WHERE KAISYA_CD = @kai AND PG_ID = 'DL18' AND UNYO_KEY = 'INJI_NYK_MEI'",
                                              "DELETE FROM R12_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZTD18'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTD18'",
                                              "DELETE FROM WDL18_SEIQ WHERE KAISYA_CD = @kai AND TANID = 'ZT18'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Return codes are ignored, so tables left empty by a test are not errors.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>画面を出して締切日 2026/11/30・請求先 ZTD18・正だけを入れる（前回締の請求先に限らず、事業所は問わない）</summary>
    Private Shared Function Open() As FRM_DL18_001
        Dim f As New FRM_DL18_001()
        f.Show()
        Application.DoEvents()
        Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate").Text = "20261130"
        Ctl(Of Control)(f, "txtSeqskCdFr").Text = "ZTD18"
        ' Unchecking this box and taking the first business-unit entry keeps the search from
        ' filtering out the seeded customer.
        Ctl(Of CheckBox)(f, "chkOnlyPreSimeToksk").Checked = False
        Ctl(Of Ctl_GcColorCombo)(f, "cboJigyou").SelectedIndex = 0
        ' Only the original copy is selected, so F10 prints one kind of invoice.
        Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = True
        Ctl(Of CheckBox)(f, "chkInsatuOn_Hikae").Checked = False
        Return f
    End Function

    <Fact>
    Public Sub Search_ListsTheBillingCustomerWithItsBalances()
        Using f As FRM_DL18_001 = Open()
            ' The search must complete without any message or preview.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' The first 11 columns of the single row are compared as trimmed display text.
            Dim vals As List(Of String) = Enumerable.Range(0, 11).Select(Function(c) sh.Cells(0, c).Text.Trim).ToList()
            ' Previous balance 20,000 + 2,000 = 22,000; payment 30,000; carried over 22,000 −
            ' 30,000 = −8,000. Sales 120,000 plus tax 12,000 = 132,000, so the new balance is
            ' −8,000 + 132,000 = 124,000, shown as not yet issued.
            Assert.Equal(New String() {"ZTD18", "Ｚ請求先", "", "22,000", "30,000", "-8,000", "120,000", "12,000", "132,000", "124,000", "未発行"}, vals)
            ' A successful search enables F10.
            Assert.True(f.btnF10.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SearchWithoutClosingDate_AndIssueWithNeitherCopy_AreRefused()
        Using f As FRM_DL18_001 = Open()
            ' A successful search first leaves a row to issue, so the refusal comes from the
            ' unchecked copies and not from an empty list.
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Ctl(Of CheckBox)(f, "chkInsatuOn_Sei").Checked = False
            Assert.Contains("出力で「正」か「控」のどちらかをチェックONにしてください", WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick()))
            ' With the closing date cleared, the search must be refused.
            Ctl(Of Ctl_GcColorDate)(f, "txtSimeDate").Text = ""
            Assert.Contains("締切日を入力してください", WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            ' After the refused search, F10 is disabled.
            Assert.False(f.btnF10.Enabled)
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTD18'", ds, "T", New SqlParameter("@kai", C_KAI))
        ' Neither refusal marked the customer as issued.
        Assert.Equal(0, CInt(ds.Tables("T").Rows(0)("SEIQ_FL")))
    End Sub

    <Fact>
    Public Sub F10_PrintsTheInvoiceOfTheSelectedCustomerAndMarksItIssued()
        ' The invoice template is looked up next to the test assembly.
        FK01.gstrXlsDirNm = IO.Path.GetDirectoryName(GetType(DL18Tests).Assembly.Location)
        ' Pages are matched against this start time minus one second, so PNGs from earlier runs do
        ' not count.
        Dim started As Date = Date.Now
        Ins("C15_UNYO", "PG_ID,TAN_CD,UNYO_KEY,KEY_NM,UNYO_VAL", "DL18", "", "INJI_NYK_MEI", "INJI_NYK_MEI", "1")     '入金明細を印字する
        Using f As FRM_DL18_001 = Open()
            ' With preview off, F10 prints straight to the default printer.
            Ctl(Of CheckBox)(f, "chkPreview").Checked = False
            Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdBody").ActiveSheet
            Assert.Equal(1, sh.GetSelections().Length)     '検索のあと一覧の行は選ばれている
            Dim m As List(Of String) = WithMessagesAndPreviews(f, Sub() f.btnF10.PerformClick())
            ' Any message fails the test, and the joined texts appear in the failure.
            Assert.True(m.Count = 0, String.Join("|", m))
            '印刷した帳票の明細：売上行と入金行は金額、消費税行は伝票の消費税（IKKATUZEI）を円で
            Dim xlsx As String = IO.Path.Combine(m_dir, "請求書.xlsx")
            ' The form's XlsxReport1 is read by reflection, and its report is saved as xlsx so the
            ' printed contents can be checked cell by cell.
            f.GetType().GetProperty("XlsxReport1", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f).Report.SaveAs(xlsx, 0)
            Using pkg As New OfficeOpenXml.ExcelPackage(New IO.FileInfo(xlsx))
                ' Cells are grouped by worksheet row, so each check needs the label and its amount
                ' on the same row.
                Dim rows = pkg.Workbook.Worksheets(1).Cells.Where(Function(c) c.Value IsNot Nothing).GroupBy(Function(c) c.Start.Row).
                           Select(Function(g) g.Select(Function(c) CStr(c.Value).Trim).ToList()).ToList()
                Assert.Contains(rows, Function(r) r.Contains("Ｚ商品") AndAlso r.Contains("120,000"))
                Assert.Contains(rows, Function(r) r.Contains("消費税") AndAlso r.Contains("12,000"))
                ' The payment line is expected as the text 入金610 with 30,000 on the same row.
                Assert.Contains(rows, Function(r) r.Contains("入金610") AndAlso r.Contains("30,000"))
            End Using
        End Using
        Dim dir As New IO.DirectoryInfo(IO.Path.Combine(IO.Path.GetTempPath(), "VBReportPrinter", "MiteRioPrinter"))
        Assert.True(dir.Exists AndAlso dir.GetFiles("請求書*.png").Any(Function(fi) fi.LastWriteTime >= started.AddSeconds(-1)), "no page printed")
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTD18'", ds, "T", New SqlParameter("@kai", C_KAI))
        ' Printing marked the customer as issued.
        Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("SEIQ_FL")))
    End Sub

    ''' <summary>
    ''' F7 は WebReport と連携した請求先（WR_USER_NAME が WebReport のユーザー ZTWR18）の請求書（正）を PDF にして、電子帳簿 Index（App_WR11_CHOBO）に
    ''' 行を足し、ファイル共有の代替（stubs/azurefiles、起動しておく。保存先 AZF_DIR、既定 /tmp/azurefiles-standin）の tk\ZTWR18 に上げて、請求先を発行済みにする。
    ''' PDF は LibreOffice で作る（libreoffice-calc-nogui）。WebReport のユーザーと帳簿とファイルは後で消す。
    ''' </summary>
    <Fact>
    Public Sub F7_UploadsTheInvoicePdfOfTheLinkedCustomerToWebReport()
        Const C_USER As String = "ZTWR18"
        FK01.gstrXlsDirNm = IO.Path.GetDirectoryName(GetType(DL18Tests).Assembly.Location)
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")     'WebReport の DB も SQL Server の代替
        ' When MSSQL_PORT is set, it is appended as server,port to the WebReport server name; the
        ' comma check stops it from being added twice.
        If Not String.IsNullOrEmpty(port) AndAlso Not FK01.gunyWR_SERVER_NAME.Contains(",") Then FK01.gunyWR_SERVER_NAME &= "," & port
        Dim errMsg As String = ""
        Assert.Equal(0, MDL_FK30_WebReport.ConnectToWebReportDB(errMsg))
        Assert.Equal(0, MDL_FK30_WebReport.GetWRKeiyakuInfo(errMsg))
        Dim store As String = IO.Path.Combine(If(Environment.GetEnvironmentVariable("AZF_DIR"), "/tmp/azurefiles-standin"), FK01.gunyWR_KEIYAKU_ID, "tk", C_USER)
        Dim wr As Com01 = MDL_FK30_WebReport.gcnnWReport
        Dim usr As New SqlParameter("@user", C_USER)
        Try
            ' Creates the WebReport user under the current contract ID, and the insert must report
            ' 0.
            Assert.Equal(0, CInt(wr.RunSql("INSERT INTO ApplicationWRUsers (ID, USERNAME, USERROLE, KEIYAKU_ID, TOKSK_SIYO_KBN, TOKSK_MAIL_FL) VALUES (@user, @user, '0', @kei, '1', 'False')",
                                           0, usr, New SqlParameter("@kei", FK01.gunyWR_KEIYAKU_ID))))
            ' Links the seeded customer to that WebReport user through WR_USER_NAME.
            FK01.gcnnMain.RunSql("UPDATE M32_TOKSK SET WR_USER_NAME = @user WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTD18'", 0,
                                 New SqlParameter("@user", C_USER), New SqlParameter("@kai", C_KAI))
            Using f As FRM_DL18_001 = Open()
                Assert.Empty(WithMessagesAndPreviews(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick()))
                ' If F7 stays disabled, the failure shows the WebReport option value.
                Assert.True(f.btnF7.Enabled, "F7 is off: WebReport option " & FK01.gunyWEB_REPORT_OPTION)
                ' The only message must be the upload confirmation for the original invoice.
                Assert.Equal(New String() {"電子帳簿「請求書（正）」をアップロードしました"}, WithMessagesAndPreviews(f, Sub() f.btnF7.PerformClick()).ToArray)
            End Using
            Dim ds As New DataSet
            ' The connection is opened again before the Index is read.
            Assert.Equal(0, MDL_FK30_WebReport.ConnectToWebReportDB(errMsg))
            MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter("SELECT CHOBO_ID, UP_FILE_NM, DW_FILE_NM, DATA_NO, PG_ID, T_CD FROM App_WR11_CHOBO WHERE USER_NAME = @user", ds, "c", New SqlParameter("@user", C_USER))
            Assert.Equal(1, ds.Tables("c").Rows.Count)
            Dim row As DataRow = ds.Tables("c").Rows(0)
            ' DATA_NO is S followed by the closing date entered in Open.
            Assert.Equal("S20261130", row("DATA_NO").ToString.Trim)
            Assert.Equal("DL18", row("PG_ID").ToString.Trim)
            ' DW_FILE_NM starts with the customer, report name and closing date joined by double
            ' underscores.
            Assert.StartsWith("ZTD18__請求書__20261130__", row("DW_FILE_NM").ToString.Trim)
            Dim pdf As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(store, row("UP_FILE_NM").ToString.Trim))
            ' The stored file must begin with the PDF signature.
            Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(pdf, 0, 4))
            ds = New DataSet
            FK01.gcnnMain.ExecuteAdapter("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZTD18'", ds, "T", New SqlParameter("@kai", C_KAI))
            Assert.Equal(1, CInt(ds.Tables("T").Rows(0)("SEIQ_FL")))
        Finally
            If MDL_FK30_WebReport.ConnectToWebReportDB(errMsg) = 0 Then
                MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM App_WR11_CHOBO WHERE USER_NAME = @user", 0, New SqlParameter("@user", C_USER))
                MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM ApplicationWRUsers WHERE USERNAME = @user", 0, New SqlParameter("@user", C_USER))
            End If
            If IO.Directory.Exists(store) Then IO.Directory.Delete(store, True)
        End Try
    End Sub

    <Fact>
    Public Sub Syosai_OkWithNoPrinterListed_ClosesWithOk()
        Using d As New FRM_DL18_002()
            d.Show()
            Application.DoEvents()
            ' Both printer lists are emptied so OK is pressed with no printer to choose.
            Ctl(Of Ctl_GcColorCombo)(d, "cboPrinter_Sei").Items.Clear()
            Ctl(Of Ctl_GcColorCombo)(d, "cboPrinter_Hikae").Items.Clear()
            Assert.Empty(WithMessages(d, Sub() Ctl(Of Button)(d, "btnOk").PerformClick(), Sub(t) Application.DoEvents()))
            ' The dialog must close with OK and show no message.
            Assert.Equal(DialogResult.OK, d.DialogResult)
        End Using
    End Sub
End Class
