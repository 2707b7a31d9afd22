' Re-sends publication notice mails for the rows selected in the spread, saves and restores the
' screen's search conditions in the program INI file, downloads the file of the current row when
' its link is clicked, marks rows for publishing in bulk, and keeps each from/to date pair in
' order. The re-send path first loads contract, storage and sender settings into shared members
' such as m_WRMailInfo. It then walks the selected ranges, groups the rows by the account name in
' column 18, and sends one HTML mail per account through MailKit. ReadIni fills m_Joken and
' chkMail, and WriteIni stores the same keys back with matching codes. The larger methods catch
' their own exceptions and turn them into a message that names the failing method.
Option Strict Off
Option Explicit On

Imports MiteRio.FKDef
Imports MiteRio.FK01
Imports MiteRio.Com05
Imports MiteRio.SpdComm
Imports MiteRio.MDL_FK30_WebReport

Imports FarPoint.Win.Spread
Imports System.Text
Imports MiteRio.DisclosureQueries

Imports MimeKit

Partial Public Class PublicationSettingsForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。

    '''''''''''''''''''''''''''''''''''''''''''' WRロジック用 ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '概要    : 公開通知メール 再送信
    Private Function WRChoboKousin_MailOnly(ByRef PO_ErrMsg As String) As Integer

        ' The method returns -255 unless it reaches the end of the outer Try, and it reports a
        ' blocking problem through PO_ErrMsg. A send failure for a single account does not block
        ' the method, so -255 means the re-send could not start or was cut short.
        Dim RS As DataSet = Nothing
        Dim Ret As Integer = -255
        Dim SQL As New StringBuilder
        Dim myMailAdress As String = ""
        Dim myMailAddress1 As String = ""
        Dim myMailAddress2 As String = ""
        Dim myMailAddress3 As String = ""
        Dim myKokaiKbn As genmWRRiyoKbn

        Dim iErrFlg As Integer = 0
        Dim sLogPath As String = ""
        Dim sMessage As String = ""
        Dim sTmpMailErrMessage As String = ""
        Dim sTmpKensu As String = ""

        Dim i As Integer
        Dim myRow As Integer

        Try

            ' With no contract ID nothing is looked up. The method returns -255 with this message.
            If gunyWR_KEIYAKU_ID = "" Then
                PO_ErrMsg = "契約者ＩＤを指定してください"
                Exit Try
            End If

            ' The setup calls run in this order, and the first failure ends the method with
            ' whatever message it left in PO_ErrMsg. The connect call and GetWRMailInfo abort only
            ' on a negative result, while the contract and storage lookups abort on any non-zero
            ' result.
            If ConnectToWebReportDB(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            If GetWRKeiyakuInfo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If GetWRAzureInfo(PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            If GetWRMailInfo(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            With m_WRMailInfo
                ' A port of 0 counts as unset, the same as a blank sender, account, password or
                ' server. No mail is attempted for any row in that case.
                If .MAIL = "" Or .MAIL_ACCOUNT = "" Or .MAIL_PASS = "" Or .SMTP_SERVER = "" Or .MAIL_PORT = 0 Then
                    PO_ErrMsg = "WebReportの運用設定で「メール送信元項目が設定されていないため、登録完了メールは送付できません。電子帳簿一覧の更新は全件中止しました。"
                    Exit Try
                End If
            End With

            ' Each entry is one rectangular block of the selection, so a Ctrl-click selection
            ' yields several blocks. With nothing selected, no loop runs and the completion
            ' message is still shown.
            Dim tmpCellRanges() As FarPoint.Win.Spread.Model.CellRange = spdMain.ActiveSheet.GetSelections ' 選択範囲を取得
            Dim tmpTokuisakiAcountName As New List(Of String)

            ' 明細数分 ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            With spdMain.ActiveSheet

                '複数の範囲を選択している場合（ctrlｷｰをおしながら複数範囲をマウスで選択する）
                For i = 0 To tmpCellRanges.Length - 1

                    '範囲内の行数分 行をループ
                    For myRow = 0 To tmpCellRanges(i).RowCount - 1

                        ' CellRange.Row is the first row of the block, so this gives the absolute
                        ' sheet row.
                        Dim iRow As Integer = tmpCellRanges(i).Row + myRow


                        ' A row qualifies only when column 18 (the account name used as the
                        ' grouping key) and column 16 (the main address) are filled and column 17
                        ' holds exactly "〇".
                        If .Cells(iRow, 18).Text.Trim <> "" And
                                   .Cells(iRow, 16).Text.Trim <> "" And
                                   .Cells(iRow, 17).Text.Trim = "〇" Then

                            myMailAdress = .Cells(iRow, 16).Text.Trim
                            sTmpKensu = .Cells(iRow, 18).Text.Trim

                            '過去にメール送信を行っていないものか確認する
                            Dim bSoushinZumi As Boolean = False
                            ' This is a linear search of the account names already handled in this
                            ' run, so each account gets at most one mail however many of its rows
                            ' are selected.
                            For iCntR As Integer = 0 To tmpTokuisakiAcountName.Count - 1
                                If sTmpKensu = tmpTokuisakiAcountName(iCntR) Then
                                    bSoushinZumi = True
                                    Exit For
                                End If
                            Next
                            If bSoushinZumi Then
                                Continue For
                            End If

                            ' The name is recorded before the lookup and the stop check. A stopped
                            ' account therefore skips its later rows silently through the
                            ' duplicate check, and the warning is shown only once per account.
                            tmpTokuisakiAcountName.Add(sTmpKensu)

                            ' This fills the three CC addresses and the usage setting for the
                            ' account. A failure aborts all remaining rows, but mails already sent
                            ' in this run stay sent.
                            If GetWRUserMailInfo(sTmpKensu, myMailAddress1,
                                              myMailAddress2, myMailAddress3, myKokaiKbn, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If

                            ' A stopped account gets a warning and no mail. Processing moves on to
                            ' the next selected row.
                            If myKokaiKbn = genmWRRiyoKbn.Teisi Then
                                MessageBox.Show("得意先アカウント名「" & sTmpKensu & "」のWebReportのアカウント設定で使用区分が「停止中」に設定されているため、登録完了メールが送付できません。当アカウントへのメール送信はスキップします。",
                                                "WebReport公開設定",
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                Continue For
                            End If

                            Dim tmpMailHonbun As gtypWRMailHonbun = Nothing
                            ' The template is fetched again for every mail sent. It supplies the
                            ' subject, the lead text and the signature.
                            If GetWRMailHonbun("04_ChoboKokai", tmpMailHonbun, PO_ErrMsg) < 0 Then
                                Exit Try
                            End If

                            Dim mailMessage = New MimeMessage

                            '件名
                            Dim sTextEncode As Encoding = Encoding.GetEncoding("UTF-8")
                            ' Passing the encoding makes MimeKit encode the Japanese subject as
                            ' UTF-8 in the header.
                            mailMessage.Headers.Replace(HeaderId.Subject, sTextEncode, tmpMailHonbun.Kenmei)

                            Dim sBody As String = ""

                            'お宛先設定
                            If .Cells(iRow, 14).Text.Trim = "" Then
                                ' When column 14 is blank, the column 13 and column 15 values
                                ' share one line. Otherwise column 13 gets its own line and column
                                ' 14 is paired with column 15 on the next.
                                sBody = sBody & .Cells(iRow, 13).Text.Trim & " " & .Cells(iRow, 15).Text.Trim & "<br />" '敬称があればここに表示
                            Else
                                sBody = sBody & .Cells(iRow, 13).Text.Trim & "<br />"
                                sBody = sBody & .Cells(iRow, 14).Text.Trim & " " & .Cells(iRow, 15).Text.Trim & "<br />" '敬称があればここに表示
                            End If

                            sBody = sBody & "<br />"

                            '本文
                            sBody = sBody & tmpMailHonbun.Description
                            sBody = sBody & "<br />"

                            sBody = sBody & "<p>"
                            sBody = sBody & "[公開情報]<br />"
                            sBody = sBody & "<br />"

                            ' iKensu numbers the entries listed in this one mail, starting at 1.
                            Dim iKensu As Integer = 0

                            ' This rescans every selected block for rows of the same account, so
                            ' one mail lists them all. For example, if rows for accounts A, A and
                            ' B are selected, the first A row sends a mail listing entries 1 and
                            ' 2. The second A row is skipped as a duplicate, and B gets a mail
                            ' with a single entry.
                            For iRange2 As Integer = 0 To tmpCellRanges.Length - 1

                                '範囲内の行数分 行をループ
                                For myRow2 As Integer = 0 To tmpCellRanges(iRange2).RowCount - 1

                                    Dim iRow2 As Integer = tmpCellRanges(iRange2).Row + myRow2


                                    ' The same three qualifying tests as the outer loop apply, so
                                    ' a row that produced no mail is never listed.
                                    If .Cells(iRow2, 18).Text.Trim <> "" And
                                               .Cells(iRow2, 16).Text.Trim <> "" And
                                               .Cells(iRow2, 17).Text.Trim = "〇" Then

                                        If .Cells(iRow2, 18).Text.Trim = sTmpKensu Then
                                            sBody = sBody & "◇◇　" & iKensu + 1 & "件目　◇◇<br />"
                                            sBody = sBody & "・　帳簿ＩＤ :  " & .Cells(iRow2, 8).Text.Trim & "<br />"
                                            sBody = sBody & "・　帳票種類 : " & .Cells(iRow2, 20).Text.Trim & "<br />"
                                            sBody = sBody & "・　発行日 : " & .Cells(iRow2, 10).Text.Trim & "<br />"
                                            sBody = sBody & "・　ファイル名 : " & .Cells(iRow2, 24).Text.Trim & "<br />"
                                            sBody = sBody & "<br />"
                                            iKensu = iKensu + 1
                                        End If
                                    End If
                                Next

                            Next

                            sBody = sBody & "</p>"
                            sBody = sBody & "<br />"
                            sBody = sBody & tmpMailHonbun.Syomei

                            ' The body is HTML, which is why line breaks were written as <br />
                            ' and the entries are wrapped in <p>.
                            Dim textPart = New TextPart(MimeKit.Text.TextFormat.Html)
                            textPart.SetText(sTextEncode, sBody)
                            textPart.ContentTransferEncoding = ContentEncoding.SevenBit
                            mailMessage.Body = textPart

                            ' Empty display names mean only the bare addresses appear. The sender
                            ' is the configured WebReport address, and the main recipient is the
                            ' row's column 16 value.
                            mailMessage.From.Add(New MimeKit.MailboxAddress("", m_WRMailInfo.MAIL))
                            mailMessage.To.Add(New MimeKit.MailboxAddress("", .Cells(iRow, 16).Text.Trim))
                            ' Each of the three extra addresses from the account lookup is added
                            ' as CC only when it is non-blank.
                            If myMailAddress1 <> "" Then
                                mailMessage.Cc.Add(New MimeKit.MailboxAddress("", myMailAddress1))
                            End If
                            If myMailAddress2 <> "" Then
                                mailMessage.Cc.Add(New MimeKit.MailboxAddress("", myMailAddress2))
                            End If
                            If myMailAddress3 <> "" Then
                                mailMessage.Cc.Add(New MimeKit.MailboxAddress("", myMailAddress3))
                            End If

                            ' The inner Try keeps one failed send from stopping the rest. The
                            ' error is recorded and the loop continues with the next row.
                            Try
                                Using client = New MailKit.Net.Smtp.SmtpClient
                                    ' The callback accepts the server certificate only when the
                                    ' TLS check reported no policy errors.
                                    client.ServerCertificateValidationCallback = Function(certSender, certificate, chain, policyErrors) policyErrors = System.Net.Security.SslPolicyErrors.None

                                    ' A MAIL_SECURITY of 1 selects implicit TLS on connect. Every
                                    ' other value uses STARTTLS on the configured port.
                                    Select Case m_WRMailInfo.MAIL_SECURITY
                                        Case 1
                                            client.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.SslOnConnect)
                                        Case Else
                                            client.Connect(m_WRMailInfo.SMTP_SERVER, m_WRMailInfo.MAIL_PORT, MailKit.Security.SecureSocketOptions.StartTls)
                                    End Select

                                    ' The steps run in order: connect, then authenticate, send and
                                    ' disconnect. Using disposes the client even when one of them
                                    ' throws.
                                    client.Authenticate(m_WRMailInfo.MAIL_ACCOUNT, m_WRMailInfo.MAIL_PASS)
                                    client.Send(mailMessage)
                                    client.Disconnect(True)

                                End Using
                            Catch ex As Exception
                                ' The flag alone decides, after the loop, between the error-file
                                ' path and the success message.
                                iErrFlg = 1

                                ' The main and CC addresses are joined with semicolons so the
                                ' report shows every recipient of the failed mail.
                                Dim sTmpMailAddress As String = ""
                                sTmpMailAddress = myMailAdress
                                If myMailAddress1 <> "" Then
                                    sTmpMailAddress = sTmpMailAddress & ";" & myMailAddress1
                                End If
                                If myMailAddress2 <> "" Then
                                    sTmpMailAddress = sTmpMailAddress & ";" & myMailAddress2
                                End If
                                If myMailAddress3 <> "" Then
                                    sTmpMailAddress = sTmpMailAddress & ";" & myMailAddress3
                                End If


                                If sTmpMailErrMessage.Trim = "" Then
                                    sTmpMailErrMessage = "◆エラー対象 [ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ,cc)] " & sTmpMailAddress & " / [得意先名] " & .Cells(iRow, 13).Text.Trim & vbNewLine
                                Else
                                    sTmpMailErrMessage = sTmpMailErrMessage & "◆エラー対象 [ﾒｰﾙｱﾄﾞﾚｽ(ﾒｲﾝ,cc)] " & sTmpMailAddress & " / [得意先名]" & .Cells(iRow, 13).Text.Trim & vbNewLine
                                End If
                                ' The full exception text, including the stack trace, goes into
                                ' the report, and a blank line separates the entries.
                                sTmpMailErrMessage = sTmpMailErrMessage & "エラー内容：" & ex.ToString & vbNewLine & vbNewLine
                                'メール送信を無視して、登録処理自体は実施する。
                            End Try

                            ' The operation log is written for every mail attempted, whether the
                            ' send succeeded or failed. Stopped and duplicate accounts never reach
                            ' this point.
                            Call FK01_WriteOpeLog("メール再送", "公開通知メール再送, 得意先名:" & .Cells(iRow, 13).Text.Trim)
                        End If
                    Next
                Next
            End With

            If iErrFlg = 1 Then
                MessageBox.Show("メール再送信でエラーが発生しました。詳細はメール送信エラー情報ファイルをご確認ください",
                                 "WebReport公開設定",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Exclamation)

                ' The file name carries a timestamp to the second, for example メールエラー情報_ followed
                ' by fourteen digits. WriteAllText is called with append set to False, so it
                ' replaces any file of that name.
                sLogPath = gstrLogDirNm & "\メールエラー情報_" & Now.ToString("yyyyMMddHHmmss") & ".txt"

                sMessage = "メール送信時に以下のエラーが発生しました。原因を解消されましたら公開済帳簿で検索し「メール再送」ボタンでメールを再送してください。" & vbNewLine
                sMessage = sMessage & "メールアドレスを訂正する場合は、WebReprotの「アカウント一覧」より該当得意先様の編集画面で直接、メールアドレス（メイン）を訂正してから再送してください。" & vbNewLine & vbNewLine

                sMessage = sMessage & sTmpMailErrMessage & vbNewLine

                ' The file holds a guidance header followed by the accumulated per-account errors.
                My.Computer.FileSystem.WriteAllText(sLogPath, sMessage, False)


                Try
                    ' The file is opened in Notepad for the user. A failure to launch it is
                    ' ignored, and the file stays on disk.
                    Shell("NotePad.exe " & Chr(34) & sLogPath & Chr(34), AppWinStyle.NormalFocus)
                Catch ex As Exception
                End Try
            Else
                MessageBox.Show("メール再送信が完了しました",
                                "WebReport公開設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            End If

            ' The method returns 0 even when some sends failed. In that case the error file, not
            ' the return value, records the partial failure.
            Ret = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message is the exception text plus
            ' the declaring type and the method name.
            Dim msg As String = ex.Message & vbCrLf & vbCrLf
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = msg & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            PO_ErrMsg = msg
        Finally
            Try
                If Not RS Is Nothing Then
                    RS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return Ret
    End Function
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub txtTrkYmd_Fr_Validated(sender As Object, e As EventArgs) Handles txtHakkoYmd_Fr.Validated
        ' The From and To texts are compared as trimmed strings, not as dates. If To sorts before
        ' From, it is overwritten with From. An empty To always sorts first, so it is filled with
        ' the From value.
        If sender Is txtHakkoYmd_Fr Then
            Dim cFr As Ctl_GcColorDate = txtHakkoYmd_Fr
            Dim cTo As Ctl_GcColorDate = txtHakkoYmd_To
            If Trim(cTo.Text) < Trim(cFr.Text) Then
                cTo.Text = cFr.Text
            End If
        End If
    End Sub

    Private Sub txtRenkeiYmd_Fr_Validated(sender As Object, e As EventArgs) Handles txtTorihikiYmd_Fr.Validated
        ' The From and To texts are compared as trimmed strings, the same way as in the first date
        ' handler. A To that sorts lower, including an empty one, takes the From value.
        If sender Is txtTorihikiYmd_Fr Then
            Dim cFr As Ctl_GcColorDate = txtTorihikiYmd_Fr
            Dim cTo As Ctl_GcColorDate = txtTorihikiYmd_To
            If Trim(cTo.Text) < Trim(cFr.Text) Then
                cTo.Text = cFr.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The method returns 0 on success and -255 if reading throws, and the error is shown in
    ''' Finally. Missing or unrecognised INI values fall back to the defaults chosen in the Else
    ''' branches.
    ''' </summary>
    Private Function ReadIni() As Integer

        Dim sErrMsg As String = ""
        Dim wkString As String = ""

        ReadIni = -255

        Try

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KokaiKbn", wkString)
            ' Only "1" and "2" are recognised here. Any other value, including the "0" that
            ' WriteIni stores or a missing key, gives Hikokai.
            If wkString = "1" Then
                m_Joken.KokaiKbn = genmWRKokaiKbn.Kokai
            ElseIf wkString = "2" Then
                m_Joken.KokaiKbn = genmWRKokaiKbn.All
            Else
                m_Joken.KokaiKbn = genmWRKokaiKbn.Hikokai
            End If

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Status", wkString)
            ' Only "0" and "2" are recognised, so a missing key or "1" gives Yuko.
            If wkString = "0" Then
                m_Joken.Status = genmWRStatus.Muko
            ElseIf wkString = "2" Then
                m_Joken.Status = genmWRStatus.All
            Else
                m_Joken.Status = genmWRStatus.Yuko
            End If

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TorihikiKbn", wkString)
            ' Only the two known codes are kept. Anything else clears the filter to an empty
            ' string.
            If wkString = "tk" Then
                m_Joken.TorihikiKbn = "tk"
            ElseIf wkString = "in" Then
                m_Joken.TorihikiKbn = "in"
            Else
                m_Joken.TorihikiKbn = ""
            End If

            wkString = ""
            ' The four date bounds are copied as raw text with no validation.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "HYmdFr", wkString)
            m_Joken.HYmdFr = wkString

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "HYmdTo", wkString)
            m_Joken.HYmdTo = wkString

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TYmdFr", wkString)
            m_Joken.TYmdFr = wkString

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TYmdTo", wkString)
            m_Joken.TYmdTo = wkString

            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkMail", wkString)
            ' The checkbox ends up unchecked only for an explicit "0". A missing key leaves it
            ' checked.
            If wkString.Trim = "0" Then
                chkMail.Checked = False
            Else
                chkMail.Checked = True
            End If


            wkString = ""
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "TeisiFukumu", wkString)
            ' This flag is true only for an explicit "1", the opposite default to chkMail.
            If wkString.Trim = "1" Then
                m_Joken.TeisiFukumu = True
            Else
                m_Joken.TeisiFukumu = False
            End If

            ReadIni = 0

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf & vbCrLf
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = msg & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            sErrMsg = msg
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg,
                                "WebReport公開設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The codes written here are the ones ReadIni maps back, so a saved state reloads the same
    ''' way. An enum value outside the known ones is stored as an empty string, which reads back as
    ''' Hikokai and Yuko.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim sErrMsg As String = ""

        WriteIni = -255

        Try

            If m_Joken.KokaiKbn = genmWRKokaiKbn.Hikokai Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KokaiKbn", "0")
            ElseIf m_Joken.KokaiKbn = genmWRKokaiKbn.Kokai Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KokaiKbn", "1")
            ElseIf m_Joken.KokaiKbn = genmWRKokaiKbn.All Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KokaiKbn", "2")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KokaiKbn", "")
            End If

            If m_Joken.Status = genmWRStatus.Muko Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Status", "0")
            ElseIf m_Joken.Status = genmWRStatus.Yuko Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Status", "1")
            ElseIf m_Joken.Status = genmWRStatus.All Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Status", "2")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Status", "")
            End If

            If m_Joken.TorihikiKbn = "tk" Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TorihikiKbn", "tk")
            ElseIf m_Joken.TorihikiKbn = "in" Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TorihikiKbn", "in")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TorihikiKbn", "")
            End If

            ' Trim throws if a bound is Nothing. The exception is caught below and the method
            ' returns -255 with a message.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "HYmdFr", m_Joken.HYmdFr.Trim)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "HYmdTo", m_Joken.HYmdTo.Trim)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TYmdFr", m_Joken.TYmdFr.Trim)
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TYmdTo", m_Joken.TYmdTo.Trim)


            If chkMail.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMail", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMail", "0")
            End If

            ' The stop flag is saved from the checkbox state, while ReadIni loads it into
            ' m_Joken.TeisiFukumu.
            If chkTeisiFukumu.Checked = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TeisiFukumu", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "TeisiFukumu", "0")
            End If

            WriteIni = 0

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf & vbCrLf
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = msg & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            sErrMsg = msg
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg,
                                "WebReport公開設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' The method reads the key columns of the current row m_curRow, looks up the stored entry, and
    ''' downloads it to the remembered folder. An Exit Sub still runs Finally, so any message the
    ''' helper calls left in sErrMsg is shown.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFileNm.LinkClicked
        Dim sDirNm As String = ""
        Dim sTargetDirNm As String = ""
        Dim sErrMsg As String = ""
        Dim tmpKensakuNm As String = ""
        Dim tmpTokuisakiCd As String = ""
        Dim tmpTorihikiCd As String = ""
        Dim tmpChoboId As String = ""

        Dim tmpTokuisakiNm As String = ""

        Dim tmpChoboIDLinkFlg As String = ""
        Dim tmpChoboShurui As String = ""

        Try
            ' These column indexes belong to this sheet's layout and differ from the ones the mail
            ' method reads for similar values.
            tmpChoboId = spdMain.ActiveSheet.Cells(m_curRow, 6).Text
            tmpTokuisakiNm = spdMain.ActiveSheet.Cells(m_curRow, 4).Text

            tmpKensakuNm = spdMain.ActiveSheet.Cells(m_curRow, 18).Text
            tmpTokuisakiCd = spdMain.ActiveSheet.Cells(m_curRow, 19).Text
            tmpTorihikiCd = spdMain.ActiveSheet.Cells(m_curRow, 21).Text

            tmpChoboIDLinkFlg = spdMain.ActiveSheet.Cells(m_curRow, 20).Text
            tmpChoboShurui = spdMain.ActiveSheet.Cells(m_curRow, 8).Text


            If ConnectToWebReportDB(sErrMsg) <> 0 Then

                Exit Sub
            End If

            If GetWRAzureInfo(sErrMsg) <> 0 Then

                Exit Sub
            End If

            Dim tmpChoboInfo As New DataSet
            If GetWRChoboInfo(tmpChoboId, tmpKensakuNm, tmpTokuisakiCd, tmpTorihikiCd,
                               tmpChoboIDLinkFlg, tmpChoboInfo, sErrMsg,
                               tmpTokuisakiNm, tmpChoboShurui) <> 0 Then

                Exit Sub
            End If

            ' A lookup that finds no entry, or an entry with a blank CHOBO_ID, ends the method
            ' without a message. A null CHOBO_ID makes CStr throw, and that exception is reported
            ' as an error.
            If tmpChoboInfo.Tables(0).Rows.Count = 0 Then
                Exit Sub
            End If

            If CStr(tmpChoboInfo.Tables(0).Rows(0)("CHOBO_ID")).Trim = "" Then

                Exit Sub
            End If

            ' The last successful download folder is reused when the INI read returns 0 and gives
            ' a non-empty value. Otherwise the temporary folder is used.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", sDirNm) = 0 And sDirNm <> "" Then
                sTargetDirNm = sDirNm
            Else
                sTargetDirNm = gstrMyTmpDirNm
            End If

            If DownloadWRChobo(tmpChoboId, tmpKensakuNm, tmpTokuisakiCd,
                                tmpChoboInfo, sTargetDirNm, sErrMsg) <> 0 Then

                Exit Sub
            End If

            ' The folder is saved only after a successful download, so a failed attempt does not
            ' change the remembered location.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "DownloadDirNm", sTargetDirNm)

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf & vbCrLf
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = msg & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            sErrMsg = msg
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg,
                                "WebReport公開設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The active cell editor is hidden before the cells are changed and restored at the saved
    ''' position afterwards. The screen is then switched into the changed mode so the edits can be
    ''' saved.
    ''' </summary>
    Private Sub btnAllKokai_Click(sender As Object, e As EventArgs) Handles btnAllKokai.Click

        Dim sErrMsg As String = ""


        Try
            Call HideEditor(True)

            With spdMain_Sheet1

                For iRow As Integer = 0 To .RowCount - 1
                    ' A row is marked only when columns 1 and 3 are false and column 4 equals 1.
                    ' CBool and CInt turn an empty cell into False and 0, so such rows are left
                    ' out.
                    If CBool(spdMain_Sheet1.Cells(iRow, 1).Value) = False And
                        CBool(spdMain_Sheet1.Cells(iRow, 3).Value) = False And
                        CInt(spdMain.ActiveSheet.Cells(iRow, 4).Value) = 1 Then
                        ' Column 0 is set to "1" and the row header is coloured as changed. Column
                        ' 3 is set to True, so pressing the button again skips rows that were
                        ' already marked.
                        SetCellValue_String(spdMain_Sheet1, iRow, 0, "1", False)
                        spdMain_Sheet1.RowHeader.Rows(iRow).BackColor = gcolorChangeRow
                        SetCellValue_Boolean(spdMain_Sheet1, iRow, 3, True, False)
                    End If
                Next
            End With

            Call ShowEditor(m_curRow, m_curCol)
            Call SubChangeMode(MyMode.ItiranChanged)

        Catch ex As Exception
            Dim msg As String = ex.Message & vbCrLf & vbCrLf
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = msg & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            sErrMsg = msg
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg,
                                "WebReport公開設定",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer-created components are released only on an explicit dispose, and the base class
        ' is always called.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
