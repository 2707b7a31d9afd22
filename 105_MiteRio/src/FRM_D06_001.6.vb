' Handles the buttons, footer fields and in-grid editors on a form that edits one record held in
' m_Target. The memo, ship-via and vessel buttons each work the same way: they copy the current
' value into a g_ variable, show a modal dialog that edits that variable, and copy it back only on
' OK when it changed. The tax-total and discount fields open calculator dialogs and sum the
' per-rate results from g_TotalByZeirit. Each accepted change calls ChangeKosinBtnStateToCanUse.
' Every handler collects any exception into one message and shows it from Finally, after the
' dialog has been disposed.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義"


    'M52（商品登録）
    Private Const C_HINMST_PGID As String = "M52"
    Private Const C_HINMST_EXENAME As String = "FkHb_M52.exe"
#End Region

#Region "変数宣言"
#End Region

#Region "Windows フォーム デザイナで生成されたコード "

#End Region

#Region "メモボタン ボタンクリック"
    ''' <summary>
    ''' Seeds g_sMemo from the record before the dialog opens, and reads it back afterwards, so the
    ''' dialog and this form share the value only through that variable.
    ''' </summary>
    Private Sub btnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemo.Click
        Dim strErrMsg As String = ""
        Dim frmD06_002 As FRM_D06_002 = Nothing


        Try
            ''メモ内容を設定
            g_sMemo = m_Target.MEMO
            frmD06_002 = New FRM_D06_002()
            frmD06_002.ShowDialog(Me)
            If frmD06_002.DialogResult = Windows.Forms.DialogResult.OK Then
                ' OK without an actual edit leaves the record, the button and the update-button
                ' state untouched, so reopening and confirming does not mark the form as changed.
                If g_sMemo <> m_Target.MEMO Then
                    m_Target.MEMO = g_sMemo
                    ' A memo of only blanks counts as empty for the button caption and colour. It
                    ' is still stored untrimmed in m_Target.
                    If m_Target.MEMO.Trim() = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If
                    ' Flattens the memo for a one-line label: CR and LF are each replaced by a
                    ' space, so "A" CR LF "B" becomes "A  B" with two spaces.
                    lblMemo.Text = m_Target.MEMO.Trim().Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If

            ' Setting the variable to Nothing after disposing keeps the Finally block from
            ' disposing it a second time. The Finally cleanup only acts when an exception skipped
            ' these lines.
            frmD06_002.Dispose()
            frmD06_002 = Nothing

            Call SetFocusToNextControl(Me, btnMemo, True, True, True)

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            ' Frame 0 is this handler itself, so the message names this class and method rather
            ' than the place where the exception was thrown.
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If Not frmD06_002 Is Nothing Then
                Try
                    frmD06_002.Dispose()
                    frmD06_002 = Nothing
                Catch ex As Exception
                End Try
            End If

            ' The message box appears only after the dialog has been released. An empty strErrMsg
            ' means the handler finished normally.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "出荷場所ボタン ボタンクリック"
    ''' <summary>
    ''' Same exchange as the memo button, using g_sShipVia and the ship-via dialog. The label is
    ''' blanked when the value is only whitespace.
    ''' </summary>
    Private Sub btnShipVia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShipVia.Click
        Dim strErrMsg As String = ""
        Dim frmD_ShipVia As FRM_D06_ShipVia = Nothing

        Try
            g_sShipVia = m_Target.SHIP_VIA
            frmD_ShipVia = New FRM_D06_ShipVia()
            frmD_ShipVia.ShowDialog(Me)
            If frmD_ShipVia.DialogResult = Windows.Forms.DialogResult.OK Then
                If g_sShipVia <> m_Target.SHIP_VIA Then
                    m_Target.SHIP_VIA = g_sShipVia
                    If m_Target.SHIP_VIA.Trim() = "" Then
                        lblShipVia.Text = ""
                    Else
                        lblShipVia.Text = m_Target.SHIP_VIA
                    End If
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If

            frmD_ShipVia.Dispose()
            frmD_ShipVia = Nothing

            Call SetFocusToNextControl(Me, btnShipVia, True, True, True)

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If Not frmD_ShipVia Is Nothing Then
                Try
                    frmD_ShipVia.Dispose()
                    frmD_ShipVia = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "Vesselボタン ボタンクリック"
    ''' <summary>
    ''' Same exchange as the memo button, using g_sVessel and FRM_D06_007 for the vessel name.
    ''' </summary>
    Private Sub btnVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVessel.Click
        Dim strErrMsg As String = ""
        Dim frmD06_007 As FRM_D06_007 = Nothing

        Try
            g_sVessel = m_Target.VESSEL_NAME
            frmD06_007 = New FRM_D06_007()
            frmD06_007.ShowDialog(Me)
            If frmD06_007.DialogResult = Windows.Forms.DialogResult.OK Then
                If g_sVessel <> m_Target.VESSEL_NAME Then
                    m_Target.VESSEL_NAME = g_sVessel
                    If m_Target.VESSEL_NAME.Trim() = "" Then
                        lblVessel.Text = ""
                    Else
                        lblVessel.Text = m_Target.VESSEL_NAME
                    End If
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If

            frmD06_007.Dispose()
            frmD06_007 = Nothing

            Call SetFocusToNextControl(Me, btnVessel, True, True, True)

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If Not frmD06_007 Is Nothing Then
                Try
                    frmD06_007.Dispose()
                    frmD06_007 = Nothing
                Catch ex As Exception
                End Try
            End If

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "伝票チェックボックス チェック変更"
    ''' <summary>
    ''' Any change to the check state enables the update button, including changes made from code.
    ''' </summary>
    Private Sub chkDenchoUpload_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDenchoUpload.CheckedChanged
        Call ChangeKosinBtnStateToCanUse()
    End Sub
