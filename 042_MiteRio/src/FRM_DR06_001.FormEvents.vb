' Provides the event handling for an order reference screen: loading, key and focus handling,
' looking up an order number, opening three modal sub-dialogs and registering spreadsheet cell
' styles. Load runs a chain of setup calls that each return 0 on success, restores the window
' placement saved in the program's ini file, then starts in quick display when launch argument 2
' is numeric and in key input otherwise. The order number box fills m_nDataNo and the header
' labels through two paths: Validating resolves a typed number, while Enter, Space and F4 open the
' FK03Jyu lookup list. FormClosing writes the window placement back and returns to the calling
' screen whose handle Load stored. Exceptions become a message string of the exception text plus
' type and method name, shown in a message box and not rethrown.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_DR06_001
    Inherits FRM_COM01_001

    '==========================================================================================
    '   Windows API/定数宣言
    '==========================================================================================

    '==========================================================================================
    '   変数宣言
    '==========================================================================================
    '起動元画面
    '得意先情報
    '通貨マスタデータリスト

    Private Sub FRM_DR06_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim nRet As Integer                             '関数戻り値
        Dim PL_ErrMsg As String = ""                    'エラーメッセージ
        Dim strKey As String = ""
        Dim nRet2 As Integer = 0

        ' Set True only after a start mode has been entered, so any early Exit Sub or exception
        ' leaves it False and the Finally block switches the form into the InitErr mode.
        Dim bFormInitialized As Boolean = False
        Try
            ' A negative result ends loading here; because Exit Sub sits inside Try, the Finally
            ' block still runs and shows any message the call left in PL_ErrMsg.
            nRet = FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, PL_ErrMsg)
            If nRet < 0 Then                           '戻り値<0
                Exit Sub                    'アクティブページの更新
            End If

            nRet = SetShortcutsAll(PL_ErrMsg)  'ファンクションキー表示初期化
            If nRet <> 0 Then Exit Sub                            '関数エラーならば終了

            ' 通貨マスタデータリストをセット
            nRet = MDL_FK25.FK25_SetTukaLst(m_TukaLst, 0, PL_ErrMsg, Nothing)
            ' Any nonzero result aborts loading. Result 15 gets its own system error text saying
            ' the currency master is empty; other codes keep the message the call returned.
            If nRet <> 0 Then
                If nRet = 15 Then
                    PL_ErrMsg = "システムエラーです。" & vbCrLf & "（通貨マスタのデータが空です。）"
                End If
                Exit Sub
            End If

            ' Each remaining setup step follows the same rule: a nonzero result stops loading and
            ' leaves its message in PL_ErrMsg for the Finally block.
            nRet = DispSetting_By_DenpyoKinou(PL_ErrMsg)
            If nRet <> 0 Then Exit Sub

            'スプレッドの列幅を合計幅の固定幅にする
            nRet = ShrinkHeaderPanel(PL_ErrMsg)
            If nRet <> 0 Then Exit Sub

            ' スプレッドを初期化
            nRet = SpdInitialize(PL_ErrMsg)
            If nRet <> 0 Then Exit Sub

            ' Restores the placement that FormClosing saved. WindowState is stored as its numeric
            ' enum value, so it is checked with IsNumeric and converted with CInt. A saved
            ' Minimized state is ignored so the screen never opens minimized. Maximized restores
            ' only the state. Any other value applies Left, Top, Width and Height one by one, each
            ' only when its own key reads back with result 0 and is numeric.
            nRet = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strKey)
            If nRet = 0 Then
                If IsNumeric(strKey) Then
                    nRet = CInt(strKey)
                    Select Case nRet
                        Case FormWindowState.Minimized
                            '何もしない
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            ' nRet2 holds these results so nRet, which holds the window state
                            ' chosen by the Select Case, is not overwritten while the geometry
                            ' keys are read.
                            nRet2 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strKey)
                            If nRet2 = 0 Then
                                If IsNumeric(strKey) Then
                                    Me.Left = CInt(strKey)
                                End If
                            End If
                            nRet2 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strKey)
                            If nRet2 = 0 Then
                                If IsNumeric(strKey) Then
                                    Me.Top = CInt(strKey)
                                End If
                            End If
                            nRet2 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strKey)
                            If nRet2 = 0 Then
                                If IsNumeric(strKey) Then
                                    Me.Width = CInt(strKey)
                                End If
                            End If
                            nRet2 = Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strKey)
                            If nRet2 = 0 Then
                                If IsNumeric(strKey) Then
                                    Me.Height = CInt(strKey)
                                End If
                            End If
                    End Select
                Else
                    'フォームデータなし
                End If
            End If

            'コメント用にフォント設定
            m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or Drawing.FontStyle.Bold)
            m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not Drawing.FontStyle.Bold)

            'キー項目クリア
            m_nDataNo = 0
            ' Clears the key fields before either start mode runs. Modified is reset so the
            ' cleared text does not trigger a lookup in txtJyuNo_Validating.
            txtJyuNo.Text = ""
            txtJyuNo.Modified = False
            lblMitNo.Text = ""
            lblTokskCd.Text = ""
            m_Toksk.Initialize(False)
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            lblZeiKbn.Text = ""

            ' ----- 起動元画面ハンドルをセット
            ' 起動引数を渡していないと、起動元画面が正しい起動元画面にならず
            ' スタックをたどっていかないとTOPGamenができない。
            If FK01.gstrAddParam.Length() >= 2 Then
                ' Launch argument 1 is the caller's window handle. The Length >= 2 check guards
                ' the index, and a non-numeric value leaves m_Yobidasimoto_Handle unset, so
                ' FormClosing skips returning to the caller.
                If IsNumeric(FK01.gstrAddParam(1)) Then
                    m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                End If
            End If

            ' 起動引数がセットされている場合は、標準データボックスにセットして確定処理実行。（クイック表示）
            ' 起動引数を渡されているなら、起動元画面が正しく設定されているはず。
            ' ▲FK01.gstrAddParam(0)は、使用しない！
            If FK01.gstrAddParam.Length() >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                ' Launch argument 3 (index 2) is passed to SubModeQuickDsp as a data number. The
                ' operation log then records the order number and customer code that mode put on
                ' the screen.
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
                FK01_WriteOpeLog("表示", "受注No: " & txtJyuNo.Text & ", 得意先コード: " & lblTokskCd.Text)
                bFormInitialized = True
            Else
                ' データNoなし（メニューから）は、受注Noの入力から
                SubModeKeyInp()
                bFormInitialized = True
            End If

        Catch ex As Exception
            ' A StackTrace created in this handler has this method as frame 0, so the message gets
            ' the form's type name and the method name appended after the exception text.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PL_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If bFormInitialized = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            ' Show is called before the message box so the error appears over a visible form even
            ' when loading stopped part way.
            If PL_ErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(PL_ErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_DR06_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' The cursor and the progress animation follow Enabled, so code that disables the form
        ' while it works gets the wait cursor and animation without further calls.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub FRM_DR06_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' Ctrl+Up, Left, Right and Down act as the first, previous, next and last buttons, but
            ' only while that button is enabled. Focus moves to the button before SubMoveBtnSyori
            ' runs, so the control being left loses focus just as on a mouse click. Arrow keys
            ' without Ctrl pass through untouched.
            Case Keys.Up
                '先頭へ移動ボタンを押下した時の処理
                If e.Control And btnMoveFirst.Enabled = True Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                '前へ移動ボタンを押下した時の処理
                If e.Control And btnMovePrevious.Enabled = True Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                '次へ移動ボタンを押下した時の処理
                If e.Control And btnMoveNext.Enabled = True Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                '最後へ移動ボタンを押下した時の処理
                If e.Control And btnMoveLast.Enabled = True Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub

    Private Sub FRM_DR06_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim nRet As Integer         '関数戻り値
        Dim strTopGamen As String = ""

        Try
            FK01_WriteOpeLog("終了", "")

            ' Closes the FK03Jyu lookup before the placement is saved.
            FK03Jyu.EndSansyo()

            ' Geometry is saved even when maximized; Load then applies only the state and ignores
            ' the saved bounds.
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' A handle of 0 means no caller was passed at launch. Exceptions in this block are
            ' swallowed so closing is never cancelled by a failed save or return.
            If m_Yobidasimoto_Handle <> 0 Then
                nRet = FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), strTopGamen)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 直接入力不可のため　Cancel ＝　Ｔｒｕｅ
    ''' Ｆ４（参照）と同じ動作を行なう
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
        Handles txtJyuNo.DropDownOpening
        ' The drop-down list never opens. The control's name is checked and the event is routed
        ' into txtJyuNo_KeyDown as F4, which opens the lookup list unless the box is read-only.
        e.Cancel = True

        Select Case CType(sender, Control).Name
            Case txtJyuNo.Name
                txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
        End Select
    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
        Handles btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus,
                 txtJyuNo.GotFocus, btnMemo.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ' Each listed control shows its guidance text through ShowSetumei, looked up by the
        ' control's name.
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles btnMemo.KeyDown
        ' While a custom drop-down is open, Enter is left to that control. Otherwise Enter moves
        ' to the next control and Shift+Enter to the previous one; TabStop of the sender is passed
        ' as the tab-stop-only flag.
        If GetCustomControlIsDroppedDown(sender) = True Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
        End Select
    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txtJyuNo.KeyPress
        ' A full-width space is swallowed and replayed as the Space key into txtJyuNo_KeyDown,
        ' which opens the lookup list like a half-width space.
        If e.KeyChar = "　" Then
            e.Handled = True
            '全角スペースを半角スペースに
            Select Case CType(sender, Control).Name
                Case txtJyuNo.Name
                    txtJyuNo_KeyDown(sender, New KeyEventArgs(Keys.Space))
            End Select
        End If
    End Sub

    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender">對きコントロール</param>
    ''' <param name="e">キーイベント</param>
    ''' <remarks></remarks>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtJyuNo.KeyDown
        Dim nRet As Integer                             '関数戻り値
        Dim strOutJyuNo As String = ""                  '選択された受注Noを保持する
        Dim strTopGamen As String = ""                  '遷移元画面
        Dim lstOutDenpyo As New List(Of FK03Jyu.gtypFK03Jyu)

        ' Enter first runs the Validating logic by hand, passing Nothing for the event args, which
        ' that handler never reads. A typed number that was not found has been cleared by then.
        ' For example, typing a missing number gives result 15, which clears the box without a
        ' message, and the blank text then opens the lookup list below.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                '確定処理
                Call txtJyuNo_Validating(sender, Nothing)

                If Trim(txtJyuNo.Text) = "" Then
                    '仮に確定処理の後なら空文字になっているはず
                    '何も入力されていない場合、検索
                    nRet = FK03Jyu.ShowSansyo(Me, lstOutDenpyo, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.Include)
                    '処理後元に戻す
                    strTopGamen = ""
                    ' Brings this form back to the front after the lookup list closes, whatever
                    ' the outcome.
                    FK01_FncToTopGamen(Me.Handle, strTopGamen)
                    If nRet = 0 Then
                        '選択された場合
                        strOutJyuNo = lstOutDenpyo(0).JYU_NO
                        txtJyuNo.Text = strOutJyuNo
                        ' Modified is cleared so the filled-in number is not looked up again by
                        ' Validating when focus leaves the box.
                        txtJyuNo.Modified = False
                        m_nDataNo = lstOutDenpyo(0).JDATA_NO
                        '項目転送
                        With lstOutDenpyo(0)
                            lblMitNo.Text = .MIT_NO
                            lblTokskCd.Text = .TOKSK_CD
                            lblTokskNm1.Text = .TOKSK_NM1
                            lblTokskNm2.Text = .TOKSK_NM2

                            SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        End With

                        ' m_bAutoDenpyoBox records whether the last lookup ended with a selection
                        ' (True) or was cancelled (False).
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Reached both with a number that Validating resolved and with one chosen from the
                ' list; an empty box after a cancelled lookup shows nothing.
                If Trim(txtJyuNo.Text) <> "" Then
                    e.Handled = True
                    SubModeRirekiDsp()
                End If

            Case Keys.Space, Keys.F4

                ' A read-only box ignores Space and F4 entirely and leaves the key unhandled.
                If txtJyuNo.ReadOnly Then Exit Sub

                e.Handled = True

                '伝票一覧
                nRet = FK03Jyu.ShowSansyo(Me, lstOutDenpyo, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.Include)
                '再表示処理
                strTopGamen = ""
                FK01_FncToTopGamen(Me.Handle, strTopGamen)
                ' Same field transfer as the Enter path, but the display mode starts at once
                ' because a selection always gives a number.
                If nRet = 0 Then
                    '選択された場合
                    With lstOutDenpyo(0)
                        txtJyuNo.Text = .JYU_NO
                        txtJyuNo.Modified = False
                        m_nDataNo = .JDATA_NO
                        '項目転送
                        lblMitNo.Text = .MIT_NO
                        lblTokskCd.Text = .TOKSK_CD
                        lblTokskNm1.Text = .TOKSK_NM1
                        lblTokskNm2.Text = .TOKSK_NM2

                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        m_bAutoDenpyoBox = True
                    End With
                    SubModeRirekiDsp()

                Else
                    m_bAutoDenpyoBox = False
                End If
            Case Else
        End Select
    End Sub

    Private Sub txtJyuNo_Validating(sender As Object, e As CancelEventArgs) _
        Handles txtJyuNo.Validating

        Dim strErrMsg As String = ""                    'エラーメッセージ
        Dim nRet As Integer
        Dim lstOutJyu As New List(Of FK03Jyu.gtypFK03Jyu)
        Dim nSelectedIdx As Integer

        ' Only edits made by the user trigger a lookup. Code that fills the box resets Modified,
        ' and this method resets it at the end, so the next check waits for a fresh edit.
        If txtJyuNo.Modified = False Then Exit Sub

        If txtJyuNo.Text <> "" Then
            ' 伝票番号ボックスに入力されていたら

            nRet = FK03Jyu.GetDenpyoLstWithLog(txtJyuNo.Text, lstOutJyu, strErrMsg)
            If nRet = 0 Then
                ' 取得できれば、対象の伝票データをデータボックスに詰める。

                nSelectedIdx = 0
                If lstOutJyu.Count > 1 Then
                    ShowSansyoForJyuNo(lstOutJyu, nSelectedIdx)
                End If

                With lstOutJyu(nSelectedIdx)
                    txtJyuNo.Text = .JYU_NO
                    m_nDataNo = .JDATA_NO
                    lblMitNo.Text = .MIT_NO
                    lblTokskCd.Text = .TOKSK_CD
                    lblTokskNm1.Text = .TOKSK_NM1
                    lblTokskNm2.Text = .TOKSK_NM2
                    SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                End With

            Else
                ' 取得できなければ、伝票番号を初期化し、エラーメッセージを出す。

                txtJyuNo.Text = ""
                m_nDataNo = 0
                lblMitNo.Text = ""
                lblTokskCd.Text = ""
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""
                lblZeiKbn.Text = ""
                ' ログ表示にて対象が存在しない場合は、エラーメッセージを出さない。
                If nRet <> 15 Then
                    MessageBox.Show(strErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Else
            ' Blank text also clears all key fields so no labels from an earlier order remain.
            txtJyuNo.Text = ""
            m_nDataNo = 0
            lblMitNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            lblZeiKbn.Text = ""
        End If

        txtJyuNo.Modified = False
    End Sub

    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click
        Dim PL_ErrMsg As String = ""
        Dim frmMemo As FRM_DR06_002 = Nothing
        Try
            ' Opens the memo dialog modally and disposes it. The reference is set to Nothing
            ' afterwards, so the Finally block disposes only when an exception came before that
            ' point. Focus then moves to the control after the button.
            frmMemo = New FRM_DR06_002
            frmMemo.ShowDialog(Me)
            frmMemo.Dispose()
            frmMemo = Nothing
            SelectNextControl(btnMemo, True, True, True, True)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PL_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If frmMemo Is Nothing = False Then
                Try
                    frmMemo.Dispose()
                    frmMemo = Nothing
                Catch exF As Exception
                End Try
            End If
            If PL_ErrMsg <> "" Then
                MessageBox.Show(PL_ErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnShipVia_Click(sender As Object, e As EventArgs) Handles btnShipVia.Click
        Dim PL_ErrMsg As String = ""
        Dim frmShipVia As FRM_DR06_003 = Nothing
        Try
            ' Same pattern as the memo button, for the FRM_DR06_003 dialog: modal display,
            ' disposal on both the normal and the error path, then focus to the next control.
            frmShipVia = New FRM_DR06_003
            frmShipVia.ShowDialog(Me)
            frmShipVia.Dispose()
            frmShipVia = Nothing
            SelectNextControl(btnShipVia, True, True, True, True)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PL_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If frmShipVia Is Nothing = False Then
                Try
                    frmShipVia.Dispose()
                    frmShipVia = Nothing
                Catch exF As Exception
                End Try
            End If
            If PL_ErrMsg <> "" Then
                MessageBox.Show(PL_ErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnVessel_Click(sender As Object, e As EventArgs) Handles btnVessel.Click
        Dim PL_ErrMsg As String = ""
        Dim frmVessel As FRM_DR06_004 = Nothing
        Try
            ' Same pattern again, for the FRM_DR06_004 dialog.
            frmVessel = New FRM_DR06_004
            frmVessel.ShowDialog(Me)
            frmVessel.Dispose()
            frmVessel = Nothing
            SelectNextControl(btnVessel, True, True, True, True)
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PL_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If frmVessel Is Nothing = False Then
                Try
                    frmVessel.Dispose()
                    frmVessel = Nothing
                Catch exF As Exception
                End Try
            End If
            If PL_ErrMsg <> "" Then
                MessageBox.Show(PL_ErrMsg, "受注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged

    End Sub

    Private Sub spd1_GotFocus(sender As Object, e As EventArgs) Handles spd1.GotFocus
        '説明表示
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub btnMove_Click(sender As Object, e As EventArgs) _
        Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        ' All four move buttons share SubMoveBtnSyori, which is passed the clicked button; the
        ' Ctrl+arrow keys in the form's KeyDown reach it through the same call.
        SubMoveBtnSyori(CType(sender, Button))
    End Sub

    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()
        ' The F6 override resets the screen through SubModeInit; the other function overrides in
        ' this file have empty bodies.
        SubModeInit()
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

    '==========================================================================================
    '   概要：[    ]の初期設定をする
    '   備考：
    '==========================================================================================
    Private Sub SetNrmCtlProperty()
        With txtJyuNo
            ' Format and IME mode come from the shared gusrEditerCharSet_DenNo settings. MaxLength
            ' caps the order number at 9 characters.
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        ' Applies the drop-down setup to every control inside grpKey, nested containers included.
        InitChildCtrlAllowDrop(grpKey)
    End Sub

    ''' <summary>
    ''' コンボボックスのドロップダウンアイコンを右端に表示し動的に許可するための処理
    ''' </summary>
    ''' <param name="PI_Container"></param>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        Dim i As Integer
        For i = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(i).Controls
                ' Select Case True takes the first matching type. A Ctl_GcColorText gets
                ' DropDown.AllowDrop only when it has at least one side button and the first one
                ' is not NotShown. Panels and GroupBoxes with children are handled by a recursive
                ' call, so controls at any depth of these containers are reached; other container
                ' types are not entered.
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        If CType(ctrl, Ctl_GcColorText).SideButtons.Count > 0 AndAlso CType(ctrl, Ctl_GcColorText).SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                            CType(ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctrl Is Panel, TypeOf ctrl Is GroupBox
                        If ctrl.HasChildren = True Then
                            InitChildCtrlAllowDrop(ctrl)
                        End If
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' スプレッド用　名前付きスタイル設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after every style is registered. The first nonzero
        ' result exits the Try with -255, keeping the message the failing SpdComm call put in
        ' PO_ErrMsg; styles added before it stay registered.
        Dim nRtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' Text styles allow 255 characters and differ only in horizontal alignment. The date
            ' style uses the short date format and is centred.
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' 文字列スタイル
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' 文字列スタイル(中央揃え）
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' 文字列スタイル(右揃え）
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' 日付スタイル
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' 金額スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' 整数スタイル（0表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' 整数スタイル（非表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.No) <> 0 Then Exit Try
            ' 数量スタイル（表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' 重量スタイル（表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            ' 単価スタイル（表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '外貨　単価スタイル（表示）
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '外貨　金額スタイル
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_GAI_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Yes) <> 0 Then Exit Try

            nRtn = 0

        Catch ex As Exception
            ' Exceptions get the same message format as in Load and leave the result at -255.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        End Try
        Return nRtn
    End Function

End Class
