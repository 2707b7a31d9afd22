' Event handlers for the FRM_D11_001 entry screen. Choosing a GENKAKE_FL radio button rebuilds the
' slip category combo and updates the grid's slip categories. The memo, ship-via and vessel
' buttons pass text to modal dialogs through shared globals and write back only changed values.
' The tax-total and discount fields open dialogs that fill g_TotalByZeirit and then sum it. Every
' handler that changes m_Target ends by calling ChangeKosinBtnStateToCanUse, and errors are
' collected into errmsg and shown once in Finally.
Option Strict On
Option Explicit On

Imports EBP.DAT.BRIDGE
Imports EBP.DAT.CORE
Imports GrapeCity.Win.Editors
Imports FKDB
Imports FKDef.FKDef
Imports Com09
Imports FK07
Imports FK01

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "(partial)Event"

    ''' <summary>
    ''' The clicked radio button sets the new flag value. The handler then rebuilds the slip
    ''' category list for that value, chooses the default category and updates the grid. blnChgFlg
    ''' becomes True only if every step succeeds. m_Target.GENKAKE_FL is changed before the reload,
    ''' so a later failure leaves the flag changed; for that reason any failure puts the screen into
    ''' InitErr mode and tells the user to restart it.
    ''' </summary>
    Private Sub radGenkakeFl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        radGenkakeFl_Mae.Click, radGenkakeFl_Cash.Click, radGenkakeFl_Kake.Click

        Dim errmsg As String = ""
        Dim stAfGke As genmGenKakeFl
        Dim blnChgFlg As Boolean = False
        Try
            ' The match is by control Name; any sender other than the Cash or Mae radio maps to
            ' Kake.
            Select Case CType(sender, System.Windows.Forms.Control).Name
                Case radGenkakeFl_Cash.Name
                    stAfGke = genmGenKakeFl.Cash
                Case radGenkakeFl_Mae.Name
                    stAfGke = genmGenKakeFl.Mae
                Case Else
                    stAfGke = genmGenKakeFl.Kake
            End Select

            ' Clicking the radio that is already selected counts as success, so Finally does not
            ' switch to error mode.
            If m_Target.GENKAKE_FL = stAfGke Then
                blnChgFlg = True
                Exit Try
            End If

            '変更
            m_Target.GENKAKE_FL = stAfGke
            ' The form is disabled while the combo and grid are rebuilt. Finally re-enables it on
            ' every path, including exceptions.
            Me.Enabled = False
            '伝票区分コンボセット
            If FK07_SetDenkuLst("5", m_Denku, cboEditor_Denku, errmsg, genmSiyoKbn.SiyoOn, "(C06.GENKAKE_FL IN (" & CInt(m_Target.GENKAKE_FL) & ", " & CInt(genmGenKakeFl.None) & "))", False) < 0 Then
                Exit Try
            End If
            '伝票区分再セット
            Select Case m_Target.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    ' The default index is looked up by code in m_Denku after the reload above, so
                    ' this must not move before the combo is rebuilt.
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "520")
                Case genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "530")
                Case Else
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_Denku, "510")
            End Select
            ' Any nonzero return counts as a failure and leaves blnChgFlg False.
            If SpdReplaceDenku_ForGenkakeFlChanging(errmsg) <> 0 Then Exit Try

            ' The editor is redisplayed at the current grid cell so that it reflects the rebuilt
            ' category list.
            ShowEditor(m_curRow, m_curCol, False, False)
            ChangeKosinBtnStateToCanUse()

            blnChgFlg = True
        Catch ex As Exception
            ' The error text is the exception message plus the declaring type and name of this
            ' method, taken from the current stack frame. The other handlers build their messages
            ' the same way.
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
              sf.GetMethod().ReflectedType.ToString() & vbCrLf &
              sf.GetMethod().Name
        Finally
            ' This runs in Finally, so the tab stops are cleared again after every click,
            ' including failed ones. In WinForms, checking a radio button can make it a tab stop
            ' again.
            If m_IsSkip_GenkakeFl Then
                radGenkakeFl_Kake.TabStop = False
                radGenkakeFl_Cash.TabStop = False
                radGenkakeFl_Mae.TabStop = False
            End If
            Me.Enabled = True

            ' Error mode is set before the messages are shown, so the screen is already locked
            ' while they are displayed.
            If blnChgFlg = False Then Call SubChangeMode(MyMode.InitErr)
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnChgFlg = False Then
                ' This message appears after any error text whenever the change did not complete.
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf &
                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The current memo goes into the shared g_sMemo before the dialog opens. On OK, the value is
    ''' compared with m_Target.MEMO so that only a real edit updates the target, the button and the
    ''' label and enables the update button.
    ''' </summary>
    Private Sub btnMemo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMemo.Click
        Dim errmsg As String = ""
        Dim obj As FRM_D11_002 = Nothing
        Try
            ' Seeding g_sMemo with the current memo means an unedited OK compares equal and
            ' changes nothing.
            g_sMemo = m_Target.MEMO
            obj = New FRM_D11_002()
            obj.ShowDialog(Me)
            If obj.DialogResult = System.Windows.Forms.DialogResult.OK Then
                If g_sMemo <> m_Target.MEMO Then
                    'メモ入力があった時のみ
                    m_Target.MEMO = g_sMemo
                    ' A memo containing only whitespace is shown as having no memo, even though
                    ' its text is kept in m_Target.
                    If m_Target.MEMO.Trim() = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = btnColorMemoOn
                    End If
                    ' CR and LF are each replaced by a space so the memo fits on one line; for
                    ' example, "A" CR LF "B" becomes "A  B" with two spaces.
                    lblMemo.Text = m_Target.MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If
            ' The dialog is disposed and set to Nothing here so that Finally only disposes it when
            ' an exception skipped this line.
            obj.Dispose() : obj = Nothing
            ' After the dialog closes, focus moves to the control after the button.
            SetFocusToNextControl(Me, btnMemo, True, True, True)
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
              sf.GetMethod().ReflectedType.ToString() & vbCrLf &
              sf.GetMethod().Name
        Finally
            ' Any error raised during disposal is swallowed so it cannot hide the original error
            ' message.
            If obj IsNot Nothing Then
                Try
                    obj.Dispose() : obj = Nothing
                Catch ex As Exception
                End Try
            End If
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This handler follows the memo pattern, using g_sShipVia and the FRM_D11_ShipVia dialog. It
    ''' writes back only on OK with a changed value, and a whitespace-only value clears the label.
    ''' </summary>
    Private Sub btnShipVia_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnShipVia.Click
        Dim errmsg As String = ""
        Dim obj As FRM_D11_ShipVia = Nothing
        Try
            g_sShipVia = m_Target.SHIP_VIA
            obj = New FRM_D11_ShipVia()
            obj.ShowDialog(Me)
            If obj.DialogResult = System.Windows.Forms.DialogResult.OK Then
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
            ' The dialog is disposed on the normal path; Finally covers the exception path.
            obj.Dispose() : obj = Nothing
            SetFocusToNextControl(Me, btnShipVia, True, True, True)
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If obj IsNot Nothing Then
                Try
                    obj.Dispose() : obj = Nothing
                Catch ex As Exception
                End Try
            End If
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' This handler follows the memo pattern, using g_sVessel and the FRM_D11_Vessel dialog. There
    ''' is no button colour change, and the label is cleared when the vessel name is blank after
    ''' trimming.
    ''' </summary>
    Private Sub btnVessel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVessel.Click
        Dim errmsg As String = ""
        Dim obj As FRM_D11_Vessel = Nothing
        Try
            g_sVessel = m_Target.VESSEL_NAME
            obj = New FRM_D11_Vessel()
            obj.ShowDialog(Me)
            If obj.DialogResult = System.Windows.Forms.DialogResult.OK Then
                If g_sVessel <> m_Target.VESSEL_NAME Then
                    'Vessel入力があった時のみ
                    m_Target.VESSEL_NAME = g_sVessel
                    If m_Target.VESSEL_NAME.Trim() = "" Then
                        lblVessel.Text = ""
                    Else
                        lblVessel.Text = m_Target.VESSEL_NAME
                    End If
                    Call ChangeKosinBtnStateToCanUse()
                End If
            End If
            ' The dialog is disposed here and the variable set to Nothing so Finally does not
            ' dispose it again.
            obj.Dispose() : obj = Nothing
            SetFocusToNextControl(Me, btnVessel, True, True, True)
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
        Finally
            If obj IsNot Nothing Then
                Try
                    obj.Dispose() : obj = Nothing
                Catch ex As Exception
                End Try
            End If
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus forward, or backward when Shift is held. Space or F4 opens the per-rate
    ''' tax dialog, but only while the side button is shown. On OK, the field is set to the sum of
    ''' IKKATUZEI over g_TotalByZeirit; for example, rows of 80 and 100 give 180.
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim errmsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, System.Windows.Forms.Control), Not e.Shift, CType(sender, System.Windows.Forms.Control).TabStop, True)

                Case Keys.Space, Keys.F4
                    ' When the side button is hidden, the key is left unhandled and no dialog
                    ' opens.
                    If txtZeiSum.SideButtons.Item(0).Visible = ButtonVisibility.NotShown Then
                        Exit Try
                    End If
                    e.Handled = True

                    Dim dlgRes As DialogResult
                    ' The dialog receives the current TAX_PROC_FL. Only its result is kept after
                    ' Using disposes it.
                    Using obj As New FRM_D11_005(m_Target.TAX_PROC_FL)
                        dlgRes = obj.ShowDialog(Me)
                    End Using
                    If dlgRes <> DialogResult.OK Then
                        Exit Try
                    End If

                    '税率別の外税計を合計して再表示
                    txtZeiSum.Value = 0D
                    For i As Integer = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next i
                    ' Setting Value from code does not set Modified, and Validating only
                    ' recalculates when Modified is True. The direct call passes Nothing, which
                    ' Validating allows for by checking e before setting Cancel.
                    txtZeiSum.Modified = True
                    txtZeiSum_Validating(Nothing, Nothing)

                    ChangeKosinBtnStateToCanUse()
            End Select
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
               sf.GetMethod().ReflectedType.ToString() & vbCrLf &
               sf.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' In the DenSoto and DenMeisaiSoto tax modes, the grand total label is recomputed as KIN +
    ''' KIN_Neb + the entered tax; for example, 1000, 0 and 90 give 1090. Other modes leave the
    ''' label unchanged, but Modified is still cleared.
    ''' </summary>
    Private Sub txtZeiSum_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtZeiSum.Validating
        Dim errmsg As String = ""
        Try
            If txtZeiSum.Modified Then
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto,
                         genmTaxProcFl.DenMeisaiSoto

                        SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)
                End Select

                ' Clearing Modified stops the next validation from recalculating when nothing has
                ' been edited.
                txtZeiSum.Modified = False
            End If
        Catch ex As OverflowException
            ' An overflowing decimal sum resets the tax to 0, recomputes the label from that value
            ' and cancels validation so focus stays on the field.
            errmsg = "入力した外税計が大きすぎます。"
            txtZeiSum.Value = New Decimal?(0)
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)
            If e IsNot Nothing Then e.Cancel = True
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                sf.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Space or F4 refreshes the totals and then opens the per-rate discount dialog. On OK, the
    ''' field is set to the sum of KIN_Neb over g_TotalByZeirit. Delete or Backspace with the whole
    ''' text selected also clears the sign. Enter moves focus in the same way as in the tax field.
    ''' </summary>
    Private Sub txtNebiki_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNebiki.KeyDown
        Dim errmsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    If txtNebiki.SideButtons.Item(0).Visible = ButtonVisibility.NotShown Then
                        Exit Try
                    End If
                    e.Handled = True

                    ' Totals are refreshed before the dialog is shown.
                    RefreshTotal(-1)

                    Dim dlgRes As DialogResult
                    Using obj As New FRM_D11_006(m_Target.TAX_PROC_FL)
                        dlgRes = obj.ShowDialog(Me)
                    End Using
                    If dlgRes <> DialogResult.OK Then
                        Exit Try
                    End If

                    '税率別の値引きを合計して再表示
                    txtNebiki.Value = 0D
                    For i As Integer = 0 To g_TotalByZeirit.Count - 1
                        txtNebiki.Value += g_TotalByZeirit(i).KIN_Neb
                    Next i

                    ChangeKosinBtnStateToCanUse()

                Case Keys.Delete, Keys.Back
                    With txtNebiki
                        ' The sign is reset only when the whole text is selected, so a full delete
                        ' does not leave a lone sign behind.
                        If .SelectedText = .Text AndAlso .ValueSign <> ValueSignControl.None Then
                            .ValueSign = ValueSignControl.None
                        End If
                    End With

                Case Keys.Enter
                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, System.Windows.Forms.Control), Not e.Shift, CType(sender, System.Windows.Forms.Control).TabStop, True)
            End Select
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
              sf.GetMethod().ReflectedType.ToString() & vbCrLf &
              sf.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' An edited discount triggers a total refresh. An overflow resets the discount to 0, refreshes
    ''' the totals again and cancels validation when called with real event arguments.
    ''' </summary>
    Private Sub txtNebiki_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNebiki.Validating
        Dim errmsg As String = ""
        Try
            If txtNebiki.Modified Then
                RefreshTotal(-1)
                ' Modified is cleared only after a successful refresh. On overflow, the catch
                ' resets the value instead.
                txtNebiki.Modified = False
            End If
        Catch ex As OverflowException
            errmsg = "入力した値引きが大きすぎます。"
            txtNebiki.Value = New Decimal?(0)
            RefreshTotal(-1)
            If e IsNot Nothing Then e.Cancel = True
        Catch ex As Exception
            Dim sf As New StackFrame(0)
            errmsg = ex.Message & vbCrLf & vbCrLf &
              sf.GetMethod().ReflectedType.ToString() & vbCrLf &
              sf.GetMethod().Name
        Finally
            If errmsg <> "" Then
                MessageBox.Show(errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '定型外摘要入力欄 ドロップダウンクリック時
    Private Sub txtEditor_DropDownOpen(ByVal sender As Object, ByVal e As DropDownOpeningEventArgs) Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        ' The control's own drop-down is cancelled. The same path as pressing F4 runs instead, so
        ' the drop-down button and F4 behave the same.
        e.Cancel = True

        ' A synthetic F4 key event is passed to the KeyDown handler that matches the sending
        ' control.
        Dim eE As New KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name : txtEditorStr_Cd_KeyDown(sender, eE)
            Case txtEditorStr_Nm.Name : txtEditorStr_Nm_KeyDown(sender, eE)
            Case txtEditorNum.Name : txtEditorNum_KeyDown(sender, eE)
        End Select
    End Sub

    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditorStr_Cd.GotFocus, cboEditor_Tani.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Hinsyu.GotFocus, cboEditor_Kazei.GotFocus, cboEditor_Bikou.GotFocus
        ' The description area is updated for the current grid cell whenever any editor control
        ' receives focus.
        ShowSetumei("", m_curRow, m_curCol)

        ' The check compares the runtime type name as a string, so only that exact type matches,
        ' not subclasses.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim uD As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)

            If Not IsNothing(uD.Value) Then
                ' When a value is present, two characters starting at offset 4 are preselected.
                uD.SelectionStart = 4
                uD.SelectionLength = 2
            End If
            uD = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Keys pressed in the grid's combo and date editors are forwarded to FncItiranKeyDown. They
    ''' are skipped while a drop-down list is open or when an earlier handler has already handled
    ''' the key.
    ''' </summary>
    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown, cboEditor_Kazei.KeyDown, cboEditor_Bikou.KeyDown, cboEditor_TankaFl.KeyDown
        '----- ComboBox ドロップダウン中は処理しない
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub
        If e.Handled Then Exit Sub
        FncItiranKeyDown(sender, e)
    End Sub

#Region " Jan1903追加テキスト用 "
    ''' <summary>
    ''' Double-clicking starts the master registration program without waiting and passes it the
    ''' trimmed code. This happens only when the control's Tag is 4, the code is not blank and
    ''' FK01_Kengen_CanUse allows m_nKyokaKbn_HinMst.
    ''' </summary>
    Private Sub txtEditorStr_Cd_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        Dim nFrmTag As Integer = CInt(txtEditorStr_Cd.Tag)
        If nFrmTag = 4 Then
            If txtEditorStr_Cd.Text.Trim() <> "" Then
                If Not FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                    Exit Sub
                End If
                KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim())
            End If
        End If
    End Sub
#End Region
#End Region

End Class
