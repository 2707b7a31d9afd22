''' <summary>
''' Dialog for editing the output conditions held in the shared MDL_DL43_Main.m_Joken. The
''' constructor copies those conditions into the controls through InitControl, records the full
''' height of the shared-settings group box and then collapses it. Pressing OK (or F5) first
''' normalizes the order-number and date fields through their Validated handlers. It then copies
''' every control back into m_Joken through SetJoken, writes the shared part to the INI through
''' MDL_DL43_001.WriteUnyo_Kyoyu, and closes with DialogResult.OK. Cancel (or Esc) closes without
''' touching m_Joken or the INI. The output folder is kept apart from m_Joken, under the key
''' ZenkaiDir in an INI section named after the 001 form.
''' </summary>
Public Class FRM_DL43_002

    ''' <summary>
    ''' Full designer height of grpJoken1, captured in the constructor before the first collapse.
    ''' DispJoken1 restores the box to this value and derives from it how far the controls below
    ''' must shift.
    ''' </summary>
    Private m_Height_Joken1 As Integer      '共有設定のGroupBoxの高さ
    ''' <summary>
    ''' Starts False, and the constructor calls DispJoken1 with it, so the dialog always opens with
    ''' the shared settings collapsed. btnKyouyu flips it on each press.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False   '共有設定のGroupBoxが表示されているかどうか

    '-------------------------------------------------------------------------------
    '   コンストラクタ
    '-------------------------------------------------------------------------------
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Stays empty on success. The Finally block shows a message only when a step has put text
        ' into it.
        Dim strErrMsg As String = ""

        Try
            'コントロールの初期化
            SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' Exit Sub inside the Try still runs Finally, so a failed InitControl shows its
            ' message and sets Abort. The height recording and the collapse below are skipped in
            ' that case, and the height must be recorded before DispJoken1 shrinks the box.
            If (InitControl(strErrMsg) < 0) Then Exit Sub

            '共有設定のGroupBoxの高さを記録する
            m_Height_Joken1 = Me.grpJoken1.Height
            '共有設定のGroupBoxを非表示にする
            DispJoken1(m_IsDispJoken1)

            'カーソル位置
            Me.ActiveControl = Me.txtDenYmdFr

        Catch exc As Exception
            ' Frame 0 is the method now running, so the message ends with this class and method
            ' name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = exc.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the dialog result as Abort, so code that inspects it can tell that
                ' construction failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '   説明       : ファンクションキー押下イベント
    '   引数       : Sender - イベント発生源
    '              : e - イベント引数
    '
    '   戻り値     : 無し
    '-------------------------------------------------------------------------------
    Private Sub FRM_DL43_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'ドロップダウンが表示されていたらキーによる操作はしない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        'このフォームがオープンされているかどうか
        If Me.Enabled = False Then Exit Sub

        ' Reached only when no custom drop-down is open and the form is enabled. Handled = True
        ' keeps Esc and F5 from being processed further once they are mapped to the cancel and OK
        ' handlers.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                '取消
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                'OK
                btnOk_Click(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Saves the edited conditions. It logs the action, normalizes the input, stores it, writes the
    ''' INI and closes; any exception is shown in a message and the form stays open.
    ''' </summary>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        Try
            '操作ログ
            FK01_WriteOpeLog("設定", "詳細設定の保存")

            '入力チェック
            txtJyuNoFr_Validated(Nothing, Nothing)
            ' The Validated handlers are called directly so padding and range adjustment apply
            ' even when focus never left those fields. txtJyuNoFr runs first and may raise
            ' txtJyuNoTo before txtJyuNoTo is itself padded.
            txtJyuNoTo_Validated(Nothing, Nothing)
            ' Only the start date has a handler. It raises the end date when the end date is
            ' earlier, so SetJoken never stores a reversed date range from this path.
            txtDenYmdFr_Validated(Nothing, Nothing)

            ' On failure the Exit Sub still runs Finally, which shows PO_ErrMsg. DialogResult is
            ' not set and the dialog stays open.
            If (SetJoken(strErrMsg) < 0) Then Exit Sub

            'INI書き出し(共有部分)
            MDL_DL43_001.WriteUnyo_Kyoyu()

            'OKボタン押下
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ' DialogResult is set to OK before Close, so the caller sees OK and not the default
            ' result.
            Me.Close()

        Catch exc As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = exc.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Closes without writing back, so m_Joken and the INI keep their previous values. Esc reaches
    ''' this handler with Nothing arguments, which it ignores.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click

        'キャンセル
        Me.Close()

    End Sub

    '-------------------------------------------------------------------------------
    '   機能     : 入力項目チェック
    '   概要     : 入力項目に間違いが無いか確認する
    '
    '   返り値   : 0 - 正常終了
    '            : 上記以外 - 異常終了
    '-------------------------------------------------------------------------------
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255                '関数戻り値
        Try
            PO_ErrMsg = ""

            'トリム
            Me.txtTokskNm.Text = Trim(Me.txtTokskNm.Text)                       '得意先名
            Me.txtNonyuNm.Text = Trim(Me.txtNonyuNm.Text)                       '納入先名
            Me.txtTokskTno.Text = Trim(Me.txtTokskTno.Text)                     '先方注文No
            Me.txtTekiyo.Text = Trim(Me.txtTekiyo.Text)                         '摘要文
            Me.txtHinNm.Text = Trim(Me.txtHinNm.Text)                           '商品名
            Me.txtKenmei.Text = Trim(Me.txtKenmei.Text)                         '件名
            Me.txtBikou.Text = Trim(Me.txtBikou.Text)                           '備考

            '売上日
            If Trim(Me.txtDenYmdFr.Text) <> "" And Trim(Me.txtDenYmdTo.Text) <> "" Then
                If Me.txtDenYmdFr.Text > Me.txtDenYmdTo.Text Then
                    Me.ActiveControl = Me.txtDenYmdTo
                    MessageBox.Show("売上日の範囲指定が不正です", "海外文書(売上)", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return intRtn
                End If
            End If

            intRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    '   概要       : 初期化処理
    '   引数       : PO_ErrMsg - エラーメッセージ
    '
    '   戻り値     : 0 - 正常終了
    '              : 上記以外 - 異常終了
    '-------------------------------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so that any exception leaves a failure code. Only a run that reaches the
        ' end sets it to 0.
        Dim intRtn As Integer = -255 '関数戻り値
        Try

            ' m_Joken is module-level state that SetJoken writes back field by field. Any field
            ' added here needs the matching assignment there, or edits to it are lost.
            With MDL_DL43_Main.m_Joken
                '----------------------------
                '共有設定
                '----------------------------
                'サイン画像
                Me.chkUseSignGazo.Checked = .UseSignGazo

                '小数点以下の印字
                Select Case .SurInjiDecZero
                    ' Only the Zero enum value selects the Zero radio button; every other value,
                    ' including Nasi, selects the Nasi button. The same rule applies to the three
                    ' decimal-printing settings.
                    Case MDL_DL43_001.enmInjiDecimalZero.Zero
                        Me.radSurDecInjiZero.Checked = True
                    Case Else
                        Me.radSurDecInjiNasi.Checked = True
                End Select
                Select Case .JurInjiDecZero
                    Case MDL_DL43_001.enmInjiDecimalZero.Zero
                        Me.radJurDecInjiZero.Checked = True
                    Case Else
                        Me.radJurDecInjiNasi.Checked = True
                End Select
                Select Case .TankaInjiDecZero
                    Case MDL_DL43_001.enmInjiDecimalZero.Zero
                        Me.radTankaDecInjiZero.Checked = True
                    Case Else
                        Me.radTankaDecInjiNasi.Checked = True
                End Select

                '印字する
                Me.chkInjiHinCd.Checked = .InjiHinCd
                Me.chkInjiHinNm2.Checked = .InjiHinNm2
                ' The caption comes from the global gstrKIKAKU_TITLE, not from the designer.
                Me.chkInjiHinNm2.Text = gstrKIKAKU_TITLE

                '----------------------------
                '都度指定
                '----------------------------
                Me.txtJyuNoFr.Text = .JyuNoFr

                Me.txtJyuNoTo.Text = .JyuNoTo

                Me.txtDenYmdFr.Text = .DenYmdFr
                Me.txtDenYmdTo.Text = .DenYmdTo

                Me.txtTokskNm.Text = .TokskNm_Like
                Me.txtNonyuCd.Text = .NounyuCd
                Me.txtNonyuCd.CdCheck()
                Me.txtNonyuNm.Text = .NounyuNm_Like

                '部課コード
                Me.txtBukaCd.Text = .BukaCd
                Me.txtBukaCd.CdCheck()
                '担当者コード
                Me.txtTantoCd.Text = .TanCd
                Me.txtTantoCd.CdCheck()

                Me.txtTekiyo.Text = .Tekiyou_Like
                Me.txtTokskTno.Text = .TokskTno_Like
                Me.txtHinCd.Text = .HinCd
                Me.txtHinCd.CdCheck()
                Me.txtHinNm.Text = .HinNm_Like
                Me.txtKenmei.Text = .Kenmei_Like
                Me.txtBikou.Text = .Bikou_Like

                'マーク
                Select Case .Mark
                    ' MarkOn and MarkOff select their own radio buttons; any other value falls
                    ' through to the All button, matching the else branch in SetJoken.
                    Case MDL_DL43_001.enmMark.MarkOn
                        Me.radMarkOn.Checked = True
                    Case MDL_DL43_001.enmMark.MarkOff
                        Me.radoMarkOff.Checked = True
                    Case Else
                        Me.radMarkAll.Checked = True
                End Select

                Me.txtInpman.Text = .Inpman
                Me.txtInpman.CdCheck()

                '得意先コード順
                Me.chkSortTokskCd.Checked = .SortTokskCd
            End With

            '-------------------------------
            '固定条件
            '-------------------------------
            '出力先ディレクトリ
            Dim sOutDir As String = ""
            ' The section name is the form name with "002" replaced by "001", so FRM_DL43_002
            ' reads the section FRM_DL43_001. This dialog therefore shares ZenkaiDir with that
            ' form, and SetJoken writes to the same section.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", sOutDir)
            Me.txtOutDir.Text = sOutDir

            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn

    End Function

    '-------------------------------------------------------------------------------
    '   概要       : 条件の設定
    '   引数       : PO_ErrMsg - エラーメッセージ
    '
    '   戻り値     : 0 - 正常終了
    '              : 上記以外 - 異常終了
    '-------------------------------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' bl is always True, so each "bl = radio.Checked" test below is simply a test of whether
        ' that radio button is checked.
        Dim intRtn As Integer = -255 '関数戻り値
        Dim bl As Boolean = True

        Try
            With MDL_DL43_Main.m_Joken
                '----------------------------
                '共有設定
                '----------------------------
                'サイン画像
                .UseSignGazo = Me.chkUseSignGazo.Checked

                '小数点以下の印字
                If bl = Me.radSurDecInjiZero.Checked Then
                    ' Mirrors InitControl: a checked Zero button stores Zero, and anything else
                    ' stores Nasi.
                    .SurInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Zero
                Else
                    .SurInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Nasi
                End If
                If bl = Me.radJurDecInjiZero.Checked Then
                    .JurInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Zero
                Else
                    .JurInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Nasi
                End If
                If bl = Me.radTankaDecInjiZero.Checked Then
                    .TankaInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Zero
                Else
                    .TankaInjiDecZero = MDL_DL43_001.enmInjiDecimalZero.Nasi
                End If

                '印字する
                .InjiHinCd = Me.chkInjiHinCd.Checked
                .InjiHinNm2 = Me.chkInjiHinNm2.Checked

                '----------------------------
                '都度指定
                '----------------------------
                .JyuNoFr = Me.txtJyuNoFr.Text
                ' The order numbers are stored without trimming, so they keep the width-9
                ' right-aligned padding added by the Validated handlers. All the text fields below
                ' are trimmed before storing.
                .JyuNoTo = Me.txtJyuNoTo.Text

                .DenYmdFr = Me.txtDenYmdFr.Text.Trim
                .DenYmdTo = Me.txtDenYmdTo.Text.Trim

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
                If bl = Me.radMarkOn.Checked Then
                    ' Checked in the order On, Off, then All, so All is stored whenever neither of
                    ' the first two buttons is checked.
                    .Mark = MDL_DL43_001.enmMark.MarkOn
                ElseIf bl = Me.radoMarkOff.Checked Then
                    .Mark = MDL_DL43_001.enmMark.MarkOff
                Else
                    .Mark = MDL_DL43_001.enmMark.All
                End If

                .Inpman = Me.txtInpman.Text.Trim

                '得意先コード順
                .SortTokskCd = Me.chkSortTokskCd.Checked
            End With

            '-------------------------------
            '固定条件
            '-------------------------------
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiDir", Me.txtOutDir.Text.Trim)

            ' Reached only after the INI write above has returned without an exception.
            intRtn = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return intRtn

    End Function

#Region " 入力チェック関連 "

    Private Sub txtJyuNoFr_Validated(sender As Object, e As System.EventArgs) Handles txtJyuNoFr.Validated
        Me.txtJyuNoFr.Text = Trim(Me.txtJyuNoFr.Text)
        ' The format "{0, 9}" right-aligns the text in 9 characters. For example "123" becomes six
        ' spaces followed by "123", and an empty field becomes nine spaces. Text longer than 9
        ' characters is left unchanged.
        Me.txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNoFr.Text)

        ' This is a string comparison. With both sides padded to 9, digit strings compare in
        ' numeric order: "        5" is less than "       12" because a space sorts before "1", so
        ' the end number would be raised to the start number.
        If Me.txtJyuNoTo.Text < Me.txtJyuNoFr.Text Then
            Me.txtJyuNoTo.Text = Me.txtJyuNoFr.Text
        End If
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As System.EventArgs) Handles txtJyuNoTo.Validated
        Me.txtJyuNoTo.Text = Trim(Me.txtJyuNoTo.Text)
        Me.txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNoTo.Text)
    End Sub

    ''' <summary>
    ''' Keeps the date range from being reversed by copying the start date into the end date when
    ''' the end date is earlier.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As System.EventArgs) Handles txtDenYmdFr.Validated
        Dim objHizukeFr As Ctl_GcColorDate = Me.txtDenYmdFr
        Dim objHizukeTo As Ctl_GcColorDate = Me.txtDenYmdTo

        ' Both sides are compared as trimmed strings. An empty end date trims to "", which is less
        ' than any non-empty start date, so the end date is filled with the start date.
        If Trim(objHizukeTo.Text) < Trim(objHizukeFr.Text) Then
            objHizukeTo.Text = objHizukeFr.Text
        End If
    End Sub

