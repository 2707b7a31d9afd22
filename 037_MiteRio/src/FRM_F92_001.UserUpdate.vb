' Creates Web Report customer accounts from the form's data list and mails each new account its
' registration notice; it also resends that notice for rows selected in the spdMaster grid. Both
' routines first connect to the Web Report DB and load the mail, contract and Azure settings into
' the form's m_WR* fields, then loop over their rows. Account creation wraps each entry in its own
' transaction, covering the user-master insert, the customer-master update and the Azure Files
' folders, and sends mail only after commit. Mail is built as HTML with MimeKit and sent with
' MailKit. Send errors are collected into one text report that is opened in Notepad. A Validated
' handler keeps the end of a date range from falling before its start.
Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports MailKit       ' メール送受信
Imports MimeKit       ' MIME形式データハンドル
Imports Microsoft.WindowsAzure.Storage

Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

    '***************************************************************************************************
    'NAME   : WRUserKousin
    '
    'Discription: WRユーザM更新
    '
    'Parameter  : PO_DataList ： 対象データリスト（R/W）
    '             PO_ErrMsg　 ： エラーメッセージ
    '
    '戻り値     :   0：正常終了
    '           -255:エラー発生
    'Histroy: 2020/02/17～
    '***************************************************************************************************
    Private Function WRUserKousin(ByRef PO_DataList As List(Of gtypWRRenkei), ByRef PO_ErrMsg As String) As Integer
        ' Walks PO_DataList and, for each entry marked for update, creates one account inside its
        ' own Web Report transaction: a new GUID key, the next sequential user name, the
        ' user-master insert, the customer-master update and the storage folders. Failed entries
        ' are rolled back, get an empty UserName and are skipped, and the loop moves on. The
        ' return is RTN_OK unless an early settings check or an exception stops the run.
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = FK01.RTN_ERR_EXCEPTION
        Dim sbSQL As New System.Text.StringBuilder()
        Dim strToMail_K As String = ""
        ' Once set to 2 because sender settings are missing, it stays 2 for every entry, so the
        ' per-entry address check never turns sending back on.
        Dim intMailNothingFlag As Integer = 0 '0:メールアドレスなし、1:メールアドレスあり、2:メール運用設定情報なし
        ' Set after every send attempt, whether or not it succeeded; intTrouble_K records whether
        ' any attempt failed.
        Dim intTroubleNowFlag As Integer = 0 '0:メール送信なし、1:メール送信あり
        ' Raised by the first committed entry. The summary messages after the loop appear only
        ' when it is 1, so a run with no committed entry shows none of them.
        Dim intTourokuFlag As Integer = 0 '0:登録なし、1:登録あり
        Dim intTrouble_K As Integer = 0
        Dim strErrFileNM As String = ""
        Dim sbTrouble As New System.Text.StringBuilder()

        Try
            ' A blank contract ID stops the run before any connection is made, because the share
            ' name and every user name are built from it.
            If gunyWR_KEIYAKU_ID = "" Then
                PO_ErrMsg = "契約者ＩＤが設定されていません。エグザンプル社までご連絡ください"
                Exit Try
            End If

            'W010.ADD.S
            ' Web Report DBへの接続
            If ConnectToWebReportDB(PO_ErrMsg) < FK01.RTN_OK Then
                Exit Try
            End If
            'W010.ADD.E

            Dim i As Integer = 0

            ' Web-ReportメールM情報を取得
            If GetWRMailInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try
            With m_WRMailInfo
                ' A blank sender field or a port of 0 means no mail can be sent. The user may
                ' still continue, and mailing is then disabled for the whole run.
                If .MAIL = "" Or .MAIL_ACCOUNT = "" Or .MAIL_PASS = "" _
                    Or .SMTP_SERVER = "" Or .MAIL_PORT = 0 Then
                    If MessageBox.Show("WebReportの運用設定でメール送信元項目が設定されていないため、メールアドレスを指定してもアカウント登録通知メールが送付できませんが処理を継続しますか？",
                        "ふくろう販売管理", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    intMailNothingFlag = 2
                End If
                ' Unlike the sender settings, a missing initial or hashed password aborts the run
                ' before any entry is touched.
                If .INIT_PASS = "" Or .HASH_PASS = "" Then
                    PO_ErrMsg = "WebReportの運用設定で初期パスワードが設定されていないため処理を継続できません。初期パスワードを再設定してください。全件登録を中止します。"
                    Exit Try
                End If
            End With

            'キーマネージャ登録取得
            If GetWRKeiyakuInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try
            'Azureストレージ情報取得
            If GetWRAzureInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try

            '件数分ループ
            For LoopInt As Integer = 0 To PO_DataList.Count - 1
                '構造体に格納していたデータを変数に格納する
                Dim LoopData As New gtypWRRenkei
                ' Changes made to LoopData reach the caller only because the code stores it back
                ' into PO_DataList explicitly, after the name is set and again when it is cleared.
                LoopData = New gtypWRRenkei
                LoopData = PO_DataList(LoopInt)

                ' Only entries marked defKousin.Upd are processed; all others pass through
                ' unchanged.
                If LoopData.KousinSiji = defKousin.Upd Then
                    '更新有りの場合

                    Dim intGCount As Integer = 0

                    ' blnTransBegun tells Ng_Next whether a transaction is open to roll back. It
                    ' is cleared right after commit, so failures in the mail step no longer roll
                    ' anything back.
                    Dim blnTransBegun As Boolean = False
                    ' A nonzero return is treated as failure. The entry is skipped with a warning,
                    ' and because blnTransBegun stays False, Ng_Next does nothing for it.
                    If gcnnWReport.BeginTrans <> 0 Then
                        MessageBox.Show("トランザクションの開始に失敗しました。登録スキップして処理を継続します。", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        blnTransBegun = True

                        'メールアドレスの記載がある場合は、メールアドレスが設定されていることを確認
                        If intMailNothingFlag <> 2 Then 'メール運用設定情報無しの時は上書きしない
                            ' The flag follows the current entry, so an entry with a blank address
                            ' that comes after one with an address turns mailing off again for
                            ' that entry.
                            If LoopData.UserMail.Trim = "" Then
                                intMailNothingFlag = 0 '0:メールアドレスなし
                            Else
                                intMailNothingFlag = 1 '1:メールアドレスあり
                            End If
                        End If
                        'ToMail = ユーザマスターより取得して格納
                        strToMail_K = LoopData.UserMail.Trim

                        'ユーザＩＤの決定
                        Dim strGkey As String = ""
                        ' Up to 10 fresh GUIDs in hyphenated "D" form are tried, and the first one
                        ' the user master reports with a count of 0 becomes the key. If all 10 are
                        ' taken, the entry is skipped with a warning.
                        For intGCount = 0 To 9 '10回同じ番号になればあきらめる
                            strGkey = ""
                            strGkey = Guid.NewGuid().ToString("D")
                            ' A failed existence lookup also jumps to Ng_Next. That rolls back
                            ' only this entry, and the loop continues with the next one.
                            Dim intCount As Integer = 0

                            '既に登録されているキーかどうか確認
                            If GetIdFromWRUserM(strGkey, intCount, PO_ErrMsg) < FK01.RTN_OK Then GoTo Ng_Next
                            If intCount = 0 Then
                                Exit For
                            Else
                                If intGCount = 9 Then
                                    MessageBox.Show("得意先コード " & PO_DataList(LoopInt).TOKSK_CD & " (" & PO_DataList(LoopInt).TOKSK_RM & ")の新規アカウントのユーザＩＤ決定でエラーが発生しました。" & vbCrLf &
                                                    "登録スキップして処理を継続します。すべての更新完了後、再度更新処理をしてみてください", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    GoTo Ng_Next
                                End If
                            End If
                        Next

                        If strGkey = "" Then
                            'キーができなかったのであればそこで終了
                            PO_ErrMsg = "新規アカウントのユーザＩＤ決定でエラーが発生しました。全件登録を中止します。再度登録処理をしてみてください"
                            GoTo Ng_Next
                        End If

                        'ユーザー名最大値を取得
                        Dim dtxxx As New DataTable() '出力用DataTableの生成
                        ' Reads the highest user name issued so far into dtxxx; if the read fails,
                        ' the entry is skipped.
                        If GetUserNmFromWRUserM(dtxxx, PO_ErrMsg) < FK01.RTN_OK Then GoTo Ng_Next '発行していた最大番号を取得する処理

                        Dim strUserName As String = ""
                        If dtxxx.Rows.Count > 0 Then
                            ' Characters 4 through 10 of the stored maximum hold the running
                            ' number. A stored name whose characters 4 to 10 are "0000041" gives i
                            ' = 41. A name shorter than 10 characters, or one with non-digits
                            ' there, throws into the outer Catch, which rolls back and ends the
                            ' whole run.
                            i = CInt(dtxxx.Rows(0).Item("MAX_USER_NAME").ToString.Trim.Substring(3, 7))
                        Else
                            ' With no previous name the counter starts at 1, so the first suffix
                            ' issued is 0000002, the same suffix the zero branch produces.
                            i = 1 '１回目の通番
                        End If
                        i = i + 1

                        If i = 0 Then
                            strUserName = gunyWR_KEIYAKU_ID & "0000002"
                        Else
                            ' Continuing the example, i becomes 42 and the name is the contract ID
                            ' followed by "0000042". Seven-digit padding keeps the suffix width
                            ' fixed, so later Substring(3, 7) reads parse it back.
                            strUserName = gunyWR_KEIYAKU_ID & i.ToString("0000000")
                        End If

                        ' The insert runs inside this entry's transaction, so any failure before
                        ' commit removes it again.
                        If InsertWRTokskUser(strGkey, strUserName, strToMail_K, LoopData.TOKSK_RM, PO_ErrMsg) < FK01.RTN_OK Then GoTo Ng_Next

                        ' Written back so the caller sees the assigned name; Ng_Next clears it
                        ' again if the entry is rolled back.
                        LoopData.UserName = strUserName
                        PO_DataList(LoopInt) = LoopData
                        'FK得意先M更新
                        If UpdataUserNmToFKTokskM(strUserName, PO_ErrMsg) < 0 Then
                            GoTo Ng_Next
                        End If

                        'フォルダ生成処理
                        Dim WR_CloudStorageAccount As CloudStorageAccount = CloudStorageAccount.Parse("DefaultEndpointsProtocol=https;" &
                                                  "AccountName=" & m_WRAzureInfo.ST_USER & ";" &
                                                  "AccountKey=" & m_WRAzureInfo.ST_KEY & ";" &
                                                  "EndpointSuffix=core.windows.net")
                        ' The client reaches Azure Files with the account name and key from
                        ' m_WRAzureInfo. Each contract gets one share, named by its contract ID.
                        Dim WR_CloudFileClient As File.CloudFileClient
                        Dim WR_CloudFileshare As File.CloudFileShare
                        WR_CloudFileClient = WR_CloudStorageAccount.CreateCloudFileClient()

                        WR_CloudFileshare = WR_CloudFileClient.GetShareReference(m_WRKeiyakuInfo.KEIYAKU_ID)
                        ' A share is created only when it is missing, and its quota is set from
                        ' KEIYAKU_SIZE only after creation is confirmed. An existing share keeps
                        ' the quota it already has.
                        If Not (WR_CloudFileshare.Exists()) Then
                            WR_CloudFileshare.CreateIfNotExists()

                            If WR_CloudFileshare.Exists() Then
                                WR_CloudFileshare.Properties.Quota = CInt(m_WRKeiyakuInfo.KEIYAKU_SIZE)
                                WR_CloudFileshare.SetProperties()
                                WR_CloudFileshare.FetchAttributes()
                            End If
                        End If

                        ' If the share still does not exist, the folder step is skipped without a
                        ' message and the entry is committed anyway.
                        If WR_CloudFileshare.Exists = True Then
                            Dim KeiyakuDir As File.CloudFileDirectory = WR_CloudFileshare.GetRootDirectoryReference

                            '契約者フォルダ直下にinとtkフォルダを生成
                            '生成の流れは契約者フォルダ→inフォルダ→tkフォルダ→得意先コードフォルダの順で生成
                            KeiyakuDir.GetDirectoryReference("in").CreateIfNotExists()
                            ' Layout under the share root: an "in" folder and a "tk" folder, with
                            ' one folder per new user name inside "tk". CreateIfNotExists makes
                            ' repeat runs harmless for folders that already exist.
                            Dim KeiyakuTkDir As File.CloudFileDirectory = KeiyakuDir.GetDirectoryReference("tk")
                            KeiyakuTkDir.CreateIfNotExists()
                            Dim TokuisakiCodeDir As File.CloudFileDirectory = KeiyakuTkDir.GetDirectoryReference(strUserName)
                            TokuisakiCodeDir.CreateIfNotExists()

                            'フォルダ作成確認
                            If Not (TokuisakiCodeDir.Exists) Then
                                ' Only the user-name folder is checked. If it is missing, the
                                ' whole entry is rolled back, including the database rows inserted
                                ' above.
                                MessageBox.Show("得意先コード " & PO_DataList(LoopInt).TOKSK_CD & " (" & PO_DataList(LoopInt).TOKSK_RM & ")の電子帳簿保存用ディレクトリ作成でエラーが発生しました。" & vbCrLf &
                                                "登録スキップして処理を継続します。システム管理者に連絡してください。", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                GoTo Ng_Next
                            End If
                        End If
                        ' Commit comes before mailing, so from here on the account stays created
                        ' even if the mail cannot be built or sent.
                        gcnnWReport.Commit()
                        blnTransBegun = False
                        intTourokuFlag = 1

                        'メールの送信
                        If intMailNothingFlag = 1 And chkMail.Checked Then
                            'メール本文の取得
                            Dim typWRMailSAISOUSINHonbun As New gtypWRMailHonbun

                            ' Mail goes out only when the sender settings were complete, this
                            ' entry has an address and chkMail is ticked. If the template lookup
                            ' fails, the code jumps to Ng_Next, which no longer rolls back because
                            ' the transaction is already committed.
                            typWRMailSAISOUSINHonbun = New gtypWRMailHonbun
                            If GetWRMailHonbun("01_UserCreate", typWRMailSAISOUSINHonbun, PO_ErrMsg) < FK01.RTN_OK Then GoTo Ng_Next

                            'メール本文の作成
                            Dim mimeMsg As New MimeMessage
                            Dim objEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
                            ' The subject comes from the "01_UserCreate" template and is encoded
                            ' as UTF-8.
                            mimeMsg.Headers.Replace(HeaderId.Subject, objEncoding, typWRMailSAISOUSINHonbun.Kenmei)

                            Dim strKenmei As String = ""
                            '宛先は最初の得意先名を採用
                            If PO_DataList(LoopInt).TOKSK_NM2.Trim = "" Then
                                strKenmei += PO_DataList(LoopInt).TOKSK_NM1.Trim & " " & PO_DataList(LoopInt).KEISYO_NM.Trim & "<br />"
                            Else
                                strKenmei += PO_DataList(LoopInt).TOKSK_NM1.Trim & "<br />"
                                strKenmei += PO_DataList(LoopInt).TOKSK_NM2.Trim & " " & PO_DataList(LoopInt).KEISYO_NM.Trim & "<br />"
                            End If

                            strKenmei += "<br />"

                            '本文
                            strKenmei += typWRMailSAISOUSINHonbun.Description
                            strKenmei += "<br />"

                            strKenmei += "<p>"
                            strKenmei += "[登録情報]<br />"
                            strKenmei += "・　アカウント名 (半角数字10桁): " & strUserName & "<br />"
                            ' The initial password in the body is the single value from the mail
                            ' settings, the same for every account in the run.
                            strKenmei += "・　初期パスワード : " & m_WRMailInfo.INIT_PASS & "<br />"
                            strKenmei += "・　メールアドレス: " & strToMail_K & "<br />"
                            strKenmei += "</p>"

                            strKenmei += "<br />"

                            '署名
                            strKenmei += typWRMailSAISOUSINHonbun.Syomei

                            Dim mimeText As New TextPart(MimeKit.Text.TextFormat.Html)
                            mimeText.SetText(objEncoding, strKenmei)
                            mimeText.ContentTransferEncoding = ContentEncoding.SevenBit
                            mimeMsg.Body = mimeText

                            'FromMAILの設定
                            mimeMsg.From.Add(New MailboxAddress("", m_WRMailInfo.MAIL))

                            ' The mail has one recipient, the trimmed address. With chkMailBccAri
                            ' ticked, the sender address also receives a blind copy.
                            mimeMsg.To.Add(New MailboxAddress("", strToMail_K))

                            'bcc一斉通知
                            If chkMailBccAri.Checked = True Then
                                mimeMsg.Bcc.Add(New MailboxAddress("", m_WRMailInfo.MAIL))
                            End If

                            'メール送信
                            Try
                                Using smtpMail As New MailKit.Net.Smtp.SmtpClient
                                    '検証エラーのない証明書のみ許可
                                    smtpMail.ServerCertificateValidationCallback =
                                        Function(s, c, h, a) a = System.Net.Security.SslPolicyErrors.None

                                    ' MAIL_SECURITY 1 opens TLS immediately on connect. Any other
                                    ' value connects in plain text and upgrades with STARTTLS.
                                    Select Case m_WRMailInfo.MAIL_SECURITY
                                        Case 1
                                            smtpMail.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.SslOnConnect)
                                        Case Else
                                            smtpMail.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.StartTls)
                                    End Select

                                    smtpMail.Authenticate(m_WRMailInfo.MAIL_ACCOUNT, m_WRMailInfo.MAIL_PASS)

                                    smtpMail.Send(mimeMsg)

                                    smtpMail.Disconnect(True)
                                End Using
                            Catch ex As Exception
                                ' A failed send is recorded in sbTrouble with the address, the
                                ' customer name and the full exception text. The loop then
                                ' continues, and the account stays created.
                                intTrouble_K = 1 'トラブル発生時は１とする
                                If sbTrouble.ToString.Trim = "" Then
                                    sbTrouble.Append("◆エラー対象 [メールアドレス] " & strToMail_K & " / [得意先名] " & PO_DataList(LoopInt).TOKSK_NM1.Trim & vbCrLf)
                                Else
                                    sbTrouble.Append("◆エラー対象 [メールアドレス] " & strToMail_K & " / [得意先名]" & PO_DataList(LoopInt).TOKSK_NM1.Trim & vbCrLf)
                                End If
                                sbTrouble.Append("エラー内容：" & ex.ToString & vbCrLf & vbCrLf)
                            End Try

                            'メールを送信したフラグを立てる
                            intTroubleNowFlag = 1
                        End If
                    End If

Ng_Next:
                    ' Every failure inside an entry jumps here. The rollback and the clearing of
                    ' UserName happen only while the transaction is still open, so committed
                    ' entries keep their names.
                    If blnTransBegun = True Then
                        gcnnWReport.RollBack()
                        blnTransBegun = False

                        LoopData.UserName = ""

                        PO_DataList(LoopInt) = LoopData

                    End If

                End If
            Next

            '全ての更新が終了
            If intTourokuFlag = 1 Then
                ' Failed sends produce a warning and an error report. If every send succeeded, a
                ' success message appears.
                If intTroubleNowFlag = 1 Then
                    If intTrouble_K = 1 Then
                        '送信でエラーが発生した場合
                        MessageBox.Show("アカウント追加は完了しましたが、登録通知メール送信でエラーが発生しました。詳細は登録通知メールエラー情報ファイルをご確認ください", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        'テキストファイルを作成
                        strErrFileNM = FK01.gstrLogDirNm & "\登録通知メールエラー情報" & "_" & Now.ToString("yyyyMMddHHmmss") & ".txt"

                        Dim sbErrMail As New System.Text.StringBuilder
                        sbErrMail.Append("登録通知メール送信時に以下のエラーが発生しました。原因を解消されましたら連携済アカウントで検索し「メール再送」ボタンでメールを再送してください。" & vbCrLf)
                        sbErrMail.Append("メールアドレスを訂正する場合は、WebReprotの「アカウント一覧」より該当得意先様の編集画面で直接、メールアドレス（メイン）を訂正してから再送してください。" & vbCrLf & vbCrLf)
                        sbErrMail.Append(sbTrouble.ToString & vbCrLf)

                        My.Computer.FileSystem.WriteAllText(strErrFileNM, sbErrMail.ToString, False)
                        Try
                            ' Notepad opens the report. A launch failure is ignored because the
                            ' file has already been written.
                            Shell("NotePad.exe " & """" & strErrFileNM & """", AppWinStyle.NormalFocus)
                        Catch ex As Exception

                        End Try
                    Else
                        'メール送信ＯＫの場合
                        MessageBox.Show("メール送信し、登録完了しました", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                ElseIf intMailNothingFlag = 1 And chkMail.Checked = False Then
                    ' This reminder depends on the flag left by the last processed entry, not on
                    ' whether any earlier entry had an address.
                    MessageBox.Show("登録完了しました。アカウント追加通知メールを送信していませんので、得意先様へのご案内忘れがないようご注意ください。", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("登録完了しました", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

            ' RTN_OK is returned even when entries were skipped or mails failed. The per-entry
            ' outcome shows only in each UserName in PO_DataList and in the messages displayed.
            intRtn = FK01.RTN_OK

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            ' Frame 0 of a StackTrace created here is this method itself, so the message names
            ' this class and method.
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & sf.GetMethod().Name
            ' Rolls back an entry whose transaction was still open when the exception occurred.
            gcnnWReport.RollBack()

        Finally
            '終了処理
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function
    '************************************************************************************************
    'NAME       : WRUserKousin_MailOnly
    '
    'Discription:WRユーザＭ更新 メールだけ再送する
    '
    'Parameter  : PO_ErrMsg
    'Return     :   0：正常終了
    '           -255:エラー発生
    '
    'Histroy: 20130208　～
    '************************************************************************************************
    Private Function WRUserKousin_MailOnly(ByRef PO_ErrMsg As String) As Integer
        ' Resends the registration mail for the rows selected in spdMaster, taking the address,
        ' account name and customer names from grid cells rather than from the database. No
        ' database rows are written. Send errors are gathered into one report, as in WRUserKousin.
        Dim ds As DataSet = Nothing
        Dim intRtn As Integer = FK01.RTN_ERR_EXCEPTION
        Dim sbSQL As New System.Text.StringBuilder()
        Dim strToMail_K As String = ""
        Dim UserName_K As String = ""
        Dim strErrFileNM As String = ""
        Dim sbTrouble As New System.Text.StringBuilder()
        Dim intTrouble_K As Integer = 0

        Try
            If gunyWR_KEIYAKU_ID = "" Then
                PO_ErrMsg = "契約者ＩＤを指定してください"
                Exit Try
            End If
            'W010.ADD.S
            ' Web Report DBへの接続
            If ConnectToWebReportDB(PO_ErrMsg) < FK01.RTN_OK Then
                Exit Try
            End If
            'W010.ADD.E

            'メールアドレスからメールを送る場合は、WR運用情報が設定されているか
            If GetWRMailInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try
            With m_WRMailInfo
                ' If the user continues with blank sender fields, each send is still attempted.
                ' The resulting connect or authentication errors are collected like any other send
                ' failure.
                If .MAIL = "" Or .MAIL_ACCOUNT = "" Or .MAIL_PASS = "" _
                    Or .SMTP_SERVER = "" Or .MAIL_PORT = 0 Then
                    If MessageBox.Show("WebReportの運用設定でメール送信元項目が設定されていないため、メールアドレスを指定してもアカウント登録通知メールが送付できませんが処理を継続しますか？",
                    "ふくろう販売管理", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                End If

                ' A missing password still blocks resending, because the body quotes INIT_PASS.
                If .INIT_PASS = "" Or .HASH_PASS = "" Then
                    PO_ErrMsg = "WebReportの運用設定で初期パスワードが設定されていないため処理を継続できません。初期パスワードを再設定してください。全件登録を中止します。"
                    Exit Try
                End If
            End With

            'キーマネージャ登録取得
            If GetWRKeiyakuInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try
            'Azureストレージ情報取得
            If GetWRAzureInfo(PO_ErrMsg) < FK01.RTN_OK Then Exit Try

            '選択された件数分ループ
            Dim spdRange() As Model.CellRange = spdMaster.ActiveSheet.GetSelections()

            With spdMaster.ActiveSheet
                ' Each selection range is walked row by row from its first row. A row covered by
                ' two overlapping ranges is mailed once for each range.
                For i As Integer = 0 To spdRange.Length - 1
                    For j As Integer = 0 To spdRange(i).RowCount - 1
                        Dim intRow As Integer = spdRange(i).Row + j
                        ' Column 11 holds the address and column 13 the account name. Rows missing
                        ' either value are skipped without notice.
                        If .Cells.Item(intRow, 11).Text.Trim <> "" And .Cells.Item(intRow, 13).Text.Trim <> "" Then
                            'IDとメールアドレスの存在するものだけ

                            'ToMail = ユーザマスターより取得して格納
                            strToMail_K = .Cells.Item(intRow, 11).Text.Trim
                            UserName_K = .Cells.Item(intRow, 13).Text.Trim

                            'メール本文の取得
                            Dim typWRMailSAISOUSINHonbun As New gtypWRMailHonbun

                            typWRMailSAISOUSINHonbun = New gtypWRMailHonbun
                            ' A failed template lookup leaves the Try at once and returns an
                            ' error. Mails already sent for earlier rows stay sent, and no report
                            ' file is written.
                            If GetWRMailHonbun("01_UserCreate", typWRMailSAISOUSINHonbun, PO_ErrMsg) < FK01.RTN_OK Then Exit Try

                            'メール本文の作成
                            Dim mimeMsg As New MimeMessage
                            Dim objEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
                            mimeMsg.Headers.Replace(HeaderId.Subject, objEncoding, typWRMailSAISOUSINHonbun.Kenmei)

                            Dim strKenmei As String = ""
                            '宛先は最初の得意先名を採用
                            If .Cells.Item(intRow, 6).Text.Trim = "" Then
                                strKenmei += .Cells.Item(intRow, 5).Text.Trim & " " & .Cells.Item(intRow, 7).Text.Trim & "<br />"
                            Else
                                strKenmei += .Cells.Item(intRow, 5).Text.Trim & "<br />"
                                strKenmei += .Cells.Item(intRow, 6).Text.Trim & " " & .Cells.Item(intRow, 7).Text.Trim & "<br />"
                            End If

                            strKenmei += "<br />"

                            '本文
                            strKenmei += typWRMailSAISOUSINHonbun.Description
                            strKenmei += "<br />"

                            strKenmei += "<p>"
                            strKenmei += "[登録情報]<br />"
                            strKenmei += "・　アカウント名 (半角数字10桁): " & UserName_K & "<br />"
                            strKenmei += "・　初期パスワード : " & m_WRMailInfo.INIT_PASS & "<br />"
                            strKenmei += "・　メールアドレス: " & strToMail_K & "<br />"
                            strKenmei += "</p>"

                            strKenmei += "<br />"

                            '署名
                            strKenmei += typWRMailSAISOUSINHonbun.Syomei

                            Dim mimeText As New TextPart(MimeKit.Text.TextFormat.Html)
                            mimeText.SetText(objEncoding, strKenmei)
                            mimeText.ContentTransferEncoding = ContentEncoding.SevenBit
                            mimeMsg.Body = mimeText

                            'FromMAILの設定
                            mimeMsg.From.Add(New MailboxAddress("", m_WRMailInfo.MAIL))

                            mimeMsg.To.Add(New MailboxAddress("", strToMail_K))

                            'bcc一斉通知
                            If chkMailBccAri.Checked = True Then
                                mimeMsg.Bcc.Add(New MailboxAddress("", m_WRMailInfo.MAIL))
                            End If

                            'メール送信
                            Try
                                Using smtpMail As New MailKit.Net.Smtp.SmtpClient
                                    '検証エラーのない証明書のみ許可
                                    smtpMail.ServerCertificateValidationCallback =
                                        Function(s, c, h, a) a = System.Net.Security.SslPolicyErrors.None

                                    ' Same security choice as account creation: 1 means TLS on
                                    ' connect, and any other value means STARTTLS.
                                    Select Case m_WRMailInfo.MAIL_SECURITY
                                        Case 1
                                            smtpMail.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.SslOnConnect)
                                        Case Else
                                            smtpMail.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.StartTls)
                                    End Select

                                    smtpMail.Authenticate(m_WRMailInfo.MAIL_ACCOUNT, m_WRMailInfo.MAIL_PASS)

                                    smtpMail.Send(mimeMsg)

                                    smtpMail.Disconnect(True)
                                End Using
                            Catch ex As Exception
                                ' Failures are recorded per row and the loop continues, so one bad
                                ' address does not stop the remaining resends.
                                intTrouble_K = 1 'トラブル発生時は１とする
                                If sbTrouble.ToString.Trim = "" Then
                                    sbTrouble.Append("◆エラー対象 [メールアドレス] " & strToMail_K & " / [得意先名] " & .Cells.Item(intRow, 5).Text.Trim & vbCrLf)
                                Else
                                    sbTrouble.Append("◆エラー対象 [メールアドレス] " & strToMail_K & " / [得意先名]" & .Cells.Item(intRow, 5).Text.Trim & vbCrLf)
                                End If
                                sbTrouble.Append("エラー内容：" & ex.ToString & vbCrLf & vbCrLf)
                            End Try

                            '操作ログ出力
                            FK01_WriteOpeLog("メール再送", "登録通知メール再送, 得意先名:" & .Cells(intRow, 5).Text.Trim)
                        End If
                    Next
                Next
            End With

            ' One report covers all failed rows and is written only after the whole selection has
            ' been processed.
            If intTrouble_K = 1 Then
                'トラブルがあるならば
                'テキストファイルを作成
                MessageBox.Show("メール再送信でエラーが発生しました。詳細は登録通知メールエラー情報ファイルをご確認ください", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ' The file name and location follow the same timestamped pattern as in account
                ' creation, so a later run in the same second overwrites the earlier report.
                strErrFileNM = FK01.gstrLogDirNm & "\登録通知メールエラー情報" & "_" & Now.ToString("yyyyMMddHHmmss") & ".txt"

                Dim sbErrMail As New System.Text.StringBuilder
                sbErrMail.Append("アカウント登録通知メール送信時に以下のエラーが発生しました。原因を解消されましたら連携済アカウントで検索し「メール再送」ボタンでメールを再送してください。" & vbCrLf)
                sbErrMail.Append("メールアドレスを訂正する場合は、WebReprotの「アカウント一覧」より該当得意先様の編集画面で直接、メールアドレス（メイン）を訂正してから再送してください。" & vbCrLf & vbCrLf)

                sbErrMail.Append(sbTrouble.ToString & vbCrLf)

                My.Computer.FileSystem.WriteAllText(strErrFileNM, sbErrMail.ToString, False)
                Try
                    Shell("NotePad.exe " & """" & strErrFileNM & """", AppWinStyle.NormalFocus)
                Catch ex As Exception

                End Try

            Else
                ' This message also appears when no row qualified, because nothing failed.
                MessageBox.Show("メール再送信が完了しました", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            intRtn = FK01.RTN_OK

        Catch ex As Exception
            '例外エラー
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message adds this method's class and name, taken from the current stack frame.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & sf.GetMethod().Name

        Finally
            '終了処理
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

        Return intRtn
    End Function


    '************************************************************************************************
    'NAME       : txtTrkYmd_Fr_Validated
    'Parameter  : ByVal sender As System.Object
    '             ByVal e As System.EventArgs
    'Discription: 使用開始年月の検証後処理
    '************************************************************************************************
    Private Sub txtTrkYmd_Fr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles txtTrkYmd_Fr.Validated

        ' When the To text compares lower than the From text as strings, To is raised to match
        ' From. A blank To is always filled in, because an empty string sorts before any non-empty
        ' From.
        If sender Is txtTrkYmd_Fr Then
            With txtTrkYmd_Fr
                With txtTrkYmd_To

                    If Trim(.Text) < Trim(txtTrkYmd_Fr.Text) Then
                        .Text = txtTrkYmd_Fr.Text
                    End If

                End With
            End With
        End If
    End Sub
End Class
