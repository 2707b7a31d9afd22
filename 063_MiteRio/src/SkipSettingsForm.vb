' Lets the user flag items in nine category lists for one staff code, and save, reload or delete
' those flags through MDL_C11_001. The user enters a code in txtTanCd in Init mode. Enter or
' SansyoSelected then loads the settings with GetSkipInfo, selects the first category and switches
' to Kakutei mode, where pnlSkip shows the lstView checklist. Choosing another category radio
' first copies the list's checks into CHECK_FL_New of the current m_skip, then ShowSkip loads the
' next list, so m_bunruiNm and m_skip describe what is on screen. F5 saves the last checks the
' same way and runs KousinSkip on bgWorkerKousin, F9 deletes the staff's own settings after
' confirmation, and F6 returns to code entry; window size and position go to the program ini file
' on close and come back on load.
Imports GrapeCity.Win.Editors

Public Class SkipSettingsForm

    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"

    ''' <summary>
    ''' Three-letter category code taken from the checked radio's name, e.g. "Htu"; empty means no
    ''' list has been shown yet, which tells radBunruiHtu_CheckedChanged there are no list checks to
    ''' save back.
    ''' </summary>
    Private m_bunruiNm As String
    ''' <summary>
    ''' Entries of the category shown in lstView, set by ShowSkip; list row i is built from entry i,
    ''' an order SetCheckOnFromList relies on.
    ''' </summary>
    Private m_skip As List(Of MDL_C11_Main.typSkip)

    ''' <summary>
    ''' ColEnd, the last member, has the value 9, one past the last column member (Bikou3 = 8).
    ''' </summary>
    Public Enum enmCol
        UnyoVal
        KeyNm
        ArrIdx
        HenkoOk
        HyojiOk
        Bikou1
        GrpOyako
        GrpNo
        Bikou3
        ColEnd
    End Enum

    ''' <summary>
    ''' Mode last passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

    Private Enum MyMode
        InitErr
        Init
        Kakutei
    End Enum

    ''' <summary>
    ''' Back color that marks the checked category radio; the other radios get gcolorButtonBack.
    ''' </summary>
    Private m_colorSelected As Color = Color.DarkSlateBlue
    ''' <summary>
    ''' Nine category radios, indices 0 to 8, filled in the constructor; the highlight loop in
    ''' radBunruiHtu_CheckedChanged walks exactly 0 To 8, so adding a radio means growing this array
    ''' and that loop together.
    ''' </summary>
    Private m_bnruiRad(8) As RadioButton

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim tabInput() As String = New String(6) {}
        Dim PW_ErrMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            ' Each SendToBack moves a panel to the back of the z-order, so after these three calls
            ' pnlTitle is rearmost, then pnlFoot, then pnl1; WinForms docks rearmost controls
            ' first, so this order decides which panel claims its edge first.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' pnlSentaku takes the top, pnlBunrui the left of what remains, and lstView fills the
            ' rest.
            pnlSentaku.Dock = DockStyle.Top
            pnlBunrui.Dock = DockStyle.Left
            lstView.Dock = DockStyle.Fill


            ' Array order must match the loop in radBunruiHtu_CheckedChanged, which compares each
            ' slot with the radio that raised the event.
            m_bnruiRad(0) = radBunruiHtu
            m_bnruiRad(1) = radBunruiSir
            m_bnruiRad(2) = radBunruiSha
            m_bnruiRad(3) = radBunruiMit
            m_bnruiRad(4) = radBunruiJyu
            m_bnruiRad(5) = radBunruiUri
            m_bnruiRad(6) = radBunruiNyk
            m_bnruiRad(7) = radBunruiNsk
            m_bnruiRad(8) = radBunruiPrd

            ' InitControl returns its error text through PW_ErrMsg instead of throwing, so its
            ' message reaches the Finally below the same way as a caught exception.
            InitControl(PW_ErrMsg)

        Catch ex As Exception
            ' StackTrace frame 0 is the method running this Catch, so the message ends with its
            ' class and method name; every handler in this class builds its error text the same
            ' way.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' After the message is shown, the form's DialogResult is set to Abort to record
                ' that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
    '--------------------------------------------------------------------------------------
    '　処理概要：フォームロード処理
    '--------------------------------------------------------------------------------------
    Private Sub FRM_C11_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim PW_ErrMsg As String = ""
        Dim PW_Data As String = ""

        Try
            ' A negative result ends Load before shortcuts, window restore and SubChangeMode run;
            ' any message it put in PW_ErrMsg is still shown by the Finally.
            Dim intRtn As Integer = FK01_UpdateActivePG(gstrPgID, Me.Handle, PW_ErrMsg)
            If intRtn < 0 Then
                Exit Sub
            End If

            'フォーム上のすべてのコントロールに対して
            'キーを押したときの動作を設定する関数を呼び出す
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtTanCd"}, True)

            '*******************************************
            'フォームの状態を復元する
            '********************************************
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", PW_Data) = 0 And PW_Data <> "" Then
                ' Compares against the number FormClosing saved: "2" (Maximized) maximizes and
                ' ignores the size keys, "1" (Minimized) restores nothing, and "0" (Normal)
                ' applies the saved size and position.
                If PW_Data = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf PW_Data <> CStr(FormWindowState.Minimized) Then
                    ' Each size or position key is applied on its own, only when its read returns
                    ' 0 and non-empty text; a non-numeric value makes CInt throw, which jumps to
                    ' the Catch and skips SubChangeMode.
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", PW_Data) = 0 And PW_Data <> "" Then
                        Me.Width = CInt(PW_Data)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", PW_Data) = 0 And PW_Data <> "" Then
                        Me.Height = CInt(PW_Data)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", PW_Data) = 0 And PW_Data <> "" Then
                        Me.Top = CInt(PW_Data)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", PW_Data) = 0 And PW_Data <> "" Then
                        Me.Left = CInt(PW_Data)
                    End If
                End If
            End If

            ' Starts in code-entry mode with the skip panel hidden.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If PW_ErrMsg <> "" Then
                MessageBox.Show(PW_ErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    '　処理概要: フォームクロ－ズ処理
    '--------------------------------------------------------------------------------------
    Private Sub FRM_M32_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '-----------------------------------
        'フォームの状態を保存する
        '------------------------------------
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' Size and position are saved even when the window is maximized or minimized; Load uses
        ' them only when WindowState was saved as Normal.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub txtTanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTanCd.KeyDown
        Dim strErrMsg As String = ""

        Try
            ' Enter is consumed, the code is checked with CdCheck, and the SansyoSelected handler
            ' is called directly, so typing a code and picking one run the same loading path.
            If e.KeyCode = Keys.Enter Then
                e.Handled = True

                txtTanCd.CdCheck()
                txtTanCd_SansyoSelected(Nothing, Nothing)
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub txtTanCd_ModifiedChanged(sender As Object, e As EventArgs) Handles txtTanCd.ModifiedChanged
        ' Refreshes lblSetumei on each edit of the code, before any settings are loaded.
        ShowSetteiUmu()
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub txtTanCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtTanCd.SansyoSelected
        Dim strErrMsg As String = ""

        Try
            ShowSetteiUmu()

            ' Loads the settings for the trimmed code; a negative result stops here, still in Init
            ' mode, and the Finally shows strErrMsg if it was set.
            If MDL_C11_001.GetSkipInfo(txtTanCd.Text.Trim, strErrMsg) < 0 Then
                Exit Sub
            End If

            radBunruiHtu.Checked = True
            ' Setting Checked to the value it already has raises no CheckedChanged, so the handler
            ' is also called directly to make sure the first category is shown; when the radio was
            ' unchecked the handler runs twice, and the second run saves the just-built list back
            ' before rebuilding it.
            radBunruiHtu_CheckedChanged(radBunruiHtu, Nothing)

            ' Locks the code and shows pnlSkip; F9 becomes usable only for a non-blank code.
            SubChangeMode(MyMode.Kakutei)
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub ShowSetteiUmu()
        Dim ret As Integer
        Dim strErrMsg As String = ""

        Try
            ' A blank code stands for the shared settings used by every staff member who has none
            ' of their own; the test is on the untrimmed text.
            If txtTanCd.Text = "" Then
                lblSetumei.Text = "個別設定されていない全ての担当者"
                Exit Sub
            End If

            ' A return of 0 means the code has its own settings and a positive value means it has
            ' none; a negative result leaves the label as it was.
            ret = MDL_C11_001.CheckTantoSkipUmu(txtTanCd.Text, strErrMsg)

            If ret < 0 Then
                Exit Sub
            End If

            If ret = 0 Then
                lblSetumei.Text = "設定あり"
            Else
                lblSetumei.Text = "未設定"
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode

                Case MyMode.InitErr

                    ' Hides the whole input area and disables F5 to F11.
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init

                    ' Code entry: txtTanCd is editable and focused, pnlSkip is hidden, and only F5
                    ' and F6 are enabled.
                    pnl1.Visible = True

                    txtTanCd.ReadOnly = False
                    txtTanCd.TabStop = True
                    pnlTanto.Visible = True
                    pnlSkip.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtTanCd

                Case MyMode.Kakutei

                    txtTanCd.ReadOnly = True
                    txtTanCd.TabStop = False
                    pnlSkip.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    ' F9 deletes one staff member's own settings, so it stays disabled for the
                    ' blank code that stands for the shared settings.
                    If txtTanCd.Text = "" Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else

                    ' An unknown mode only sets a message for the Finally to show; m_mode is still
                    ' assigned below.
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & _
                                "  " & "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    '　処理概要 :    コントロールを初期化する
    '--------------------------------------------------------------------------------------
    Private Sub InitControl(ByRef PO_ErrMsg As String)
        Try
            ' Starts with an empty message so callers can test PO_ErrMsg <> "" afterwards; errors
            ' are returned here and never shown by this method.
            PO_ErrMsg = ""

            ' m_bunruiNm is cleared before the radios are unchecked, so the next category check
            ' skips SetCheckOnFromList and does not copy old list checks into a newly loaded list.
            m_bunruiNm = ""
            radBunruiHtu.Checked = False
            radBunruiSir.Checked = False
            radBunruiSha.Checked = False
            radBunruiMit.Checked = False
            radBunruiJyu.Checked = False
            radBunruiUri.Checked = False
            radBunruiNyk.Checked = False
            radBunruiNsk.Checked = False
            radBunruiPrd.Checked = False
            txtTanCd.Text = ""
            txtTanCd.CdCheck()
            lblSetumei.Text = ""

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
    End Sub

    '--------------------------------------------------------------------------------------
    '　処理概要：更新クリック。スキップ設定をバックグラウンドで更新する
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""

        Try
            ' The form stays disabled after this method returns; RunWorkerCompleted re-enables it,
            ' and the Catch does so only when starting the worker failed.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' Copies the checks of the category on screen into CHECK_FL_New first; other
            ' categories were copied when the user left them.
            SetCheckOnFromList()

            ' The code is passed as the worker argument, so DoWork reads it from e.Argument
            ' instead of from the text box.
            bgWorkerKousin.RunWorkerAsync(txtTanCd.Text.Trim)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    '　処理概要：担当者指定に戻る処理
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        Try

            ' Returns to code entry without clearing the loaded lists or the typed code.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()

    End Sub
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()
        Dim strErrMsg As String = ""

        Try
            ' The default button is No; answering No exits through the Finally, which still blanks
            ' lblSetumei and restores the form and cursor.
            If MessageBox.Show("この担当者の設定を全て削除します。" & vbCrLf & _
                               "削除後は「全ての担当者」用の設定が有効になります。よろしいですか？", _
                               "項目スキップ設定", MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            ' A negative result skips InitControl and the mode change; the Finally re-enables the
            ' form and shows strErrMsg.
            If MDL_C11_001.DeleteSkip(txtTanCd.Text, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' InitControl empties strErrMsg, clears the code and the radios, and resets
            ' m_bunruiNm.
            InitControl(strErrMsg)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            lblSetumei.Text = ""
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()

    End Sub
    '--------------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strErrMsg As String = ""

        Dim ret As Integer

        Try
            ' Result is preset to -255, so an exception before KousinSkip returns leaves that
            ' value for RunWorkerCompleted to detect.
            e.Result = -255

            ret = -255

            ' Runs on the worker thread and uses only the code passed in e.Argument.
            ret = MDL_C11_001.KousinSkip(CStr(e.Argument), strErrMsg)

            e.Result = ret

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' The message is copied to a local for the lambda and shown on the UI thread
                ' through Me.Invoke, which blocks the worker until the box is closed, so
                ' RunWorkerCompleted comes after it.
                Dim msg As String = strErrMsg
                Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(msg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)))
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim strErrMsg As String = ""

        Try
            ' -255 marks a failed update, and the form handle goes to FK01_FncToTopGamenEx; any
            ' other value, negatives included, takes the reload path.
            If CInt(e.Result) = -255 Then
                Dim handle As IntPtr = Me.Handle
                FK01_FncToTopGamenEx(handle, strErrMsg)
            Else
                ' Reloads the settings for the code before InitControl clears txtTanCd; swapping
                ' these two steps would load for an empty code.
                If MDL_C11_001.GetSkipInfo(txtTanCd.Text.Trim, strErrMsg) < 0 Then
                    Exit Sub
                End If
                InitControl(strErrMsg)
                ' InitControl unchecked every radio, so this raises CheckedChanged; with
                ' m_bunruiNm empty it saves nothing and only loads the Sir list, setting
                ' m_bunruiNm to "Sir".
                radBunruiSir.Checked = True
                ' Back to code entry; pnlSkip stays hidden until a code is loaded again.
                SubChangeMode(MyMode.Init)
            End If


        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Runs on every path, including the early exit, and ends the busy state begun in
            ' SubF5Syori.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub radBunruiHtu_KeyDown(sender As Object, e As KeyEventArgs) Handles radBunruiPrd.KeyDown, radBunruiNyk.KeyDown, _
        radBunruiNsk.KeyDown, radBunruiMit.KeyDown, radBunruiJyu.KeyDown, radBunruiUri.KeyDown, radBunruiSha.KeyDown, radBunruiSir.KeyDown, radBunruiHtu.KeyDown
        Dim strErrMsg As String = ""

        Try
            ' Enter moves focus from any category radio to the list.
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.ActiveControl = lstView
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub radBunruiHtu_CheckedChanged(sender As Object, e As EventArgs) Handles radBunruiPrd.CheckedChanged, radBunruiNyk.CheckedChanged, _
        radBunruiNsk.CheckedChanged, radBunruiJyu.CheckedChanged, radBunruiHtu.CheckedChanged, radBunruiUri.CheckedChanged, radBunruiSir.CheckedChanged, _
        radBunruiSha.CheckedChanged, radBunruiMit.CheckedChanged
        Dim strErrMsg As String = ""

        Try
            Dim rad As RadioButton = CType(sender, RadioButton)

            ' The radio losing its check raises this event as well as the one gaining it; only the
            ' one gaining it is acted on.
            If rad.Checked Then
                For i As Integer = 0 To 8
                    If m_bnruiRad(i) Is rad Then
                        m_bnruiRad(i).BackColor = m_colorSelected
                    Else
                        m_bnruiRad(i).BackColor = gcolorButtonBack
                    End If
                Next
                '分類変更時にチェック状態をリストに反映
                If m_bunruiNm <> "" Then
                    ' Runs before m_bunruiNm and m_skip change, so the checks go into the list of
                    ' the category being left.
                    SetCheckOnFromList()
                End If
                ' Last three characters of the radio name, e.g. radBunruiMit gives "Mit";
                ' ShowSkip's Select matches these codes, so renaming a radio breaks the mapping.
                m_bunruiNm = Microsoft.VisualBasic.Right(rad.Name, 3)
                ShowSkip()
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub SetCheckOnFromList()
        ' Copies the check marks in lstView back into CHECK_FL_New of m_skip, "1" for checked and
        ' "0" for unchecked; a row with no matching entry changes nothing.
        With lstView
            For i As Integer = 0 To .Items.Count - 1
                Dim skip As New MDL_C11_Main.typSkip
                skip = Nothing
                Dim index As Integer = -1
                ' Searching from j = i relies on ShowSkip adding one row per entry in order, so
                ' row i normally matches entry i on the first test; the first entry at or after i
                ' with the same display name is taken.
                For j As Integer = i To m_skip.Count - 1
                    If .Items(i).Text = m_skip(j).HYOUJI_MEI Then
                        skip = m_skip(j)
                        index = j
                        Exit For
                    End If
                Next
                If index <> -1 Then
                    If .Items(i).Checked Then
                        skip.CHECK_FL_New = "1"
                    Else
                        skip.CHECK_FL_New = "0"
                    End If
                    ' RemoveAt followed by Insert at the same index replaces the entry and keeps
                    ' the order the search above depends on.
                    m_skip.RemoveAt(index)
                    m_skip.Insert(index, skip)
                End If
            Next
        End With
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub ShowSkip()
        Dim strErrMsg As String = ""

        Try
            ' m_bunruiNm comes only from a radio name here; a value matching no case would leave
            ' m_skip as it was.
            Select Case m_bunruiNm
                Case "Htu"
                    m_skip = MDL_C11_Main.m_SkipHtu
                Case "Sir"
                    m_skip = MDL_C11_Main.m_SkipSir
                Case "Sha"
                    m_skip = MDL_C11_Main.m_SkipSha
                Case "Mit"
                    m_skip = MDL_C11_Main.m_SkipMit
                Case "Jyu"
                    m_skip = MDL_C11_Main.m_SkipJyu
                Case "Uri"
                    m_skip = MDL_C11_Main.m_SkipUri
                Case "Nyk"
                    m_skip = MDL_C11_Main.m_SkipNyk
                Case "Nsk"
                    m_skip = MDL_C11_Main.m_SkipNsk
                Case "Prd"
                    m_skip = MDL_C11_Main.m_SkipPrd
            End Select

            With lstView
                .Items.Clear()
                If m_skip.Count <> 0 Then
                    For i As Integer = 0 To m_skip.Count - 1
                        Dim item As New ListViewItem
                        ' The list shows CHECK_FL_New: loaded equal to CHECK_FL, then set by
                        ' SetCheckOnFromList from the checks made in this area.
                        If m_skip(i).CHECK_FL_New = "1" Then
                            item.Checked = True
                        Else
                            item.Checked = False
                        End If
                        ' Entries whose SIYO_KBN is not 1 still get a row, with no text or name,
                        ' so row indexes stay aligned with m_skip.
                        If m_skip(i).SIYO_KBN = 1 Then
                            item.Name = m_skip(i).KOUMOKU
                            item.Text = m_skip(i).HYOUJI_MEI
                        End If
                        .Items.Add(item)
                    Next
                End If
            End With

            If lstView.Items.Count <> 0 Then
                ' Selects the first row and focuses the list so keys act on it at once.
                lstView.Items(0).Selected = True
            End If
            Me.ActiveControl = lstView

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "項目スキップ設定", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub btnAllCheck_Click(sender As Object, e As EventArgs) Handles btnAllCheck.Click
        ' Changes only the check marks on screen; they reach m_skip when SetCheckOnFromList runs
        ' on a category change or F5.
        With lstView
            For i As Integer = 0 To .Items.Count - 1
                .Items(i).Checked = True
            Next
        End With
    End Sub
    '--------------------------------------------------------------------------------------
    Private Sub btnAllClear_Click(sender As Object, e As EventArgs) Handles btnAllClear.Click
        ' Clears every mark; like btnAllCheck_Click, it reaches m_skip only through
        ' SetCheckOnFromList.
        With lstView
            For i As Integer = 0 To .Items.Count - 1
                .Items(i).Checked = False
            Next
        End With
    End Sub
End Class
