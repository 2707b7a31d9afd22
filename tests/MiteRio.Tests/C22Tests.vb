' Imports sales and purchase text files through the slip-import screen and checks the slip rows
' written. It also deletes imported sales slips through the same screen. AddMasters creates a
' customer and an item with the ZT22 prefix. Each import test writes a file in code page 932 into
' the test directory, sets the screen's radio buttons and path, and calls the non-public
' btnImport_Click. WithMessages gathers the messages shown meanwhile. ImportTwoSlips and
' SlipNumbers feed the delete tests, which answer the confirmation with Yes. Cleanup removes what
' the imports and masters can leave behind: slip bodies and logs before headers, then masters.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' 101 伝票インポート（C22）：売上のテキスト（カンマ区切り・シフトJIS、見出し行なし、項目は既定の
''' 売上日・得意先・商品・倉庫・数量・金額）を取り込み、1伝票（同じ売上日・得意先の2行が明細2行）として
''' 売上ヘッダ（D11_URI_HD）と明細（D12_URI_BD）に書き、取り込んだファイルを _bak.txt に改名すること。
''' 画面は Main と同じく New FRM_C22_001 で作って表示し、売上・カンマを選んでインポートボタンの処理を呼ぶ
''' （表示が要る：xvfb-run）。SQL Server の代替（stubs/sqlserver）と db/ の基本データが前提。
''' 得意先・商品はコード ZT22 で始まる行を作り、その得意先の売上伝票とともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class C22Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    ''' <summary>
    ''' The customer and item codes start with ZT22, so Cleanup's LIKE 'ZT22%' catches them together
    ''' with the supplier ZT22S.
    ''' </summary>
    Private Const C_TOK As String = "ZT22C"
    Private Const C_HIN As String = "ZT22H"

    Public Sub New()
        MyBase.New("C22", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        Const C_DATA As String = "(SELECT DATA_NO FROM D11_URI_HD WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT22%')"
        ' D11_URI_HD must be deleted last. C_DATA looks up slip numbers in it, and an earlier
        ' delete would leave the other three tables with nothing to match.
        For Each tbl As String In New String() {"D12_URI_BD", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG", "D11_URI_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_DATA, 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each tbl As String In New String() {"R11_URINYUKN", "R12_SEIQ"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT22%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        Const C_SIR As String = "(SELECT DATA_NO FROM D31_SIR_HD WHERE KAISYA_CD = @kai AND SIRSK_CD LIKE 'ZT22%')"
        For Each tbl As String In New String() {"R21_SIRSHA", "R22_SIHA", "R24_SIRSHAMAE", "R31_SOUKO_HIN"}
            ' Besides the purchase slip numbers, these tables are also filtered on DEN_BNR_CD '1'.
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DEN_BNR_CD = '1' AND DATA_NO IN " & C_SIR, 0, New SqlParameter("@kai", C_KAI))
        Next
        ' D31_SIR_HD comes last for the same reason as D11_URI_HD above: C_SIR reads its slip
        ' numbers from it.
        For Each tbl As String In New String() {"R23_KESAI_YOTEI", "DR32_SIR_BD_LOG", "DR31_SIR_HD_LOG", "D32_SIR_BD", "D31_SIR_HD"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND DATA_NO IN " & C_SIR, 0, New SqlParameter("@kai", C_KAI))
        Next
        For Each s As String In New String() {"M42_SIRSK WHERE SIRSK_CD = 'ZT22S'", "M65_TUKA WHERE TUKA_CD = 'Z22'", "M66_RATE WHERE TUKA_CD = 'Z22'",
                                              "C15_UNYO WHERE PG_ID = 'C22' AND UNYO_KEY = 'Koumoku_Purchase'"}
            ' Each string already carries its own WHERE clause, so the company condition is
            ' appended with AND.
            FK01.gcnnMain.RunSql("DELETE FROM " & s & " AND KAISYA_CD = @kai", 0, New SqlParameter("@kai", C_KAI))
        Next
        FK01.gcnnMain.RunSql("DELETE FROM M52_HIN WHERE KAISYA_CD = @kai AND HIN_CD LIKE 'ZT22%'", 0, New SqlParameter("@kai", C_KAI))
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZT22%'", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先を兼ねる得意先（円・掛）と商品（課税売上 A2＝10%、在庫不要）を1件ずつ</summary>
    Private Shared Sub AddMasters()
        ' Each insert must return 0, so a failed master insert stops the test here rather than
        ' surfacing later as a confusing import result.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_YMD1, SIYO_KBN, GENKAKE_FL, SEK_PRN_FL," &
            " SEIQ_SIM_YMD, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @cd, @nm, @nm, 99, 1, 1, 1, '20261099', 'JPY', 0, 0, '1900/01/01 00:00:00', '1900/01/01 00:00:00', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK), New SqlParameter("@nm", "取込テスト得意先"))))
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, HIN_RM, TANI_NM, JUR_TANI_NM, TANKA_FL, G_TANKA_FL, ZAI_TANKA_FL, KAZEI_URICD," &
            " KAZEI_SIRCD, SOUKO_CD, SIYO_KBN, HGEN_TNK_NUKI, HIRI_SUR, TUKA_CD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, @cd, @nm, @nm, '個', 'kg', 'P', 'P', 'P', 'A2', 'Q2', '0001', 1, 600, 1, 'JPY', GETDATE(), GETDATE())",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_HIN), New SqlParameter("@nm", "取込テスト商品"))))
    End Sub

    <Fact>
    Public Sub Import_UriFile_WritesOneSlipWithTwoLines()
        AddMasters()
        ' Both lines share the sales date and customer, and that is what groups them into a single
        ' slip.
        Dim ymd As String = Today.ToString("yyyyMMdd")
        Dim file As String = Path.Combine(m_dir, "uri.csv")
        System.IO.File.WriteAllText(file, ymd & "," & C_TOK & "," & C_HIN & ",0001,5,5000" & vbCrLf &
                                          ymd & "," & C_TOK & "," & C_HIN & ",0001,2,2000" & vbCrLf, Encoding.GetEncoding(932))
        Dim msgs As List(Of String)
        Using f As New FRM_C22_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, "radImp_Uri").Checked = True
            Ctl(Of Ctl_ColorCheck)(f, "chkKoumokuId").Checked = False
            Ctl(Of Ctl_ColorRadio)(f, "radKugiri_Comma").Checked = True
            Ctl(Of Ctl_ColorRadio)(f, "radMoji_ShiftJIS").Checked = True
            Ctl(Of Ctl_GcColorText)(f, "txtFilePath").Text = file
            ' The click handler is called directly with the form as sender. WithMessages returns
            ' the texts of the messages shown while it runs.
            msgs = WithMessages(f, Sub() Invoke(f, "btnImport_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents())
        End Using

        ' The count is of slips, not lines: two file lines make one slip, hence 1 of 1.
        Assert.Contains("1件中1件を取込みました。", msgs)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT H.IMPORT_FL, B.LINE_NO, B.DENKU_CD, B.HIN_CD, B.SUR, B.TANKA, B.KIN, B.ZEI" &
                                     " FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.TOKSK_CD = @cd ORDER BY B.LINE_NO", ds, "D11",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Dim rows As DataRowCollection = ds.Tables("D11").Rows
        ' The join yields one row per body line, so two rows means one header with two lines.
        Assert.Equal(2, rows.Count)
        Assert.Equal(1, CInt(rows(0)("IMPORT_FL")))
        Assert.Equal(C_HIN, rows(0)("HIN_CD").ToString.Trim)
        Assert.Equal(New Decimal() {5D, 2D}, New Decimal() {CDec(rows(0)("SUR")), CDec(rows(1)("SUR"))})
        ' Unit price is 1,000 on both lines: 5,000 / 5 and 2,000 / 2.
        Assert.Equal(New Decimal() {1000D, 1000D}, New Decimal() {CDec(rows(0)("TANKA")), CDec(rows(1)("TANKA"))})
        ' The tax is 10% of each line amount: 5,000 gives 500 and 2,000 gives 200.
        Assert.Equal(New Decimal() {500D, 200D}, New Decimal() {CDec(rows(0)("ZEI")), CDec(rows(1)("ZEI"))})
        ' The extension changes as well: uri.csv is renamed to uri_bak.txt in the same directory.
        Assert.True(System.IO.File.Exists(Path.Combine(m_dir, "uri_bak.txt")))
    End Sub

    ''' <summary>
    ''' 外貨（通貨 Z22、今月のレート 150）の仕入先 ZT22S の仕入を、外貨金額 100・数量 4・重量 8 で取り込む（項目は仕入日・仕入先・
    ''' 商品・倉庫・数量・重量・外貨金額、円の金額の列なし）：円の金額 15,000、重量単価（税抜）はその円の金額から 15,000 / 8 = 1,875
    ''' </summary>
    <Fact>
    Public Sub Import_SirFileInForeignCurrency_JurTankaFromYenAmount()
        AddMasters()
        ' The rate row's YM is this month, so it applies to a purchase dated today. The C15_UNYO
        ' row sets the purchase field order for C22, without a yen amount column.
        For Each s As String In New String() {
            "INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, KIN_KETA, TANKA_KETA, TUKA_NM, CNTER, TRK_YMD, MNT_YMD) VALUES (@kai, 'Z22', 2, 2, 'Z22', 0, GETDATE(), GETDATE())",
            "INSERT INTO M66_RATE (KAISYA_CD, TUKA_CD, YM, RATE, CNTER) VALUES (@kai, 'Z22', @ym, 150, 0)",
            "INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIHSK_CD, SIRSK_NM1, SIRSK_RM, SIYO_KBN, SIME_YMD1, OYA_FL, GENKAKE_FL, TAX_PROC_FL, TUKA_CD, GAIKOKU_FL," &
            " SIRSK_SYUBETU, SHA_FL, FB_TESURYO, TRK_YMD, MNT_YMD) VALUES (@kai, 'ZT22S', 'ZT22S', 'ZT22S', 'ZT22S', 1, 99, 1, 1, 0, 'Z22', 1, '0', '0', '0', GETDATE(), GETDATE())",
            "INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL, CNTER) VALUES (@kai, 'C22', '', 'Koumoku_Purchase', 'DEN_YMD,SIRSK_CD,HIN_CD,SOUKO_CD,SUR,JUR,GAI_KIN', 0)"}
            ' Every statement gets both parameters; @ym is simply unused by the ones that do not
            ' need it.
            Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI), New SqlParameter("@ym", Today.ToString("yyyyMM")))))
        Next
        Dim file As String = Path.Combine(m_dir, "sir.csv")
        ' The fields follow the configured order: today's date, supplier, item, warehouse 0001,
        ' quantity 4, weight 8, foreign amount 100.
        System.IO.File.WriteAllText(file, Today.ToString("yyyyMMdd") & ",ZT22S," & C_HIN & ",0001,4,8,100" & vbCrLf, Encoding.GetEncoding(932))
        Using f As New FRM_C22_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, "radImp_Sir").Checked = True
            Ctl(Of Ctl_ColorCheck)(f, "chkKoumokuId").Checked = False
            Ctl(Of Ctl_ColorRadio)(f, "radKugiri_Comma").Checked = True
            Ctl(Of Ctl_ColorRadio)(f, "radMoji_ShiftJIS").Checked = True
            Ctl(Of Ctl_GcColorText)(f, "txtFilePath").Text = file
            Assert.Contains("1件中1件を取込みました。", WithMessages(f, Sub() Invoke(f, "btnImport_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents()))
        End Using
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT B.KIN, B.JUR_TANKA_ZEIOFF FROM D32_SIR_BD B INNER JOIN D31_SIR_HD H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO" &
                                     " WHERE H.KAISYA_CD = @kai AND H.SIRSK_CD = 'ZT22S'", ds, "D32", New SqlParameter("@kai", C_KAI))
        ' Worked: 100 × 150 gives 15,000 yen, and 15,000 / 8 gives 1,875. Dividing the foreign
        ' amount instead would give 100 / 8 = 12.5.
        Assert.Equal(New Decimal() {15000D, 1875D}, New Decimal() {CDec(ds.Tables("D32").Rows(0)("KIN")), CDec(ds.Tables("D32").Rows(0)("JUR_TANKA_ZEIOFF"))})
    End Sub

    ''' <summary>売上を2伝票（今日と前日の売上日）取り込む。取り込んだ伝票の伝票No（売上日順）を返す</summary>
    Private Function ImportTwoSlips() As List(Of Integer)
        AddMasters()
        Dim file As String = Path.Combine(m_dir, "uri2.csv")
        ' Different sales dates split the same customer into two slips. The first line is dated
        ' today and the second yesterday.
        System.IO.File.WriteAllText(file, Today.ToString("yyyyMMdd") & "," & C_TOK & "," & C_HIN & ",0001,5,5000" & vbCrLf &
                                          Today.AddDays(-1).ToString("yyyyMMdd") & "," & C_TOK & "," & C_HIN & ",0001,2,2000" & vbCrLf, Encoding.GetEncoding(932))
        Using f As New FRM_C22_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, "radImp_Uri").Checked = True
            Ctl(Of Ctl_ColorCheck)(f, "chkKoumokuId").Checked = False
            Ctl(Of Ctl_ColorRadio)(f, "radKugiri_Comma").Checked = True
            Ctl(Of Ctl_ColorRadio)(f, "radMoji_ShiftJIS").Checked = True
            Ctl(Of Ctl_GcColorText)(f, "txtFilePath").Text = file
            Assert.Contains("2件中2件を取込みました。", WithMessages(f, Sub() Invoke(f, "btnImport_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents()))
        End Using
        ' SlipNumbers sorts by sales date, so index 0 is yesterday's slip and index 1 is today's.
        Return SlipNumbers()
    End Function

    Private Function SlipNumbers() As List(Of Integer)
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT DEN_NO FROM D11_URI_HD WHERE KAISYA_CD = @kai AND TOKSK_CD = @cd ORDER BY DEN_YMD", ds, "D11",
                                     New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", C_TOK))
        Return ds.Tables("D11").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("DEN_NO"))).ToList()
    End Function

    ''' <summary>インポートデータ削除（売上・取込日は今日）を伝票No PI_DenNo（空なら一括）で、確認に「はい」と答えて行う</summary>
    Private Shared Function DeleteImported(ByVal PI_DenNo As String) As List(Of String)
        Using f As New FRM_C22_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, "radDelete_Uri").Checked = True
            Ctl(Of Ctl_GcColorText)(f, "txtDenNo").Text = PI_DenNo
            ' DialogResult.Yes is handed to WithMessages as the answer for the confirmation
            ' dialog.
            Return WithMessages(f, Sub() Invoke(f, "btnDelete_Click", f, EventArgs.Empty), Sub(t) Application.DoEvents(), DialogResult.Yes)
        End Using
    End Function

    <Fact>
    Public Sub Delete_ByImportDate_DeletesEverySlipOfTheImport()
        ' Both slips carry today's import date, so deleting without a slip number must remove
        ' both.
        Assert.Equal(2, ImportTwoSlips().Count)
        Dim msgs As List(Of String) = DeleteImported("")
        Assert.Contains("売上データの削除が完了しました。", msgs)
        Assert.Empty(SlipNumbers())
    End Sub

    <Fact>
    Public Sub Delete_BySlipNo_DeletesThatSlipOnly()
        Dim nos As List(Of Integer) = ImportTwoSlips()
        ' nos(1) is the slip dated today. Only nos(0), yesterday's, may remain.
        Dim msgs As List(Of String) = DeleteImported(CStr(nos(1)))
        Assert.Contains("売上データの削除が完了しました。", msgs)
        Assert.Equal(New Integer() {nos(0)}, SlipNumbers().ToArray())
    End Sub

End Class
