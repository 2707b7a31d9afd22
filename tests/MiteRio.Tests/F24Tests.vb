Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 064 大臣仕訳作成（F24）：期間内の未転記の売上伝票から仕訳テキストを作り、伝票を転記済（TENSO_FL 1）にして仕訳作成更新履歴（C33_KOUSIN）を書くこと。
''' 画面は Main と同じく New FRM_F24_001 で作って表示し、条件を入れて F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' 会社 0001 に伝区 Z24・得意先 ZF24・部課 ZF24・その大臣仕訳科目（C84_DAIJIN、伝票転記）と 2099/12/01 の売上伝票（DATA_NO 992401）を作り、後で消す。
''' 消費税額の科目（伝区 961/971/981）は無ければテストの間だけ入れる。
''' </summary>
<Collection("FK01")>
Public Class F24Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"
    Private Const C_DATA_NO As Integer = 992401
    Private ReadOnly m_addedZeiKmk As New List(Of String)

    Public Sub New()
        MyBase.New("F24", C_KAI)
        Sql("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL, DEN_BNR_CD, SIWAKE_FL, SIYO_KBN, ZEIDEN_FL, SUR_FUGO, TANKA_FUGO, KNG_FUGO, CNTER) VALUES (@kai, 'Z24', 'TestZ24', 1, '5', 1, 1, 0, 1, 1, 1, 0)")
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, DAIJIN_HJO, CNTER) VALUES (@kai, 'ZF24', 'ZTOKSK', '701', 0)")
        Sql("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_RM, DAIJIN_BMN, CNTER) VALUES (@kai, 'ZF24', 'ZBUKA', '11', 0)")
        Sql("INSERT INTO C84_DAIJIN (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, KARI_HJO_FL, KASI_HJO_FL, KARI_BMN_FL, KASI_BMN_FL, TEKIYOU, CNTER) VALUES (@kai, 'Z24', 1, '135', '500', 1, 0, 0, 1, '', 0)")
        For Each cd As String In New String() {"961", "971", "981"}
            Dim ds As New DataSet
            If FK01.gcnnMain.ExecuteAdapter("SELECT DENKU_CD FROM C84_DAIJIN WHERE KAISYA_CD = @kai AND DENKU_CD = @cd AND TENKI_KBN = 1", ds, "c84",
                                            New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", cd)) = Com01Def.Com01Err.Inv Then
                Sql("INSERT INTO C84_DAIJIN (KAISYA_CD, DENKU_CD, TENKI_KBN, KARI_KMK, KASI_KMK, CNTER) VALUES (@kai, @cd, 1, '', '191', 0)", New SqlParameter("@cd", cd))
                m_addedZeiKmk.Add(cd)
            End If
        Next
        '未転記（TENSO_FL 0）・計上済（KEIJO_FL 1）・外税（TAX_PROC_FL 1）の売上伝票
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, BUKA_CD, TAX_PROC_FL, TEKI_NM1, TEKI_NM2, KEIJO_FL, TENSO_FL, SIME_YMD, MNT_YMD, CNTER) " &
            "VALUES (@kai, @no, '20991201', 992401, 'ZF24', 'ZF24', 1, 'ZTEKI', '', 1, 0, '20991299', GETDATE(), 0)", New SqlParameter("@no", C_DATA_NO))
        Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, ZEIOFF, ZEI, IKKATUZEI, CNTER) VALUES (@kai, @no, 1, 'Z24', 11000, 10000, 1000, 0, 0)",
            New SqlParameter("@no", C_DATA_NO))
    End Sub

    Private Sub Sql(ByVal PI_Sql As String, ByVal ParamArray PI_Prms() As SqlParameter)
        Dim prms As New List(Of SqlParameter)(PI_Prms)
        prms.Add(New SqlParameter("@kai", C_KAI))
        Assert.True(FK01.gcnnMain.RunSql(PI_Sql, 0, prms.ToArray()) >= 0, PI_Sql)
    End Sub

    Protected Overrides Sub Cleanup()
        Dim no As New SqlParameter("@no", C_DATA_NO)
        Sql("DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = @no", no)
        Sql("DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = @no", New SqlParameter("@no", C_DATA_NO))
        Sql("DELETE FROM C33_KOUSIN WHERE KAISYA_CD = @kai AND KIKAN_FROM = '20991201'")
        Sql("DELETE FROM C84_DAIJIN WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'")
        If m_addedZeiKmk IsNot Nothing Then
            For Each cd As String In m_addedZeiKmk
                Sql("DELETE FROM C84_DAIJIN WHERE KAISYA_CD = @kai AND DENKU_CD = @cd AND TENKI_KBN = 1", New SqlParameter("@cd", cd))
            Next
        End If
        Sql("DELETE FROM C06_DENKU WHERE KAISYA_CD = @kai AND DENKU_CD LIKE 'Z%'")
        Sql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD LIKE 'ZF24%'")
        Sql("DELETE FROM M28_BUKA WHERE KAISYA_CD = @kai AND BUKA_CD LIKE 'ZF24%'")
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            Sql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'")
        Next
    End Sub

    ''' <summary>未転記分・伝票日付 2099/12/01～2099/12/31・売上を伝票転記、摘要は伝票摘要で PI_Txt に実行（F5）：出たメッセージ</summary>
    Private Shared Function RunF5(ByVal PI_Txt As String) As List(Of String)
        Using f As New FRM_F24_001()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_Fr").Text = "20991201"
            Ctl(Of Ctl_GcColorDate)(f, "txtDenYmd_To").Text = "20991231"
            Ctl(Of ComboBox)(f, "cboUriTenkiKbn").SelectedIndex = 1
            Ctl(Of ComboBox)(f, "cboUriTekiyou").SelectedIndex = 2
            Ctl(Of TextBox)(f, "txtFilePath").Text = PI_Txt
            Return WithMessages(f, Sub() Invoke(f, "SubF5Syori"),
                Sub(texts)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do While texts.Count = 0 AndAlso sw.Elapsed.TotalSeconds < 60
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                    Loop
                End Sub)
        End Using
    End Function

    <Fact>
    Public Sub F5_WritesTheJournalTextAndMarksTheSlipTransferred()
        Dim txt As String = Path.Combine(m_dir, "daijin.txt")
        Assert.Contains(RunF5(txt), Function(s) s IsNot Nothing AndAlso s.Contains("仕訳作成処理を完了しました。"))
        '仕訳テキスト：1 行、2099/12/01・借方 135（補助 = 得意先の 701）・貸方 500・金額 11000／10000・消費税 191 と 1000
        Dim lines As String() = File.ReadAllLines(txt)
        Assert.Single(lines)
        Assert.StartsWith("2099,12,1,", lines(0))
        Assert.Contains(",135,701,500,", lines(0))
        Assert.Contains(",11000.0000,10000.0000,135,701,191,", lines(0))
        Assert.Contains("""ZTEKI""", lines(0))
        '伝票は転記済、更新履歴に条件
        Dim ds As New DataSet
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter("SELECT TENSO_FL FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = @no", ds, "d11",
                                                                        New SqlParameter("@kai", C_KAI), New SqlParameter("@no", C_DATA_NO)))
        Assert.Equal(1, CInt(ds.Tables("d11").Rows(0)("TENSO_FL")))
        Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter("SELECT OUTKBN, KIKAN_TO, TENKIKBN_URI, TENKIKBN_NYK, TEKIYOU_URI FROM C33_KOUSIN WHERE KAISYA_CD = @kai AND KIKAN_FROM = '20991201'",
                                                                        ds, "c33", New SqlParameter("@kai", C_KAI)))
        Dim c33 As DataRow = ds.Tables("c33").Rows.Cast(Of DataRow).Single()
        Assert.Equal(0, CInt(c33("OUTKBN")))
        Assert.Equal("20991231", c33("KIKAN_TO").ToString.Trim)
        Assert.Equal(1, CInt(c33("TENKIKBN_URI")))
        Assert.Equal(0, CInt(c33("TENKIKBN_NYK")))
        Assert.Equal("2", c33("TEKIYOU_URI").ToString.Trim)
    End Sub

    ''' <summary>摘要の " は "" と重ねて書き、仕訳テキストの列をずらさない</summary>
    <Fact>
    Public Sub F5_DoublesAQuoteInTheSummary()
        Sql("UPDATE D11_URI_HD SET TEKI_NM1 = @t WHERE KAISYA_CD = @kai AND DATA_NO = @no", New SqlParameter("@t", "Z3""TEKI"), New SqlParameter("@no", C_DATA_NO))
        Dim txt As String = Path.Combine(m_dir, "daijin.txt")
        RunF5(txt)
        Assert.Contains(",""Z3""""TEKI"",", File.ReadAllLines(txt).Single())
    End Sub

End Class
