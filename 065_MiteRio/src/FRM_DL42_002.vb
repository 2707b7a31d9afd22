''' <summary>
''' A modal settings form that edits the shared condition record MDL_DL42_Main.m_Joken and the saved
''' output folder. The constructor calls InitControl to copy m_Joken and the ini value into the
''' controls. OK then runs ErrCheck, SetJoken (which writes the values back) and
''' MDL_DL42_001.WriteUnyo_Kyoyu, in that order, before closing; Cancel closes without writing
''' anything. The grpJoken1 block folds and unfolds through DispJoken1, which moves the groups below
''' it and resizes the form, using m_Height_Joken1 and m_IsDispJoken1 as shared layout state.
''' </summary>
Public Class FRM_DL42_002
    ''' <summary>
    ''' Full designer height of grpJoken1. It is captured once in New before the first collapse, and
    ''' DispJoken1 derives its shift distance from it.
    ''' </summary>
    Dim m_Height_Joken1 As Integer

    '%INIT　初期処理 --------------------------------
    Private m_IsDispJoken1 As Boolean = False


    ''' <summary>
    ''' Order matters here. The controls are filled first, then the height is read while grpJoken1
    ''' still has its designer size, and only then is the block collapsed. Reading the height after
    ''' DispJoken1(False) would store 20 and break every later toggle.
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        Me.InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""

        Try
            'F5でOK押下処理に飛ばす為の設定
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '変数の初期化　＆　画面の初期表示
            If Me.InitControl(strMsg) < 0 Then Exit Try

            '移送用Panelの高さを記憶
            Me.m_Height_Joken1 = Me.grpJoken1.Height
            '移送用Panelの非表示
            Me.DispJoken1(Me.m_IsDispJoken1)

            Me.ActiveControl = Me.txtDenYmdFr

        Catch ex As Exception
            ' A StackTrace built inside the Catch has frame 0 in this method, so the message names
            ' this class and method.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' This shows both exceptions and InitControl failures, because InitControl fills
            ' strMsg whenever it returns a negative value.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The result is marked Abort so the failed setup is not reported as OK or Cancel.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_DL42_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a custom control's dropdown is open, Escape and F5 are left to that control
        ' instead of closing or saving the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Return
        If Not Me.Enabled Then Return

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The click handlers ignore their arguments, so passing Nothing is enough.
                Me.btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Me.btnOk_Click(Nothing, Nothing)
        End Select
    End Sub


    ''' <summary>
    ''' Each step runs only if the one before it succeeded. On any failure the form stays open with
    ''' m_Joken partly or fully unchanged.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""

        Try
            ' The log entry is written before validation, so rejected attempts are logged too.
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            'チェック処理
            If Me.ErrCheck(strMsg) < 0 Then Exit Try
            ' SetJoken reaches m_Joken only after ErrCheck passes. ErrCheck shows its own message
            ' and leaves strMsg empty, so Finally adds no second box.
            If Me.SetJoken(strMsg) < 0 Then Exit Try

            ' The shared data is written after m_Joken holds the new values.
            MDL_DL42_001.WriteUnyo_Kyoyu()
            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

            ' Finally still runs after Return, but strMsg is empty on this path.
            Return

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes without touching m_Joken or the ini file, so all edits made on the form are
    ''' discarded.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    '%ErrCheck データの変更は行わず、エラーのチェックのみ行う
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' -255 means failure and stays unless every check passes. A failed check and an exception
        ' both return it; only an exception fills PO_ErrMsg.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Free-text boxes are trimmed in place, so the user sees the same values that SetJoken
            ' will store. Code boxes are not trimmed here.
            Me.txtTokskNm.Text = Trim(Me.txtTokskNm.Text)
            Me.txtNonyuNm.Text = Trim(Me.txtNonyuNm.Text)
            Me.txtTokskTno.Text = Trim(Me.txtTokskTno.Text)
            Me.txtTekiyo.Text = Trim(Me.txtTekiyo.Text)
            Me.txtHinNm.Text = Trim(Me.txtHinNm.Text)
            Me.txtKenmei.Text = Trim(Me.txtKenmei.Text)
            Me.txtBikou.Text = Trim(Me.txtBikou.Text)

            ' This is a string comparison, so it matches date order only when both texts share one
            ' fixed-width, year-first format. The check is skipped when either side is blank.
            If (Trim(Me.txtDenYmdFr.Text) <> "" And Trim(Me.txtDenYmdTo.Text) <> "" AndAlso Me.txtDenYmdFr.Text > Me.txtDenYmdTo.Text) Then
                '受注日の範囲指定が不正です
                Me.ActiveControl = Me.txtDenYmdTo
                MessageBox.Show("受注日の範囲指定が不正です", "海外文書(受注)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Leaves intRtn at -255 with PO_ErrMsg empty, with focus already on the To box.
                Exit Try
            End If

            intRtn = 0

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn
    End Function


    '%InitControl 画面を初期表示する
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Reads m_Joken into the controls and never changes it, so Cancel leaves the stored
        ' conditions as they were.
        Dim intRtn As Integer = -255

        Try
            With MDL_DL42_Main.m_Joken

                'サイン画像
                Me.chkUseSignGazo.Checked = .UseSignGazo

                '数量
                Select Case .SurInjiDecZero
                    ' Any value other than Zero, including an unset one, selects the "Nasi"
                    ' button. The same rule applies to weight and unit price below.
                    Case MDL_DL42_001.enmInjiDecimalZero.Zero
                        Me.radSurDecInjiZero.Checked = True
                    Case Else
                        Me.radSurDecInjiNasi.Checked = True
                End Select

                '重量
                Select Case .JurInjiDecZero
                    Case MDL_DL42_001.enmInjiDecimalZero.Zero
                        Me.radJurDecInjiZero.Checked = True
                    Case Else
                        Me.radJurDecInjiNasi.Checked = True
                End Select

                '単価
                Select Case .TankaInjiDecZero
                    Case MDL_DL42_001.enmInjiDecimalZero.Zero
                        Me.radTankaDecInjiZero.Checked = True
                    Case Else
                        Me.radTankaDecInjiNasi.Checked = True
                End Select

                Me.chkInjiHinCd.Checked = .InjiHinCd
                Me.chkInjiHinNm2.Checked = .InjiHinNm2
                ' The check box caption is replaced at run time by FK01.gstrKIKAKU_TITLE.
                Me.chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                Me.txtDenYmdFr.Text = .JyuYmdFr
                Me.txtDenYmdTo.Text = .JyuYmdTo
                Me.txtTokskNm.Text = .TokskNm_Like

                Me.txtNonyuCd.Text = .NounyuCd
                ' CdCheck runs on each code box right after its text is loaded. The _Like name
                ' boxes get no such call.
                Me.txtNonyuCd.CdCheck()
                Me.txtNonyuNm.Text = .NounyuNm_Like
                Me.txtBukaCd.Text = .BukaCd
                Me.txtBukaCd.CdCheck()
                Me.txtTantoCd.Text = .TanCd
                Me.txtTantoCd.CdCheck()
                Me.txtTekiyo.Text = .Tekiyou_Like
                Me.txtTokskTno.Text = .TokskTno_Like
                Me.txtHinCd.Text = .HinCd
                Me.txtHinCd.CdCheck()
                Me.txtHinNm.Text = .HinNm_Like
                Me.txtKenmei.Text = .Kenmei_Like
                Me.txtBikou.Text = .Bikou_Like

                ' Any Mark value other than MarkOn or MarkOff shows the "all" button.
                Select Case .Mark
                    Case MDL_DL42_001.enmMark.MarkOn
                        Me.radMarkOn.Checked = True
                    Case MDL_DL42_001.enmMark.MarkOff
                        Me.radoMarkOff.Checked = True
                    Case Else
                        Me.radMarkAll.Checked = True
                End Select
                Me.txtInpman.Text = .Inpman
                Me.txtInpman.CdCheck()

                Me.chkSortTokskCd.Checked = .SortTokskCd


                '固定条件
                '出力先ﾌｫﾙﾀﾞ
                Dim strDir As String = ""
                ' The section name is this form's name with "002" turned into "001". SetJoken
                ' writes "ZenkaiDir" back to the same section and key.
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", strDir)
                Me.txtOutDir.Text = strDir



                ' Set inside the With block, so any exception above leaves -255.
                intRtn = 0
            End With

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn
    End Function

    '%SetJoken 条件設定値をフィールドにセットする
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' Always True; it serves only as the value the radio buttons are compared with.
        Dim blnRtn As Boolean = True
        Dim intRtn As Integer = -255

        Try
            With MDL_DL42_Main.m_Joken

                'サイン画像
                .UseSignGazo = Me.chkUseSignGazo.Checked

                ' 0の扱い
                If Me.radSurDecInjiZero.Checked = blnRtn Then
                    ' Any state other than the Zero button being checked stores Nasi, so an
                    ' unrecognised stored value becomes Nasi after one save.
                    .SurInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Zero
                Else
                    .SurInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Nasi
                End If
                If Me.radJurDecInjiZero.Checked = blnRtn Then
                    .JurInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Zero
                Else
                    .JurInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Nasi
                End If
                If Me.radTankaDecInjiZero.Checked = blnRtn Then
                    .TankaInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Zero
                Else
                    .TankaInjiDecZero = MDL_DL42_001.enmInjiDecimalZero.Nasi
                End If


                .InjiHinCd = Me.chkInjiHinCd.Checked
                .InjiHinNm2 = Me.chkInjiHinNm2.Checked

                ' Texts are stored trimmed and unparsed. The date range was only checked by string
                ' order in ErrCheck.
                .JyuYmdFr = Me.txtDenYmdFr.Text.Trim
                .JyuYmdTo = Me.txtDenYmdTo.Text.Trim
                .TokskNm_Like = Me.txtTokskNm.Text.Trim

                .NounyuCd = Me.txtNonyuCd.Text.Trim
                .NounyuNm_Like = Me.txtNonyuNm.Text.Trim
                .BukaCd = Me.txtBukaCd.Text.Trim
                .TanCd = Me.txtTantoCd.Text.Trim
                .Tekiyou_Like = Me.txtTekiyo.Text.Trim
                .TokskTno_Like = Me.txtTokskTno.Text.Trim
                .HinCd = Me.txtHinCd.Text.Trim
                .HinNm_Like = Me.txtHinNm.Text.Trim
                .Kenmei_Like = Me.txtKenmei.Text.Trim
                .Bikou_Like = Me.txtBikou.Text.Trim

                'マーク
                If Me.radMarkOn.Checked = True Then
                    .Mark = MDL_DL42_001.enmMark.MarkOn
                ElseIf Me.radoMarkOff.Checked = True Then
                    .Mark = MDL_DL42_001.enmMark.MarkOff
                Else
                    .Mark = MDL_DL42_001.enmMark.All
                End If
                .Inpman = Me.txtInpman.Text.Trim

                .SortTokskCd = Me.chkSortTokskCd.Checked

                '固定条件
                '出力先ﾌｫﾙﾀﾞ
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", Me.txtOutDir.Text.Trim)


                intRtn = 0
            End With

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        Return intRtn
    End Function


    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated
        With Me

            ' String comparison again. An empty To is lower than any non-empty From, so leaving
            ' From fills a blank To with the From value.
            If Trim(.txtDenYmdTo.Text) < Trim(.txtDenYmdFr.Text) Then
                .txtDenYmdTo.Text = .txtDenYmdFr.Text
            End If

        End With
    End Sub

    ''' <summary>
    ''' Each click flips the fold state, and DispJoken1 records the new state.
    ''' </summary>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        Me.DispJoken1(Not Me.m_IsDispJoken1)
    End Sub

    Private Sub DispJoken1(PI_IsDisp As Boolean)

        ' Shift distance for the groups below. For example, a stored height of 120 gives 100:
        ' unfolding sets the height to 120, grows the form by 100 and moves grpJoken2, grpJoken3
        ' and Panel1 down by 100, and folding reverses each step.
        Dim intUwaPanelHei As Integer = Me.m_Height_Joken1 - 20 '20はgrpJoken1とPanelKyoyuの差

        ' The moves are relative. Calling this twice with the same value shifts everything twice,
        ' which is why callers pass a value based on m_IsDispJoken1 and the designer layout must
        ' start unfolded.
        If PI_IsDisp = True Then
            'ワクを表示する
            Me.grpJoken1.Height = Me.m_Height_Joken1
            Me.btnKyouyu.Text = "非表示"

            'FRM本体の高さを変更する
            Me.Height = Me.Height + (intUwaPanelHei)

            '各処理グループの位置を変更する
            Me.grpJoken2.Location = _
                New System.Drawing.Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y + intUwaPanelHei)
            Me.grpJoken3.Location = _
                New System.Drawing.Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y + intUwaPanelHei)
            Me.Panel1.Location = _
                New System.Drawing.Point(Me.Panel1.Location.X, Me.Panel1.Location.Y + intUwaPanelHei)

            Me.m_IsDispJoken1 = True
        Else
            'ワクを非表示にする
            Me.grpJoken1.Height = 20
            Me.btnKyouyu.Text = "表示"

            'FRM本体の高さを変更する
            Me.Height = Me.Height - (intUwaPanelHei)

            '各処理グループの位置を変更する
            Me.grpJoken2.Location = _
                New System.Drawing.Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y - intUwaPanelHei)
            Me.grpJoken3.Location = _
                New System.Drawing.Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y - intUwaPanelHei)
            Me.Panel1.Location = _
                New System.Drawing.Point(Me.Panel1.Location.X, Me.Panel1.Location.Y - intUwaPanelHei)

            Me.m_IsDispJoken1 = False
        End If


    End Sub


    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click

        Dim strDefPath As String = Me.txtOutDir.Text

        '参照ダイアログの起動
        Using cdlg As New System.Windows.Forms.FolderBrowserDialog()

            ' An empty box starts the dialog at FK01.gstrMyTmpDirNm.
            If strDefPath = "" Then
                strDefPath = FK01.gstrMyTmpDirNm
            End If

            cdlg.Description = "海外文書(受注)の保存先を指定してください"
            cdlg.SelectedPath = strDefPath


            ' The box changes only on OK. The path is saved to the ini file later, by SetJoken.
            If cdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then

                strDefPath = cdlg.SelectedPath.Trim
                Me.txtOutDir.Text = strDefPath
            End If
        End Using

    End Sub
End Class