#End Region

    '-------------------------------------------------------------------------------
    '   機能       : 共有設定の表示・非表示を切り替えるボタンを押したときのイベントハンドラ
    '   引数       : object - イベント発生源
    '              : e - イベント引数
    '
    '   戻り値     : 無し
    '-------------------------------------------------------------------------------
    Private Sub btnKyouyu_Click(sender As System.Object, e As System.EventArgs) Handles btnKyouyu.Click
        '共有設定のGroupBoxの表示・非表示
        DispJoken1(Not m_IsDispJoken1)
    End Sub

    '-------------------------------------------------------------------------------
    '   機能       : 共有設定の表示・非表示をする
    '   引数       : PI_IsDisp - 共有設定を表示ならTrue.非表示ならFalse
    '
    '   戻り値     : なし
    '-------------------------------------------------------------------------------
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        ' The amount the form and the controls below the group box move. It is the recorded full
        ' height minus the collapsed height of 20. For example, a recorded height of 120 gives
        ' 100, so showing the box grows the form by 100 and moves grpJoken2, grpJoken3 and Panel1
        ' down by 100; hiding does the reverse.
        Dim intJoken1GroupBoxHeightDiff As Integer '共有設定の高さの差分

        '共有設定の高さの差分
        intJoken1GroupBoxHeightDiff = m_Height_Joken1 - 20

        '表示時と非表示時で処理を分ける
        If PI_IsDisp = True Then
            '共有設定のGroupBoxを表示する

            '共有設定のGroupBoxの高さを記録した値に戻す
            Me.grpJoken1.Height = m_Height_Joken1

            '共有設定を非表示にするボタンの表記へ変更
            Me.btnKyouyu.Text = "非表示"

            'フォームの位置調整
            Me.Height += intJoken1GroupBoxHeightDiff
            ' Layout is shifted relative to the current positions, so calls must alternate between
            ' showing and hiding. Two calls with the same value in a row would shift the controls
            ' twice.
            Me.grpJoken2.Location = New System.Drawing.Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y + intJoken1GroupBoxHeightDiff)
            Me.grpJoken3.Location = New System.Drawing.Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y + intJoken1GroupBoxHeightDiff)
            Me.Panel1.Location = New System.Drawing.Point(Me.Panel1.Location.X, Me.Panel1.Location.Y + intJoken1GroupBoxHeightDiff)

            ' The flag is updated last. btnKyouyu passes its negation, which keeps calls
            ' alternating.
            m_IsDispJoken1 = True
        Else
            '共有設定のGroupBoxを非表示にする

            '共有設定のGroupBoxの高さを共有設定を非表示にするボタンの高さに合わせる
            '小さくなり過ぎてフォームがおかしくならないようにするため
            Me.grpJoken1.Height = 20

            '共有設定を表示にするボタンの表記へ変更
            Me.btnKyouyu.Text = "表示"

            'フォームの位置調整
            Me.Height -= intJoken1GroupBoxHeightDiff
            Me.grpJoken2.Location = New System.Drawing.Point(Me.grpJoken2.Location.X, Me.grpJoken2.Location.Y - intJoken1GroupBoxHeightDiff)
            Me.grpJoken3.Location = New System.Drawing.Point(Me.grpJoken3.Location.X, Me.grpJoken3.Location.Y - intJoken1GroupBoxHeightDiff)
            Me.Panel1.Location = New System.Drawing.Point(Me.Panel1.Location.X, Me.Panel1.Location.Y - intJoken1GroupBoxHeightDiff)

            m_IsDispJoken1 = False
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the output folder. The result only lands in txtOutDir; it reaches the INI
    ''' only when OK runs SetJoken.
    ''' </summary>
    Private Sub btnFolder_Click(sender As System.Object, e As System.EventArgs) Handles btnFolder.Click
        Dim sOutDir As String = Me.txtOutDir.Text

        Using fbDialog As New FolderBrowserDialog

            ' An empty field starts the browser at the program's work folder, gstrMyTmpDirNm,
            ' instead of an empty path.
            If sOutDir = "" Then
                '出力先がない場合は、既定の作業フォルダ
                sOutDir = gstrMyTmpDirNm
            End If

            fbDialog.Description = "海外文書(売上)の保存先を指定してください"
            '既定のパス
            fbDialog.SelectedPath = sOutDir

            ' Only an OK result replaces the text box. Cancelling the browser leaves the previous
            ' folder in place.
            If fbDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                sOutDir = fbDialog.SelectedPath.Trim
                Me.txtOutDir.Text = sOutDir
            End If
        End Using
    End Sub

End Class
