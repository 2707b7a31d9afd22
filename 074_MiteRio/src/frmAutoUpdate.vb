''' <summary>
''' A password-protected dialog for viewing and changing the auto-update source settings: the source
''' PC name, the source folder and the download protocol (HTTP or FTP). The constructor loads the
''' current values through ReadCopyMoto into shared m_SrcPc, m_SrcDir and m_DlProtocol, and keeps
''' the starting protocol in PreProtocol. btnOK_Click checks the maintenance password, then writes
''' each setting with FK01_WriteUnyoInfo. While it writes, it switches the shared gstrKaiCd and
''' restores it in Finally. Escape and F5 are routed to the cancel and OK handlers.
''' </summary>
Public Class frmAutoUpdate

    Public Enum enmCol As Integer
        LicenceID
        KadoState
        PcNm
        Kaisya
        Tanto
        KidoDate
    End Enum
    Const C_STYLENAME_TEXT As String = "styText"

    Public Sub New()

        ' このメソッド呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim rtnCode As String = ""
        Try

            ' A negative result ends construction silently, so the controls keep their designer
            ' values and PreProtocol stays unset.
            If ReadCopyMoto() < 0 Then Exit Sub

            txtPcNm.Text = m_SrcPc
            txtSrcDir.Text = m_SrcDir
            ' The stored protocol is held as the text of the enum's number, so it is compared
            ' against CStr of HTTP; any other value, including empty, selects FTP.
            If m_DlProtocol = CStr(Enm_DL_Protocol.HTTP) Then
                radProtocolByHTTP.Checked = True
            Else
                radProtocolByFTP.Checked = True
            End If

            ' Snapshot of the loaded protocol; btnOK_Click writes the protocol only when the
            ' selection differs from this.
            PreProtocol = m_DlProtocol
            txtPassword.Text = ""

            ' In cloud mode the folder box and browse button are disabled, and the label describes
            ' a web-server download folder instead of a copy-source PC.
            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                txtSrcDir.Enabled = False
                btnSansyo.Enabled = False
                Label6.Text = "Webサーバー上のダウンロードフォルダ名を指定してください"

            Else
                txtSrcDir.Enabled = True
                btnSansyo.Enabled = True
                Label6.Text = "コピー元のPC名を指定してください（コピー元と同じ端末の場合はコピーを行いません）"
            End If

            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
        Catch ex As Exception
            ' Frame 0 is this constructor, so the message names this form type and method.
            rtnCode = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If rtnCode <> "" Then
                System.Windows.Forms.MessageBox.Show(rtnCode, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller see that setup failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    Private Sub btnSansyoSrc_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim rtnCode As String = ""

        Try

            Dim fb As New FolderBrowserDialog
            fb.ShowNewFolderButton = False
            ' Browsing starts at the folder already typed, and the dialog offers no way to create
            ' a new folder.
            fb.SelectedPath = txtSrcDir.Text

            If fb.ShowDialog() = DialogResult.OK Then
                txtSrcDir.Text = fb.SelectedPath
            End If

        Catch ex As Exception
            rtnCode = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If rtnCode <> "" Then
                System.Windows.Forms.MessageBox.Show(rtnCode, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub frmAutoUpdate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                btnOK_Click(Nothing, Nothing)
        End Select

    End Sub

    Dim PreProtocol As String

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim rtnCode As String = ""
        ' Saves the shared company code so Finally can restore it on every path, including each
        ' Exit Sub inside Try.
        Dim stackTraceKaisya As String = gstrKaiCd
        ' Decides what Finally does. An empty password or a "Yes" to retry keeps the form open
        ' with focus on the password. A "No" closes it without saving.
        Dim isEnd As Boolean = True
        Try
            If txtPassword.Text = "" Then
                MessageBox.Show("設定内容を更新するにはパスワードを入力してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                isEnd = False
                Exit Sub
            End If
            If FK01_ChkHosyuPassword(txtPassword.Text) Then
            Else

                If MessageBox.Show("パスワードが違います。もう一度入力しますか？", "メインメニュー",
                                   MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    isEnd = False
                    Exit Sub
                Else
                    isEnd = True
                    Exit Sub
                End If

            End If

            ' Cleared so the operation log and both source settings are recorded company-wide.
            gstrKaiCd = "" '運用ログを全社で記録する

            FK01_WriteOpeLog("保存", "自動更新設定")

            FK01_WriteUnyoInfo("Menu", "", "COPY_MOTO_PC", txtPcNm.Text.Trim, rtnCode, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("Menu", "", "COPY_MOTO_DIR", txtSrcDir.Text.Trim, rtnCode, True, True, "", "", "", "")

            Dim nwValue As String = ""
            ' Assigning the enum to a String stores its numeric text, which matches how the
            ' constructor compares m_DlProtocol.
            If radProtocolByHTTP.Checked = True Then
                nwValue = Enm_DL_Protocol.HTTP
            Else
                nwValue = Enm_DL_Protocol.FTP
            End If

            ' When the protocol changed, it is written twice: first under the login company, then
            ' under "9999".
            gstrKaiCd = m_LoginKaisya '一旦会社に戻す
            '2014.02.18 新設定が前と異なるなら運用ログ記録
            If nwValue <> PreProtocol Then
                FK01_WriteUnyoInfo("Menu", "", "DOWNLOAD_PROTOCOL", nwValue, rtnCode, True, True, "", "", "", "")

                ''ダウンロードプロトコルの設定は全社共通なので,運用ログに記録
                gstrKaiCd = "9999"
                FK01_WriteUnyoInfo("Menu", "", "DOWNLOAD_PROTOCOL", nwValue, rtnCode, True, True, "", "", "", "")
            End If

        Catch ex As Exception
            rtnCode = ex.Message & vbNewLine & vbNewLine & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            gstrKaiCd = stackTraceKaisya

            If rtnCode <> "" Then
                System.Windows.Forms.MessageBox.Show(rtnCode, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' After an exception isEnd is still True, so the form closes once the error message is
            ' dismissed.
            If isEnd = True Then
                Me.Close()
            Else
                Me.ActiveControl = txtPassword
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
