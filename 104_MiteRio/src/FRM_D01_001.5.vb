' Handles the header fields of this form: code boxes that look up master records, buttons that
' open sub-dialogs for ship via, vessel and memo, the currency and rate pair, and the tax total.
' The code boxes share one pattern. Space or F4 in KeyDown runs a lookup, fills code and name, and
' clears Modified. Validating reruns the lookup only if Modified is still set, then clears it. The
' dialog buttons seed a shared g_ field from m_Target before ShowDialog and, after OK, copy it
' back only if it differs. Currency, rate and tax changes feed recalculation of the grid lines and
' of the grand total label.
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "解放：処理"

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtNounyuCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNounyuCd.Validating
        ' Acts only when the user edited the box; the flag is cleared at the end so a second
        ' validation of the same text does not query again.
        If txtNounyuCd.Modified = True Then
            ' An empty code runs no lookup; it offers to clear the rest of the destination fields
            ' instead.
            If txtNounyuCd.Text <> "" Then
                ' A result of 0 means a match; the fields are then filled from
                ' FK02.gusrFK02_Nounyu, and the typed code is replaced by the stored NOUNYU_CD.
                If FK02.FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                    With FK02.gusrFK02_Nounyu
                        Me.txtNounyuCd.Text = .NOUNYU_CD
                        Me.txtNounyuNm1.Text = .NOUNYU_NM1
                        Me.txtNounyuNm2.Text = .NOUNYU_NM2
                        Me.txtPostNo.Text = .POST_NO
                        Me.txtAdr1.Text = .ADR1
                        Me.txtAdr2.Text = .ADR2
                        Me.txtTelNo.Text = .TELNO
                        Me.txtFaxNo.Text = .FAXNO
                        '海外の場合
                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            ' ADR3, ADR4 and the contact field are filled only when m_Toksk is
                            ' flagged Soto; otherwise they keep whatever text they already held.
                            Me.txtAdr3.Text = .ADR3
                            Me.txtAdr4.Text = .ADR4
                            Me.txtNounyuGotantou.Text = .GOTANTOU
                        End If
                    End With
                Else
                    ' Any non-zero result clears every destination field including the code, so an
                    ' unmatched code never stays beside old details.
                    Me.txtNounyuCd.Text = ""
                    Me.txtNounyuNm1.Text = ""
                    Me.txtNounyuNm2.Text = ""
                    Me.txtPostNo.Text = ""
                    Me.txtAdr1.Text = ""
                    Me.txtAdr2.Text = ""
                    Me.txtAdr3.Text = ""
                    Me.txtAdr4.Text = ""
                    Me.txtTelNo.Text = ""
                    Me.txtFaxNo.Text = ""
                    Me.txtNounyuGotantou.Text = ""
                End If
            Else
                ''********************
                ''*空にしたときのメッセージ
                ''***********************
                If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' On Yes the code stays empty and all other destination fields are cleared; on
                    ' No they keep their old values beside the empty code.
                    Me.txtNounyuNm1.Text = ""
                    Me.txtNounyuNm2.Text = ""
                    Me.txtPostNo.Text = ""
                    Me.txtAdr1.Text = ""
                    Me.txtAdr2.Text = ""
                    Me.txtAdr3.Text = ""
                    Me.txtAdr4.Text = ""
                    Me.txtTelNo.Text = ""
                    Me.txtFaxNo.Text = ""
                    Me.txtNounyuGotantou.Text = ""
                End If
            End If
            txtNounyuCd.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：テキストのキーダウンイベント
    '*　戻値：なし
    '************************************************
    Private Sub txtNounyuKigenCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuKigenCd.KeyDown
        ' Enter moves focus instead of being typed; the third argument is False while Shift is
        ' held, and the fourth passes the sender's own TabStop.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                ' The lookup key works only on an editable box; on a read-only box Space and F4
                ' are left unhandled.
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False Then

                    e.Handled = True
                    ' This call passes True as the second argument where the Validating handler
                    ' passes False; only a result of 0 changes anything, other results leave code
                    ' and name as they were.
                    If FK02.FK02_Search_MitTekiyo(Me.txtNounyuKigenCd.Text, True) = 0 Then
                        ' When the returned code equals the typed one, the update button state is
                        ' not touched here.
                        If Me.txtNounyuKigenCd.Text <> FK02.gusrFK02_MitTekiyo.BNR_CD Then
                            'キーエディタで紐付きのコードが入力されていた場合、そのコードが取得できたコードと違っていれば
                            'コンポーネントキーイベントが発生しないため、ここで三点ボタンを操作不可⇒操作可とする
                            ChangeKosinBtnStateToCanUse()
                        End If
                        With FK02.gusrFK02_MitTekiyo
                            Me.txtNounyuKigenCd.Text = .BNR_CD
                            ' Clearing Modified right after writing the code means the Validating
                            ' handler that follows skips a second lookup of the same code.
                            DirectCast(sender, Ctl_GcColorText).Modified = False '比較基準無い値を更新
                            Me.txtNounyuKigenNm.Text = .BNR_NM
                        End With
                    End If

                End If
        End Select
    End Sub

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtNounyuKigenCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNounyuKigenCd.Validating
        ' Only an edited box is checked, and Modified is cleared at the end whatever the lookup
        ' returned.
        If Me.txtNounyuKigenCd.Modified = True Then
            ' An emptied code skips the lookup and leaves the name box untouched.
            If Me.txtNounyuKigenCd.Text <> "" Then
                If FK02.FK02_Search_MitTekiyo(Me.txtNounyuKigenCd.Text, False) = 0 Then
                    With FK02.gusrFK02_MitTekiyo
                        Me.txtNounyuKigenCd.Text = .BNR_CD
                        Me.txtNounyuKigenNm.Text = .BNR_NM
                    End With
                Else
                    ' A code with no match is cleared together with its name.
                    Me.txtNounyuKigenCd.Text = ""
                    Me.txtNounyuKigenNm.Text = ""
                End If
            End If
            Me.txtNounyuKigenCd.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：テキストのキーダウンイベント
    '*　戻値：なし
    '************************************************
    Private Sub txtTorihikiCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTorihikiCd.KeyDown
        ' Same key handling as txtNounyuKigenCd_KeyDown and the same FK02_Search_MitTekiyo lookup,
        ' filling txtTorihikiCd and txtTorihikiNm instead.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False Then
                    e.Handled = True

                    If FK02.FK02_Search_MitTekiyo(Me.txtTorihikiCd.Text, True) = 0 Then
                        If Me.txtTorihikiCd.Text <> FK02.gusrFK02_MitTekiyo.BNR_CD Then
                            'キーエディタで紐付きのコードが入力されていた場合、そのコードが取得できたコードと違っていれば
                            'コンポーネントキーイベントが発生しないため、ここで三点ボタンを操作不可⇒操作可とする
                            ChangeKosinBtnStateToCanUse()
                        End If
                        With FK02.gusrFK02_MitTekiyo
                            Me.txtTorihikiCd.Text = .BNR_CD
                            DirectCast(sender, Ctl_GcColorText).Modified = False  '比較基準無い値を更新
                            Me.txtTorihikiNm.Text = .BNR_NM
                        End With
                    End If
                End If
        End Select
    End Sub

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtTorihikiCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtTorihikiCd.Validating
        ' Same rules as txtNounyuKigenCd_Validating: empty text keeps the name, no match clears
        ' both boxes, Modified is always reset.
        If Me.txtTorihikiCd.Modified = True Then
            If Me.txtTorihikiCd.Text <> "" Then
                If FK02.FK02_Search_MitTekiyo(Me.txtTorihikiCd.Text, False) = 0 Then
                    With FK02.gusrFK02_MitTekiyo
                        Me.txtTorihikiCd.Text = .BNR_CD
                        Me.txtTorihikiNm.Text = .BNR_NM
                    End With
                Else
                    Me.txtTorihikiCd.Text = ""
                    Me.txtTorihikiNm.Text = ""
                End If
            End If
            Me.txtTorihikiCd.Modified = False
        End If
    End Sub


    '************************************************
    '*　機能：テキストのキーダウンイベント
    '*　戻値：なし
    '************************************************
    Private Sub txtNounyuBasyoCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuBasyoCd.KeyDown
        ' Same key handling and lookup as the other MitTekiyo boxes, writing into txtNounyuBasyoCd
        ' and txtNounyuBasyoNm.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False Then
                    e.Handled = True

                    If FK02.FK02_Search_MitTekiyo(Me.txtNounyuBasyoCd.Text, True) = 0 Then
                        If Me.txtNounyuBasyoCd.Text <> FK02.gusrFK02_MitTekiyo.BNR_CD Then
                            'キーエディタで紐付きのコードが入力されていた場合、そのコードが取得できたコードと違っていれば
                            'コンポーネントキーイベントが発生しないため、ここで三点ボタンを操作不可⇒操作可とする
                            ChangeKosinBtnStateToCanUse()
                        End If

                        With FK02.gusrFK02_MitTekiyo
                            Me.txtNounyuBasyoCd.Text = .BNR_CD
                            DirectCast(sender, Ctl_GcColorText).Modified = False  '比較基準無い値を更新
                            Me.txtNounyuBasyoNm.Text = .BNR_NM
                        End With
                    End If
                End If
        End Select
    End Sub

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtNounyuBasyoCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNounyuBasyoCd.Validating
        ' Validates txtNounyuBasyoCd by the same rules as the other MitTekiyo code boxes.
        If Me.txtNounyuBasyoCd.Modified = True Then
            If Me.txtNounyuBasyoCd.Text <> "" Then
                If FK02.FK02_Search_MitTekiyo(Me.txtNounyuBasyoCd.Text, False) = 0 Then
                    With FK02.gusrFK02_MitTekiyo
                        Me.txtNounyuBasyoCd.Text = .BNR_CD
                        Me.txtNounyuBasyoNm.Text = .BNR_NM
                    End With
                Else
                    Me.txtNounyuBasyoCd.Text = ""
                    Me.txtNounyuBasyoNm.Text = ""
                End If
            End If
            Me.txtNounyuBasyoCd.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：テキストのキーダウンイベント
    '*　戻値：なし
    '************************************************
    Private Sub txtYukoKigenCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtYukoKigenCd.KeyDown
        ' Same key handling and lookup as the other MitTekiyo boxes, writing into txtYukoKigenCd
        ' and txtYukoKigenNm.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False Then
                    e.Handled = True

                    If FK02.FK02_Search_MitTekiyo(Me.txtYukoKigenCd.Text, True) = 0 Then
                        If Me.txtYukoKigenCd.Text <> FK02.gusrFK02_MitTekiyo.BNR_CD Then
                            'キーエディタで紐付きのコードが入力されていた場合、そのコードが取得できたコードと違っていれば
                            'コンポーネントキーイベントが発生しないため、ここで三点ボタンを操作不可⇒操作可とする
                            ChangeKosinBtnStateToCanUse()
                        End If

                        With FK02.gusrFK02_MitTekiyo
                            Me.txtYukoKigenCd.Text = .BNR_CD
                            DirectCast(sender, Ctl_GcColorText).Modified = False  '比較基準無い値を更新
                            Me.txtYukoKigenNm.Text = .BNR_NM
                        End With
                    End If
                End If
        End Select
    End Sub

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtYukoKigenCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtYukoKigenCd.Validating
        ' Validates txtYukoKigenCd by the same rules as the other MitTekiyo code boxes.
        If Me.txtYukoKigenCd.Modified = True Then
            If Me.txtYukoKigenCd.Text <> "" Then
                If FK02.FK02_Search_MitTekiyo(Me.txtYukoKigenCd.Text, False) = 0 Then
                    With FK02.gusrFK02_MitTekiyo
                        Me.txtYukoKigenCd.Text = .BNR_CD
                        Me.txtYukoKigenNm.Text = .BNR_NM
                    End With
                Else
                    Me.txtYukoKigenCd.Text = ""
                    Me.txtYukoKigenNm.Text = ""
                End If
            End If
            Me.txtYukoKigenCd.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：船積み方法ボタンクリック処理
    '*　戻値：なし
    '************************************************
    Private Sub btnShipVia_Click(sender As System.Object, e As System.EventArgs) Handles btnShipVia.Click
        ' strErrMsg stays empty on success; the Finally block shows it only when the Catch filled
        ' it, and only after the dialog has been disposed.
        Dim strErrMsg As String = ""
        Dim ogama As FRM_D01_ShipVia = Nothing
        Try
            ' g_sShipVia is read back after the dialog; seeding it with the current value means an
            ' OK without an edit compares equal and changes nothing.
            g_sShipVia = m_Target.SHIP_VIA
            ogama = New FRM_D01_ShipVia()    '船積み方法への引き継ぎ用
            ogama.ShowDialog(Me)
            If ogama.DialogResult = Windows.Forms.DialogResult.OK Then
                ' Only a differing value is copied into m_Target and makes the update button
                ' usable.
                If g_sShipVia <> m_Target.SHIP_VIA Then
                    m_Target.SHIP_VIA = g_sShipVia
                    ' A value of spaces only gives an empty label, while m_Target keeps the spaces
                    ' as they were.
                    If m_Target.SHIP_VIA.Trim = "" Then
                        lblShipVia.Text = ""
                    Else
                        lblShipVia.Text = m_Target.SHIP_VIA
                    End If
                    ChangeKosinBtnStateToCanUse()
                End If
            End If
            ' Disposing and setting the variable to Nothing here keeps the Finally block from
            ' disposing a second time; focus moves past the button only on this success path.
            ogama.Dispose()
            ogama = Nothing
            Com09.SetFocusToNextControl(Me, btnShipVia, True, True, True)
        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this class
            ' and handler under the exception text.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            ' A live form reaches here only when an exception skipped the normal dispose; an error
            ' from this dispose is swallowed so the message below is still shown.
            If ogama IsNot Nothing Then
                Try
                    ogama.Dispose()
                    ogama = Nothing
                Catch
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '************************************************
    '*　機能：VESSELボタンクリック処理
    '*　戻値：なし
    '************************************************
    Private Sub btnVessel_Click(sender As System.Object, e As System.EventArgs) Handles btnVessel.Click
        ' Same flow as btnShipVia_Click, exchanging the value through g_sVessel and VESSEL_NAME
        ' and showing it in lblVessel.
        Dim strErrMsg As String = ""
        Dim ogama As FRM_D01_007 = Nothing
        Try
            g_sVessel = m_Target.VESSEL_NAME
            ogama = New FRM_D01_007()    'VESSELへの引き継ぎ用
            ogama.ShowDialog(Me)
            If ogama.DialogResult = Windows.Forms.DialogResult.OK Then
                If g_sVessel <> m_Target.VESSEL_NAME Then
                    m_Target.VESSEL_NAME = g_sVessel
                    If m_Target.VESSEL_NAME.Trim = "" Then
                        lblVessel.Text = ""
                    Else
                        lblVessel.Text = m_Target.VESSEL_NAME
                    End If
                    ChangeKosinBtnStateToCanUse()
                End If
            End If
            ogama.Dispose()
            ogama = Nothing
            ' Focus moves past the button only when no exception was thrown.
            Com09.SetFocusToNextControl(Me, btnVessel, True, True, True)
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            If ogama IsNot Nothing Then
                Try
                    ogama.Dispose()
                    ogama = Nothing
                Catch
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '************************************************
    '*　機能：通貨の検証イベント
    '*　戻値：なし
    '************************************************
    Private Sub cboTuka_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cboTuka.Validating
        ' Runs only after the user changed the currency; Modified is cleared at the end so leaving
        ' the box again does not recalculate.
        If cboTuka.Modified Then

            ' Example: choosing JPY forces a rate of 1 and locks the box; any other code fetches
            ' the rate for that currency at m_KjnDate.RateKjnYmd and leaves the box editable.
            If cboTuka.SelectedItem.Text = "JPY" Then   '円の場合
                With txtRate
                    .Value = 1
                    ' Clearing Modified keeps txtRate_Validating from recalculating all lines a
                    ' second time for the same rate.
                    .Modified = False
                    .ReadOnly = True
                End With
            Else                        '円以外の場合
                With txtRate
                    ' The fetched rate is what the following all-line recalculation uses, since it
                    ' reads txtRate.Value after this block.
                    .Value = MDL_FK25.FK25_GetRate(cboTuka.SelectedItem.Text, m_KjnDate.RateKjnYmd)  '取得した値をレートへ
                    .Modified = False                                                                       '設定を入力とはみなさない
                    .ReadOnly = False
                End With
            End If

            'エディットが表示中の場合、消す（エディットControlの色とボタンが残るため）
            HideEditor(False)

            '外貨単価・外貨金額を、すべての行で計算しなおす
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, True)

            'エディットが開いていた場合表示しなおす
            ShowEditor(Me.m_curRow, Me.m_curCol, False, False)

            ' The editor is hidden before the recalculation and reopened at m_curRow, m_curCol
            ' afterwards, so that order must be kept.
            cboTuka.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：通貨の値変更イベント
    '*　戻値：なし
    '************************************************
    Private Sub cboTuka_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboTuka.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, and m_Target then keeps its previous
        ' currency; otherwise m_TukaLst is indexed in step with the combo items.
        If cboTuka.SelectedIndex >= 0 Then
            ' This runs on each selection change, ahead of cboTuka_Validating when the box is
            ' left, so TUKA_CD, GAI_TANKA_KETA and GAI_KIN_KETA are already set when the lines are
            ' recalculated.
            m_Target.TUKA_CD = m_TukaLst(cboTuka.SelectedIndex).TUKA_CD
            m_Target.GAI_TANKA_KETA = m_TukaLst(cboTuka.SelectedIndex).TANKA_KETA
            m_Target.GAI_KIN_KETA = m_TukaLst(cboTuka.SelectedIndex).KIN_KETA

        End If

    End Sub

    '************************************************
    '*　機能：レートの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtRate_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating

        ' A typed rate recalculates every line with False as the second argument, where the
        ' currency path passes True.
        If txtRate.Modified Then

            '外貨単価・外貨金額を、すべての行で計算しなおす
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, False)
            ' Refreshes an open editor from its recalculated cell, instead of hiding and reopening
            ' it as the currency path does.
            EditorUpdateFromCell()

            txtRate.Modified = False
        End If

    End Sub

    '************************************************
    '*　機能：テキストのキーダウンイベント
    '*　戻値：なし
    '************************************************
    Private Sub txtTekiCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown

        ' Same key pattern as the other code boxes, but against FK02_Search_Tekiyou, which yields
        ' a code and two name lines.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False Then
                    e.Handled = True

                    If FK02.FK02_Search_Tekiyou(Me.txtTekiCd.Text, True) = 0 Then
                        If Me.txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                            'キーエディタで紐付きのコードが入力されていた場合、そのコードが取得できたコードと違っていれば
                            'コンポーネントキーイベントが発生しないため、ここで三点ボタンを操作不可⇒操作可とする
                            ChangeKosinBtnStateToCanUse()
                        End If
                        With FK02.gusrFK02_Tekiyou
                            Me.txtTekiCd.Text = .TEKI_CD
                            DirectCast(sender, Ctl_GcColorText).Modified = False  '比較基準無い値を更新
                            Me.txtTekiNm1.Text = .TEKI_NM1
                            Me.txtTekiNm2.Text = .TEKI_NM2
                        End With
                    End If
                End If
        End Select
    End Sub

    '************************************************
    '*　機能：テキストの検証ｲﾍﾞﾝﾄ
    '*　戻値：なし
    '************************************************
    Private Sub txtTekiCd_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        ' Only an edited box is looked up; empty text leaves both name lines as they were.
        If Me.txtTekiCd.Modified = True Then
            If Me.txtTekiCd.Text <> "" Then
                If FK02.FK02_Search_Tekiyou(Me.txtTekiCd.Text, False) = 0 Then
                    With FK02.gusrFK02_Tekiyou
                        Me.txtTekiCd.Text = .TEKI_CD
                        Me.txtTekiNm1.Text = .TEKI_NM1
                        Me.txtTekiNm2.Text = .TEKI_NM2
                    End With
                Else
                    ' A code with no match clears the code and both name lines.
                    Me.txtTekiCd.Text = ""
                    Me.txtTekiNm1.Text = ""
                    Me.txtTekiNm2.Text = ""
                End If
            End If
            Me.txtTekiCd.Modified = False
        End If
    End Sub

    '************************************************
    '*　機能：メモボタン
    '*　戻値：なし
    '************************************************
    Private Sub btnMemo_Click(sender As System.Object, e As System.EventArgs) Handles btnMemo.Click
        ' Same flow as btnShipVia_Click through g_sMemo, except that the result also drives the
        ' button caption and colour.
        Dim strErrMsg As String = ""
        Dim ogama As FRM_D01_002 = Nothing
        Try
            g_sMemo = m_Target.MEMO
            ogama = New FRM_D01_002()    'メモのための引き継ぎ用
            ogama.ShowDialog(Me)
            If ogama.DialogResult = Windows.Forms.DialogResult.OK Then
                If g_sMemo <> m_Target.MEMO Then
                    ' Besides m_Target, the bottom label gets the trimmed memo on one line: each
                    ' CR and each LF becomes a space, so "A", CR, LF, "B" shows as "A  B" with two
                    ' spaces.
                    m_Target.MEMO = g_sMemo
                    ' Trimmed, so a memo of only spaces or line breaks counts as no memo.
                    If m_Target.MEMO.Trim = "" Then  'スペース含み
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If
                    'ここで画面下部のメモも更新しておく
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")
                    ChangeKosinBtnStateToCanUse()
                End If
            End If
            ogama.Dispose()
            ogama = Nothing
            Com09.SetFocusToNextControl(Me, btnMemo, True, True, True)
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name

        Finally
            If ogama IsNot Nothing Then
                Try
                    ogama.Dispose()
                    ogama = Nothing
                Catch
                End Try
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '************************************************
    '*　機能：外貨計キーダウン（クリアボタンのため消去不可）
    '*　戻値：なし
    '************************************************
    Private Sub txtZeiSum_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtZeiSum.KeyDown
        ' Errors are collected in strErrMsg and shown from Finally, so no exception leaves this
        ' key handler.
        Dim strErrMsg As String = ""
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, CType(sender, Control), e.Shift = False, CType(sender, Control).TabStop, True)
                Case Keys.Space, Keys.F4
                    ' Space and F4 act only while the first side button is visible; otherwise the
                    ' key is left unhandled.
                    If Me.txtZeiSum.SideButtons(0).Visible Then
                        e.Handled = True
                        ' The dialog receives m_Target.TAX_PROC_FL; any result other than OK
                        ' leaves the handler, with Using still disposing the form and the tax
                        ' total unchanged.
                        Using frm As New FRM_D01_010(m_Target.TAX_PROC_FL)
                            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                                Exit Sub
                            End If
                        End Using
                        ' The total is rebuilt from zero as the sum of IKKATUZEI over
                        ' g_TotalByZeirit; for example, entries of 800 and 80 give 880, and an
                        ' empty list gives 0.
                        txtZeiSum.Value = 0
                        For ixTaxrate As Integer = 0 To g_TotalByZeirit.Count - 1
                            txtZeiSum.Value += g_TotalByZeirit(ixTaxrate).IKKATUZEI
                        Next
                        ' Setting Modified makes the direct Validating call recompute the grand
                        ' total; Nothing is passed for e, which the overflow branch checks before
                        ' cancelling.
                        txtZeiSum.Modified = True
                        txtZeiSum_Validating(Nothing, Nothing)
                        ChangeKosinBtnStateToCanUse()
                    End If
            End Select
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '************************************************
    '*　機能：外貨計の検証イベント
    '*　戻値：なし
    '************************************************
    Private Sub txtZeiSum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtZeiSum.Validating
        Dim strErrMsg As String = ""
        Try
            ' Only an edited tax total is processed; Case Else changes no label but still clears
            ' Modified.
            If txtZeiSum.Modified Then
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto  '伝票。

                        ' The grand total label is KIN plus KIN_Neb plus the tax; for example, KIN
                        ' 10000, KIN_Neb 0 and tax 1000 show 11000.
                        SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)

                    Case Else       '内税：外貨計キーは非活性なので、値変更はない
                End Select
                txtZeiSum.Modified = False
            End If
        Catch ex As OverflowException
            ' On overflow the tax is reset to 0 and the total relabelled without it; Modified
            ' stays set because its reset was skipped, so the next validation runs again.
            strErrMsg = "入力した外税計が大きすぎます。"
            txtZeiSum.Value = 0
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + m_BdTotal.KIN_Neb + txtZeiSum.Value.Value)
            ' e is Nothing when called from txtZeiSum_KeyDown, so only a real Validating event is
            ' cancelled to keep focus in the box.
            If e IsNot Nothing Then
                e.Cancel = True
            End If
        Catch ex As System.Exception
            ' Other errors report the exception text with this class and method name, as in the
            ' button handlers.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.CrLf &
                        ControlChars.CrLf &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf &
                        sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
