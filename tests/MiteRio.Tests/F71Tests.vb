' Drives the closing-date change screen for billing customer ZT71C. It checks what F5 writes to
' the customer master, the unclosed sale and the run log. It also checks that a first closing date
' not fitting the new day is refused, and that F6 discards the input. The constructor inserts the
' customer with closing day 20, a sale dated 2098/12/25 with closing date 2099/01/20, an item kind
' and one detail line. Cleanup removes these rows, their log tables and the ZT terminal logs. Run
' performs the whole entry sequence on a new form for one F5 attempt, and Scalar reads single
' values back.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' 009 マスタ締日変更（F71）：請求先の締日を 20日から末日に変えて実行（F5）すると、請求先マスタの締日が変わり、まだ締めていない
''' 売上の請求締日が新しい締日で付け直され、実行ログが書かれること。変更後の締日に合わない変更後初回締日は断られること。入力中の F6 は確認のうえ何も書かずに対象指定へ戻ること。
''' 画面は Main と同じく New ClosingDateChangeForm で作って表示し、請求先コードを入れて Enter、新しい締日・変更後初回締日を入れて
''' F5 の処理を呼ぶ（表示が要る：xvfb-run）。会社 0001 の請求先 ZT71C と売上 997101（2098/12/25、請求締日 2099/01/20）を作り（末日の締日は 99 で書かれる）、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F71Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("F71", C_KAI)
        ' The temp folder is pointed at m_dir, which is where the first fact looks for the run
        ' log.
        FK01.gstrMyTmpDirNm = m_dir
        ' The customer starts with closing day 20. A month-end day is stored as 99, which the
        ' first fact expects after the change.
        Sql("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_TYPE, SIME_YMD1, KAISYU_CD1, OYA_FL, SIYO_KBN, CNTER, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 'ZT71C', 'ZT71C', 'Ｚ締日先', 'Ｚ締日先', 0, 20, '0001', 1, 1, 0, GETDATE(), GETDATE())")
        ' The sale dated 20981225 has closing date 20990120, the first day-20 closing after the
        ' 25th. The first fact expects this date to be redated.
        Sql("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, SEQSK_CD, SIME_YMD, KEIJO_FL, GENKAKE_FL, TAX_PROC_FL, PACKLIST_FL, INVOICE_FL, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 997101, '20981225', 997101, 'ZT71C', 'ZT71C', '20990120', 1, 1, 1, '0', '0', 0, GETDATE(), GETDATE(), GETDATE())")
        Sql("INSERT INTO M62_HIN_SYU (KAISYA_CD, HIN_SYU_CD, HIN_SYU_NM, HIN_SYU_RM, HIN_SYU_BNR) VALUES (@kai, 'ZT71', 'Ｚ品種', 'Ｚ品種', 0)")
        Sql("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, HIN_SYU_CD, KIN, ZEIOFF, ZEI, IKKATUZEI, ZEIRIT, CNTER, CHG_YMD, TRK_YMD, MNT_YMD)" &
            " VALUES (@kai, 997101, 1, 1, '510', 'ZT71', 1000, 1000, 100, 100, 10, 0, GETDATE(), GETDATE(), GETDATE())")
    End Sub

    Private Shared Sub Sql(ByVal PI_Sql As String)
        ' Setup statements must return exactly 0.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(PI_Sql, 0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Protected Overrides Sub Cleanup()
        ' Besides the inserted rows, the list clears rows under data number 997101 or code ZT71C
        ' in the log tables, R11_URINYUKN and M63_SEQSK_ZAN.
        For Each s As String In New String() {"DELETE FROM D12_URI_BD WHERE KAISYA_CD = @kai AND DATA_NO = 997101",
                                              "DELETE FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 997101",
                                              "DELETE FROM DR12_URI_BD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = 997101",
                                              "DELETE FROM DR11_URI_HD_LOG WHERE KAISYA_CD = @kai AND DATA_NO = 997101",
                                              "DELETE FROM R11_URINYUKN WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'",
                                              "DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = @kai AND HIN_SYU_CD = 'ZT71'",
                                              "DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'",
                                              "DELETE FROM M63_SEQSK_ZAN WHERE KAISYA_CD = @kai AND SEQSK_CD = 'ZT71C'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            ' Results are not checked here, because many of these deletes can match nothing.
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>請求先 ZT71C を入れて Enter、締日1を PI_Sime、変更後初回締日を PI_First にして F5 の処理を呼び、出たメッセージを返す</summary>
    Private Shared Function Run(ByVal PI_Sime As String, ByVal PI_First As String) As List(Of String)
        Using f As New ClosingDateChangeForm()
            f.Show()
            Application.DoEvents()
            Return WithMessages(f,
                Sub()
                    Ctl(Of Ctl_ColorRadio)(f, "radMstType_Seiq").Checked = True
                    Dim cd As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTargetCd")
                    cd.Text = "ZT71C"
                    cd.Modified = True
                    ' The Enter handler is called directly, with the code box as sender, to load
                    ' the customer. Messages are pumped before the detail fields are filled.
                    Invoke(f, "txtTargetCd_KeyDown", cd, New KeyEventArgs(Keys.Enter))
                    Application.DoEvents()
                    Dim cbo As Ctl_GcColorCombo = Ctl(Of Ctl_GcColorCombo)(f, "cboSimeYmd1_New")
                    ' Selects the first combo item whose Text equals PI_Sime. First throws when no
                    ' item matches, which fails the fact.
                    cbo.SelectedIndex = Enumerable.Range(0, cbo.Items.Count).First(Function(i) cbo.Items(i).Text = PI_Sime)
                    Ctl(Of Ctl_GcColorDate)(f, "txtNewSimeYmd_1st").Text = PI_First
                    Invoke(f, "SubF5Syori")
                End Sub, Sub(t) Application.DoEvents())
        End Using
    End Function

    Private Shared Function Scalar(ByVal PI_Sql As String) As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "T", New SqlParameter("@kai", C_KAI))
        ' Returns the trimmed first column of the first row. A query that returns no rows throws.
        Return ds.Tables("T").Rows(0)(0).ToString.Trim
    End Function

    <Fact>
    Public Sub F5_Seiqsk_ChangesClosingDayAndRedatesOpenSales()
        ' New day 99 with first closing 2098/12/31 must pass without any message.
        Assert.Empty(Run("99", "20981231"))
        Assert.Equal("99", Scalar("SELECT SIME_YMD1 FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'"))
        ' The sale of 2098/12/25 is redated to 20981299, the December closing with month-end kept
        ' as 99.
        Assert.Equal("20981299", Scalar("SELECT SIME_YMD FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 997101"))
        ' Single requires exactly one log file for 請求先 ZT71C in m_dir, and that file must mention
        ' sale 997101.
        Dim log As String = Directory.GetFiles(m_dir, "マスタ締日変更_請求先[ZT71C]_*.log").Single()
        Assert.Contains("997101", File.ReadAllText(log, Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub F5_FirstClosingDateNotOnTheNewDay_Refused()
        ' 2098/12/25 is not a month end, so it does not fit day 99.
        Dim texts As List(Of String) = Run("99", "20981225")
        Assert.Contains("変更後初回締日が、変更後の締日条件に合致していません。", texts)
        ' The refusal must leave both the master's day 20 and the sale's 20990120 unchanged.
        Assert.Equal("20", Scalar("SELECT SIME_YMD1 FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'"))
        Assert.Equal("20990120", Scalar("SELECT SIME_YMD FROM D11_URI_HD WHERE KAISYA_CD = @kai AND DATA_NO = 997101"))
    End Sub

    <Fact>
    Public Sub F6_DropsTheInputAndReturnsToTheKey()
        Using f As New ClosingDateChangeForm()
            f.Show()
            Application.DoEvents()
            Ctl(Of Ctl_ColorRadio)(f, "radMstType_Seiq").Checked = True
            Dim cd As Ctl_GcColorText = Ctl(Of Ctl_GcColorText)(f, "txtTargetCd")
            cd.Text = "ZT71C"
            cd.Modified = True
            Invoke(f, "txtTargetCd_KeyDown", cd, New KeyEventArgs(Keys.Enter))
            Application.DoEvents()
            ' After Enter the F5 button is enabled, and the discard must undo this.
            Assert.True(f.btnF5.Enabled)
            ' Only texts starting with 入力内容 are kept, so the confirmation must appear exactly
            ' once. DialogResult.Yes answers it.
            Assert.Equal(New String() {"入力内容を破棄し、対象指定へ戻ります。よろしいですか？"},
                         WithMessages(f, Sub() Invoke(f, "SubF6Syori"), Sub(t) Application.DoEvents(), DialogResult.Yes).Where(Function(m) m IsNot Nothing AndAlso m.StartsWith("入力内容")).ToArray)
            Assert.False(f.btnF5.Enabled)
            Assert.False(Ctl(Of Control)(f, "grpSyousai").Visible)
            Assert.True(cd.Enabled)
        End Using
        ' The master is read after the form is closed, which shows that F6 wrote nothing.
        Assert.Equal("20", Scalar("SELECT SIME_YMD1 FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZT71C'"))
    End Sub

End Class
