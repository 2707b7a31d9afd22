' Seeds company 0001 with masters and slips in the constructor, drives the F21 screen end to end
' in a single fact, and removes every row again in Cleanup. Every statement goes through the local
' Sql helper, which always appends the company parameter, so the seed and delete texts only
' reference @kai. The fact fills the screen's controls, starts a timer that answers each extra
' form shown while the F5 routine runs, then reads the written text file and queries the slip
' headers and the update history.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 029 弥生仕訳作成（F21）：期間内の未転記の売上伝票と入金伝票から弥生の取込テキスト（先頭にコメント付きのヘッダー行）を作り、
''' 伝票を転記済（TENSO_FL 1）にして仕訳作成更新履歴（C33_KOUSIN）を書くこと。
''' 画面は Main と同じく New FRM_F21_001 で作って表示し、条件を入れて F5 の処理を呼び、作成先とコメントの画面（FRM_F21_004）で OK を押す
''' （表示が要る：xvfb-run）。会社 0001 に伝区 Z21U（売上）・Z21N（入金）、得意先 ZF21、部課 ZF21、その弥生仕訳科目（C81_YAYOI、伝票転記）と
''' 2098/01 の売上伝票（DATA_NO 992101）・入金伝票（DATA_NO 992102）を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F21Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    ''' <summary>
    ''' Every seeded row uses codes starting Z21 or ZF21 and data numbers 992101 or 992102, exactly
    ''' what Cleanup's LIKE and equality filters remove, so a new seed row needs a matching delete
    ''' there.
    ''' </summary>
    Public Sub New()
        MyBase.New("F21", C_KAI)
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL, DEN_BNR_CD, SIWAKE_FL, SIYO_KBN, ZEIDEN_FL, SUR_FUGO, TANKA_FUGO, KNG_FUGO, CNTER) VALUES (@kai, 'Z21U', 'ZURI', 1, '5', 1, 1, 0, 1, 1, 1, 0)")
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL, DEN_BNR_CD, SIWAKE_FL, SIYO_KBN, ZEIDEN_FL, SUR_FUGO, TANKA_FUGO, KNG_FUGO, CNTER) VALUES (@kai, 'Z21N', 'ZNYK', 1, '6', 1, 1, 0, 1, 1, 1, 0)")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, YAYOI_HJO, CNTER) VALUES (@kai, 'ZF21', 'ZTOKSK', 'ZHJO21', 0)")
        Sql("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_RM, YAYOI_BMN, CNTER) VALUES (@kai, 'ZF21', 'ZBUKA', 'ZBMN21', 0)")
        ' The sales class sets KARI_HJO_FL and the receipt class sets KASI_HJO_FL, which is why
        ' the assertions expect the customer's YAYOI_HJO value in the sales row and right after
        ' the credit account in the receipt row.
        Sql("INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, KARI_HJO_FL, CNTER) VALUES (@kai, 'Z21U', 1, 'ZKARI1', 'ZKASI1', 1, 0)")
        Sql("INSERT INTO C81_YAYOI (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, KASI_HJO_FL, CNTER) VALUES (@kai, 'Z21N', 1, 'ZKARI2', 'ZKASI2', 1, 0)")
        '未転記（TENSO_FL 0）・計上済（KEIJO_FL 1）・外税（TAX_PROC_FL 1）の売上伝票と未転記の入金伝票
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, BUKA_CD, TAX_PROC_FL, TEKI_NM1, TEKI_NM2, KEIJO_FL, TENSO_FL, SIME_YMD, MNT_YMD, CNTER) " &
            "VALUES (@kai, 992101, '20980112', 992101, 'ZF21', 'ZF21', 1, 'ZTEKI', '', 1, 0, '20980199', GETDATE(), 0)")
        Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KAZEI_CD, ZEIRIT, KIN, ZEIOFF, ZEI, IKKATUZEI, CNTER) VALUES (@kai, 992101, 1, 1, 'Z21U', 'A3', 10, 10000, 10000, 1000, 0, 0)")
        Sql("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, BUKA_CD, TEKI_NM1, TEKI_NM2, TENSO_FL, SIME_YMD, MNT_YMD, CNTER) " &
            "VALUES (@kai, 992102, '20980115', 992102, 'ZF21', 'ZF21', 'ZNTEKI', '', 0, '20980199', GETDATE(), 0)")
        Sql("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, ZEIOFF, ZEI, CNTER) VALUES (@kai, 992102, 1, 1, 'Z21N', 11000, 11000, 0, 0)")
    End Sub

    Private Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.True(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray()) >= 0, PI_Sql)
    End Sub

    ''' <summary>
    ''' Each body table is deleted before its header, and the journal rows before the slip classes
    ''' they name. The C33 row written by the screen is found by its period start, and the log and
    ''' active-program rows by the TANID prefix ZT.
    ''' </summary>
    Protected Overrides Sub Cleanup()
        Sql("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 992101")
        Sql("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992101")
        Sql("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = @kai AND DATA_NO = 992102")
        Sql("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992102")
        Sql("DELETE FROM C33_KOUSIN WHERE KAISYA_CD = @kai AND KIKAN_FROM = '20980101'")
        Sql("DELETE FROM C81_YAYOI WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z21%'")
        Sql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z21%'")
        Sql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZF21%'")
        Sql("DELETE FROM M28_BUKA WHERE KAISYA_CD = @kai AND BUKA_CD LIKE 'ZF21%'")
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            Sql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'")
        Next
    End Sub

    <Fact>
    Public Sub F5_WritesTheYayoiTextAndMarksTheSlipsTransferred()
        ' The output file lives under m_dir from the base class, so it needs no cleanup of its own
        ' here.
        Dim txt As String = Path.Combine(m_dir, "siwake.txt")
        Using f As New FRM_F21_001()
            f.Show()
            ' DoEvents lets the shown form process its pending messages before its controls are
            ' filled.
            Application.DoEvents()
            '未転記分・伝票日付 2098/01/01～2098/01/31・売上と入金を伝票転記、仕入と支払は出力なし
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_Fr").Text = "20980101"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_To").Text = "20980131"
            ' The None choice for purchases and payments leaves only sales and receipts to
            ' transfer; TENKIKBN_SIR 0 is checked at the end for this.
            Ctl(Of Ctl_ColorRadio)(f, "radSirTenkiKbn_None").PerformClick()
            Ctl(Of Ctl_ColorRadio)(f, "radShaTenkiKbn_None").PerformClick()
            Ctl(Of TextBox)(f, "txtFullPath").Text = txt
            '作成先とコメントの画面ではコメントを入れて OK、完了のメッセージは文言を取って閉じる
            Dim msgs As New List(Of String)
            ' The timer polls every 50 ms while SubF5Syori runs, so it can act on forms the
            ' routine opens and waits on.
            Using t As New Timer With {.Interval = 50}
                AddHandler t.Tick,
                    Sub()
                        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                            ' Skips the main screen, hidden forms, FRM_COM09_001 and any already
                            ' tagged form, so each dialog is handled once even though the timer
                            ' keeps ticking until the dialog closes.
                            If frm Is f OrElse Not frm.Visible OrElse TypeOf frm Is FRM_COM09_001 OrElse frm.Tag IsNot Nothing Then Continue For
                            frm.Tag = "done"
                            If TypeOf frm Is FRM_F21_004 Then
                                Ctl(Of Ctl_GcColorText)(frm, "txtComment").Text = "ZCOMMENT"
                                Ctl(Of Button)(frm, "btnOk").PerformClick()
                                Continue For
                            End If
                            ' For any other form, every string instance field is collected, so the
                            ' completion text is captured without knowing which control shows it;
                            ' the later Contains assertion searches these strings.
                            For Each fi As Reflection.FieldInfo In frm.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
                                If fi.FieldType Is GetType(String) Then msgs.Add(CStr(fi.GetValue(frm)))
                            Next
                            ' The close is posted rather than done inside the loop; the ToList
                            ' copy above also keeps the enumeration valid when forms close.
                            frm.BeginInvoke(New Action(AddressOf frm.Close))
                        Next
                    End Sub
                t.Start()
                ' Calls the screen's F5 routine by name; the timer answers its dialogs, so this
                ' call can complete without a user.
                Invoke(f, "SubF5Syori")
            End Using
            Assert.Contains(msgs, Function(s) s IsNot Nothing AndAlso s.Contains("仕訳作成処理を完了しました。"))
        End Using
        '取込テキスト：ヘッダー（期間とコメント）、売上 1 行（11000 = 税抜 10000 + 消費税 1000）、入金 1 行
        Dim lines As String() = File.ReadAllLines(txt)
        ' Header, one sales row and one receipt row; any other untransferred slip of company 0001
        ' in the period would add a row and fail here.
        Assert.Equal(3, lines.Length)
        Assert.StartsWith("#1,", lines(0))
        Assert.Contains(",""2098/01/01"",""2098/01/31"",", lines(0))
        Assert.EndsWith(",""ZCOMMENT""", lines(0))
        Assert.StartsWith("""2111"",""992101"",""    "",""20980112"",""ZKARI1"",", lines(1))
        Assert.Contains(",""ZHJO21"",", lines(1))
        Assert.Contains(",""ZKASI1"",", lines(1))
        Assert.Contains(",""11000.0000"",", lines(1))
        Assert.StartsWith("""2111"",""992102"",""    "",""20980115"",""ZKARI2"",", lines(2))
        Assert.Contains(",""ZKASI2"",""ZHJO21"",", lines(2))
        '伝票は転記済、更新履歴に条件
        Dim ds As New DataSet
        ' UNION ALL returns both headers' TENSO_FL in one table; the row count checked after
        ' Assert.All stops that check from passing on zero rows.
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter("SELECT TENSO_FL FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992101 UNION ALL " &
                                                                        "SELECT TENSO_FL FROM D71_NYUKN_HD WHERE KAISYA_CD = @kai AND DATA_NO = 992102", ds, "den",
                                                                        New SqlParameter("@kai", C_KAI)))
        Assert.All(ds.Tables("den").Rows.Cast(Of DataRow), Sub(r) Assert.Equal(1, CInt(r("TENSO_FL"))))
        Assert.Equal(2, ds.Tables("den").Rows.Count)
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter("SELECT OUTKBN, KIKAN_TO, TENKIKBN_URI, TENKIKBN_NYK, TENKIKBN_SIR FROM C33_KOUSIN WHERE KAISYA_CD = @kai AND KIKAN_FROM = '20980101'",
                                                                        ds, "c33", New SqlParameter("@kai", C_KAI)))
        ' Single fails if the screen wrote no history row, or more than one, for this period
        ' start.
        Dim c33 As DataRow = ds.Tables("c33").Rows.Cast(Of DataRow).Single()
        Assert.Equal(0, CInt(c33("OUTKBN")))
        Assert.Equal("20980131", c33("KIKAN_TO").ToString.Trim)
        ' The transfer flags follow the radio choices: sales and receipts are transferred,
        ' purchases are not.
        Assert.Equal(1, CInt(c33("TENKIKBN_URI")))
        Assert.Equal(1, CInt(c33("TENKIKBN_NYK")))
        Assert.Equal(0, CInt(c33("TENKIKBN_SIR")))
    End Sub

End Class
