Option Explicit On

Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports FarPoint.Win.Spread
Imports Xunit

''' <summary>
''' 039 WebReport公開設定（F93）：公開の一覧で帳簿を2行選び（1行目から2行目までマウスでなぞる）メール再送（F10）すると、
''' 選んだ帳簿のアカウントへ公開通知メールを1通ずつ送ること（ZF93B は F92 の更新と同じ InsertWRTokskUser で作り、メール要否を書かないのでメール許可「〇」）。画面は Main と同じく New PublicationSettingsForm で作って表示し、
''' 一覧のクリックはスプレッドのマウス操作で行う（表示が要る：xvfb-run）。WebReport の DB は SQL Server の代替の MiteRioWR
''' （MSSQL_PORT があればそのポート）、メールはメールの代替の .eml（SMTP_DIR、既定 /tmp/smtp-standin）。
''' 会社 0001・担当者 9999。得意先 ZF93・ZF94、WebReport のアカウント ZF93A・ZF93B と帳簿 ZF93A・ZF93B を作り、後で消す。
''' </summary>
<Collection("FK01")>
Public Class F93Tests
    Inherits ProgramTestBase

    Private Const C_KAI As String = "0001"

    Public Sub New()
        MyBase.New("F93", C_KAI)
    End Sub

    Protected Overrides Sub Cleanup()
        'WebReport の DB も SQL Server の代替（MSSQL_PORT があればそのポート）
        Dim port As String = Environment.GetEnvironmentVariable("MSSQL_PORT")
        If Not String.IsNullOrEmpty(port) AndAlso Not FK01.gunyWR_SERVER_NAME.Contains(",") Then FK01.gunyWR_SERVER_NAME &= "," & port
        FK01.gcnnMain.RunSql("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @kai AND TOKSK_CD IN ('ZF93', 'ZF94')", 0, New SqlParameter("@kai", C_KAI))
        For Each tbl As String In New String() {"C16_OPERATION_LOG", "C14_ACTIVE_PG"}
            FK01.gcnnMain.RunSql("DELETE FROM " & tbl & " WHERE KAISYA_CD = @kai AND TANID LIKE 'ZT%'", 0, New SqlParameter("@kai", C_KAI))
        Next
        Dim errMsg As String = ""
        If MDL_FK30_WebReport.ConnectToWebReportDB(errMsg) = 0 AndAlso MDL_FK30_WebReport.gcnnWReport IsNot Nothing Then
            MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM App_WR11_CHOBO WHERE CHOBO_ID LIKE 'ZF93%'", 0)
            MDL_FK30_WebReport.gcnnWReport.RunSql("DELETE FROM ApplicationWRUsers WHERE USERNAME LIKE 'ZF93%'", 0)
        End If
    End Sub

    ''' <summary>得意先（WebReport のアカウント PI_User：PI_ByF92 なら F92 の更新と同じ InsertWRTokskUser で）と、その公開中の帳簿 PI_User を1件</summary>
    Private Shared Sub AddLedger(ByVal PI_Tok As String, ByVal PI_User As String, ByVal PI_DenNo As Integer, Optional ByVal PI_ByF92 As Boolean = False)
        Assert.Equal(0, CInt(FK01.gcnnMain.RunSql(
            "INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM, SIME_YMD1, SIYO_KBN, GENKAKE_FL, SEK_PRN_FL," &
            " SEIQ_SIM_YMD, TUKA_CD, TOKSK_SYUBETU, JIDO_KOZA_SYU, SIME_TIME, KAKUTEI_TIME, TRK_YMD, MNT_YMD, WR_USER_NAME)" &
            " VALUES (@kai, @cd, @cd, @cd, @cd, 99, 1, 1, 1, '20261099', 'JPY', 0, 0, '1900/01/01 00:00:00', '1900/01/01 00:00:00', GETDATE(), GETDATE(), @user)",
            0, New SqlParameter("@kai", C_KAI), New SqlParameter("@cd", PI_Tok), New SqlParameter("@user", PI_User))))
        If PI_ByF92 Then
            'F92 の更新と同じく、メール・契約者情報を読んでからアカウントを足す
            Dim errMsg As String = ""
            Assert.Equal(0, MDL_FK30_WebReport.GetWRMailInfo(errMsg))
            Assert.Equal(0, MDL_FK30_WebReport.GetWRKeiyakuInfo(errMsg))
            Assert.Equal(0, MDL_FK30_WebReport.InsertWRTokskUser(PI_User, PI_User, PI_User.ToLower & "@localhost", PI_Tok, errMsg))
        Else
            Assert.Equal(0, CInt(MDL_FK30_WebReport.gcnnWReport.RunSql(
                "INSERT INTO ApplicationWRUsers (ID, USERNAME, USERROLE, KEIYAKU_ID, USERMAIL, TOKSK_SIYO_KBN, TOKSK_MAIL_FL) VALUES (@user, @user, '0', @kei, @mail, '1', 'True')",
                0, New SqlParameter("@user", PI_User), New SqlParameter("@kei", FK01.gunyWR_KEIYAKU_ID), New SqlParameter("@mail", PI_User.ToLower & "@localhost"))))
        End If
        Assert.Equal(0, CInt(MDL_FK30_WebReport.gcnnWReport.RunSql(
            "INSERT INTO App_WR11_CHOBO (CHOBO_ID, T_KBN, KEIYAKU_ID, DATA_NO, PG_ID, PG_NM, KOKAI_KBN, T_KIN, USER_NAME, STATUS, DEN_NO, DW_FILE_NM, H_YMD, H_HMS, T_CD, T_YMD, T_NM1)" &
            " VALUES (@user, 'tk', @kei, @no, 'DL11', '納品書', '1', '1000', @user, '1', @no, 'a.pdf', '20261214', '1000', @tok, '20261214', @tok)",
            0, New SqlParameter("@user", PI_User), New SqlParameter("@kei", FK01.gunyWR_KEIYAKU_ID), New SqlParameter("@no", PI_DenNo), New SqlParameter("@tok", PI_Tok))))
    End Sub

    ''' <summary>一覧の行 PI_From から PI_To までをマウスでなぞって選ぶ（押して、ボタンを押したまま動かして、離す）</summary>
    Private Shared Sub DragRows(ByVal PI_Spd As FpSpread, ByVal PI_From As Integer, ByVal PI_To As Integer)
        Dim ev As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
        '見えている最初の列で
        Dim col As Integer = 0
        While PI_Spd.GetCellRectangle(0, 0, PI_From, col).IsEmpty
            col += 1
        End While
        Dim a As Rectangle = PI_Spd.GetCellRectangle(0, 0, PI_From, col)
        Dim b As Rectangle = PI_Spd.GetCellRectangle(0, 0, PI_To, col)
        GetType(FpSpread).GetMethod("OnMouseDown", ev).Invoke(PI_Spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, a.X + 5, a.Y + 5, 0)})
        GetType(FpSpread).GetMethod("OnMouseMove", ev).Invoke(PI_Spd, New Object() {New MouseEventArgs(MouseButtons.Left, 0, b.X + 5, b.Y + 5, 0)})
        GetType(FpSpread).GetMethod("OnMouseUp", ev).Invoke(PI_Spd, New Object() {New MouseEventArgs(MouseButtons.Left, 1, b.X + 5, b.Y + 5, 0)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub F10_TwoLedgersSelectedByDrag_ResendsOneMailEach()
        Dim errMsg As String = ""
        Assert.Equal(0, MDL_FK30_WebReport.ConnectToWebReportDB(errMsg))
        AddLedger("ZF93", "ZF93A", 1)
        AddLedger("ZF94", "ZF93B", 2, True)
        Dim mailDir As String = If(Environment.GetEnvironmentVariable("SMTP_DIR"), "/tmp/smtp-standin")
        Dim before As New HashSet(Of String)(If(Directory.Exists(mailDir), Directory.GetFiles(mailDir, "*.eml"), New String() {}))

        Using f As New PublicationSettingsForm()
            f.Show()
            Application.DoEvents()
            Dim spd As FpSpread = Ctl(Of FpSpread)(f, "spdMain")
            Dim bw = CType(f.GetType().GetProperty("bgWorkerHyoji", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentModel.BackgroundWorker)
            Dim wait As Action(Of List(Of String)) =
                Sub(t)
                    Dim sw As Stopwatch = Stopwatch.StartNew()
                    Do
                        Application.DoEvents()
                        Threading.Thread.Sleep(20)
                        Application.DoEvents()
                    Loop While (bw.IsBusy OrElse Not f.Enabled) AndAlso sw.Elapsed.TotalSeconds < 30
                End Sub
            '公開の帳簿を検索する
            Ctl(Of Ctl_ColorRadio)(f, "KokaiKbnPublicRadio").Checked = True
            Assert.Empty(WithMessages(f, Sub() Ctl(Of Button)(f, "btnSearch").PerformClick(), wait))
            Dim sh As SheetView = spd.ActiveSheet
            Dim rows As New List(Of Integer)
            For r As Integer = 0 To sh.RowCount - 1
                If sh.Cells(r, 18).Text.StartsWith("ZF93") Then rows.Add(r)
            Next
            Assert.Equal(2, rows.Count)
            'F92 の更新で作ったアカウント（メール要否を書かない）もメール許可「〇」
            Assert.Equal("〇", sh.Cells(rows.Single(Function(r) sh.Cells(r, 18).Text = "ZF93B"), 17).Text)

            DragRows(spd, rows(0), rows(1))
            Ctl(Of CheckBox)(f, "chkMail").Checked = True
            Dim texts As List(Of String) = WithMessages(f, Sub() Invoke(f, "SubF10Syori"), wait)
            Assert.DoesNotContain(texts, Function(t) t IsNot Nothing AndAlso t.Contains("選択されていません"))
        End Using

        Dim sent As String() = Directory.GetFiles(mailDir, "*.eml").Where(Function(p) Not before.Contains(p)).
            Select(Function(p) File.ReadAllText(p)).Where(Function(t) t.Contains("zf93a@localhost") OrElse t.Contains("zf93b@localhost")).ToArray()
        Assert.Equal(2, sent.Length)
        Assert.Contains(sent, Function(t) t.Contains("zf93a@localhost"))
        Assert.Contains(sent, Function(t) t.Contains("zf93b@localhost"))
    End Sub

End Class
