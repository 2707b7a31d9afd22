''' <summary>
''' A dialog for editing the estimate search and print conditions held in m_Joken. The constructor
''' copies m_Joken into the controls with InitControl and collapses the first condition group. OK or
''' F5 runs ErrCheck, then SetJoken to write the controls back into m_Joken, then WriteUnyo_Kyoyu,
''' and returns DialogResult.OK. Cancel or Escape closes without calling SetJoken, so m_Joken keeps
''' the values it had when the dialog opened. The output folder is stored in the program ini file
''' rather than in m_Joken. Its section name is this form's name with "002" replaced by "001".
''' </summary>
Public Class FRM_DL41_002
    ''' <summary>
    ''' Holds the designer height of grpJoken1, captured before the first collapse. DispJoken1 uses
    ''' it as the expanded height and to work out how far the controls below must shift.
    ''' </summary>
    Dim m_Height_Joken1 As Integer
    ''' <summary>
    ''' Starts False, so the constructor's call to DispJoken1 collapses the group when the form
    ''' opens.
    ''' </summary>
    Dim m_IsDispJoken1 As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErr As String = ""

        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' Exit Sub inside Try still runs Finally, so a failed InitControl shows its message
            ' and sets the result to Abort.
            If InitControl(strErr) < 0 Then Exit Sub

            '共有設定の表示高さ
            m_Height_Joken1 = grpJoken1.Height
            ' DispJoken1 assumes the layout is in the opposite state. This first call works
            ' because the designer layout is expanded: with a 120-pixel group, the form and the
            ' controls below move up by 100.
            DispJoken1(m_IsDispJoken1)

            '初期フォーカスセット
            Me.ActiveControl = txtDenYmdFr

        Catch ex As Exception
            ' Frame 0 is the current method, so the message ends with this form's type name and
            ' the constructor's name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort tells the caller that the dialog could not be initialised.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '**********************************************
    '
    '**********************************************
    Private Sub FRM_DL41_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While the active control's dropdown is open, Escape and F5 are left for the dropdown
        ' instead of closing or confirming the dialog.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then
            Exit Sub
        End If

        'キー操作処理

        Select Case e.KeyCode
            ' Escape behaves exactly like the Cancel button. Handled stops the key from going any
            ' further.
            Case Keys.Escape
                'キーイベント(Escape)抑制
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
                Exit Sub
            Case Keys.F5
                'キーイベント(F5)抑制
                e.Handled = True
                ' F5 runs the same path as the OK button, including validation.
                Call btnOk_Click(Nothing, Nothing)
        End Select

    End Sub


    ''' <summary>
    ''' 確定ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strErr As String = ""
        Try
            ' The log entry is written before validation, so it is recorded even when the check
            ' fails.
            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' For a bad date range, ErrCheck shows its own message and leaves strErr empty, so
            ' Finally shows nothing more and the dialog stays open for correction.
            If ErrCheck(strErr) < 0 Then Exit Sub

            ' m_Joken is updated before WriteUnyo_Kyoyu runs, so that call sees the new values.
            If SetJoken(strErr) < 0 Then Exit Sub

            Call WriteUnyo_Kyoyu()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Nothing is written back, so any edits in the controls are discarded.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>戻り値 0:正常 その他:エラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' RC starts as failure, so an early return or an exception both report an error.
        Dim RC As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The free-text boxes are trimmed in place, so the user sees the stored values. Date
            ' and code boxes are not trimmed here; SetJoken trims them when saving.
            txtTokskNm.Text = Trim(txtTokskNm.Text)
            txtNonyuNm.Text = Trim(txtNonyuNm.Text)
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '見積日付
            If (Trim(txtDenYmdFr.Text)) <> "" _
                And (Trim(txtDenYmdTo.Text)) <> "" _
                Then

                ' This is a string comparison. It follows date order only while both entries use
                ' the same fixed-width, year-first layout. A check runs only when both ends are
                ' filled; an open-ended range passes.
                If (txtDenYmdFr.Text > txtDenYmdTo.Text) Then
                    ' Focus moves to the end date so the user can correct it after closing the
                    ' message.
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("見積日の範囲指定が不正です", "海外文書(見積)", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return RC
                End If

            End If

            ' Success is set only after every check has passed.
            RC = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return RC
    End Function

    '==============================================================================
    ' 機能：コントロール初期化
    ' 引数：PO_ErrMsg             エラーメッセージ
    ' 戻値：0           ：正常
    '       0以外       ：異常
    '==============================================================================
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim RC As Integer = -255
        Try
            With m_Joken

                chkUseSignGazo.Checked = .UseSignGazo

                ' Any value other than Zero selects the Nasi radio, so an unexpected stored value
                ' is saved back as Nasi.
                Select Case .SurInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        Me.radSurDecInjiZero.Checked = True
                    Case Else
                        Me.radSurDecInjiNasi.Checked = True
                End Select

                Select Case .JurInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        Me.radJurDecInjiZero.Checked = True
                    Case Else
                        Me.radJurDecInjiNasi.Checked = True
                End Select

                Select Case .TankaInjiDecZero
                    Case enmInjiDecimalZero.Zero
                        Me.radTankaDecInjiZero.Checked = True
                    Case Else
                        Me.radTankaDecInjiNasi.Checked = True
                End Select

                Me.chkInjiHinCd.Checked = .InjiHinCd

                Me.chkInjiHinNm2.Checked = .InjiHinNm2
                ' The checkbox caption comes from gstrKIKAKU_TITLE rather than the designer text.
                Me.chkInjiHinNm2.Text = gstrKIKAKU_TITLE

                Me.txtDenYmdFr.Text = .MitYmdFr

                Me.txtDenYmdTo.Text = .MitYmdTo

                Me.txtTokskNm.Text = .TokskNm_Like

                Me.txtBukaCd.Text = .BukaCd
                ' CdCheck is called on each code box right after its text is restored from
                ' m_Joken.
                txtBukaCd.CdCheck()

                Me.txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()

                Me.txtTekiyo.Text = .Tekiyou_Like

                Me.txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()

                Me.txtHinNm.Text = .HinNm_Like
                Me.txtKenmei.Text = .Kenmei_Like
                Me.txtBikou.Text = .Bikou_Like

                ' Any value other than MarkOn or MarkOff selects the All radio.
                Select Case .Mark
                    Case enmMark.MarkOn
                        Me.radMarkOn.Checked = True
                    Case enmMark.MarkOff
                        Me.radoMarkOff.Checked = True
                    Case Else
                        Me.radMarkAll.Checked = True
                End Select

                Me.txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                Me.chkSortTokskCd.Checked = .SortTokskCd

                Dim strValue As String = ""
                ' Replace changes every "002" in the form name, so "FRM_DL41_002" reads the
                ' "FRM_DL41_001" section. This dialog therefore shares the last output folder with
                ' that section.
                Call Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", strValue)
                txtOutDir.Text = strValue
            End With

            RC = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return RC
    End Function

    ''' <summary>
    ''' 条件のセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>戻り値 0:正常 その他:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        Dim RC As Integer = -255
        Try
            With m_Joken

                .UseSignGazo = chkUseSignGazo.Checked

                ' Each radio pair is mapped back to the enum, the reverse of InitControl. An
                ' unchecked Zero radio always yields Nasi.
                If Me.radSurDecInjiZero.Checked Then
                    .SurInjiDecZero = enmInjiDecimalZero.Zero
                Else
                    .SurInjiDecZero = enmInjiDecimalZero.Nasi
                End If

                If Me.radJurDecInjiZero.Checked Then
                    .JurInjiDecZero = enmInjiDecimalZero.Zero
                Else
                    .JurInjiDecZero = enmInjiDecimalZero.Nasi
                End If

                If Me.radTankaDecInjiZero.Checked Then
                    .TankaInjiDecZero = enmInjiDecimalZero.Zero
                Else
                    .TankaInjiDecZero = enmInjiDecimalZero.Nasi
                End If

                .InjiHinCd = chkInjiHinCd.Checked

                .InjiHinNm2 = Me.chkInjiHinNm2.Checked

                ' Values are trimmed on save, so stored conditions never carry leading or trailing
                ' spaces.
                .MitYmdFr = Me.txtDenYmdFr.Text.Trim

                .MitYmdTo = Me.txtDenYmdTo.Text.Trim

                .TokskNm_Like = Me.txtTokskNm.Text.Trim
                .BukaCd = Me.txtBukaCd.Text.Trim
                .TanCd = Me.txtTantoCd.Text.Trim
                .Tekiyou_Like = Me.txtTekiyo.Text.Trim
                .HinCd = Me.txtHinCd.Text.Trim
                .HinNm_Like = Me.txtHinNm.Text.Trim
                .Kenmei_Like = Me.txtKenmei.Text.Trim
                .Bikou_Like = Me.txtBikou.Text.Trim

                ' Only two radios are tested; when neither is checked the mark filter falls back
                ' to All.
                If Me.radMarkOn.Checked Then
                    .Mark = enmMark.MarkOn
                ElseIf Me.radoMarkOff.Checked Then
                    .Mark = enmMark.MarkOff
                Else
                    .Mark = enmMark.All
                End If

                .Inpman = txtInpman.Text.Trim

                .SortTokskCd = Me.chkSortTokskCd.Checked

                ' The folder is written to the ini file only here, so it is saved only when OK
                ' passes validation.
                Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", txtOutDir.Text.Trim)

            End With

            RC = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
        Return RC
    End Function

    ''' <summary>
    ''' 見積日付範囲設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated
        ' The inner With makes .Text refer to txtDenYmdTo. An end date that sorts before the start
        ' date is replaced by the start date. An empty end date sorts lower too, so leaving the
        ' start box copies its value into an empty end box.
        With txtDenYmdFr
            With txtDenYmdTo
                If Trim(.Text) < Trim(txtDenYmdFr.Text) Then
                    .Text = txtDenYmdFr.Text
                End If
            End With
        End With
    End Sub

    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' Each click flips the stored state, so the layout moves alternately by +p and -p.
        DispJoken1(Not m_IsDispJoken1)
    End Sub

    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        ' p is the expanded height minus the 20-pixel collapsed height; a 120-pixel group gives p
        ' = 100. The form and everything below the group move by p.
        Dim p As Integer = m_Height_Joken1 - 20

        If PI_IsDisp Then
            grpJoken1.Height = m_Height_Joken1

            Me.btnKyouyu.Text = "非表示"

            Me.Height = Me.Height + p
            Me.grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y + p)
            Me.grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y + p)
            Me.Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y + p)

            ' The flag is updated last, so it matches the layout that was just applied.
            m_IsDispJoken1 = True
        Else
            grpJoken1.Height = 20

            Me.btnKyouyu.Text = "表示"

            Me.Height = Me.Height - p
            Me.grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y - p)
            Me.grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y - p)
            Me.Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y - p)

            m_IsDispJoken1 = False
        End If

    End Sub


    ''' <summary>
    ''' 出力先フォルダー取得
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click

        Dim dirNm As String = txtOutDir.Text

        Using fileDialog As FolderBrowserDialog = New FolderBrowserDialog()

            ' An empty folder box starts the browser at gstrMyTmpDirNm instead.
            If dirNm = "" Then
                dirNm = gstrMyTmpDirNm
            End If

            fileDialog.Description = "海外文書(見積)の保存先を指定してください"
            fileDialog.SelectedPath = dirNm

            ' On Cancel the text box keeps its value. A chosen folder is persisted only later,
            ' when SetJoken runs.
            If fileDialog.ShowDialog() = DialogResult.OK Then
                'フォルダパスの取得
                dirNm = fileDialog.SelectedPath.Trim
                txtOutDir.Text = dirNm
            End If
        End Using

    End Sub

End Class
