' Tests the FB deposit import form with a fixed-width bank file. Each test writes the file into a
' sub-folder of m_dir and points the form at it. It runs the read handler, then checks the grid,
' the slips F5 writes, or the workbook the F10 preview exports. The constructor repoints the
' program's global temp and template folders. Preview output therefore lands in m_dir, and
' templates come from the test assembly's folder. AddCustomer seeds the one billing customer whose
' payer name the file matches, and Slips reads back what F5 wrote. Cleanup deletes detail and log
' rows through their headers before deleting the headers.
Option Explicit On

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports FarPoint.Win.Spread
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' 076 FB入金インポート（D73）：フォルダの FB ファイル（入出金明細）を読み込む（F1）と、依頼人名で請求先を引き当て、
''' 回収予定額（請求残高）との差額と備考を一覧に出すこと。入金作成（F5）が対象の行の入金伝票を書き、
''' 請求確定済みの請求先は登録しないこと。プレビュー（F10）が確認表に同じ行を出すこと。
''' 画面は Main と同じく New FRM_D73_001 で作って表示する（表示が要る：xvfb-run）。運用設定は基本データのまま
''' （入出金明細・依頼人名で検索・手数料自動計上なし）。会社 0001 に請求先 ZD73A（依頼人名 ZD73 PAYER、請求残 50,000）を作り、
''' その入金伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class D73Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' Folder the read step is pointed at, created under m_dir in the constructor.
    ''' </summary>
    Private ReadOnly m_fbDir As String

    Public Sub New()
        MyBase.New("D73", C_KAI, "ZT73", "ZTPC73", "FB入金インポート")
        ' These are globals, so every form this test opens uses them; the preview test finds its
        ' xlsx under m_dir because of this line.
        FK01.gstrMyTmpDirNm = m_dir
        FK01.gstrXlsDirNm = Path.GetDirectoryName(GetType(D73Tests).Assembly.Location)
        m_fbDir = Path.Combine(m_dir, "fb")
        Directory.CreateDirectory(m_fbDir)
    End Sub

    Protected Overrides Sub Cleanup()
        ' A factory rather than one shared object, because a SqlParameter can belong to only one
        ' command's parameter collection at a time.
        Dim kai = Function() New SqlParameter("@kai", C_KAI)
        For Each tbl As String In New String() {"D72_NYUKN_BD", "DR72_NYUKN_BD_LOG", "DR71_NYUKN_HD_LOG"}
            ' Detail and log rows carry no customer code, so they are found through the ZT D71
            ' headers; this loop must run before the header delete below.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN (SELECT DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZD73%')", 0, kai())
        Next
        For Each tbl As String In New String() {"D71_NYUKN_HD WHERE KAISYA_CD = @kai AND TOKSK_CD", "R11_URINYUKN WHERE KAISYA_CD = @kai AND SEQSK_CD",
                                                "R12_SEIQ WHERE KAISYA_CD = @kai AND SEQSK_CD", "R14_URINYUKNMAE WHERE KAISYA_CD = @kai AND SEQSK_CD",
                                                "M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD", "M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD"}
            ' Each entry ends in its customer column, so appending the LIKE completes the WHERE
            ' clause. D71 and M32 filter on TOKSK_CD, the other tables on SEQSK_CD.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " LIKE 'ZD73%'", 0, kai())
        Next
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, kai())
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先 ZD73A（依頼人名 ZD73 PAYER、月末締、請求確定日 PI_Kakutei）と 11/30 の請求残 50,000</summary>
    Private Shared Sub AddCustomer(ByVal PI_Kakutei As String)
        ' IRAININ_NM holds the payer name the import matches against the file's payer field.
        ' PI_Kakutei fills SEIQ_KAKUTEI_YMD: empty leaves billing unconfirmed, a date makes F5
        ' refuse.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_NM2, TOKSK_RM, IRAININ_NM, OYA_FL, SIME_TYPE, SIME_YMD1, SIYO_KBN, GENKAKE_FL," &
            " SEK_PRN_FL, JIGYOU_CD, SEIQ_SIM_YMD, SEIQ_KAKUTEI_YMD, NYUKIN_GRP_KBN, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZD73A', 'ZD73A', N'ＦＢ請求先', '', N'ＦＢ', 'ZD73 PAYER', 1, 0, 99, 1, 1, 1, '', '', @kak, '', 'JPY', '0', '0', '2026/01/01 00:00', '2026/01/01 00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@kak", PI_Kakutei))))
        ' Both opening balances are 50,000. This is the expected collection amount that the 49,560
        ' transfer is compared against in column 8.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, CNTER) VALUES (@kai, 'ZD73A', '20261130', 50000, '20261130', 50000, 0)",
            0, New SqlParameter("@kai", C_KAI))))
    End Sub

    ''' <summary>固定長の1レコード（200文字）</summary>
    Private Shared Function Rec(ByVal ParamArray PI_Fields() As Object) As String
        ' Arguments alternate between value and width. Each value is left-aligned and space-padded
        ' to its width, then the record is padded to 200 characters. PadRight never truncates, so
        ' a value longer than its width shifts every later field.
        Dim sb As New StringBuilder
        For i As Integer = 0 To PI_Fields.Length - 1 Step 2
            sb.Append(CStr(PI_Fields(i)).PadRight(CInt(PI_Fields(i + 1))))
        Next
        Return sb.ToString.PadRight(200)
    End Function

    ''' <summary>入出金明細（種別 PI_Syubetu）の FB ファイル：12/1 付の振込入金 49,560（ZD73 PAYER）と 3,000（UNKNOWN）</summary>
    Private Sub WriteFbFile(Optional ByVal PI_Syubetu As String = "03")
        ' A data record starting with kind 2. The amount is zero-filled to 12 digits and the payer
        ' name sits in the last 48-character field; the other fields are fixed filler.
        Dim bd = Function(PI_Kin As String, PI_Nm As String) Rec("2", 1, "00000001", 8, "081201", 6, "081201", 6, "1", 1, "11", 2, PI_Kin.PadLeft(12, "0"c), 12,
                                                                 "0", 12, "", 6, "", 6, "", 1, "", 7, "", 3, "", 10, PI_Nm, 48)
        ' Layout is header, two data records, a kind-8 record and a kind-9 record, joined by CRLF
        ' and written in code page 932. The header's second field is PI_Syubetu, which the refusal
        ' test changes.
        File.WriteAllText(Path.Combine(m_fbDir, "nyusyu.txt"), String.Join(vbCrLf, {
            Rec("1", 1, PI_Syubetu, 2, "0", 1, "081201", 6, "081201", 6, "081201", 6, "0001", 4, "ZBANK", 15, "001", 3, "ZSITEN", 15, "", 3, "1", 1, "1234567", 10),
            bd("49560", "ZD73 PAYER"), bd("3000", "UNKNOWN"), Rec("8", 1), Rec("9", 1)}) & vbCrLf, Encoding.GetEncoding(932))
    End Sub

    ''' <summary>フォルダを入れて読み込み（F1）、出たメッセージを返す</summary>
    Private Function ReadFiles(ByVal f As Form) As List(Of String)
        ' The folder box is set directly and the search handler invoked, as if the user typed a
        ' path and pressed the read button.
        Ctl(Of Control)(f, "txtBankFileDir").Text = m_fbDir
        Return WithMessages(f, Sub() Invoke(f, "btnSearch_Click", Nothing, EventArgs.Empty), Sub(texts) Application.DoEvents())
    End Function

    ''' <summary>入金作成（F5）の確認に「はい」で答え、更新の非同期処理が終わるまでのメッセージを返す</summary>
    Private Shared Function F5(ByVal f As Form) As List(Of String)
        ' The update worker is a private property, fetched by reflection before F5 so it can be
        ' polled.
        Dim bw = CType(f.GetType().GetProperty("bgWorkerKousin", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), BackgroundWorker)
        ' The confirmation is answered Yes. Polling goes on until the worker is idle, the form is
        ' enabled and at least two message texts are collected, or until 20 seconds pass.
        Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
            Sub(texts)
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Do
                    Application.DoEvents()
                    Threading.Thread.Sleep(20)
                Loop While (bw.IsBusy OrElse Not f.Enabled OrElse texts.Count < 2) AndAlso sw.Elapsed.TotalSeconds < 20
                Application.DoEvents()
            End Sub, DialogResult.Yes)
    End Function

    ''' <summary>ZD73A の 12/1 付入金伝票の伝票数と振込（電区 610）の金額</summary>
    Private Shared Function Slips() As Decimal()
        Dim ds As New DataSet
        ' Counts distinct slips and sums their 610 lines for ZD73A on the file's slip date. ISNULL
        ' turns an empty sum into 0 rather than DBNull, so the no-slip case compares as {0, 0}.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(
            "SELECT COUNT(DISTINCT HD.DATA_NO) AS CNT, ISNULL(SUM(BD.KIN), 0) AS KIN FROM D71_NYUKN_HD AS HD INNER JOIN D72_NYUKN_BD AS BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.DATA_NO = HD.DATA_NO" &
            " WHERE HD.KAISYA_CD = @kai AND HD.TOKSK_CD = 'ZD73A' AND HD.DEN_YMD = '20261201' AND BD.DENKU_CD = '610'", ds, "D71", New SqlParameter("@kai", C_KAI)))
        Return {CDec(ds.Tables("D71").Rows(0)("CNT")), CDec(ds.Tables("D71").Rows(0)("KIN"))}
    End Function

    <Fact>
    Public Sub Read_MatchesThePayerAndShowsTheShortfall_F5WritesTheReceipt()
        AddCustomer("")
        WriteFbFile()
        Using f As New FRM_D73_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(ReadFiles(f))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spd1").ActiveSheet
            ' One row per data record, in file order.
            Assert.Equal(2, sh.RowCount)
            '列 0 請求先・4 振込額・7 入金額・8 回収予定額・9 差額・17 備考
            Assert.Equal({"ZD73A", "49560", "49560", "50000", "-440", "入金不足"},
                         {sh.Cells(0, 0).Text, CDec(sh.Cells(0, 4).Value).ToString("0"), CDec(sh.Cells(0, 7).Value).ToString("0"),
                          CDec(sh.Cells(0, 8).Value).ToString("0"), CDec(sh.Cells(0, 9).Value).ToString("0"), sh.Cells(0, 17).Text})
            ' The UNKNOWN payer matches no customer, so the customer cell stays blank and the
            ' remarks column flags it. Row 0 traces the shortfall: 49,560 received against 50,000
            ' expected gives -440.
            Assert.Equal({"", "請求先自動引当不能"}, {sh.Cells(1, 0).Text, sh.Cells(1, 17).Text})
            ' Only the matched row becomes a slip, so F5 reports one slip and Slips finds a single
            ' slip totalling 49,560.
            Assert.Contains("1枚の入金伝票を登録しました。", String.Join("|", F5(f)))
        End Using
        Assert.Equal({1D, 49560D}, Slips())
    End Sub

    <Fact>
    Public Sub F5_BillingAlreadyConfirmed_WritesNothing()
        ' A non-empty confirmation date makes F5 refuse, so Slips must return {0, 0}.
        AddCustomer("20261299")
        WriteFbFile()
        Using f As New FRM_D73_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(ReadFiles(f))
            Assert.Contains("2026/12/31の請求確定済みのため登録できません。", String.Join("|", F5(f)))
        End Using
        Assert.Equal({0D, 0D}, Slips())
    End Sub

    <Fact>
    Public Sub Read_HeaderOfAnotherKind_IsRefused()
        ' Any header kind other than 03 must stop the read with this message and leave the first
        ' row's remarks empty.
        WriteFbFile("01")
        Using f As New FRM_D73_001()
            f.Show()
            Application.DoEvents()
            Assert.Contains("ヘッダレコードの種別コードが  03 （振込入金通知）ではありません。", String.Join("|", ReadFiles(f)))
            Assert.Equal("", Ctl(Of FpSpread)(f, "spd1").ActiveSheet.Cells(0, 17).Text)
        End Using
    End Sub

    <Fact>
    Public Sub F10_PreviewListsTheRows()
        AddCustomer("")
        WriteFbFile()
        Using f As New FRM_D73_001()
            f.Show()
            Application.DoEvents()
            Assert.Empty(ReadFiles(f))
            Dim msgs As New List(Of String)
            ' A 200 ms timer handles the windows SubF10Syori opens. The preview is exported to
            ' Excel, any other visible window is recorded by caption, and each is closed
            ' asynchronously. The main form and FRM_COM09_001 windows are skipped.
            Using t As New Timer With {.Interval = 200}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 Then Continue For
                            If TypeOf frm Is FRM_COM01_Preview Then
                                CType(frm, FRM_COM01_Preview).ExcelOutDirect()
                            Else
                                msgs.Add(frm.Text)
                            End If
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' The timer only fires while this call pumps messages, for example inside a modal
                ' preview; the Using disposes it once the call returns.
                Invoke(f, "SubF10Syori")
            End Using
            Assert.Empty(msgs)
        End Using
        ' The exported file name matches the title passed to the base constructor.
        Using pkg As New ExcelPackage(New FileInfo(Path.Combine(m_dir, "FB入金インポート.xlsx")))
            ' Cell texts of every sheet are pooled, so the checks do not depend on which sheet or
            ' cell holds a value.
            Dim texts As List(Of String) = pkg.Workbook.Worksheets.SelectMany(Function(ws) ws.Cells.Select(Function(c) CStr(c.Text))).ToList
            For Each s As String In {"ZD73A", "49,560", "50,000", "-440", "入金不足", "請求先自動引当不能", "UNKNOWN"}
                Assert.Contains(s, texts)
            Next
        End Using
    End Sub
End Class