#End Region

#Region "伝票チェックボックス Enabled変更"
    ''' <summary>
    ''' Keeps the check box's background in step with its Enabled state: transparent when usable,
    ''' the shared locked colour when not.
    ''' </summary>
    Private Sub chkDenchoUpload_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDenchoUpload.EnabledChanged
        With chkDenchoUpload
            If .Enabled = True Then
                .BackColor = System.Drawing.Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub
#End Region

#Region "フッダー部入力項目でのキー制御（外税）"
    ''' <summary>
    ''' Enter moves focus forward, and Shift+Enter moves it backward because of Not e.Shift. Space
    ''' or F4 opens the tax calculator, but only while the field's side button is visible.
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim strErrMsg As String = ""
        Dim frmD06_005 As FRM_D06_005 = Nothing

        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Enter
                    e.Handled = True
                    Call SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

                Case Windows.Forms.Keys.Space, Windows.Forms.Keys.F4
                    ' Exit Sub still passes through Finally, but strErrMsg is empty, so nothing is
                    ' shown. e.Handled stays False, so the key reaches the control.
                    If txtZeiSum.SideButtons(0).Visible = False Then
                        Exit Sub
                    End If
                    e.Handled = True
                    ' The dialog receives the record's tax-processing flag and leaves per-rate
                    ' results in g_TotalByZeirit. The field becomes the sum of IKKATUZEI over
                    ' them; for example, rates yielding 80 and 100 give 180.
                    frmD06_005 = New FRM_D06_005(m_Target.TAX_PROC_FL)  ''消費税計算
                    If frmD06_005.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        txtZeiSum.Value = 0
                        For n As Integer = 0 To g_TotalByZeirit.Count - 1
                            txtZeiSum.Value += g_TotalByZeirit(n).IKKATUZEI
                        Next

                        ' Assigning Value from code does not set Modified, and
                        ' txtZeiSum_Validating recalculates only when Modified is set. Passing
                        ' Nothing as e means the overflow path there cannot cancel anything.
                        txtZeiSum.Modified = True   ''一括消費税反映時のValidating変化通知を伝達させるため
                        Call txtZeiSum_Validating(Nothing, Nothing)
                        Call ChangeKosinBtnStateToCanUse()
                    End If
                    frmD06_005.Dispose()
                    frmD06_005 = Nothing
            End Select

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The grand-total label is recomputed only for the DenSoto and DenMeisaiSoto tax modes, as KIN
    ''' + KIN_Neb + the entered tax; for example, 10000 + 500 + 800 gives 11300. In other modes the
    ''' label is left alone, but Modified is still cleared.
    ''' </summary>
    Private Sub txtZeiSum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtZeiSum.Validating
        Dim strErrMsg As String = ""

        Try
            If txtZeiSum.Modified Then
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)
                End Select
                txtZeiSum.Modified = False
            End If

        Catch ex As System.OverflowException
            strErrMsg = "入力した外税計が大きすぎます。"
            txtZeiSum.Value = 0
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)

            If Not e Is Nothing Then e.Cancel = True

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "フッダー部入力項目でのキー制御（値引）"
    ''' <summary>
    ''' Space or F4 opens the discount calculator when the side button is visible. Delete or
    ''' Backspace can clear the minus sign, and Return moves focus like Enter in the tax field.
    ''' </summary>
    Private Sub txtNebiki_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNebiki.KeyDown
        Dim strErrMsg As String = ""
        Dim frmD06_006 As FRM_D06_006 = Nothing

        Try
            Select Case e.KeyCode
                Case Windows.Forms.Keys.Space, Windows.Forms.Keys.F4
                    With txtNebiki
                        If .SideButtons(0).Visible = False Then
                            Exit Sub
                        End If
                        e.Handled = True
                        ' Totals are refreshed before the dialog opens, so the discount calculator
                        ' starts from current figures.
                        Call RefreshTotal(-1)
                        frmD06_006 = New FRM_D06_006(m_Target.TAX_PROC_FL)  ''値引計算
                        If frmD06_006.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            txtNebiki.Value = 0
                            ' The discount becomes the sum of KIN_Neb over every tax-rate entry
                            ' returned by the dialog.
                            For n As Integer = 0 To g_TotalByZeirit.Count - 1
                                txtNebiki.Value += g_TotalByZeirit(n).KIN_Neb
                            Next

                            ' Marking the field modified makes txtNebiki_Validating run
                            ' RefreshTotal when focus later leaves the field.
                            txtNebiki.Modified = True
                            Call txtZeiSum_Validating(Nothing, Nothing)
                            Call ChangeKosinBtnStateToCanUse()
                        End If
                        frmD06_006.Dispose()
                        frmD06_006 = Nothing

                    End With

                ' With the whole text selected and a sign shown, the sign is cleared to 0. The key
                ' is not marked handled, so the control still processes Delete or Backspace
                ' itself.
                Case Windows.Forms.Keys.Delete, Windows.Forms.Keys.Back     ''DelとBKSは負数符号を取り消しとする(TAB・EnterについてもOK)
                    With txtNebiki
                        If .SelectedText = .Text AndAlso .ValueSign <> 0 Then
                            .ValueSign = 0
                        End If
                    End With

                Case Windows.Forms.Keys.Return
                    e.Handled = True
                    Call SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
            End Select

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The totals are refreshed only after an edit. Any negative value then forces the Negative
    ''' sign display, so, for example, -300 shows with its minus sign even after the sign was
    ''' cleared by Delete.
    ''' </summary>
    Private Sub txtNebiki_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNebiki.Validating
        Dim strErrMsg As String = ""

        Try
            If txtNebiki.Modified Then
                Call RefreshTotal(-1)
                txtNebiki.Modified = False
            End If

            If txtNebiki.Value < 0 Then
                txtNebiki.ValueSign = ValueSignControl.Negative
            End If

        Catch ex As System.OverflowException
            ' An overflowing discount is reset to 0 and the totals are refreshed. Focus is held
            ' only when called as a real event.
            strErrMsg = "入力した値引きが大きすぎます。"
            txtNebiki.Value = 0
            Call RefreshTotal(-1)
            If Not e Is Nothing Then e.Cancel = True

        Catch ex As Exception
            'Exceptionが発生した時の処理
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message() & ControlChars.CrLf & ControlChars.CrLf & _
                                  sf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                                  sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッド内コントロール"

    ''スプレッド内・編集オブジェクト Gotfocus時処理
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles _
            txtEditorStr_Cd.GotFocus _
        ,   txtEditorNum.GotFocus _
        ,   txtEditorStr_Nm.GotFocus _
        ,   txtEditorYmd.GotFocus _
        ,   cboEditor_Tani.GotFocus _
        ,   cboEditor_Bikou.GotFocus _
        ,   cboEditor_Denku.GotFocus _
        ,   cboEditor_Hinsyu.GotFocus _
        ,   cboEditor_Kazei.GotFocus _
        ,   cboEditor_Syukka.GotFocus

        ' Any grid editor gaining focus shows the help text for the current grid row and column.
        Call ShowSetumei("", Me.m_curRow, Me.m_curCol)

        ' For the colour date editor with a value, the selection covers the two characters
        ' starting at index 4, so typing replaces just that part.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' The built-in drop-down is suppressed. Opening it instead replays an F4 key press into the
    ''' matching editor's KeyDown handler, chosen by control name, so the drop-down button and F4
    ''' act alike.
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) Handles _
            txtEditorStr_Cd.DropDownOpening _
        ,   txtEditorNum.DropDownOpening _
        ,   txtEditorStr_Nm.DropDownOpening

        e.Cancel = True
        Dim keyea As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, keyea)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, keyea)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, keyea)
        End Select

    End Sub

    ''スプレッド内・編集オブジェクト KeyDown時処理
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _
            cboEditor_Tani.KeyDown _
        ,   cboEditor_Syukka.KeyDown _
        ,   txtEditorYmd.KeyDown _
        ,   cboEditor_Bikou.KeyDown _
        ,   cboEditor_Denku.KeyDown _
        ,   cboEditor_Hinsyu.KeyDown _
        ,   cboEditor_TankaFl.KeyDown _
        ,   cboEditor_Kazei.KeyDown

        ' While a drop-down list is open, keys are left to the list. Otherwise, any key not
        ' already handled goes to FncItiranKeyDown for grid navigation.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            'Nop.
        Else
            If Not (e.Handled) Then
                FncItiranKeyDown(sender, e)
            End If
        End If
    End Sub

#Region "商品コードDoubleClick"
    Private Sub txtEditorStr_Cd_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtEditorStr_Cd.DoubleClick

        ' The Tag carries an index. An unset Tag converts to 0 and never matches 3. The product
        ' registration program starts without waiting, and only when the index is 3, the code is
        ' not blank and the permission check passes; it receives the trimmed code.
        Dim nIndex As Integer = CType(txtEditorStr_Cd.Tag, Integer)
        If nIndex = 3 AndAlso txtEditorStr_Cd.Text.Trim() <> "" AndAlso FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
            KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim())
        End If

    End Sub
#End Region
#End Region

End Class
