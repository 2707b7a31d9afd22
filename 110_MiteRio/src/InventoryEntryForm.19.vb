' Partial form code for a stock-movement slip screen: it derives weights from quantities, mails a
' movement notice, and runs the add, update and delete flows. SendMail checks the SMTP and sender
' settings, builds the body from the grid, fills MDL_Main.m_Mail and shows the mail dialog. It
' calls SendMail_ByMailKit only when that dialog returns OK. SubDataInsert and SubDataUpdate run
' ReadSpdToList, ValidateSlip, ReadHdControlsToStruct and UpdateBdList in that order, and stop at
' the first nonzero return. If every step succeeds, m_BgKousin is prepared and bgwKousin is
' started; otherwise m_BgKousin gets an error result and is handed to SubAfterKousinBtn.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports MimeKit


Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

    '種類計算（自動計算）
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, ByVal PI_Sur As Decimal, ByRef PO_Jur As Decimal)
        ' A non-empty strMSG is the only signal for an unexpected error, and the Finally block
        ' shows it. Overflow is handled separately and shows no message.
        Dim strMSG As String = ""       'ExceptionMsg編集用
        Dim blnOverFlow As Boolean = False
        Dim decCalcu As Decimal = 0

        ' Quantity times unit weight is rounded to gKetaJUR_SYOSU_CALC decimals. For example, 3 ×
        ' 2.5 gives 7.5 before rounding. Any result outside ±9,999,999 counts as overflow.
        Try

            '重量計算　数量の小数点指定基準で数量から計算
            decCalcu = COM07_RoundDecimal(PI_Sur * PI_TaniJur, gKetaJUR_SYOSU_CALC, Com07_RoundKbn.UpDown, False)

            'オーバーフローチェック
            If decCalcu < -9999999 OrElse decCalcu > 9999999 Then blnOverFlow = True

        Catch ex As OverflowException
            ' A Decimal overflow in the multiplication or rounding is silent. The result is zeroed
            ' in Finally and no dialog appears.
            blnOverFlow = True
        Catch ex As Exception
            ' StackTrace(0) frame 0 is this method, so the message ends with this class and method
            ' name. The same pattern is used in every handler below.
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name
        Finally
            ' If Sur is 2,000,000 and TaniJur is 5, the product is 10,000,000, so PO_Jur comes out
            ' as 0. decCalcu is assigned only after the rounding call returns, so every failure
            ' path yields 0.
            If blnOverFlow Then decCalcu = 0
            If strMSG <> "" Then MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        'メイン終了処理
        PO_Jur = decCalcu
        Exit Sub

    End Sub
    'ﾒｰﾙ送信
    Private Sub SendMail()
        ' Each precondition failure puts its text in strMSG and leaves via Exit Try. Finally then
        ' shows the text and nothing is sent.
        Dim strMSG As String = ""       'ExceptionMsg編集用
        Dim sbMailBody As New System.Text.StringBuilder     'ﾒｰﾙの内容
        Dim strWork As String = ""      '作業用
        Dim oMail As New Net.Mail.MailMessage

        ' The server name and port are checked only for being empty. A non-numeric port fails
        ' later in CInt inside SendMail_ByMailKit and is reported by the catch blocks here.
        Try
            If gunySMTP_SERVER = "" Then
                strMSG = "運用設定でSMTPサーバ(メール送信用)を設定して下さい。"
                Exit Try
            End If
            If gunyPORT = "" Then
                strMSG = "運用設定でポート番号(メール送信用)を設定して下さい。"
                Exit Try
            End If

            ' All three sender fields are required because SendMail_ByMailKit uses MAIL as the
            ' From address and authenticates with MAIL_ACCOUNT and MAIL_PASS.
            If m_InpMan.MAIL.Trim = "" OrElse m_InpMan.MAIL_ACCOUNT.Trim = "" OrElse m_InpMan.MAIL_PASS.Trim = "" Then
                strMSG = "メール送信者（担当者コード[" & m_InpMan.TAN_CD.Trim & "]）のメール設定がされていません"
                Exit Try
            End If

            '--------------------------------------------------
            'メール内容の設定
            '--------------------------------------------------
            sbMailBody.Length = 0
            ' The header block holds the slip number plus the outgoing and incoming dates, each
            ' followed by its warehouse label text.
            sbMailBody.AppendLine("下記のとおり商品を移動します。")
            sbMailBody.AppendLine("")
            sbMailBody.AppendLine("入出庫伝票No：" & txtDenNo.Text.Trim)
            sbMailBody.AppendLine("出庫：" & txtOutYmd.DisplayText.Trim & "  " & lblSyuSoukoRm.Text)
            sbMailBody.AppendLine("入庫：" & txtInYmd.DisplayText.Trim & "  " & lblNyuSoukoRm.Text)
            sbMailBody.AppendLine("")
            sbMailBody.AppendLine("----------------------------------------------------------------------")
            With m_SpdInfo
                ' The Spread control holds one record per DanSuu rows. When row adding is allowed,
                ' the final DanSuu rows are the blank entry block and are excluded.
                Dim intEndDan As Integer = spd1_Main.RowCount - 1
                If m_GamenKyoka.RowAdd Then
                    intEndDan = intEndDan - m_SpdInfo.DanSuu
                End If
                Dim strKind As String
                Dim strShohinCd As String
                Dim strShohinNm As String
                Dim decSur As Decimal
                Dim strSurTani As String
                Dim decJur As Decimal
                Dim strJurTani As String
                Dim strLotNo As String
                Dim strLotSeq As String
                Dim strBiko1 As String
                Dim strBiko2 As String

                ' i is the first row of each record. Each field sits at row i plus Fld(n).Dan, in
                ' column Fld(n).Retu. Example: with DanSuu 2, RowCount 8 and RowAdd on, intEndDan
                ' is 5, so i takes 0, 2 and 4; rows 6 and 7 are skipped.
                For i As Integer = 0 To intEndDan - .DanSuu + 1 Step .DanSuu
                    strKind = GetCellValue_String(spd1_Main, i + .Fld(23).Dan, .Fld(23).Retu)
                    strShohinCd = GetCellValue_String(spd1_Main, i + .Fld(2).Dan, .Fld(2).Retu)
                    strShohinNm = GetCellValue_String(spd1_Main, i + .Fld(3).Dan, .Fld(3).Retu)
                    strLotNo = GetCellValue_String(spd1_Main, i + .Fld(7).Dan, .Fld(7).Retu)
                    strLotSeq = GetCellValue_String(spd1_Main, i + .Fld(8).Dan, .Fld(8).Retu)
                    ' Quantity comes from field 14 with its unit in field 16. Weight comes from
                    ' field 15 with its unit in field 13.
                    decSur = GetCellValue_Decimal(spd1_Main, i + .Fld(14).Dan, .Fld(14).Retu)
                    strSurTani = GetCellValue_String(spd1_Main, i + .Fld(16).Dan, .Fld(16).Retu)
                    decJur = GetCellValue_Decimal(spd1_Main, i + .Fld(15).Dan, .Fld(15).Retu)
                    strJurTani = GetCellValue_String(spd1_Main, i + .Fld(13).Dan, .Fld(13).Retu)
                    strBiko1 = GetCellValue_String(spd1_Main, i + .Fld(19).Dan, .Fld(19).Retu)
                    strBiko2 = GetCellValue_String(spd1_Main, i + .Fld(20).Dan, .Fld(20).Retu)
                    ' Records whose kind cell equals "790" print only the name and the two remark
                    ' lines. Every other record prints code, name, lot and lot sequence, and
                    ' quantity and weight.
                    If strKind = "790" Then
                        sbMailBody.AppendLine(strShohinNm)
                        sbMailBody.AppendLine(strBiko1)
                        sbMailBody.AppendLine(strBiko2)
                        sbMailBody.AppendLine("----------------------------------------------------------------------")
                    Else
                        sbMailBody.AppendLine("商品コード：" & strShohinCd.Trim)
                        sbMailBody.AppendLine("商品名：" & strShohinNm.Trim)
                        sbMailBody.AppendLine("LotNo(Lot連番)：" & strLotNo.Trim & "(" & strLotSeq.Trim & ")")
                        ' Quantity and weight use separate display formats. The unit is appended
                        ' with no space, and the weight goes in parentheses after the quantity.
                        sbMailBody.AppendLine("数量(重量)：" & Format(decSur, gstrFmtSurSyosuDisp) & strSurTani.Trim & "(" & Format(decJur, gstrFmtJurSyosuDisp) & strJurTani.Trim & ")")
                        sbMailBody.AppendLine("----------------------------------------------------------------------")
                    End If
                Next
                ' This extra separator closes the list, so the last record ends with two separator
                ' lines.
                sbMailBody.AppendLine("----------------------------------------------------------------------")
            End With
            sbMailBody.AppendLine("")
            strWork = sbMailBody.ToString

            '--------------------------------------------------
            MDL_Main.m_Mail.Atesaki = m_NyuSouko.MAIL
            MDL_Main.m_Mail.Cc = ""
            MDL_Main.m_Mail.Bcc = m_InpMan.MAIL.Trim
            MDL_Main.m_Mail.Reply = m_InpMan.MAIL.Trim
            MDL_Main.m_Mail.Kenmei = "商品移動連絡"
            MDL_Main.m_Mail.Body = strWork
            MDL_Main.m_Mail.TokskCd = ""
            MDL_Main.m_Mail.SirskCd = ""
            MDL_Main.m_Mail.NonyuskCd = ""
            MDL_Main.m_Mail.MailKbn = genmMailKbn.Syanai

            ' Any dialog result other than OK leaves without sending. strMSG is still empty at
            ' that point, so Finally shows nothing.
            Dim fcl As New FRM_FK27_MAIL
            If fcl.ShowDialog(Me) <> DialogResult.OK Then Exit Sub 'CANCEL？

            'ユーザーメール画面OK --> メール送信
            SendMail_ByMailKit()

            ' This line is reached only if SendMail_ByMailKit returns normally. Connect,
            ' authentication or send exceptions bypass it and are shown by the catch blocks.
            MessageBox.Show("メールを送信が完了しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As System.ComponentModel.Win32Exception
            ' The message is built the same way as in the general handler.
            Dim st As New StackTrace(0)
            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name

        Catch ex As Exception
            Dim st As New StackTrace(0)

            oMail.Dispose()
            oMail.To.Clear()
            strMSG = ex.Message & vbCrLf & vbCrLf _
                 & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                 & st.GetFrame(0).GetMethod.Name
        Finally
            'メイン終了処理
            If strMSG <> "" Then MessageBox.Show(strMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        '終了処理
        Exit Sub

    End Sub
    'ﾒｰﾙ送信(MailKit用)
    Private Sub SendMail_ByMailKit()
        ' ISO-2022-JP is applied to both the subject header and the body text.
        Const Encoding_kHit As String = "iso-2022-jp"

        Dim eml As New MimeMessage
        Dim tp As TextPart
        Dim enc As System.Text.Encoding

        enc = System.Text.Encoding.GetEncoding(Encoding_kHit)

        ' 件名
        eml.Headers.Replace(HeaderId.Subject, enc, m_Mail.Kenmei)

        ' 本文
        tp = New TextPart(MimeKit.Text.TextFormat.Text)
        tp.SetText(enc, m_Mail.Body)
        ' ISO-2022-JP output is 7-bit, so the body can be sent with 7bit transfer encoding instead
        ' of Base64 or quoted-printable.
        tp.ContentTransferEncoding = ContentEncoding.SevenBit
        eml.Body = tp

        ' 送信元アドレス
        ' 重複しても大丈夫です。
        eml.From.Add(New MailboxAddress("", m_InpMan.MAIL.Trim))

        ' 受信者アドレス
        ' 重複しても大丈夫です。
        eml.To.Add(New MailboxAddress("", m_Mail.Atesaki))

        ' The To address is added unconditionally. Cc, Bcc and Reply-To are added only when their
        ' trimmed value is not blank.
        If m_Mail.Cc.Trim <> "" Then
            ' ccアドレス
            ' 重複しても大丈夫です。
            eml.Cc.Add(New MailboxAddress("", m_Mail.Cc))
        End If

        If m_Mail.Bcc.Trim <> "" Then
            ' bccアドレス
            ' 重複しても大丈夫です。
            eml.Bcc.Add(New MailboxAddress("", m_Mail.Bcc))
        End If

        If m_Mail.Reply.Trim <> "" Then
            ' ReplyToアドレス
            ' 重複しても大丈夫です。
            eml.ReplyTo.Add(New MailboxAddress("", m_Mail.Reply))
        End If

        ' MimeMessageをSmtp送信します。
        Using client = New MailKit.Net.Smtp.SmtpClient

            '' (1) Mailサーバ証明書が中間ＣＡに基づいている場合(Webmailを除く)、送信処理を実行すると下記エラーとなります。
            '' 例外（未処理） System.InvalidOperationException: 無効なクロス スレッドのアクセスです。
            '' (2) Webmail環境自分のPCより呼ぶと、下記エラーとなります。
            '' 例外（未処理） MailKit.Security.SslHandshakeException: 証明書のバリデーション中にエラーが発生しました。
            ''   内部 1 = System.NotSupportedException: 証明書のバリデーション中にエラーが発生しました。

            '' クライアント側の証明書検証
            client.ServerCertificateValidationCallback = Function(s As Object,
             c As Security.Cryptography.X509Certificates.X509Certificate, h As Security.Cryptography.X509Certificates.X509Chain,
             a As Net.Security.SslPolicyErrors) a = Net.Security.SslPolicyErrors.None '検証エラーのない証明書のみ許可

            ' Smtpサーバに接続
            Select Case gunyMAIL_SECURITY
                ' gunyMAIL_SECURITY picks the TLS mode. The certificate callback accepts a server
                ' certificate only when there are no SSL policy errors. After connecting, the
                ' client authenticates, sends and disconnects with QUIT. Using disposes the client
                ' even when one of those calls throws, and the exception propagates to SendMail.
                Case genmMailSecurity.SSL
                    ' SslOnConnect negotiates TLS immediately on connection, as used for
                    ' implicit-TLS ports.
                    client.Connect(gunySMTP_SERVER, CInt(gunyPORT), MailKit.Security.SecureSocketOptions.SslOnConnect)

                Case Else
                    ' Every non-SSL setting uses StartTls. This upgrades a plain connection, and
                    ' MailKit throws if the server does not offer STARTTLS.
                    client.Connect(gunySMTP_SERVER, CInt(gunyPORT), MailKit.Security.SecureSocketOptions.StartTls)
            End Select

            ' Smtp認証
            client.Authenticate(m_InpMan.MAIL_ACCOUNT.Trim, m_InpMan.MAIL_PASS.Trim)

            ' メールの送信
            client.Send(eml)

            ' Smtp Service からの切断
            client.Disconnect(True)

            ' 終了
        End Using
    End Sub


    '作業ﾌｧｲﾙ登録
    Private Sub SubDataInsert()
        ' objErrCtl, intErrRow and intErrCol are filled by ValidateSlip. They reach
        ' SubAfterKousinBtn so that it can receive where the error is.
        Dim strMSG As String = ""           'ExceptionMsg編集用
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        ' This flag becomes True only once the worker has started. Finally uses it to decide
        ' whether this method must report the outcome itself.
        Dim blnKickSyori As Boolean = False '一括更新ﾌﾟﾛｾｽのｷｯｸに移行してる場合=True

        ' CellUpdateFromEditor(btnF5) commits any cell still in edit mode, so that ReadSpdToList
        ' sees the typed value.
        Try
            'フォーカス喪失させ入力確定
            CellUpdateFromEditor(btnF5)

            '画面入力不能
            Me.Enabled = False

            'ログ出力
            Select Case cboSyoriKbn.SelectedIndex()
                ' The log text depends on the combo index. Indexes 1, 2, 3 and 5 include warehouse
                ' codes, index 4 logs only the date, and any other index writes no log.
                Case 1 '"711:入庫"
                    Call FK01_WriteOpeLog("追加", "処理区分: " & cboSyoriKbn.Text & ", 入庫倉庫コード: " & txtNyuSoukoCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)
                Case 2 '"712:出庫"
                    Call FK01_WriteOpeLog("追加", "処理区分: " & cboSyoriKbn.Text & ", 出庫倉庫コード: " & txtSyuSoukoCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)
                Case 3 '"713:倉庫間移動"
                    Call FK01_WriteOpeLog("追加", "処理区分: " & cboSyoriKbn.Text & ", 入庫倉庫コード: " & txtNyuSoukoCd.Text _
                                                                    & ", 出庫倉庫コード: " & txtSyuSoukoCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)
                Case 5 '"753:出庫（加工）"
                    Call FK01_WriteOpeLog("追加", "処理区分: " & cboSyoriKbn.Text & ", 入庫倉庫コード: " & txtNyuSoukoCd.Text _
                                                                    & ", 出庫倉庫コード: " & txtSyuSoukoCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)
                Case 4 '"751:移動"
                    Call FK01_WriteOpeLog("追加", "処理区分: " & cboSyoriKbn.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)
            End Select

            '''************************************************
            ''' 入力チェック（異常があればtrap）
            '''************************************************
            'Spreadの画面情報（表示行＝行挿入の対象）をtypNskBd.display:編集に取得＆画面行をチェック
            If ReadSpdToList(strMSG) <> 0 Then
                ' Exit Sub inside Try still runs Finally. With blnKickSyori False, Finally reports
                ' an error carrying strMSG and any focus target.
                Exit Sub
            End If

            '画面入力ﾁｪｯｸ（一部処理NGならtrap／金額は合計行か否かを判断／一部処理NGならtrap）
            If ValidateSlip(objErrCtl, intErrRow, intErrCol, strMSG) <> 0 Then
                Exit Sub
            End If

            '''************************************************
            ''' データセット添字[0]側に書込み
            '''************************************************
            'ﾍｯﾄﾞ部（ｺﾝﾄﾛｰﾙ）からｾｯﾄ-->画面追加用にtypNskBd.display:編集に格納
            If ReadHdControlsToStruct(strMSG) <> 0 Then
                ' This call fills m_NskNew and sets its KousinSiji to Add or Update according to
                ' m_Mode. It must run after validation and before UpdateBdList.
                Exit Sub
            End If

            'typNskBd.display:編集に書込み＆typNskBd.bdyからdisplay画面行を編集し.display:編集にセット
            If UpdateBdList(strMSG) <> 0 Then
                Exit Sub
            End If

            '''************************************************
            '''処理をﾊﾞｯｸｸﾞﾗｳﾝﾄﾞに移す
            '''************************************************
            With m_BgKousin
                ' Initialize clears any earlier result before the task type and server-side
                ' maintenance time are set for the worker.
                .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '一括更新ﾌﾟﾛｾｽﾃﾞｰﾀ起動に使用
            m_BgKick.Initialize()

            ' blnKickSyori is set only after RunWorkerAsync returns. If starting the worker
            ' throws, the catch and Finally still report the error.
            bgwKousin.RunWorkerAsync() 'RunWorkerAsyncはUIスレッドから呼び出さないと例外発生！
            blnKickSyori = True

        Catch ex As Exception
            Dim st As New StackTrace(0)

            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name

        Finally
            ' This path covers validation failures, early exits and exceptions. m_BgKousin is
            ' rebuilt with an Err result, the message and the focus target, and SubAfterKousinBtn
            ' runs as it would after a worker run.
            If blnKickSyori = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMSG
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try

        'メイン終了処理
        Exit Sub

    End Sub
    '作業ﾌｧｲﾙ更新(操作は可能なまま)
    Private Sub SubDataUpdate()
        ' strKakunin collects warnings that must be confirmed before the update is handed to the
        ' worker.
        Dim strMSG As String = ""           'ExceptionMsg編集用
        Dim strKakunin As String = ""       '確認用ﾒｯｾｰｼﾞ編集用
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnKickSyori As Boolean = False '一括更新ﾌﾟﾛｾｽのｷｯｸに移行してる場合=True

        Try

            'フォーカス喪失させ入力確定
            CellUpdateFromEditor(btnF5)

            '画面入力不能
            Me.Enabled = False

            'ログ出力
            Call FK01_WriteOpeLog("修正　", "入出庫No: " & txtDenNo.Text _
                                                          & ", 処理区分: " & cboSyoriKbn.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            '''************************************************
            ''' 入力チェック（異常があればtrap）
            '''************************************************
            'Spreadの画面情報（表示行＝行挿入の対象）をtypNskBd.display:編集に取得＆画面行をチェック
            If ReadSpdToList(strMSG) <> 0 Then
                Exit Sub
            End If

            '画面入力ﾁｪｯｸ（一部処理NGならtrap／金額は合計行か否かを判断／一部処理NGならtrap）
            If ValidateSlip(objErrCtl, intErrRow, intErrCol, strMSG) <> 0 Then
                Exit Sub
            End If

            '''************************************************
            ''' データセット添字[0]側に書込み
            '''************************************************
            'ﾍｯﾄﾞ部（ｺﾝﾄﾛｰﾙ）からｾｯﾄ-->画面追加用にtypNskBd.display:編集に格納
            If ReadHdControlsToStruct(strMSG) <> 0 Then
                Exit Sub
            End If

            'typNskBd.display:編集に書込み＆typNskBd.bdyからdisplay画面行を編集し.display:編集にセット
            If UpdateBdList(strMSG) <> 0 Then
                Exit Sub
            End If

            ' DENH_FL = 1 on the loaded record adds a warning about changing an already issued
            ' slip. A slip with DENH_FL 0 updates with no prompt at all.
            If m_NskOld.DENH_FL = 1 Then strKakunin = strKakunin & "伝票発行済みのデータを変更しようとしています。" & vbCrLf _
                                                                    & "（[はい]を選択した場合は伝票の再発行をして下さい。）" & vbCrLf
            If strKakunin <> "" Then strKakunin = strKakunin & vbCrLf
            If strKakunin <> "" Then
                ' No is the default button, so pressing Enter cancels.
                If MessageBox.Show((strKakunin & "この内容で更新してもよろしいですか？"), C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                 MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Else
                    ' Cancelling leaves blnKickSyori False. Finally therefore reports an Err
                    ' result with an empty message.
                    Exit Sub 'NO --> 処理を中止
                End If
            End If

            '''************************************************
            '''処理をﾊﾞｯｸｸﾞﾗｳﾝﾄﾞに移す
            '''************************************************
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '一括更新ﾌﾟﾛｾｽﾃﾞｰﾀ起動に使用
            m_BgKick.Initialize()

            bgwKousin.RunWorkerAsync() 'RunWorkerAsyncはUIスレッドから呼び出さないと例外発生！
            blnKickSyori = True

        Catch ex As Exception
            Dim st As New StackTrace(0)

            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name

        Finally
            If blnKickSyori = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMSG
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try

        'メイン終了処理
        Exit Sub

    End Sub
    '作業ﾌｧｲﾙ削除
    Private Sub SubDataDelete()
        ' Deletion skips grid reading and validation. It works only from the loaded record
        ' m_NskOld.
        Dim strMSG As String = ""           'ExceptionMsg編集用
        Dim strKakunin As String = ""       '確認用ﾒｯｾｰｼﾞ編集用
        Dim objErrCtl As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim blnKickSyori As Boolean = False '一括更新ﾌﾟﾛｾｽのｷｯｸに移行してる場合=True

        Try

            '画面入力不能
            Me.Enabled = False

            ' The delete instruction is carried on m_NskOld, while add and update set KousinSiji
            ' on m_NskNew inside ReadHdControlsToStruct.
            m_NskOld.KousinSiji = StockMovementSlips.UpdateAction.Del

            ' The issued-slip warning is prefixed when DENH_FL is 1. The delete confirmation
            ' itself is always asked, with No as the default.
            If m_NskOld.DENH_FL = 1 Then strKakunin = strKakunin & "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf
            If strKakunin <> "" Then strKakunin = strKakunin & vbCrLf
            If MessageBox.Show((strKakunin & "この伝票を削除してもよろしいですか？"), C_GAMEN_NAME, MessageBoxButtons.YesNo, _
                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Else
                Exit Sub 'NO --> 処理を中止
            End If

            'ログ出力
            Call FK01_WriteOpeLog("削除", "入出庫No: " & txtDenNo.Text _
                                                          & ", 処理区分: " & cboSyoriKbn.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            '処理をﾊﾞｯｸｸﾞﾗｳﾝﾄﾞに移す
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '一括更新ﾌﾟﾛｾｽﾃﾞｰﾀ起動に使用
            m_BgKick.Initialize()

            ' The worker is started with task type DataDelete. A throw before blnKickSyori is set
            ' falls through to the Finally error report.
            bgwKousin.RunWorkerAsync() 'RunWorkerAsyncはUIスレッドから呼び出さないと例外発生！
            blnKickSyori = True

        Catch ex As Exception
            Dim st As New StackTrace(0)

            strMSG = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name

        Finally
            If blnKickSyori = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMSG
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = objErrCtl
                End With
                SubAfterKousinBtn()
            End If
        End Try

        'メイン終了処理
        Exit Sub

    End Sub
    '用紙ｺﾝﾄﾛｰﾙ情報ﾁｪｯｸ後、ﾍｯﾄﾞ分ﾃﾞｰﾀ-->typNskHd書込み(KousinSijiは呼出側でｾｯﾄｱｯﾌﾟする事)・・・Addのときに利用
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' The return value stays at -255 unless every assignment completes. 0 means success.
        Dim intRtn As Integer = -255
        Dim intRtnCode As Integer

        Try

            PO_ErrMsg = ""

            '転記画面の項目-->typ構造体へセット
            With m_NskNew
                .KAISYA_CD = FK01.gstrKaiCd
                ' This call fills SETL_YMD from the slip date. A return of -100 gets a specific
                ' message. Any other nonzero code fails with PO_ErrMsg left empty.
                intRtnCode = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If intRtnCode <> 0 Then
                    If intRtnCode = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf _
                                  & "入出庫日に入力することはできません。"
                    End If
                    Exit Try
                End If
                FK01.FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD)
                .DEN_YMD = txtDenYmd.Text
                ' For 711 both dates take the incoming date, and for 712 both take the outgoing
                ' date. Every other kind keeps the two date fields separate.
                If cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx("711") Then '711:入庫（商品売上）　出庫日=入庫日にする
                    .OUT_YMD = txtInYmd.Text
                    .IN_YMD = txtInYmd.Text
                ElseIf cboSyoriKbn.SelectedIndex = GetSyoriKbnIdx("712") Then '712:出庫（商品売上）　入庫日=出庫日にする
                    .OUT_YMD = txtOutYmd.Text
                    .IN_YMD = txtOutYmd.Text
                Else
                    .OUT_YMD = txtOutYmd.Text
                    .IN_YMD = txtInYmd.Text
                End If
                ' The slip-kind code is read from the Tag of the selected combo item, not from its
                ' text.
                .DENKU_CD = cboSyoriKbn.SelectedItem.Tag
                .SYUSOUKO_CD = txtSyuSoukoCd.Text
                .NYUSOUKO_CD = txtNyuSoukoCd.Text
                .IDOSOUKO_CD = txtIdoSoukoCd.Text
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD '部課CDは毎回セットし直し。でないと～担当者が変更されたときにヘッダーの部課が変わらない
                .JIGYOU_CD = m_Tanto.JIGYOU_CD '事業所CDは毎回セットし直し。でないと～

                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                ' DENH_FL is always written as 0 here. SubDataUpdate looks at m_NskOld.DENH_FL for
                ' its warning.
                .DENH_FL = 0 '控フラグ
                .INPMAN = gstrInpMan '入力者コード

                ' The kind name is looked up in m_DenkuNskAll at the index that FK07_GetDenkuIdx
                ' returns for DENKU_CD.
                .DENKU_RM = m_DenkuNskAll(FK07.FK07_GetDenkuIdx(m_DenkuNskAll, .DENKU_CD)).DENKU_RM
                .SYUSOUKO_RM = m_SyuSouko.SOUKO_RM
                .SYUSOUKO_JIGYOU_CD = m_SyuSouko.JIGYOU_CD
                .NYUSOUKO_RM = m_NyuSouko.SOUKO_RM
                .NYUSOUKO_JIGYOU_CD = m_NyuSouko.JIGYOU_CD
                .IDOSOUKO_RM = lblIdoSoukoRm.Text
                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = BusinessNameLabel.Text

                ' AddEntry writes DATA_NO 0 and the slip number from the screen. EditEntry keeps
                ' the old DATA_NO and DEN_NO. Any other mode leaves DATA_NO, DEN_NO and KousinSiji
                ' unchanged.
                Select Case m_Mode
                    Case MyMode.AddEntry
                        .DATA_NO = 0 '追加なのでHDのNoは0をセット
                        .DEN_NO = txtDenNo.Text
                        .KousinSiji = StockMovementSlips.UpdateAction.Add
                    Case MyMode.EditEntry
                        .DATA_NO = m_NskOld.DATA_NO 'HDのレコードＮＯ
                        .DEN_NO = m_NskOld.DEN_NO
                        .KousinSiji = StockMovementSlips.UpdateAction.Update
                End Select

            End With

            intRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                    & st.GetFrame(0).GetMethod.Name
        End Try

        ' The result is 0 after a full transfer. It is -255 after an exception or a
        ' settlement-date failure, and in both cases PO_ErrMsg holds the reason unless the
        ' calculation returned a code other than -100.
        Return intRtn

    End Function

End Class
