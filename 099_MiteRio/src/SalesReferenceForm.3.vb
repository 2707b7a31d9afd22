' Drives the sales reference screen. The load handler restores window placement from the program's
' ini file and prepares the currency list, header, grid and fonts. It then either waits for a slip
' number or shows the data number passed as the third start-up parameter. A slip can be typed,
' which txtDenNo_Validating resolves through FK03Uri, or picked in the FK03Uri search dialog.
' Space, F4, a full-width space and the drop-down all route to txtDenNo_KeyDown for that dialog,
' and every path fills the same customer and order labels plus m_nDataNo before the history
' display. Closing saves the window placement back to the ini file for the next load.
Option Explicit On

Partial Public Class SalesReferenceForm
    Inherits FRM_COM01_001

    '参照対象データを特定する情報

    '引数：なし
    '戻値：なし
    '機能：画面全体の初期化を実行する
    Private Sub FRM_DR11_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const FUNCTION_NAME As String = "FRM_DR11_001_Load"

        Dim nRtn As Integer
        Dim strErrMsg As String = ""
        Dim strDatTmp As String = ""
        Dim nBuf As Integer
        ' Set only when a start-up path reaches its end. If it is still False, Finally puts the
        ' screen into its init-error mode.
        Dim bStartSuccess As Boolean = False

        Try
            ' Each setup step returns a code. On failure Exit Try jumps straight to Finally, which
            ' shows strErrMsg and switches to the init-error mode, so none of the later steps run.
            nRtn = FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg)
            If nRtn < 0 Then
                Exit Try
            End If

            nRtn = SetShortcutsAll(strErrMsg)
            If nRtn <> FK01.RC_SUB_NORMAL_END Then
                Exit Try
            Else

                '通貨リストの設定
                nRtn = MDL_FK25.FK25_SetTukaLst(_currencyList, 0, strErrMsg, Nothing)
                If nRtn <> FK01.RC_SUB_NORMAL_END Then
                    ' For return code 15 the message from FK25_SetTukaLst is replaced by a fixed
                    ' system error text. Every other failure keeps the message the call supplied.
                    If nRtn = 15 Then
                        strErrMsg = "システムエラーです。" & vbCrLf & _
                                    "（通貨マスタのデータが空です。）"
                    End If
                    Exit Try
                End If

                '伝票機能の違いによる表示制御
                nRtn = DispSetting_By_DenpyoKinou(strErrMsg)
                If nRtn <> FK01.RC_SUB_NORMAL_END Then
                    Exit Try
                End If

                'ヘッダ部を縮める
                nRtn = ShrinkHeaderPanel(strErrMsg)
                If nRtn <> FK01.RC_SUB_NORMAL_END Then
                    Exit Try
                End If

                nRtn = SpdInitialize(strErrMsg)
                If nRtn <> FK01.RC_SUB_NORMAL_END Then
                    Exit Try
                End If

                'ウィンドウの状態はiniファイルに最後の状態のものを保持
                nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strDatTmp)
                ' Restores what FormClosing saved. The stored value is the numeric
                ' FormWindowState, so "2" maximizes and skips the position keys. "1" keeps the
                ' default position, so the form never opens minimized. Any other number, such as
                ' "0", restores Left, Top, Width and Height one by one, and a key that is missing
                ' or non-numeric leaves that property at its default.
                If (nRtn = 0) AndAlso (IsNumeric(strDatTmp)) Then
                    nBuf = CInt(strDatTmp)
                    Select Case nBuf
                        Case 1 'Minimized
                            '最小化ならデフォルトの位置とする
                        Case 2 'Maximized
                            WindowState = FormWindowState.Maximized
                        Case Else
                            '画面位置、サイズの復元
                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strDatTmp)
                            If (nRtn = 0) AndAlso (IsNumeric(strDatTmp)) Then
                                Me.Left = CInt(strDatTmp)
                            End If

                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strDatTmp)
                            If (nRtn = 0) AndAlso (IsNumeric(strDatTmp)) Then
                                Me.Top = CInt(strDatTmp)
                            End If

                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strDatTmp)
                            If (nRtn = 0) AndAlso (IsNumeric(strDatTmp)) Then
                                Me.Width = CInt(strDatTmp)
                            End If

                            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strDatTmp)
                            If (nRtn = 0) AndAlso (IsNumeric(strDatTmp)) Then
                                Me.Height = CInt(strDatTmp)
                            End If
                    End Select
                End If

                ' Both fonts copy the move buttons' font and only set or clear the Bold flag, so
                ' other style bits survive. For example, Italic gives Bold|Italic for m_fntBold
                ' and stays Italic for m_fntUnBold.
                m_fntBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
                m_fntUnBold = New Font(btnMoveFirst.Font, btnMoveFirst.Font.Style And Not FontStyle.Bold)

                ' Clears the slip fields and m_nDataNo before the start-up parameters decide the
                ' mode, so a mode starts without values from earlier work.
                m_nDataNo = 0
                txtDenNo.Text = ""
                lblTokskCd.Text = ""
                m_Toksk.Initialize(False)
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""
                lblZeiKbn.Text = ""
                lblJyuNo.Text = ""
                ' Parameter 1, when present and numeric, is the handle of the calling window.
                ' FormClosing brings that window back to the front.
                If FK01.gstrAddParam.Length >= 2 Then
                    If IsNumeric(FK01.gstrAddParam(1)) Then
                        m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
                    End If
                End If
                ' Without parameter 2, the data number (started from the menu), the screen waits
                ' for a slip number. OrElse keeps index 2 from being read when fewer than three
                ' parameters were passed.
                If FK01.gstrAddParam.Length < 3 OrElse _
                   Not IsNumeric(FK01.gstrAddParam(2)) Then
                    SubModeKeyInp()
                    bStartSuccess = True
                    Exit Try
                Else
                    ' Parameter 2 is the data number. It goes to SubModeQuickDsp, which shows that
                    ' record directly instead of waiting for input.
                    SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
                End If

                ' Reached only on the quick-display path, because the key-input branch leaves
                ' through Exit Try first. The log therefore records the slip number and customer
                ' code that SubModeQuickDsp put into the form.
                FK01.FK01_WriteOpeLog("表示", "売上No: " & txtDenNo.Text & ", 得意先コード: " & lblTokskCd.Text)
                bStartSuccess = True
            End If

        Catch ex As Exception
            ' StackTrace(0) starts at the current method, so frame 0 adds this class and method
            ' name to the exception message shown in Finally.
            Dim logSt As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        logSt.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & logSt.GetFrame(0).GetMethod.Name
        Finally
            If (bStartSuccess = False) Then
                ' Runs for setup failures and exceptions alike. The screen is left in a defined
                ' mode even when the load stopped halfway.
                SubChangeMode(MyMode.InitErr)
            End If
            If (strErrMsg <> "") Then
                Me.Show() ' エラーメッセージ表示にフォームが表示されてないと「.Show()」が必要。
                MessageBox.Show(strErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_DR11_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.EnabledChanged

        ' Any code that disables the form during long work gets the wait cursor and progress
        ' animation automatically. Re-enabling the form removes both.
        If Me.Enabled Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    Private Sub FRM_DR11_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                ' Ctrl+arrow works as a keyboard shortcut for the matching move button, only while
                ' that button is enabled. Focus moves to the button first so the focus matches the
                ' button being pressed, then the same routine the Click handler uses runs.
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True

                    '先頭ボタン押下
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True

                    '戻るボタン押下
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True

                    '進むボタン押下
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True

                    '最終ボタン押下
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select

    End Sub

    Private Sub FRM_DR11_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        Try
            '終了ログ
            FK01.FK01_WriteOpeLog("終了", "")

            FK03Uri.EndSansyo()

            'ウィンドウの状態、表示位置、サイズをiniファイルに保持
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            ' A nonzero handle came from start-up parameter 1, and that calling window is brought
            ' back to the front as this screen closes.
            If (m_Yobidasimoto_Handle <> 0) Then
                FK01.FK01_FncToTopGamenEx(m_Yobidasimoto_Handle, "")
            End If

        Catch ex As Exception
            '終了処理なので、処理が中断しないよう、捕捉した例外は何もせず処理を続ける
        End Try
    End Sub
    '引数：なし
    '機能：伝票Noの入力支援を行う

    Private Sub NrmCtrl_DropDownOpening(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtDenNo.DropDownOpening

        ' The editor's own drop-down never opens. The request is turned into an F4 press, so it
        ' opens the same search dialog as the F4 key.
        e.Cancel = True

        Select Case CType(sender, Control).Name
            Case txtDenNo.Name
                txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
        End Select
    End Sub

    ''' <summary>
    ''' Each listed control, the slip box, move buttons, function buttons and memo button, switches
    ''' the help area to its own text by passing its control name.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDenNo.GotFocus, _
                btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveNext.GotFocus, btnMoveLast.GotFocus, _
                btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, _
                btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus, btnMemo.GotFocus

        '左下の説明欄の切り替え
        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub
    Private Sub NrmCtl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMemo.KeyDown
        Const FUNCTION_NAME As String = "NrmCtl_KeyDown"

        'エンター押されたら次のコントロールに移動
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            ' Skipped while a custom control's drop-down is open, so Enter can pick an item there
            ' instead of moving focus.
            Select Case e.KeyCode
                Case Keys.Enter
                    '先にイベントキャンセルしないと改行
                    e.Handled = True
                    ' Shift+Enter moves backward and plain Enter moves forward. The sender's
                    ' TabStop decides whether only tab-stop controls count, and the search wraps
                    ' and enters nested containers.
                    SelectNextControl(CType(sender, Control), Not (e.Shift), _
                                      CType(sender, Control).TabStop, True, True)
            End Select
        End If
    End Sub
    Private Sub txtNrmCtrl_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtDenNo.KeyPress

        '全角スペースは半角スペースと同じキーイベントであることを教える。
        '全角スペースは半角スペースと異なりKeyPressイベントが発生する2015/01
        If e.KeyChar = "　" Then
            ' Marking the key press handled keeps the full-width space out of the text box before
            ' it is treated as a Space key.
            e.Handled = True

            Select Case CType(sender, Control).Name
                Case txtDenNo.Name
                    txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.Space))

            End Select
        End If
    End Sub
    Private Sub txtDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles txtDenNo.KeyDown

        ' Filled by FK03Uri.ShowSansyo with the chosen slips; this handler uses only the first
        ' entry.
        Dim lstDenpyo As List(Of FK03Uri.gtypFK03Uri) = New List(Of FK03Uri.gtypFK03Uri) '伝票番号検索結果リスト

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                ' A read-only slip box ignores Space and F4, so no search opens once the box is
                ' locked.
                If (txtDenNo.ReadOnly) Then Exit Select

                e.Handled = True
                Dim ret As Integer = FK03Uri.ShowSansyo(Me, lstDenpyo, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.Include)
                ' The search dialog can leave another window in front, so this form is brought
                ' back to the top whether or not a slip was chosen.
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                If ret = FK01.RC_SUB_NORMAL_END Then
                    txtDenNo.Text = lstDenpyo(0).DEN_NO
                    ' Clearing Modified keeps txtDenNo_Validating from looking up the slip again
                    ' when focus leaves the box.
                    txtDenNo.Modified = False
                    m_nDataNo = lstDenpyo(0).DATA_NO

                    Dim mytoksk As FK03Uri.gtypFK03Uri = lstDenpyo(0)
                    lblTokskCd.Text = mytoksk.TOKSK_CD
                    lblTokskNm1.Text = mytoksk.TOKSK_NM1
                    lblTokskNm2.Text = mytoksk.TOKSK_NM2
                    lblJyuNo.Text = mytoksk.JYU_NO
                    SetZeiKbnText(mytoksk.GENKAKE_FL, mytoksk.TAX_PROC_FL)

                    mytoksk = Nothing
                    ' A slip picked here switches the screen straight to the history display. A
                    ' cancelled search clears m_bAutoDenpyoBox and keeps the current mode.
                    m_bAutoDenpyoBox = True 'モード移行

                    SubModeRirekiDsp()
                Else
                    m_bAutoDenpyoBox = False
                End If

            Case Keys.Enter
                e.Handled = True
                ' Resolves any typed number first. The validating routine never reads its event
                ' argument, so Nothing can be passed.
                txtDenNo_Validating(sender, Nothing)

                ' The search opens only when the box is still blank after validation, that is,
                ' when nothing was typed or the typed number was not found.
                If Trim(txtDenNo.Text) = "" Then
                    Dim ret As Integer = FK03Uri.ShowSansyo(Me, lstDenpyo, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.Include)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If ret = FK01.RC_SUB_NORMAL_END Then
                        Dim mytoksk As FK03Uri.gtypFK03Uri = lstDenpyo(0)
                        txtDenNo.Text = mytoksk.DEN_NO
                        txtDenNo.Modified = False

                        m_nDataNo = mytoksk.DATA_NO
                        lblTokskCd.Text = mytoksk.TOKSK_CD
                        lblTokskNm1.Text = mytoksk.TOKSK_NM1
                        lblTokskNm2.Text = mytoksk.TOKSK_NM2
                        lblJyuNo.Text = mytoksk.JYU_NO
                        SetZeiKbnText(mytoksk.GENKAKE_FL, mytoksk.TAX_PROC_FL)

                        mytoksk = Nothing

                        m_bAutoDenpyoBox = True 'モード移行
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
                ' A slip set either by validation or by the search leads to the history display. A
                ' blank box after a cancelled search leads to nothing.
                If Trim(txtDenNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If
        End Select

    End Sub

    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDenNo.Validating

        Dim strErrMsg As String = ""
        Dim nRtn As Integer
        Dim lstDenpyo As List(Of FK03Uri.gtypFK03Uri) = New List(Of FK03Uri.gtypFK03Uri) '伝票番号検索結果リスト

        ' Only edited text is looked up, so repeated validation, for example Enter and then a
        ' focus change, does not query FK03Uri twice.
        If txtDenNo.Modified = False Then Exit Sub
        If txtDenNo.Text <> "" Then
            ' The lookup can return several slips for one number. With more than one,
            ' ShowSansyoForDenNo is given the list and idxDenpyo, which starts at 0, and the entry
            ' at idxDenpyo is used afterwards.
            nRtn = FK03Uri.GetDenpyoLstWithLog(txtDenNo.Text, lstDenpyo, strErrMsg)
            If nRtn = FK01.RC_SUB_NORMAL_END Then
                Dim idxDenpyo As Integer = 0
                If lstDenpyo.Count > 1 Then
                    ShowSansyoForDenNo(lstDenpyo, idxDenpyo)
                End If

                Dim mytoksk As FK03Uri.gtypFK03Uri = lstDenpyo(idxDenpyo)
                ' The box is rewritten with the stored DEN_NO, so the displayed number matches the
                ' record the labels and m_nDataNo now describe.
                txtDenNo.Text = mytoksk.DEN_NO
                m_nDataNo = mytoksk.DATA_NO
                lblTokskCd.Text = mytoksk.TOKSK_CD
                lblTokskNm1.Text = mytoksk.TOKSK_NM1
                lblTokskNm2.Text = mytoksk.TOKSK_NM2
                lblJyuNo.Text = mytoksk.JYU_NO
                SetZeiKbnText(mytoksk.GENKAKE_FL, mytoksk.TAX_PROC_FL)
                mytoksk = Nothing

            Else
                'エラー表示
                txtDenNo.Text = ""
                ' A failed lookup clears every field tied to the slip so no stale customer stays
                ' next to an empty number. A message box is shown for every code except 15.
                m_nDataNo = 0
                lblTokskCd.Text = ""
                lblTokskNm1.Text = ""
                lblTokskNm2.Text = ""
                lblZeiKbn.Text = ""
                lblJyuNo.Text = ""
                If nRtn <> 15 Then
                    MessageBox.Show(strErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Else
            'クリア
            txtDenNo.Text = ""
            m_nDataNo = 0
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            lblZeiKbn.Text = ""
            lblJyuNo.Text = ""
        End If

        ' Reset on every path, which marks the current text as already validated.
        txtDenNo.Modified = False
    End Sub

    Private Sub btnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemo.Click
        Const FUNCTION_NAME As String = "btnMemo_Click"
        Dim strErrMsg As String = ""

        Dim frmInput As FRM_DR11_002 = Nothing

        Try

            ' Dispose runs right after the modal dialog closes and the variable is set to Nothing,
            ' so Finally disposes it only when an exception struck before that.
            frmInput = New FRM_DR11_002
            frmInput.ShowDialog(Me)
            frmInput.Dispose()
            frmInput = Nothing

            'フォーカス遷移
            SelectNextControl(CType(btnMemo, Control), True, True, True, True)


        Catch ex As Exception
            Dim logSt As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        logSt.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & logSt.GetFrame(0).GetMethod.Name
        Finally
            If (frmInput IsNot Nothing) Then
                Try
                    frmInput.Dispose()
                    frmInput = Nothing
                Catch ex As Exception
                    '例外捕捉しても何もしない
                End Try
            End If
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same modal open, dispose and focus-forward pattern as btnMemo_Click, using
    ''' FRM_DR11_003.
    ''' </summary>
    Private Sub btnShipVia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShipVia.Click
        Const FUNCTION_NAME As String = "btnShipVia_Click"
        Dim strErrMsg As String = ""

        Dim frmInput As FRM_DR11_003 = Nothing

        Try

            frmInput = New FRM_DR11_003
            frmInput.ShowDialog(Me)
            frmInput.Dispose()
            frmInput = Nothing

            'フォーカス遷移
            SelectNextControl(CType(btnShipVia, Control), True, True, True, True)

        Catch ex As Exception
            Dim logSt As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        logSt.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & logSt.GetFrame(0).GetMethod.Name
        Finally
            If (frmInput IsNot Nothing) Then
                Try
                    frmInput.Dispose()
                    frmInput = Nothing
                Catch ex As Exception
                    '例外捕捉しても何もしない
                End Try
            End If
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same modal open, dispose and focus-forward pattern as btnMemo_Click, using
    ''' FRM_DR11_004.
    ''' </summary>
    Private Sub btnVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVessel.Click
        Const FUNCTION_NAME As String = "btnVessel_Click"
        Dim strErrMsg As String = ""

        Dim frmInput As FRM_DR11_004 = Nothing

        Try

            frmInput = New FRM_DR11_004
            frmInput.ShowDialog(Me)
            frmInput.Dispose()
            frmInput = Nothing

            'フォーカス遷移
            SelectNextControl(CType(btnVessel, Control), True, True, True, True)

        Catch ex As Exception
            Dim logSt As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        logSt.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & logSt.GetFrame(0).GetMethod.Name
        Finally
            If (frmInput IsNot Nothing) Then
                Try
                    frmInput.Dispose()
                    frmInput = Nothing
                Catch ex As Exception
                    '例外捕捉しても何もしない
                End Try
            End If
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    Private Sub spd1_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SpreadGrid.EnabledChanged
        With lblLineNo
            ' The line-number label follows the grid's state. It uses the normal label color while
            ' the grid is enabled and the color of the first column-header cell of spd1_Main while
            ' it is disabled.
            If (SpreadGrid.Enabled) Then
                .BackColor = FK01.gcolorLabelBack
            Else
                .BackColor = spd1_Main.ColumnHeader.Cells(0, 0).BackColor
            End If
        End With
    End Sub

    Private Sub spd1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpreadGrid.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub
    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveNext.Click, btnMoveLast.Click

        ' All four move buttons share this handler, and the button passed in tells SubMoveBtnSyori
        ' which move to make.
        SubMoveBtnSyori(CType(sender, Button))
    End Sub

    '引数：なし
    '機能：F5キー押下時の処理を行う
    '　　　この関数を実装していなければ、F5ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF5Syori()

    End Sub

    '引数：なし
    '機能：F6キー押下時の処理を行う
    '　　　この関数を実装していなければ、F6ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF6Syori()
        ' F6 returns the screen to its initial mode through SubModeInit.
        SubModeInit()
    End Sub

    '引数：なし
    '機能：F7キー押下時の処理を行う
    '　　　この関数を実装していなければ、F7ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF7Syori()

    End Sub

    '引数：なし
    '機能：F8キー押下時の処理を行う
    '　　　ただし、結果として、モードを遷移するか、メッセージを表示
    '　　　しなくてはならない
    Protected Overrides Sub SubF8Syori()

    End Sub

    '引数：なし
    '機能：F9キー押下時の処理を行う
    '　　　この関数を実装していなければ、F9ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF9Syori()

    End Sub

    '引数：なし
    '機能：F10キー押下時の処理を行う
    '　　　この関数を実装していなければ、F10ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF10Syori()
    End Sub

    '引数：なし
    '機能：F11キー押下時の処理を行う
    '　　　この関数を実装していなければ、F11ボタンをEnableにしない
    '　　　（ボタンの表記は変えないので、子クラスでオーバーライドした時、表記は
    '　　　　変えておくべき）
    Protected Overrides Sub SubF11Syori()
    End Sub

    Private Sub SetNrmCtlProperty()
        InitChildCtrlAllowDrop(grpKey) 'ドラッグドロップを、子コントロールも含めて許可する。
        InitChildCtrlAllowDrop(grpHd) 'ドラッグドロップを、子コントロールも含めて許可する。
        InitChildCtrlAllowDrop(grpBd) 'ドラッグドロップを、子コントロールも含めて許可する。

    End Sub

    ''' <summary>
    ''' Registers the named cell styles that the grid columns use. Returns FK01.RC_SUB_NORMAL_END only when
    ''' every style was added. Otherwise it returns -255 at the first failure, keeping the message
    ''' set by SpdComm, and any styles after it are not registered.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        Const FUNCTION_NAME As String = "SpdMakeNamedStyle"

        ' Starts as the failure code, so every early Exit Function and the exception path return
        ' -255 without setting it again.
        SpdMakeNamedStyle = -255
        Try

            'エラーメッセージクリア
            PO_ErrMsg = ""


            'チェック
            If (SpdComm.AddNamedStyle_CheckBox(SpreadGrid, C_STYLENAME_CHK, PO_ErrMsg, _
                                                        True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                                        ) <> 0) Then
                ' Any nonzero result ends the function here with -255, and PO_ErrMsg keeps the
                ' text SpdComm wrote.
                Exit Function
            End If
            'テキスト
            If (SpdComm.AddNamedStyle_Text(SpreadGrid, C_STYLENAME_TEXT, PO_ErrMsg, _
                                           255, _
                                           True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                          ) <> 0) Then
                Exit Function
            End If
            'テキスト
            If (SpdComm.AddNamedStyle_Text(SpreadGrid, C_STYLENAME_TEXT_MID, PO_ErrMsg, _
                                           255, _
                                           True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                          ) <> 0) Then
                Exit Function
            End If
            'テキスト
            If (SpdComm.AddNamedStyle_Text(SpreadGrid, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, _
                                           255, _
                                           True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                          ) <> 0) Then
                Exit Function
            End If
            '日付：年月日
            If (SpdComm.AddNamedStyle_DateTime(SpreadGrid, C_STYLENAME_YMD, PO_ErrMsg, _
                                                        FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, _
                                                        FarPoint.Win.Spread.CellHorizontalAlignment.Center, _
                                                        FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                               ) <> 0) Then
                Exit Function
            End If
            '金額
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_KIN, _
                                          0, _
                                          -99999999999.0R, _
                                          99999999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                ' Amounts use 0 decimals and a range of -99,999,999,999 to 99,999,999,999.
                Exit Function
            End If
            '整数
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_INTEGER, _
                                          0, _
                                          -999999999.0R, _
                                           999999999.0R, _
                                          False _
                                         , PO_ErrMsg _
                                         , True, True, True _
                                         , FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                                         , FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                         , FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                ' The integer style uses 0 decimals and a range of plus or minus 999,999,999, and
                ' its fourth argument is False where the amount style passes True.
                Exit Function
            End If
            '整数(ゼロは非表示)
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_INTEGER_HIDE_ZERO, _
                                                0, _
                                                -999999999.0R, _
                                                999999999.0R, _
                                                False _
                                                , PO_ErrMsg _
                                                , False, True, True _
                                                , FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                                                , FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                                , FarPoint.Win.Spread.CellType.LeadingZero.No _
                                         ) <> 0) Then
                ' This differs from the integer style only in the first of the three flags, False
                ' here, and in LeadingZero.No instead of UseRegional.
                Exit Function
            End If
            '数量
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_SUR, _
                                          FK01.gKetaSUR_SYOSU_DISP, _
                                          -9999999.0R, _
                                           9999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                ' Quantity takes its decimal places from FK01.gKetaSUR_SYOSU_DISP and allows plus
                ' or minus 9,999,999. Weight below uses the same range with
                ' FK01.gKetaJUR_SYOSU_DISP.
                Exit Function
            End If
            '重量
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_JUR, _
                                          FK01.gKetaJUR_SYOSU_DISP, _
                                          -9999999.0R, _
                                           9999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                Exit Function
            End If
            '単価
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_TANKA, _
                                          FK01.gKetaTANKA_SYOSU_DISP, _
                                          -999999999.0R, _
                                           999999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                ' Unit price allows plus or minus 999,999,999 with FK01.gKetaTANKA_SYOSU_DISP
                ' decimals. The foreign unit price below reuses the same digits and range.
                Exit Function
            End If
            '外貨単価
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_GAI_TANKA, _
                                          FK01.gKetaTANKA_SYOSU_DISP, _
                                          -999999999.0R, _
                                           999999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                Exit Function
            End If

            '外貨金額
            If (SpdComm.AddNamedStyle_Currency(SpreadGrid, C_STYLENAME_GAI_KIN, _
                                          0, _
                                          -99999999999.0R, _
                                          99999999999.0R, _
                                          True, _
                                          PO_ErrMsg, _
                                          True, True, True, _
                                          FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                          FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                          FarPoint.Win.Spread.CellType.LeadingZero.UseRegional _
                                         ) <> 0) Then
                ' The foreign amount uses the same 0 decimals and range as the amount style.
                Exit Function
            End If


            ' Reached only when all twelve styles were added.
            SpdMakeNamedStyle = FK01.RC_SUB_NORMAL_END
            Exit Function


        Catch ex As Exception
            Dim logSt As New System.Diagnostics.StackTrace(0)
            ' The error text names this method via frame 0 of the stack trace, and the return
            ' value stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        logSt.GetFrame(0).GetMethod.ReflectedType.ToString & _
                        vbCrLf & logSt.GetFrame(0).GetMethod.Name
            Exit Function
        End Try

    End Function


End Class
