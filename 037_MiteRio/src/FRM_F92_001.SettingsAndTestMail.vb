' Handles this form's bulk link-flag buttons, saving and restoring its search and mail options in
' an INI section, and an SMTP test send. The two bulk buttons rewrite spreadsheet rows between
' HideEditor and ShowEditor, then switch the form to its list-changed mode. ReadIni and WriteIni
' cover the same keys in the section named after the form, moving values between the INI file,
' m_Joken and the mail check boxes. The test send asks the user first, loads sender settings into
' m_WRMailInfo through ConnectToWebReportDB and GetWRMailInfo, and mails an HTML message from the
' sender address to itself using MailKit. Each Try block builds its error text in Catch and shows
' it from Finally.
Imports MailKit
Imports System.Text
Imports MimeKit
Imports MailKit.Security
Imports FarPoint.Win.Spread

Partial Public Class FRM_F92_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。

    Private Sub txtRenkeiYmd_Fr_Validated(sender As Object, e As EventArgs) Handles txtRenkeiYmd_Fr.Validated
        ' Keeps the period ordered: after the start date is edited, an end date that sorts before
        ' it is raised to match.
        If sender Is txtRenkeiYmd_Fr Then
            Dim txtYmdFr As Ctl_GcColorDate = txtRenkeiYmd_Fr
            Dim txtYmdTo As Ctl_GcColorDate = txtRenkeiYmd_To
            ' The trimmed texts are compared as strings, not parsed dates, so the order is
            ' character order. An empty end date sorts before any non-empty start date, so it gets
            ' the start date copied into it.
            If Trim(txtYmdTo.Text) < Trim(txtYmdFr.Text) Then
                txtYmdTo.Text = txtYmdFr.Text
            End If
        End If
    End Sub

    Private Sub btnAllRenkei_Click(sender As Object, e As EventArgs) Handles btnAllRenkei.Click
        Dim strErrMsg As String = ""

        Try
            HideEditor(True)
            ' Marks every row that is still unchanged and unlinked as linked. Rows whose change
            ' flag is already set are left as they are.
            For i As Integer = 0 To spdMaster_Sheet1.RowCount - 1
                ' And does not short-circuit, so CInt runs on every row's RenkeiKbn text. An empty
                ' or non-numeric cell throws, which ends the loop and is reported by the Finally
                ' block.
                If spdMaster_Sheet1.Cells(i, enmCol.HenkoFlg).Text = "" And CInt(spdMaster_Sheet1.Cells(i, enmCol.RenkeiKbn).Text) = 0 Then
                    ' Setting the change flag and colouring the row header is what marks the row
                    ' as edited. The code, the display name and the flag are updated together so
                    ' they stay consistent.
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.HenkoFlg, "1", False)
                    spdMaster_Sheet1.RowHeader.Rows(i).BackColor = FK01.gcolorChangeRow    '変更の場合、背景色を変更
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.RenkeiKbn, 1, False)
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.RenkeiKbnNm, "連携", False)
                End If
            Next

            ' Restores the cell editor at the remembered current cell. The loop ran with the
            ' editor hidden.
            ShowEditor(m_curRow, m_curCol)
            ' Runs even when no row matched, so the form always enters its list-changed mode after
            ' the button is pressed.
            SubChangeMode(MyMode.ItiranChanged)

        Catch ex As Exception
            ' A StackTrace created inside the Catch has the current method at frame 0, so the
            ' message names this class and method.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            ' Finally runs on both normal and exception exits, so only a non-empty strErrMsg
            ' produces a dialog.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of btnAllRenkei_Click: unchanged rows with RenkeiKbn 1 are set back to 0 and shown as
    ''' unlinked.
    ''' </summary>
    Private Sub btnAllMiRenkei_Click(sender As Object, e As EventArgs) Handles btnAllMiRenkei.Click
        Dim strErrMsg As String = ""

        Try
            HideEditor(True)
            For i As Integer = 0 To spdMaster_Sheet1.RowCount - 1
                If spdMaster_Sheet1.Cells(i, enmCol.HenkoFlg).Text = "" And CInt(spdMaster_Sheet1.Cells(i, enmCol.RenkeiKbn).Text) = 1 Then
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.HenkoFlg, "1", False)
                    spdMaster_Sheet1.RowHeader.Rows(i).BackColor = FK01.gcolorChangeRow    '変更の場合、背景色を変更
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.RenkeiKbn, 0, False)
                    SetCellValue_String(spdMaster_Sheet1, i, enmCol.RenkeiKbnNm, "未連携", False)
                End If
            Next

            ShowEditor(m_curRow, m_curCol)
            SubChangeMode(MyMode.ItiranChanged)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the saved conditions from the form's INI section into m_Joken and the two mail
    ''' check boxes. Returns 0 on success, or -255 if an exception was caught and shown.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim strRet As String = ""
        Dim lngRet As Integer = -255

        Try
            '****************************************
            '*　抽出条件の復元・出力形式
            '****************************************
            '(1)出力形式の取得
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", strRet)
            ' Only "1" to "3" are kept as they are. A missing, empty or other value, such as "5",
            ' falls back to 0.
            If strRet = "1" Then
                m_Joken.RenkeiKbn = 1
            ElseIf strRet = "2" Then
                m_Joken.RenkeiKbn = 2
            ElseIf strRet = "3" Then
                m_Joken.RenkeiKbn = 3
            Else
                m_Joken.RenkeiKbn = 0
            End If

            '(2)取引日（期間：自　至）の取得
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TrkYmdFr", strRet)
            ' Dates are stored exactly as read, with no format check. A missing key gives whatever
            ' Com05_IniGet leaves in the cleared strRet.
            m_Joken.TrkYmdFr = strRet


            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TrkYmdTo", strRet)
            m_Joken.TrkYmdTo = strRet

            '(3)利用設定の取得
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "RiyoKbn", strRet)
            ' The fallback here is 2, not 0. Any value other than "0" or "1", including a missing
            ' key, selects 2.
            If strRet = "0" Then
                m_Joken.WRSiyoKbn = 0
            ElseIf strRet = "1" Then
                m_Joken.WRSiyoKbn = 1
            Else
                m_Joken.WRSiyoKbn = 2
            End If

            '(2)連携日（期間：自　至）の取得
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "RenkeiYmdFr", strRet)
            m_Joken.RenkeiYmdFr = strRet

            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "RenkeiYmdTo", strRet)
            m_Joken.RenkeiYmdTo = strRet

            'メール送信可否フラグを設定
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkMail", strRet)
            ' Anything except "0", including an absent key, leaves the check box ticked, so mail
            ' sending is on by default.
            If strRet.Trim = "0" Then
                chkMail.Checked = False
            Else
                chkMail.Checked = True
            End If

            'Bccあり
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkMailBccAri", strRet)
            If strRet.Trim = "0" Then
                chkMailBccAri.Checked = False
            Else
                chkMailBccAri.Checked = True
            End If

            'メール対象外得意先を除く
            strRet = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "MailNashiJogai", strRet)
            ' The opposite default from the check boxes above: only an explicit "1" turns this
            ' option on.
            If strRet.Trim = "1" Then
                m_Joken.blnMailNashiJogai = True
            Else
                m_Joken.blnMailNashiJogai = False
            End If
            lngRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngRet
    End Function

    ''' <summary>
    ''' Writes the current conditions back under the same keys ReadIni reads. Returns 0 on success,
    ''' or -255 after a caught exception.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strErrMsg As String = ""
        Dim lngRet As Integer = -255

        Try
            '(1)出力形式の格納
            If m_Joken.RenkeiKbn = 0 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", "0")
            ElseIf m_Joken.RenkeiKbn = 1 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", "1")
            ElseIf m_Joken.RenkeiKbn = 2 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", "2")
            ElseIf m_Joken.RenkeiKbn = 3 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", "3")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiKbn", "")
            End If

            '(2)取引日（期間：自　至）の格納
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TrkYmdFr", m_Joken.TrkYmdFr.Trim)
            ' Trim is called on the stored strings, so a Nothing value throws here and the method
            ' returns -255.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TrkYmdTo", m_Joken.TrkYmdTo.Trim)

            '(3)利用設定の格納
            If m_Joken.WRSiyoKbn = 0 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RiyoKbn", "0")
            ElseIf m_Joken.WRSiyoKbn = 1 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RiyoKbn", "1")
            ElseIf m_Joken.WRSiyoKbn = 2 Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RiyoKbn", "2")
            Else
                ' An empty RiyoKbn value reads back as 2 through ReadIni's fallback.
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RiyoKbn", "")
            End If

            '(2)連携日（期間：自　至）の格納
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiYmdFr", m_Joken.RenkeiYmdFr.Trim)
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "RenkeiYmdTo", m_Joken.RenkeiYmdTo.Trim)

            'メール送信可否フラグを設定
            If chkMail.Checked Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMail", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMail", "0")
            End If

            'Bccあり
            If chkMailBccAri.Checked Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMailBccAri", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMailBccAri", "0")
            End If

            'メール対象外得意先を除く
            If chkMailNashiJogai.Checked Then
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MailNashiJogai", "1")
            Else
                Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MailNashiJogai", "0")
            End If

            lngRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngRet
    End Function

    ''' <summary>
    ''' Sends only after the user answers Yes. Any other answer shows a cancellation notice and
    ''' nothing is sent.
    ''' </summary>
    Private Sub btnMailTest_Click(sender As Object, e As EventArgs) Handles btnMailTest.Click
        If MessageBox.Show("WebReport運用設定のメール設定でテストメールを送信します。" & vbCrLf &
                           "送信先は運用設定で指定した送信元メールアドレスとなります。" & vbCrLf &
                           "（得意先様には送信されません）" & vbCrLf & vbCrLf &
                           "送信してよろしいですか？",
                           "WebReportアカウント追加", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                           MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
            TestMail()
        Else
            MsgBox("テストメール送信を中止しました", , "WebReportアカウント追加")
        End If
    End Sub

    ''' <summary>
    ''' Every early exit below sets strErrMsg first, or leaves what the helper set. Return and Exit
    ''' Sub inside Try still run Finally, so that text is shown.
    ''' </summary>
    Private Sub TestMail()
        Dim strErrMsg As String = ""

        Try
            'エラーチェック
            If FK01.gunyWR_KEIYAKU_ID = "" Then
                strErrMsg = "契約者ＩＤが設定されていません。サンプルシステムまでご連絡ください"
                Return
            End If

            '==========================================================
            '　メール設定を取得
            '==========================================================
            '(1)WRDBへ接続
            If ConnectToWebReportDB(strErrMsg) < 0 Then
                Exit Sub
            End If

            'メール送信者情報取得
            If GetWRMailInfo(strErrMsg) < 0 Then
                Exit Sub
            End If

            ' All four sender strings must be non-empty and the port non-zero before any
            ' connection is tried.
            With m_WRMailInfo
                '==========================================================
                '　メール設定内容チェック
                '==========================================================
                If .MAIL = "" Or
                   .MAIL_ACCOUNT = "" Or
                   .MAIL_PASS = "" Or
                   .SMTP_SERVER = "" Or
                   .MAIL_PORT = 0 Then
                    strErrMsg = "WebReportの運用設定でメール送信元項目が設定されていないため処理を継続できません。メール送信テストを中止します。"
                    Exit Sub
                End If

                '==========================================================
                '　テストメールを送信
                '==========================================================
                Dim typMail As New gtypWRMailHonbun
                typMail.Kenmei = "メール送信テスト - ふくろうWebReport "

                'メール作成
                Dim message As New MimeKit.MimeMessage

                Dim mimeEncoding = System.Text.Encoding.GetEncoding("UTF-8")
                ' Passing the encoding makes MimeKit encode the non-ASCII subject as UTF-8.
                message.Headers.Replace(MimeKit.HeaderId.Subject, mimeEncoding, typMail.Kenmei)
                Dim render As String = ""
                render = ""
                render = render & "<p>"
                render = render & gstrKaiMei & "様<br />"
                render = render & "<br />"
                render = render & "<br />"
                render = render & "このたびは、「ふくろうWebReport」をご利用いただき誠にありがとうございます。<br />"
                render = render & "当メールは「WebReportアカウント追加」画面から送信されたテストメールです。<br />"
                render = render & "正常に受信できた場合は、メール送信元設定に問題はありません。<br />"
                render = render & "<br />"
                render = render & "※当メールにお心当たりがない場合、お手数ではございますが弊社までお問合せください。<br />"
                render = render & "<br />"
                render = render & "<br />"
                render = render & "[メール送信元情報]<br />"
                render = render & "・ 送信元メールアドレス : " & m_WRMailInfo.MAIL & "<br />"
                render = render & "・ 送信元メールアカウント : " & m_WRMailInfo.MAIL_ACCOUNT & "<br />"
                render = render & "・ 送信元メールパスワード : （記載省略）<br />"
                render = render & "・ 送信元SMTPサーバ : " & m_WRMailInfo.SMTP_SERVER & "<br />"
                render = render & "・ 送信元送信ポート : " & m_WRMailInfo.MAIL_PORT & "<br />"
                ' For the summary text, 0 is labelled STARTTLS and any other value SSL/TLS. The
                ' password is never written into the body.
                If m_WRMailInfo.MAIL_SECURITY = 0 Then
                    render = render & "・ メール接続の保護 : STARTTLS<br />"
                Else
                    render = render & "・ メール接続の保護 : SSL/TLS<br />"
                End If
                render = render & "<br />"
                render = render & "<br />"
                ' Fixed footer block appended to every test message.
                render = render & "***************************************************************<br />"
                render = render & "* 　ふくろうWebReportサイト<br />"
                render = render & "* 　https://webreportop.example<br />"
                render = render & "* 　運営会社：サンプルシステム株式会社<br />"
                render = render & "* 　〒000-0000<br />"
                render = render & "* 　東京都架空区見本町１－１　見本ビル１０１号<br />"
                render = render & "* 　TEL:00-0000-0000 FAX:00-0000-0001<br />"
                render = render & "* 　<br />"
                render = render & "* 　ご不明な点は以下サイトよりお問合せください（要ログイン）<br />"
                render = render & "* 　https://webreportop.example/Info/AdContactUs &nbsp<br />"
                render = render & "***************************************************************<br />"
                render = render & "<br />"
                render = render & "<br />"
                render = render & "</p>　"

                ' The body is a single HTML text part carrying the string built above.
                Dim body = New MimeKit.TextPart(MimeKit.Text.TextFormat.Html)
                body.SetText(mimeEncoding, render)
                body.ContentTransferEncoding = MimeKit.ContentEncoding.SevenBit
                message.Body = body

                'メールアドレス
                message.From.Add(New MimeKit.MailboxAddress("", m_WRMailInfo.MAIL))
                message.To.Add(New MimeKit.MailboxAddress("", m_WRMailInfo.MAIL))

                ' The Using block disposes the client even if Connect, Authenticate or Send
                ' throws.
                Using SMTPClient As New MailKit.Net.Smtp.SmtpClient
                    ' The server certificate is accepted only when validation reports no SSL
                    ' policy errors.
                    SMTPClient.ServerCertificateValidationCallback =
                        Function(senderObj, certificate, chain, policyErrors) policyErrors = System.Net.Security.SslPolicyErrors.None

                    '場合わけ SecureSocketOptions 1:SslOnConnect 0:StartTls
                    Select Case m_WRMailInfo.MAIL_SECURITY
                        ' Only 1 selects an implicit TLS connection. Every other value, including
                        ' 0, connects plainly and upgrades with STARTTLS.
                        Case 1
                            SMTPClient.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, SecureSocketOptions.SslOnConnect)
                        Case Else
                            SMTPClient.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, SecureSocketOptions.StartTls)
                    End Select
                    ' Authentication uses the stored account name, which may differ from the From
                    ' address.
                    SMTPClient.Authenticate(m_WRMailInfo.MAIL_ACCOUNT, m_WRMailInfo.MAIL_PASS)

                    SMTPClient.Send(message)
                    ' Passing True sends QUIT before closing, ending the SMTP session cleanly.
                    SMTPClient.Disconnect(True)
                End Using

                ' Reached only if every SMTP step returned without throwing. Delivery itself is
                ' left for the user to confirm.
                MessageBox.Show("テストメール送信が完了しました。正常に受信できているか確認してください。", "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & sf.GetMethod().ReflectedType.ToString() & vbCrLf _
                & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "WebReportアカウント追加", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from finalization,
        ' before the base class cleans up.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
