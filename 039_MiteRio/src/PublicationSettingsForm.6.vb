' Applies publication-setting changes from the form to the WebReport electronic ledger list inside
' one database transaction, then optionally mails each customer a publication notice. Before
' anything changes, the method connects, loads contract and storage settings and, when mail is
' enabled, checks the sender settings and every row's recipient, so any problem stops the whole
' batch. Inside the transaction, rows to publish get a status update, while rows to delete are
' either marked invalid (already published) or removed along with their stored file. After the
' commit, the rows are grouped by USER_NAME into one HTML mail per customer. Mail failures do not
' undo the commit: they are gathered into a timestamped text file that is opened in Notepad.
Imports System.Text

Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Imports MimeKit
Imports MailKit
Imports System.IO


Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

#Region " m_WRMailAriFl フィールド"

#End Region

#Region " WRChoboKousin  WebReport電子帳範囲更新処理 "

    ''' <summary>
    ''' WebReport電子帳範囲更新処理
    ''' </summary>
    ''' <param name="PI_DataList">  (I )公開設定データ一覧</param>
    ''' <param name="PO_ErrMsg">    (O )エラーメッセージ</param>
    ''' <returns>    0=正常
    '''           -255=エラー
    ''' </returns>
    Private Function WRChoboKousin(PI_DataList As List(Of gtypWRChoboKokai), ByRef PO_ErrMsg As String) As Integer


        ' Stays -255 until every step has finished; the Finally block reads it to decide on
        ' rollback, so it must become 0 only after commit and mail handling.
        Dim WW_RET As Integer = -255               ' 戻り値
        Dim ds As DataSet = Nothing

        ' Tracks whether this method opened a transaction, so Finally rolls back only its own
        ' transaction; it is cleared right after Commit so a later exception cannot roll back
        ' committed work.
        Dim WW_BeginTrans As Boolean = False

        ' Used as a 0/1 flag, not a count: it becomes 1 when any ledger row was actually changed,
        ' and it decides whether any completion dialog is shown.
        Dim WW_WRChoboCnt As Integer = 0
        ' Becomes 1 once the mail loop has handled at least one customer, including template
        ' failures, which selects the mail-related dialogs over the plain completion message.
        Dim WW_MailSicired As Integer = 0

        ' 0/1 flag set on any template or send failure; it switches the result to the warning
        ' dialog and the error-information file.
        Dim WW_MailErrCnt As Integer = 0
        Dim WW_ErrInfo As String = ""
        Dim WW_ErrFileText As String = ""
        ' Holds one block per failed customer: a target line, then an error-content line followed
        ' by a blank line.
        Dim WW_ErrInfoAll As String = ""

        Dim WW_KokaiKbn As FKDef.genmWRKokaiKbn              '公開区分

        Try

            ' A contract ID is required before any connection is attempted.
            If FK01.gunyWR_KEIYAKU_ID = "" Then
                PO_ErrMsg = "契約者ＩＤを指定してください"
                Exit Try
            End If

            '　WebReportDBに接続する
            If ConnectToWebReportDB(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            If GetWRKeiyakuInfo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If GetWRAzureInfo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            ' Mail needs both the availability flag and the checkbox; the same condition is
            ' repeated after the commit, so the rows checked here are the rows mailed later.
            If m_WRMailAriFl = 1 And chkMail.Checked = True Then
                If GetWRMailInfo(PO_ErrMsg) < 0 Then
                    Exit Try
                End If

                ' A missing sender address, account, password or server, or a port of zero, stops
                ' the run before the transaction starts, so no ledger row is touched.
                With m_WRMailInfo
                    If .MAIL = "" Or .MAIL_ACCOUNT = "" Or .MAIL_PASS = "" Or .SMTP_SERVER = "" Or .MAIL_PORT = 0 Then
                        PO_ErrMsg = "WebReportの運用設定で「メール送信元項目が設定されていないため、登録完了メールは送付できません。電子帳簿一覧の更新は全件中止しました。"
                        Exit Try
                    End If
                End With

                ' Validation pass: it fetches each row's recipient data and rejects the whole
                ' batch if any row flagged for mail has no main address or a stopped account.
                For i As Integer = 0 To PI_DataList.Count - 1
                    Dim WW_Row As gtypWRChoboKokai = PI_DataList(i)
                    '　公開通知メールの送付先情報を取得
                    If GetWRKokaiMailInfo(WW_Row, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                    If WW_Row.UserMail = "" And WW_Row.TOKSK_MAIL_FL = True Then
                        PO_ErrMsg = "得意先アカウント名「" & WW_Row.USER_NAME & "」のWebReportのアカウント設定で「メールアドレス（メイン）」が設定されていないため、登録完了メールが送付できません。電子帳簿一覧の更新は全件中止しました。"
                        Exit Try
                    End If
                    If WW_Row.TOKSK_SIYO_KBN = FKDef.genmWRRiyoKbn.Teisi And WW_Row.TOKSK_MAIL_FL = True Then
                        PO_ErrMsg = "得意先アカウント名「" & WW_Row.USER_NAME & "」のWebReportのアカウント設定で使用区分が「停止中」に設定されている、登録完了メールが送付できません。電子帳簿一覧の更新は全件中止しました。"
                        Exit Try
                    End If
                    ' Writes the row back into the list so the recipient data fetched above
                    ' reaches SetToDataTable and the mail step after the commit.
                    PI_DataList(i) = WW_Row
                Next
            End If

            'トランザクション開始
            If gcnnWReport.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            Else
                WW_BeginTrans = True
            End If

            ' Rows whose KousinSiji is anything other than Del are updates, and these change the
            ' ledger only when KOKAI_KBN is Kokai; other update rows are skipped.
            For i As Integer = 0 To PI_DataList.Count - 1
                Dim WW_Row As gtypWRChoboKokai = PI_DataList(i)
                If WW_Row.KousinSiji <> MstDef.defKousin.Del Then
                    '　廃止以外

                    If WW_Row.KOKAI_KBN = FKDef.genmWRKokaiKbn.Kokai Then
                        '　廃止以外の公開であれば、帳簿一覧テーブルのステータスを更新する
                        If UpdateWRChobo_Kokai(WW_Row.CHOBO_ID, FK01.gstrInpMan, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                        WW_WRChoboCnt = 1

                    End If
                Else
                    '　廃止
                    If GetWRChobo_KokaiKbn(WW_Row.CHOBO_ID, WW_KokaiKbn, PO_ErrMsg) <> 0 Then
                        Exit Try
                    End If
                    ' A published ledger is kept and marked invalid; an unpublished one is deleted
                    ' together with its file in storage.
                    If WW_KokaiKbn = FKDef.genmWRKokaiKbn.Kokai Then
                        '　公開済であれば、帳簿一覧のステータスを「削除(無効）」で更新
                        If UpdateWRChobo_StatusMukou(WW_Row.CHOBO_ID, FK01.gstrInpMan, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                        WW_WRChoboCnt = 1
                    Else
                        '　公開済以外であれば、帳簿一覧レコードを削除
                        If DeleteWRChobo(WW_Row.CHOBO_ID, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If

                        '　削除用のデータテーブルを生成し、電子保管庫のファイルを削除
                        Dim dsMock As DataSet = Nothing
                        Dim dtMock As DataTable = Nothing
                        Dim drMock As DataRow = Nothing

                        ' DeleteChoboFile takes a DataSet with an UP_FILE_NM column, so a one-row
                        ' table is built here. The name is the trimmed CHOBO_ID plus the
                        ' lower-cased extension of DW_FILE_NM: CHOBO_ID "A001 " with "report.PDF"
                        ' gives "A001.pdf".
                        dsMock = New DataSet
                        dtMock = New DataTable
                        dtMock.Columns.Add("UP_FILE_NM")
                        drMock = dtMock.NewRow
                        drMock.Item("UP_FILE_NM") = WW_Row.CHOBO_ID.Trim & System.IO.Path.GetExtension(WW_Row.DW_FILE_NM.Trim).ToLower
                        dtMock.Rows.Add(drMock)
                        dsMock.Tables.Add(dtMock)

                        '　電子保管庫のファイル削除
                        If DeleteChoboFile(WW_Row.T_KBN, WW_Row.USER_NAME, WW_Row.PG_ID, dsMock, PO_ErrMsg) <> 0 Then
                            Exit Try
                        End If
                        WW_WRChoboCnt = 1

                    End If
                End If
            Next

            ' From this point the data changes are permanent; clearing WW_BeginTrans stops Finally
            ' from rolling back if mail handling throws.
            gcnnWReport.Commit()
            WW_BeginTrans = False

            If m_WRMailAriFl = 1 And chkMail.Checked = True Then
                '得意先毎にレコード抽出,メール本文作成、メール送信処理
                Dim WW_WRChoboInfo As DataSet = Nothing
                Dim WW_WRChoboInfoTab As DataTable = Nothing
                WW_WRChoboInfo = New DataSet
                ' The list is turned into a DataTable so that all rows for one customer can be
                ' collected with Select.
                SetToDataTable(PI_DataList, WW_WRChoboInfoTab)
                WW_WRChoboInfo.Tables.Add(WW_WRChoboInfoTab)

                ' Keeps the USER_NAME values already mailed, so each customer receives one mail
                ' that lists all of its rows.
                Dim WW_TOKSK_ID_LIST As New List(Of String)
                ' Example: rows for users X, Y, X. At j=0 one mail is sent for X listing two
                ' entries, j=1 sends Y's mail, and j=2 is skipped because X is already in the
                ' list.
                For j As Integer = 0 To WW_WRChoboInfo.Tables(0).Rows.Count - 1
                    '同じ得意先配下を抽出
                    For k As Integer = 0 To WW_TOKSK_ID_LIST.Count - 1
                        If CStr(WW_WRChoboInfo.Tables(0).Rows(j)("USER_NAME")) = WW_TOKSK_ID_LIST(k) Then
                            GoTo Next_j
                        End If
                    Next k

                    ' The mail flag is compared as text; a row reading "False" is skipped and its
                    ' user is not added to the list.
                    If WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_MAIL_FL").ToString = "False" Then
                        GoTo Next_j
                    End If

                    ' Single quotes in the name are doubled so the filter expression stays valid
                    ' for names that contain an apostrophe.
                    Dim WW_Rows As DataRow() = WW_WRChoboInfo.Tables(0).Select("USER_NAME = '" & CStr(WW_WRChoboInfo.Tables(0).Rows(j)("USER_NAME")).Replace("'", "''") & "'")
                    WW_TOKSK_ID_LIST.Add(CStr(WW_WRChoboInfo.Tables(0).Rows(j)("USER_NAME")))

                    Dim MailHonbun As New gtypWRMailHonbun
                    '公開通知メールの本文を取得
                    If GetWRMailHonbun("04_ChoboKokai", MailHonbun, PO_ErrMsg) < 0 Then
                        WW_MailErrCnt = 1
                        WW_MailSicired = 1
                        WW_ErrInfoAll = WW_ErrInfoAll & "◆エラー対象 [ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ)] " & CStr(WW_WRChoboInfo.Tables(0).Rows(j)("UserMail")).Trim & " / [得意先名] " & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM1"), String) & vbCrLf
                        WW_ErrInfoAll = WW_ErrInfoAll & "エラー内容：" & PO_ErrMsg & vbCrLf & vbCrLf
                        PO_ErrMsg = ""
                        GoTo Next_j
                    End If

                    Dim message = New MimeMessage()
                    ' UTF-8 is used for both the subject header and the HTML body.
                    Dim mailEncoding As Encoding = Encoding.GetEncoding("UTF-8") ' 件名のエンコーディング
                    Dim description As String ' 本文
                    Dim part As TextPart
                    message.Headers.Replace(HeaderId.Subject, mailEncoding, MailHonbun.Kenmei)
                    description = ""

                    ' Salutation: if the second name line is blank, the honorific follows the
                    ' first line; otherwise the first line stands alone and the honorific follows
                    ' the second.
                    If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM2"), String).Trim = "") Then
                        description = description & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM1"), String).Trim & " " & CType(WW_WRChoboInfo.Tables(0).Rows(j)("KEISYO_NM"), String).Trim & "<br />"
                    Else
                        description = description & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM1"), String).Trim & "<br />"
                        description = description & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM2"), String).Trim & " " & CType(WW_WRChoboInfo.Tables(0).Rows(j)("KEISYO_NM"), String).Trim & "<br />"
                    End If
                    description += "<br />"

                    description += MailHonbun.Description
                    description += "<br />"

                    description += "<p>"
                    description += "[公開情報]<br />"
                    description += "<br />"
                    ' Entries are numbered from 1, and each entry shows the ledger ID, form type,
                    ' issue date and file name taken from the grouped rows.
                    For k As Integer = 0 To WW_Rows.Count - 1
                        description += "◇◇　" & CType(k + 1, String) & "件目　◇◇<br />"
                        description += "・　帳簿ＩＤ :  " & CStr(WW_Rows(k)("CHOBO_ID")) & "<br />"
                        description += "・　帳票種類 : " & CStr(WW_Rows(k)("PG_NM")) & "<br />"
                        description += "・　発行日 : " & CStr(WW_Rows(k)("H_YMD")) & "<br />"
                        description += "・　ファイル名 : " & CStr(WW_Rows(k)("DW_FILE_NM")) & "<br />"
                        description += "<br />"
                    Next
                    description += "</p>"
                    description += "<br />"
                    description += MailHonbun.Syomei

                    part = New TextPart(MimeKit.Text.TextFormat.Html)
                    part.SetText(mailEncoding, description) ' エンコーディングを指定
                    ' The HTML part is sent with 7-bit transfer encoding.
                    part.ContentTransferEncoding = ContentEncoding.SevenBit
                    message.Body = part

                    ' Display names are left empty, so only the addresses are used.
                    message.From.Add(New MailboxAddress("", m_WRMailInfo.MAIL))
                    message.To.Add(New MailboxAddress("", CStr(WW_WRChoboInfo.Tables(0).Rows(j)("UserMail"))))
                    ' Up to three CC addresses are added, each only when it is not blank.
                    If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_1"), String).Trim <> "") Then
                        message.Cc.Add(New MailboxAddress("", CStr(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_1"))))
                    End If
                    If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_2"), String).Trim <> "") Then
                        message.Cc.Add(New MailboxAddress("", CStr(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_2"))))
                    End If
                    If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_3"), String).Trim <> "") Then
                        message.Cc.Add(New MailboxAddress("", CStr(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_3"))))
                    End If
                    ' Each customer's send has its own Try, so a connection, authentication or
                    ' send failure is recorded and the loop moves on to the next customer.
                    Try
                        Using smtp = New MailKit.Net.Smtp.SmtpClient()
                            ' The server certificate is accepted only when no SSL policy errors
                            ' are reported.
                            smtp.ServerCertificateValidationCallback = Function(sender, certificate, chain, policyErrors) policyErrors = System.Net.Security.SslPolicyErrors.None
                            '　送信設定「SSL/TLS有効」
                            Select Case m_WRMailInfo.MAIL_SECURITY
                                Case 1
                                    'SSL/TLS認証
                                    smtp.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.SslOnConnect)
                                Case Else
                                    smtp.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.StartTls)
                            End Select

                            '認証
                            smtp.Authenticate(m_WRMailInfo.MAIL_ACCOUNT, m_WRMailInfo.MAIL_PASS)
                            smtp.Send(message)
                            smtp.Disconnect(True)
                        End Using
                    Catch ex As Exception
                        WW_MailErrCnt = 1
                        Dim WW_ToUser As String = ""
                        WW_ToUser = CType(WW_WRChoboInfo.Tables(0).Rows(j)("UserMail"), String).Trim
                        If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_1"), String).Trim <> "") Then
                            WW_ToUser = WW_ToUser & ";　" & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_1"), String).Trim
                        End If
                        If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_2"), String).Trim <> "") Then
                            WW_ToUser = WW_ToUser & ";　" & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_2"), String).Trim
                        End If
                        If (CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_3"), String).Trim <> "") Then
                            WW_ToUser = WW_ToUser & ";　" & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_USER_MAIL_3"), String).Trim
                        End If

                        ' The first failure starts the text and later failures are appended; both
                        ' branches add the same kind of target line.
                        If CType(WW_ErrInfoAll.Trim, String) = "" Then
                            WW_ErrInfoAll = "◆エラー対象 [ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ,cc)] " & WW_ToUser & " / [得意先名] " & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM1"), String) & vbCrLf
                        Else
                            WW_ErrInfoAll = WW_ErrInfoAll & "◆エラー対象 [ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ,cc)] " & WW_ToUser & " / [得意先名]" & CType(WW_WRChoboInfo.Tables(0).Rows(j)("TOKSK_NM1"), String) & vbCrLf
                        End If
                        WW_ErrInfoAll = WW_ErrInfoAll & "エラー内容：" & ex.ToString & vbCrLf & vbCrLf

                    End Try

                    ' Reached after a successful send or a caught send failure; a template failure
                    ' sets this flag itself before jumping to Next_j.
                    WW_MailSicired = 1

Next_j:
                Next

            End If


            ' If no row changed the ledger, no dialog appears, even when mail was sent.
            If WW_WRChoboCnt = 1 Then
                '　帳票一覧の更新があった場合にメッセージ表示
                If WW_MailSicired = 1 Then
                    If WW_MailErrCnt = 1 Then
                        MessageBox.Show("公開設定は完了しましたが、公開通知メール送信でエラーが発生しました。詳細は公開通知メールエラー情報ファイルをご確認ください", "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' The 14-digit yyyyMMddHHmmss suffix gives a separate file for each run,
                        ' and WriteAllText with False overwrites rather than appends.
                        WW_ErrInfo = FK01.gstrLogDirNm & "\公開通知メールエラー情報" & "_" & Now.ToString("yyyyMMddHHmmss") & ".txt"
                        WW_ErrFileText = "公開通知メール送信時に以下のエラーが発生しました。原因を解消されましたら公開済帳簿で検索し「メール再送」ボタンでメールを再送してください。" & vbCrLf
                        WW_ErrFileText = WW_ErrFileText & "メールアドレスを訂正する場合は、WebReprotの「アカウント一覧」より該当得意先様の編集画面で直接、メールアドレスを訂正してから再送してください。" & vbCrLf & vbCrLf
                        WW_ErrFileText = WW_ErrFileText & WW_ErrInfoAll & vbCrLf
                        My.Computer.FileSystem.WriteAllText(WW_ErrInfo, WW_ErrFileText, False)
                        Try
                            ' The file has already been written, so a failure to start Notepad is
                            ' ignored.
                            Shell("NotePad.exe " & """" & WW_ErrInfo & """", AppWinStyle.NormalFocus)
                        Catch ex As Exception

                        End Try

                    Else
                        MessageBox.Show("メール送信し、登録完了しました", "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ' Mail was available but the user unchecked it, so the message warns that
                    ' customers still need to be told.
                    If m_WRMailAriFl = 1 And chkMail.Checked = False Then
                        MessageBox.Show("登録完了しました。公開通知メールを送信していませんので、得意先様へのご案内忘れがないようご注意ください。", "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Warning)                        '   <メッセージ出力>
                    Else
                        MessageBox.Show("登録完了しました", "WebReport公開設定", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End If
            End If

            ' Success is reached only after the commit and the user messages.
            WW_RET = 0
            Exit Try

        Catch ex As Exception

            ' The error message combines the exception text with the declaring type and method
            ' name taken from the current stack frame.
            Dim currentSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine &
                        vbNewLine &
                        currentSt.GetMethod().ReflectedType.ToString & vbNewLine &
                        currentSt.GetMethod().Name
            Exit Try
        Finally
            ' A rollback happens only for failures that occur before the Commit, while the
            ' transaction is still open.
            If ((WW_RET <> 0) And (WW_BeginTrans = True)) Then
                gcnnWReport.RollBack()
                WW_BeginTrans = False
            End If
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception
            End Try

        End Try

        ' Returns 0 on success and -255 on any error, with the reason in PO_ErrMsg.
        Return WW_RET

    End Function

#End Region


End Class
