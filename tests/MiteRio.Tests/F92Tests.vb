' Exercises the WebReport account screen against the main database, the WebReport database and a
' file-share directory. F5 creates the account, writes WR_USER_NAME on the customer and creates
' the share folder, and F10 resends the account mail. Further facts check the quota of a new
' share, the rollback when the share call fails, and the error when the mail template is missing.
' The constructor inserts customer ZF92 with an empty WR_USER_NAME. Cleanup reads the name F5
' wrote, deletes that account and share folder, and then deletes the customer. The screen works
' through background workers, so every step waits in WaitIdle.
Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 037 WebReportアカウント追加（F92）：得意先を検索して全て連携にし、更新（F5、通知メールなし）すると、WebReport のアカウント
''' （ApplicationWRUsers、契約 ID＋7桁の通番）が作られ、得意先に WR_USER_NAME が書かれ、ファイル共有に契約 ID の共有の tk\ユーザー名 が
''' 作られること。画面は Main と同じく New FRM_F92_001 で作って表示し、検索ボタン・全て連携ボタン・F5 の処理を呼ぶ（表示が要る：xvfb-run）。
''' WebReport の DB は SQL Server の代替の MiteRioWR（運用設定の WR_SERVER_NAME にこのテストで MSSQL_PORT のポートを付ける）、
''' ファイル共有はその代替（stubs/azurefiles、起動しておく、保存先 AZF_DIR、既定 /tmp/azurefiles-standin）。
''' 会社 0001 の得意先 ZF92（メールあり）を作り、作られたアカウント・共有のフォルダとともに後で消す。
''' </summary>
<Collection("FK01")>
Public Class F92Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("F92", C_KAI)
        FK01.gstrMyTmpDirNm = m_dir
        ' WR_USER_NAME starts empty, so WrUser returns "" until F5 writes a name. Cleanup skips
        ' the WebReport side in that case.
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_YMD1, SIYO_KBN, GENKAKE_FL, OYA_FL, MAIL, TUKA_CD," &
            " SIME_TIME, KAKUTEI_TIME, CNTER, TRK_YMD, MNT_YMD, WR_USER_NAME)" &
            " VALUES (@kai, 'ZF92', 'ZF92', 'ＷＲ得意先', 'ＷＲ得意先', 99, 1, 1, 1, 'zf92@localhost', 'JPY', '1900/01/01 00:00:00', '1900/01/01 00:00:00', 0, GETDATE(), GETDATE(), '')",
            0, New SqlParameter("@kai", C_KAI))))
    End Sub

    Private Shared Function WrUser() As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter("SELECT WR_USER_NAME FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZF92'", ds, "M32", New SqlParameter("@kai", C_KAI))
        ' A missing customer row also yields "", so Cleanup still works if the insert failed.
        Return If(ds.Tables("M32").Rows.Count = 0, "", ds.Tables("M32").Rows(0)(0).ToString.Trim)
    End Function

    Private Shared Function ShareDir(ByVal PI_User As String) As String
        ' The share root comes from AZF_DIR, or from the default path when that variable is unset.
        ' The user folder sits under the contract ID and tk.
        Return Path.Combine(If(Environment.GetEnvironmentVariable("AZF_DIR"), "/tmp/azurefiles-standin"), FK01.gunyWR_KEIYAKU_ID, "tk", PI_User)
    End Function

    Protected Overrides Sub Cleanup()
        'WebReport の DB も SQL Server の代替（MSSQL_PORT があればそのポート）
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        ' gunyWR_SERVER_NAME is a shared global, so the port is appended only when no comma is
        ' present. Otherwise every Cleanup would append it again.
        If Not String.IsNullOrEmpty(port) AndAlso Not FK01.gunyWR_SERVER_NAME.Contains(",") Then FK01.gunyWR_SERVER_NAME &= "," & port
        Dim user As String = WrUser()
        If user <> "" Then
            Dim errMsg As String = ""
            ' The account row is deleted only when the WebReport connection succeeds and exists.
            If MDL_FK30_WebReport.ConnectToWebReportDB(errMsg) = 0 AndAlso MDL_FK30_WebReport.gcnnWReport IsNot Nothing Then
                MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM ApplicationWRUsers WHERE USERNAME = @user", 0, New SqlParameter("@user", user))
            End If
            If Directory.Exists(ShareDir(user)) Then Directory.Delete(ShareDir(user), True)
        End If
        For Each s As String In New String() {"DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZF92'",
                                              "DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD = 'ZF92'",
                                              "DELETE FROM C16_OPERATION_LOG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'",
                                              "DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'"}
            FK01.gcnnMain.RunSql(s, 0, New SqlParameter("@kai", C_KAI))
        Next
    End Sub

    ''' <summary>
    ''' Pumps messages every 20 ms and returns once the form is enabled and both background workers,
    ''' read through their non-public properties, are idle. After 30 seconds it returns without
    ''' failing.
    ''' </summary>
    Private Shared Sub WaitIdle(ByVal f As Form)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            Application.DoEvents()
            Dim busy As Boolean = New String() {"bgWorkerHyoji", "bgWorkerKousin"}.Any(
                Function(nm) CType(f.GetType().GetProperty(nm, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker).IsBusy)
            If Not busy AndAlso f.Enabled Then Exit Do
        Loop While sw.Elapsed.TotalSeconds < 30
    End Sub

    ''' <summary>得意先 ZF92 を検索し、全て連携にして更新（F5、通知メールなし）したときのメッセージ</summary>
    Private Shared Function Register(ByVal f As Form) As List(Of String)
        f.Show()
        WaitIdle(f)
        Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd").Text = "ZF92"
        Ctl(Of Ctl_ColorRadio)(f, "radRenkeiKbn_All").Checked = True
        Ctl(Of Ctl_ColorRadio)(f, "radRiyoKbn_All").Checked = True
        ' The search messages are ignored here, unlike in the first fact, which asserts that they
        ' are empty.
        WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) WaitIdle(f))
        Ctl(Of CheckBox)(f, "chkMail").Checked = False
        ' The all-link click and F5 run inside one WithMessages call, with Yes as the answer for
        ' dialogs raised during them.
        Return WithMessages(f, Sub()
                                   Ctl(Of Button)(f, "btnAllRenkei").PerformClick()
                                   Invoke(f, "SubF5Syori")
                               End Sub, Sub(t) WaitIdle(f), DialogResult.Yes)
    End Function

    <Fact>
    Public Sub F5_CreatesTheAccountItsShareFolderAndWritesItToTheCustomer()
        Using f As New FRM_F92_001()
            f.Show()
            WaitIdle(f)
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd").Text = "ZF92"
            Ctl(Of Ctl_ColorRadio)(f, "radRenkeiKbn_All").Checked = True
            Ctl(Of Ctl_ColorRadio)(f, "radRiyoKbn_All").Checked = True
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            ' The code filter must give exactly one spread row before everything is linked.
            Assert.Equal(1, sh.RowCount)
            Ctl(Of CheckBox)(f, "chkMail").Checked = False
            Dim m As List(Of String) = WithMessages(f, Sub()
                                                       Ctl(Of Button)(f, "btnAllRenkei").PerformClick()
                                                       Invoke(f, "SubF5Syori")
                                                   End Sub, Sub(t) WaitIdle(f), DialogResult.Yes)
            ' The completion text must say that no notification mail was sent, because chkMail was
            ' cleared.
            Assert.Contains(m, Function(t) t IsNot Nothing AndAlso t.StartsWith("登録完了しました。アカウント追加通知メールを送信していませんので"))
        End Using
        Dim user As String = WrUser()
        ' The user name must be the contract ID followed by exactly seven digits.
        Assert.Matches("^" & FK01.gunyWR_KEIYAKU_ID & "\d{7}$", user)
        Dim ds As New DataSet
        ' Uses the WebReport connection the form left open. Exactly one account row must hold the
        ' customer's mail address.
        MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter("SELECT USERMAIL FROM ApplicationWRUsers WHERE USERNAME = @user", ds, "u", New SqlParameter("@user", user))
        Assert.Equal("zf92@localhost", ds.Tables("u").Rows.Cast(Of DataRow).Single()(0).ToString.Trim)
        Assert.True(Directory.Exists(ShareDir(user)))
    End Sub

    ''' <summary>連携中を検索して選んだ得意先に F10（メール再送）でアカウント通知メールを送り直すこと（メールの代替の .eml、SMTP_DIR、既定 /tmp/smtp-standin）</summary>
    <Fact>
    Public Sub F10_ResendsTheMailToTheSelectedLinkedCustomer()
        Dim mailDir As String = If(Environment.GetEnvironmentVariable("SMTP_DIR"), "/tmp/smtp-standin")
        ' The .eml files already present are recorded first, so only mail written during this fact
        ' is counted.
        Dim before As New HashSet(Of String)(If(Directory.Exists(mailDir), Directory.GetFiles(mailDir, "*.eml"), New String() {}))
        Using f As New FRM_F92_001()
            f.Show()
            WaitIdle(f)
            Ctl(Of Ctl_GcCdBox)(f, "txtTokskCd").Text = "ZF92"
            Ctl(Of Ctl_ColorRadio)(f, "radRenkeiKbn_All").Checked = True
            Ctl(Of Ctl_ColorRadio)(f, "radRiyoKbn_All").Checked = True
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) WaitIdle(f)))
            ' Mail is off for the F5 registration, so any mail to zf92@localhost has to come from
            ' F10.
            Ctl(Of CheckBox)(f, "chkMail").Checked = False
            WithMessages(f, Sub()
                                Ctl(Of Button)(f, "btnAllRenkei").PerformClick()
                                Invoke(f, "SubF5Syori")
                            End Sub, Sub(t) WaitIdle(f), DialogResult.Yes)
            '連携中を検索し直して一覧の得意先を選ぶ
            Ctl(Of Ctl_ColorRadio)(f, "radRenkeiKbn_Sumi").Checked = True
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) WaitIdle(f)))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            Assert.Equal(1, sh.RowCount)
            ' Selects the single row across all columns before F10 runs.
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Ctl(Of CheckBox)(f, "chkMail").Checked = True
            Dim m As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF10Syori"), Sub(t) WaitIdle(f))
            Assert.DoesNotContain(m, Function(t) t IsNot Nothing AndAlso t.Contains("選択されていません"))
        End Using
        Dim sent As String() = Directory.GetFiles(mailDir, "*.eml").Where(Function(p) Not before.Contains(p)).
            Select(Function(p) File.ReadAllText(p)).Where(Function(t) t.Contains("zf92@localhost")).ToArray()
        ' Exactly one new .eml file may contain the customer's address.
        Assert.Single(sent)
    End Sub

    ''' <summary>契約 ID の共有がまだないとき、F5 が作った共有に契約サイズ（KEIYAKU_SIZE）の容量が付くこと（代替は容量を 保存先.meta\共有.quota に置く）</summary>
    <Fact>
    Public Sub F5_GivesANewShareTheContractSize()
        Dim dir As String = If(Environment.GetEnvironmentVariable("AZF_DIR"), "/tmp/azurefiles-standin")
        Dim share As String = Path.Combine(dir, FK01.gunyWR_KEIYAKU_ID)
        ' The quota file sits in a sibling directory named after the share root plus .meta.
        Dim quota As String = Path.Combine(dir & ".meta", FK01.gunyWR_KEIYAKU_ID & ".quota")
        ' The current quota text is saved, or Nothing when there is no file, so Finally can
        ' restore it.
        Dim oldQuota As String = If(File.Exists(quota), File.ReadAllText(quota), Nothing)
        ' Moving the existing share aside means F5 finds no share for the contract and must create
        ' a new one.
        If Directory.Exists(share) Then Directory.Move(share, share & ".zf92")
        Try
            Using f As New FRM_F92_001()
                Register(f)
            End Using
            Assert.Equal(MDL_FK30_WebReport.m_WRKeiyakuInfo.KEIYAKU_SIZE, File.ReadAllText(quota).Trim)
        Finally
            ' Finally deletes the share F5 created, moves the original back and then restores or
            ' deletes the quota file. The original folder comes back even when the assertion
            ' fails.
            If Directory.Exists(share) Then Directory.Delete(share, True)
            If Directory.Exists(share & ".zf92") Then Directory.Move(share & ".zf92", share)
            If oldQuota IsNot Nothing Then File.WriteAllText(quota, oldQuota) Else File.Delete(quota)
        End Try
    End Sub

    ''' <summary>共有への呼び出しが例外になったとき（ストレージのキー違い）、F5 が始めた WebReport DB のトランザクションが戻され、作りかけのアカウントが残らないこと</summary>
    <Fact>
    Public Sub F5_RollsBackTheAccountWhenTheShareCallFails()
        Dim errMsg As String = ""
        MDL_FK30_WebReport.ConnectToWebReportDB(errMsg)
        Dim ds As New DataSet
        ' The current ST_KEY of App_WR01_UNYO row 1 is saved so Finally can write it back.
        MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter("SELECT ST_KEY FROM App_WR01_UNYO WHERE UNYO_ID = '1'", ds, "k")
        Dim key As String = ds.Tables("k").Rows(0)(0).ToString.Trim
        ' ST_KEY is replaced with a different base64 value so that the share call made during F5
        ' throws.
        MDL_FK30_WebReport.gcnnWReport.RunSql("UPDATE App_WR01_UNYO SET ST_KEY = @key WHERE UNYO_ID = '1'", 0, New SqlParameter("@key", Convert.ToBase64String(New Byte(31) {})))
        Try
            Using f As New FRM_F92_001()
                Assert.Contains(Register(f), Function(t) t IsNot Nothing AndAlso t.Contains("WRUserKousin"))
            End Using
            '更新に使った接続のまま、その得意先のアカウントが見えないこと
            ds = New DataSet
            MDL_FK30_WebReport.gcnnWReport.ExecuteAdapter("SELECT ID FROM ApplicationWRUsers WHERE USERMAIL = 'zf92@localhost'", ds, "u")
            Assert.Equal(0, ds.Tables("u").Rows.Count)
        Finally
            ' The fact reconnects before writing the saved key back, and the restore runs even
            ' when an assertion above fails.
            MDL_FK30_WebReport.ConnectToWebReportDB(errMsg)
            MDL_FK30_WebReport.gcnnWReport.RunSql("UPDATE App_WR01_UNYO SET ST_KEY = @key WHERE UNYO_ID = '1'", 0, New SqlParameter("@key", key))
        End Try
    End Sub

    ''' <summary>F10（メール再送）でメール本文マスタが読めないとき、再送の完了を告げず、その誤りを示すこと</summary>
    <Fact>
    Public Sub F10_ShowsAMissingMailTemplateInsteadOfCompleting()
        Dim m As List(Of String)
        Using f As New FRM_F92_001()
            ' Register links ZF92 first, so a linked customer exists for the search to select.
            Register(f)
            Ctl(Of Ctl_ColorRadio)(f, "radRenkeiKbn_Sumi").Checked = True
            WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), Sub(t) WaitIdle(f))
            Dim sh As SheetView = Ctl(Of FpSpread)(f, "spdMaster").ActiveSheet
            sh.AddSelection(0, 0, 1, sh.ColumnCount)
            Ctl(Of CheckBox)(f, "chkMail").Checked = True
            ' Renames the contract's 01_UserCreate template title so F10 cannot find it. The same
            ' statement with the parameters swapped puts the title back.
            Const C_SQL As String = "UPDATE App_WR03_MSG SET Title = @new WHERE Title = @old AND KEIYAKU_ID = @id"
            MDL_FK30_WebReport.gcnnWReport.RunSql(C_SQL, 0, New SqlParameter("@new", "ZF92_UserCreate"), New SqlParameter("@old", "01_UserCreate"), New SqlParameter("@id", FK01.gunyWR_KEIYAKU_ID))
            ' The rename is undone in Finally, even when WithMessages throws, and before the form
            ' is closed.
            Try
                m = WithMessages(f, Sub() Invoke(f, "SubF10Syori"), Sub(t) WaitIdle(f))
            Finally
                MDL_FK30_WebReport.gcnnWReport.RunSql(C_SQL, 0, New SqlParameter("@new", "01_UserCreate"), New SqlParameter("@old", "ZF92_UserCreate"), New SqlParameter("@id", FK01.gunyWR_KEIYAKU_ID))
            End Try
        End Using
        ' F10 must not report completion, and its error text must name メール本文マスタ.
        Assert.DoesNotContain(m, Function(t) t IsNot Nothing AndAlso t.Contains("完了しました"))
        Assert.Contains(m, Function(t) t IsNot Nothing AndAlso t.Contains("メール本文マスタ"))
    End Sub

End Class
