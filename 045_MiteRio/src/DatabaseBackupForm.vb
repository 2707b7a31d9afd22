' Runs a database backup into a chosen folder and, once a backup succeeds, lets the user copy the
' resulting file to a second folder. The constructor and Load restore the last-used folders, file
' name, history count and window placement, and FormClosing writes them back. Each execute button
' first checks its input on the UI thread, then disables the form and starts a BackgroundWorker.
' The worker's DoWork leaves e.Result at -255 unless it reaches the end, and its
' RunWorkerCompleted enables the form again. The copy step reuses m_backupFileNm and m_backupPath
' from the backup worker, and the copy controls stay hidden until a backup succeeds.
Option Explicit On
Option Strict On

''' <summary>
''' Screen for creating and copying a backup file of the database behind FK01.gcnnMain.
''' </summary>
Public Class DatabaseBackupForm
    Inherits FRM_COM01_001


    '**********************************************************************
    '　機能：新規登録コンストラクタ
    '　引数：なし
    '　備考：
    '**********************************************************************
    Public Sub New()

        InitializeComponent()

        ' Any text left here by the end of the Try is treated as a failure: the Finally shows it
        ' and sets DialogResult to Abort.
        Dim strErrMsg As String = ""

        Try

            ' The window caption is taken from the title label, so the two always match.
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            ''　パネルのタブオーダー
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()


            'ユーザ変数の初期化
            Call BackupBatch.InitHensu()

            ''　初期表示


            txtDir.Text = ""
            txtFileNm.Text = ""
            txtCopyDir.Text = ""
            ' The file-name input and the whole copy section start hidden. The checkbox reveals
            ' the file-name input, and a successful backup reveals the copy section.
            chkSitei.Checked = False
            lblFileSitei.Visible = False
            txtFileNm.Visible = False
            lblCopy.Visible = False
            txtCopyDir.Visible = False
            btnSansyoCopyDir.Visible = False
            btnJikkoCopy.Visible = False


            ' One buffer is reused for every stored setting. A setting that comes back empty
            ' leaves its textbox at the "" set above instead of overwriting it.
            Dim strBuf As String = ""

            '前回バックアップフォルダー
            Call FK01.FK01_GetUnyoInfoOne(FK01.gstrPgID, "", "BackupDir", strBuf, strErrMsg, "", "", "")
            If strBuf <> "" Then
                txtDir.Text = strBuf
            End If

            '前回指定したファイル名
            Call FK01.FK01_GetUnyoInfoOne(FK01.gstrPgID, "", "SiteiFileNm", strBuf, strErrMsg, "", "", "")
            If strBuf <> "" Then
                txtFileNm.Text = strBuf
            End If

            '前回コピーフォルダー
            Call FK01.FK01_GetUnyoInfoOne(FK01.gstrPgID, "", "CopyDir", strBuf, strErrMsg, "", "", "")
            If strBuf <> "" Then
                txtCopyDir.Text = strBuf
            End If

            '履歴数
            Call FK01.FK01_GetUnyoInfoOne(FK01.gstrPgID, "", "BackupRirekiSu", strBuf, strErrMsg, "", "", "")
            ' The stored history count is used only when it is non-empty and numeric. Otherwise
            ' the constant default is used, for example when the setting has never been saved.
            If strBuf <> "" AndAlso IsNumeric(strBuf) Then
                m_rirekiSu = CInt(strBuf)
            Else
                m_rirekiSu = MC_RIREKI_SU
            End If

            ' Default backup name derived from the database name, e.g. a database named Sample
            ' gives Sample.bak. Rotated copies use Sample_2.bak, Sample_3.bak and so on.
            m_dafaultFileNm = FK01.gcnnMain.DatabaseNm & ".bak"

        Catch ex As Exception

            ' Frame 0 is the current method, so the message ends with this class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort marks that the form failed to initialise, even though the form object was
                ' created.
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Form states passed to SubChangeMode. Init is the normal start, and InitErr is used when Load
    ''' throws.
    ''' </summary>
    Private Enum MyMode
        Init                'ｺﾝｽﾄﾗｸﾀ処理
        InitErr             'ｺﾝｽﾄﾗｸﾀ初期失敗
    End Enum

    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

    '------------------------------------------------------------------------
    '　機能：画面のロード
    '　引数：sender as System.Object, e as System.EventArgs)
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------
    Private Sub DatabaseBackupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim strBuf As String = ""

        Try

            ' A negative result ends Load before the window is restored or a mode is set. Any
            ' message returned in strErrMsg is still shown by the Finally.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then Exit Sub

            '前回の画面状態を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                ' WindowState is stored as CStr of the enum, i.e. its number, matching what
                ' FormClosing writes. If the stored value is Minimized, nothing is restored and
                ' the form keeps its designer size.
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf = CStr(FormWindowState.Minimized) Then

                Else
                    ' Size and position are applied only for a normal window. A non-numeric value
                    ' makes CInt throw, which sends Load into the InitErr path.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            ' Function keys F5 to F11 are disabled, because this screen works only through its own
            ' buttons and F12.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

            ' After an exception the input panel is hidden as well, leaving only the footer
            ' usable.
            Call SubChangeMode(MyMode.InitErr)

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------
    '　機能：後処理
    '　引数：sender as System.Object, e as System.EventArgs)
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------
    Private Sub DatabaseBackupForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Values are saved trimmed and whatever their state. The file name is saved even when the
        ' checkbox is off, so it is offered again on the next start.
        Dim strErrMsg As String = ""

        '操作ログ書込
        Call FK01.FK01_WriteOpeLog("終了", "")

        '前回実行のバックアップフォルダー
        Call FK01.FK01_WriteUnyoInfo(FK01.gstrPgID, "", "BackupDir", Trim(txtDir.Text), strErrMsg, True, True, "", "", "", "")
        '前回規定外のファイル名で出力した場合のファイル名
        Call FK01.FK01_WriteUnyoInfo(FK01.gstrPgID, "", "SiteiFileNm", Trim(txtFileNm.Text), strErrMsg, True, True, "", "", "", "")
        '前回実行のコピーフォルダー
        Call FK01.FK01_WriteUnyoInfo(FK01.gstrPgID, "", "CopyDir", Trim(txtCopyDir.Text), strErrMsg, True, True, "", "", "", "")


        '画面情報をiniファイルへ書き込み
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' For a maximized window these are the maximized bounds. Load ignores them in that case,
        ' because it only restores the state.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    '------------------------------------------------------------------------
    '　機能：キー押下イベント
    '　引数：sender as Object, e as KeyEventArgs
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------
    Private Sub DatabaseBackupForm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Enter is acted on only when CtlDef reports no open dropdown on the active control and
        ' the form is not disabled by a running worker.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then

            If Me.Enabled = True Then

                ''Enterキーは横移動
                If e.KeyCode = Keys.Enter Then

                    Select Case Me.ActiveControl.Name

                        Case "txtDir"

                            e.Handled = True
                            If Trim(txtDir.Text) = "" Then
                                Me.ActiveControl = btnSansyoDir
                            Else
                                Me.ActiveControl = btnJikkoBackup
                            End If

                        Case "chkSitei"
                            e.Handled = True
                            ' For the checkbox, Enter moves focus forward in tab order, wrapping
                            ' at the end.
                            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)

                        Case "txtFileNm"
                            e.Handled = True
                            Me.ActiveControl = btnJikkoBackup

                        Case "txtCopyDir"
                            e.Handled = True
                            If Trim(txtCopyDir.Text) = "" Then
                                Me.ActiveControl = btnSansyoCopyDir
                            Else
                                Me.ActiveControl = btnJikkoCopy
                            End If

                        Case Else

                    End Select

                End If

            End If

        End If

    End Sub

    '------------------------------------------------------------------------
    '　機能：フォームモードの設定
    '　引数：PI_Mode
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                Case MyMode.Init

                    ' Both modes disable the same keys. Their overridden handlers below are empty,
                    ' so nothing would happen even if the keys were enabled.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.InitErr     'ｺﾝｽﾄﾗｸﾀ初期失敗

                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case Else

                    ' An unknown mode only produces a message. m_mode is still set to it below.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' Set after the switch, so it is also set when the switch reports an invalid mode.
            m_mode = PI_Mode

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '------------------------------------------------------------------------
    '　機能：各コントロールのEnterイベント（項目説明文の表示）
    '　引数：sender as Object, e as EventArgs
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------
    Private Sub txtDir_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtDir.Enter, btnJikkoBackup.Enter, btnSansyoDir.Enter, btnSansyoCopyDir.Enter, txtCopyDir.Enter, _
        btnJikkoCopy.Enter, chkSitei.Enter, chkSitei.Enter, txtFileNm.Enter, btnF12.Enter

        ' One handler shows help text for whichever control gains focus. Any control not listed
        ' clears the text.
        Select Case DirectCast(sender, Control).Name

            Case "txtDir"
                lblSetumei.Text = "【保存先フォルダ】バックアップファイルの保存先フォルダを指定します"

            Case "btnSansyoDir", "btnSansyoCopyDir"
                lblSetumei.Text = "【参照】フォルダの参照画面を開きます"

            Case "txtCopyDir"
                lblSetumei.Text = "【コピー先フォルダ】バックアップファイルのコピー先フォルダを指定します"

            Case "btnJikkoBackup"
                ' The history count shown here is the m_rirekiSu read in the constructor.
                lblSetumei.Text = "【バックアップの実行】指定した場所にバックアップファイルを作成します。以前の" & CStr(m_rirekiSu) & "ファイルを履歴保持しています"
            Case "btnJikkoCopy"
                lblSetumei.Text = "【コピーの実行】指定した場所にバックアップファイルをコピーします"
            Case "chkSitei"
                lblSetumei.Text = "【ファイルを指定する】今回のみ規定外のファイル名でバックアップしたい場合はチェックONにしてファイル名を指定します。"

            Case "txtFileNm"
                ' The default name shown is the same one btnJikkoBackup_Click rejects (compared
                ' case-insensitively).
                lblSetumei.Text = "【ファイル名】ファイル名を指定してください。規定のファイル名(" & m_dafaultFileNm & ")は指定できません"

            Case "btnF12"
                lblSetumei.Text = "【終了】この画面を終了します"


            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Empty bodies for the function keys that SubChangeMode marks as out of use.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    '------------------------------------------------------------------------
    '　機能：参照
    '　引数：
    '　戻値：なし
    '　備考：
    '------------------------------------------------------------------------

    Private Sub btnSansyoDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyoDir.Click

        ''フォルダ名のセット
        FolderDialog.Description = "ﾊﾞｯｸｱｯﾌﾟﾌｧｲﾙの作成先を指定してください。"
        ''下の階層に表示するフォルダ
        FolderDialog.RootFolder = Environment.SpecialFolder.Desktop
        ''最初に表示するフォルダ
        FolderDialog.SelectedPath = txtDir.Text
        ''新しいフォルダボタンの表示
        FolderDialog.ShowNewFolderButton = True
        ''ダイアログを表示
        If (FolderDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            ' On OK the chosen folder is taken and focus moves on to execute. On cancel, focus
            ' returns to the folder box unchanged.
            txtDir.Text = FolderDialog.SelectedPath
            Me.ActiveControl = btnJikkoBackup
        Else
            Me.ActiveControl = txtDir
        End If

    End Sub

    ''' <summary>
    ''' Same browse flow as btnSansyoDir_Click, but it fills the copy-destination box.
    ''' </summary>
    Private Sub btnCopyDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyoCopyDir.Click

        ''フォルダ名のセット
        FolderDialog.Description = "ﾊﾞｯｸｱｯﾌﾟﾌｧｲﾙのｺﾋﾟｰ先を指定してください。"
        ''下の階層に表示するフォルダ
        FolderDialog.RootFolder = Environment.SpecialFolder.Desktop
        ''最初に表示するフォルダ
        FolderDialog.SelectedPath = txtCopyDir.Text
        ''新しいフォルダボタンの表示
        FolderDialog.ShowNewFolderButton = True
        ''ダイアログを表示
        If (FolderDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            txtCopyDir.Text = FolderDialog.SelectedPath
            Me.ActiveControl = btnJikkoCopy
        Else
            Me.ActiveControl = txtCopyDir
        End If

    End Sub


    ''' <summary>
    ''' Checks the backup input on the UI thread, then hands the work to bgWorkerBackup. The form
    ''' stays disabled until that worker completes.
    ''' </summary>
    Private Sub btnJikkoBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJikkoBackup.Click

        Dim strErrMsg As String = ""
        Dim blnNext As Boolean = False

        Try

            lblSetumei.Text = ""

            ' The form is disabled before validation, so every early Exit Sub below relies on the
            ' Finally to enable it again.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' The boxes are trimmed in place, so the worker and the saved settings both see the
            ' trimmed text.
            txtDir.Text = Trim(txtDir.Text)
            txtFileNm.Text = Trim(txtFileNm.Text)

            If txtDir.Text = "" Then
                Me.ActiveControl = txtDir
                MessageBox.Show("ﾊﾞｯｸｱｯﾌﾟﾌｧｲﾙの作成先を指定してください", "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The folder must already exist. On failure, the message comes from
            ' Com05.m_errCom05 and is shown by the Finally.
            If Com05.Com05_CheckFolderExist(txtDir.Text, False) <> 0 Then
                Me.ActiveControl = txtDir
                strErrMsg = Com05.m_errCom05
                Exit Sub
            End If

            If chkSitei.Checked = True Then
                ' Checked only when the checkbox is on. For example, "sample.BAK" is rejected
                ' against "Sample.bak", because that name belongs to the rotated history.
                If txtFileNm.Text.ToUpper = m_dafaultFileNm.ToUpper Then
                    Me.ActiveControl = txtFileNm
                    MessageBox.Show("規定のファイル名は指定できません", "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    If txtFileNm.Text = "" Then
                    Else
                    End If
                End If
            End If

            Call FK01.FK01_WriteOpeLog("実行", "バックアップ")

            ' Set just before starting the worker, so the Finally leaves the form disabled.
            ' bgWorkerBackup_RunWorkerCompleted enables it again.
            blnNext = True
            Call bgWorkerBackup.RunWorkerAsync()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Reached on every validation failure or exception before the worker starts. It undoes
            ' the disabling done at the top.
            If blnNext = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If

        End Try

    End Sub


    '------------------------------------------------------------------------
    '　機能：実行・・・バックアップファイル作成
    '　引数：sender as System.Object, e as System.ComponentModel.DoWorkEventArgs
    '　戻値：
    '　備考：
    '------------------------------------------------------------------------
    Private Sub bgWorkerBackup_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerBackup.DoWork

        Dim strErrMsg As String = ""
        Dim strPath As String = ""
        Dim strPathNext As String = ""
        Dim index As Integer = 0

        Try

            ' Starts as the failure code, so any early exit or exception leaves -255 for
            ' RunWorkerCompleted.
            e.Result = -255

            ' A custom name is used only when the box is also non-empty. An empty box falls back
            ' to the default name and its history rotation. The custom name is written without any
            ' rotation.
            If chkSitei.Checked = True And txtFileNm.Text <> "" Then
                m_backupFileNm = txtFileNm.Text
            Else
                m_backupFileNm = m_dafaultFileNm
                ' Finds the last numbered copy before the first gap. With m_rirekiSu = 5, index
                ' starts at 4 and files _2, _3 and _4 are checked. If _4 is missing, index becomes
                ' 3. If all exist, index stays 4.
                index = m_rirekiSu - 1          '既存の数の最後というインデックス
                For i As Integer = 2 To m_rirekiSu - 1
                    Com05.Com05_PathBuild(txtDir.Text, FK01.gcnnMain.DatabaseNm & "_" & CStr(i) & ".bak", strPath)
                    If System.IO.File.Exists(strPath) = False Then
                        'ファイルがない場合　履歴の一番後ろ　空き領域の最後と思われる
                        index = i - 1
                        Exit For
                    End If
                Next

                ' Shifts copies up one number, oldest first, so no file is overwritten before it
                ' has been copied. With index 4: _4 to _5, _3 to _4, _2 to _3. The highest number
                ' written is m_rirekiSu. With m_rirekiSu of 2 or less this loop does not run.
                For i As Integer = index To 2 Step -1
                    Com05.Com05_PathBuild(txtDir.Text, FK01.gcnnMain.DatabaseNm & "_" & CStr(i) & ".bak", strPath)
                    Com05.Com05_PathBuild(txtDir.Text, FK01.gcnnMain.DatabaseNm & "_" & CStr(i + 1) & ".bak", strPathNext)
                    If System.IO.File.Exists(strPath) Then
                        System.IO.File.Copy(strPath, strPathNext, True)
                        strPath = strPathNext
                    End If
                Next

                ' Finally the current default file becomes _2. The default name is then free to
                ' receive the new backup. A missing default file (first run) is simply skipped.
                Com05.Com05_PathBuild(txtDir.Text, FK01.gcnnMain.DatabaseNm & ".bak", strPath)
                Com05.Com05_PathBuild(txtDir.Text, FK01.gcnnMain.DatabaseNm & "_2.bak", strPathNext)
                If System.IO.File.Exists(strPath) Then
                    System.IO.File.Copy(strPath, strPathNext, True)
                    strPath = strPathNext
                End If

            End If


            ' m_backupPath is kept in a field so the copy worker can later copy exactly this file.
            Com05.Com05_PathBuild(txtDir.Text, m_backupFileNm, m_backupPath)

            ''バックアップ作成
            If FK01.gcnnMain.BackupToDisc(m_backupPath, True) <> Com01Def.Com01Err.Ok Then
                ' A non-Ok result keeps e.Result at -255 and shows the connection's own error
                ' text.
                strErrMsg = FK01.gcnnMain.ErrorMessage
                Exit Sub
            End If

            e.Result = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub bgWorkerBackup_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerBackup.ProgressChanged

    End Sub
    Private Sub bgWorkerBackup_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerBackup.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            ' After a failure, focus returns to the folder box and the copy section stays hidden.
            ' The Finally still enables the form.
            If CType(e.Result, Integer) = -255 Then

                Me.ActiveControl = txtDir
                Exit Sub

            Else

                ' A successful backup reveals the copy section and moves focus to it. This is the
                ' only place in this form that shows these controls.
                lblCopy.Visible = True
                txtCopyDir.Visible = True
                btnSansyoCopyDir.Visible = True
                btnJikkoCopy.Visible = True
                Me.ActiveControl = txtCopyDir

            End If


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally


            ' Runs on both outcomes, undoing what btnJikkoBackup_Click left disabled when it
            ' started the worker.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub btnJikkoCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJikkoCopy.Click

        Dim strErrMsg As String = ""
        Dim blnNext As Boolean = False

        Try

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            txtCopyDir.Text = Trim(txtCopyDir.Text)

            ' Same validation pattern as the backup click. The folder must be non-empty and exist,
            ' and any failure enables the form again through blnNext = False.
            If Trim(txtCopyDir.Text) = "" Then
                Me.ActiveControl = txtCopyDir
                MessageBox.Show("コピーの作成先を指定してください", "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If Com05.Com05_CheckFolderExist(txtCopyDir.Text, False) <> 0 Then
                Me.ActiveControl = txtCopyDir
                strErrMsg = Com05.m_errCom05
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("実行", "コピー")

            ' From here bgWorkerCopy_RunWorkerCompleted is responsible for enabling the form
            ' again.
            blnNext = True
            Call bgWorkerCopy.RunWorkerAsync()

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnNext = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

            End If

        End Try

    End Sub

    Private Sub bgWorkerCopy_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerCopy.DoWork

        Dim strErrMsg As String = ""
        Dim strPath As String = ""

        Try

            ' Failure code by default, as in the backup worker.
            e.Result = -255

            Call Com05.Com05_PathBuild(txtCopyDir.Text, m_backupFileNm, strPath)
            ' The target is the copy folder plus the same file name the backup used. It is refused
            ' when the two paths are equal as plain strings.
            If m_backupPath = strPath Then
                strErrMsg = "同じ場所にコピーはできません"
                Exit Sub
            End If

            ' Overwrites any file of the same name already in the copy folder.
            System.IO.File.Copy(m_backupPath, strPath, True)

            e.Result = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    Private Sub bgWorkerCopy_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerCopy.ProgressChanged

    End Sub

    Private Sub bgWorkerCopy_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerCopy.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try

            ' On failure, FK01_FncToTopGamenEx is called with this window's handle and focus
            ' returns to the copy folder box.
            If CType(e.Result, Integer) = -255 Then
                '中断処理
                Call FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Me.ActiveControl = txtCopyDir

            Else
                ' Success is confirmed and focus moves to the exit key, F12.
                MessageBox.Show("コピーしました", "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK)

                Me.ActiveControl = btnF12

            End If


        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' Enables the form again whatever the outcome, matching the disabling done in
            ' btnJikkoCopy_Click.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "ﾃﾞｰﾀﾍﾞｰｽﾊﾞｯｸｱｯﾌﾟ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' The file-name input is shown only while the checkbox is on. Hiding it does not clear its
    ''' text, which is why bgWorkerBackup_DoWork checks the checkbox as well as the text.
    ''' </summary>
    Private Sub chkSitei_CheckedChanged(sender As Object, e As EventArgs) Handles chkSitei.CheckedChanged
        If chkSitei.Checked = True Then
            lblFileSitei.Visible = True
            txtFileNm.Visible = True
            Me.ActiveControl = txtFileNm
        Else
            lblFileSitei.Visible = False
            txtFileNm.Visible = False
        End If

    End Sub
End Class
