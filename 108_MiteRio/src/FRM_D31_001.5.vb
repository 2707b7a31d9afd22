' Handles keyboard, focus, validation and drop-down events for the form's tax total box and its
' grid editor controls. Pressing F4 or Space on the tax box opens FRM_D31_005 modally. On OK, the
' box is reset and refilled with the sum of IKKATUZEI over g_TotalByZeirit and marked modified.
' Validation is then called directly, so the grand total label is recomputed before
' ChangeKosinBtnStateToCanUse runs. Editor drop-downs are cancelled and rerouted to the matching
' F4 key handlers, while other editor keys reach FncItiranKeyDown only when no drop-down is open.
Partial Public Class FRM_D31_001

    Inherits FRM_COM01_001

#Region "Declaration"

#End Region

#Region "Function/Sub"

#End Region

#Region "Events"

    ''' <summary>
    ''' 外税額のイベント
    ''' </summary>
    Private Sub txtZeiSum_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtZeiSum.KeyDown
        ' wMsg stays empty unless an exception is caught, and the Finally block shows a dialog
        ' only when it holds text.
        Dim wMsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    ' Enter moves focus to the next control, or to the previous one when Shift is
                    ' held, instead of being processed by the editor.
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                Case Keys.Space, Keys.F4
                    '[F4] or [SPACE] or [CtrlKey]+[Spacekey]

                    '下部明細が未入力＝表示可能なスピンボタンが無い場合＝一括設定不可
                    If Me.txtZeiSum.SideButtons.Item(0).Visible = False Then Exit Sub

                    ' The key is marked handled only after the visibility check, so it passes
                    ' through unchanged when the side button is hidden.
                    e.Handled = True

                    ' ヘッダーの外税額に 下部明細の 外税額を一括設定
                    Using wForm As New FRM_D31_005(m_Target.TAX_PROC_FL, m_Target.GENKAKE_FL)
                        ' Cancelling the dialog leaves the current tax total untouched, and Using
                        ' disposes the form on either path.
                        If wForm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub
                    End Using

                    ' 初期化のあとに加算セット
                    Me.txtZeiSum.Value = 0
                    ' For example, two entries with IKKATUZEI 80 and 100 leave the box at 180, and
                    ' an empty collection leaves it at 0.
                    For wcnt As Integer = 0 To g_TotalByZeirit.Count - 1
                        Me.txtZeiSum.Value += g_TotalByZeirit(wcnt).IKKATUZEI
                    Next

                    ' Forcing Modified makes the Validating call below take its recompute branch,
                    ' because that branch runs only while the flag is set.
                    CType(Me.txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = True


                    ' Because Nothing is passed for the event arguments, the e.Cancel step in the
                    ' overflow path is skipped and only the message and reset happen.
                    txtZeiSum_Validating(Nothing, Nothing)

                    ChangeKosinBtnStateToCanUse()

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            'ダイアログの表示
            wMsg = ex.Message & vbCrLf & vbCrLf &
                   sf.GetMethod.ReflectedType.ToString & vbCrLf &
                   sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub txtZeiSum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtZeiSum.Validating
        Dim wMsg As String = ""
        Try

            ' The flag is cleared once handled, so repeated validations without a new edit do
            ' nothing.
            If CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = True Then
                '消費税は伝票上のものなのか？
                Select Case Me.m_Target.TAX_PROC_FL
                    ' The label is updated only for these two tax modes, and other modes leave it
                    ' unchanged. For example, with m_BdTotal.KIN 1000 and a tax of 100, the label
                    ' shows 1100.
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        '消費税の額が変わったので、外税込み合計額を再計算する
                        SetNumericLabelText(Me.lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)
                End Select
                ' 消費税額の変更について
                ' 税抜き単価と数量変更では、消費税額は変更しない方向に変更します。
                ' 追加や削除等のタイミングで、D31_005で再計算し更新します。

                CType(txtZeiSum, GrapeCity.Win.Editors.EditBase).Modified = False
            End If
        Catch ex As System.OverflowException
            ' On overflow, the tax is forced to 0, the label shows only m_BdTotal.KIN, and focus
            ' is held by cancelling when event arguments exist.
            wMsg = "入力した外税計が大きすぎます。"
            txtZeiSum.Value = 0
            SetNumericLabelText(Me.lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)
            If Not e Is Nothing Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            'ダイアログの表示
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    sf.GetMethod.ReflectedType.ToString & vbCrLf &
                    sf.GetMethod.Name
        Finally
            If wMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(wMsg, C_GAMEN_NAME, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtEditor_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening

        ' Cancelling the built-in drop-down and sending a synthetic F4 KeyDown to the matching
        ' handler makes the button open the same lookup as the keyboard.
        e.Cancel = True
        Dim key As New KeyEventArgs(Keys.F4)
        ' Handlers are chosen by comparing control names, so any other sender is ignored after the
        ' drop-down has already been cancelled.
        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, key)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, key)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, key)
        End Select
    End Sub

    Private Sub txtEditor_GotFocus(sender As Object, e As System.EventArgs) _
        Handles cboEditor_Hinsyu.GotFocus, cboEditor_Kazei.GotFocus, cboEditor_Tani.GotFocus,
                cboEditor_Denku.GotFocus, cboEditor_Bikou.GotFocus,
                txtEditorStr_Cd.GotFocus, txtEditorYmd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus

        ShowSetumei("", m_curRow, m_curCol)

        'エディット入力時日付の月のみを選択する処理
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub txtEditor_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown, cboEditor_Kazei.KeyDown, cboEditor_Tani.KeyDown,
                cboEditor_Denku.KeyDown, cboEditor_Bikou.KeyDown,
                txtEditorYmd.KeyDown

        ' Keys go to the list handler only when no drop-down is open and no earlier handler
        ' consumed them, so an open list keeps its own key behaviour.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) AndAlso Not e.Handled Then
            FncItiranKeyDown(sender, e)
        End If
    End Sub

    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As System.EventArgs) Handles txtEditorStr_Cd.DoubleClick
        'ダブルクリックは商品CDのみ
        Select Case CType(txtEditorStr_Cd.Tag, Integer)
            ' Only a Tag value of 4 reacts to a double-click, and other tags do nothing.
            Case 4
                ' Blank codes are ignored, and the trimmed code is passed on only when
                ' FK01_Kengen_CanUse allows m_nKyokaKbn_HinMst.
                If txtEditorStr_Cd.Text.Trim <> "" Then
                    '権限チェック
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) Then
                        'マスターメンテ 商品マスタ起動
                        Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
                    End If
                End If
        End Select
    End Sub

#End Region

End Class
