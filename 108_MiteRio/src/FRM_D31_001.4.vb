' Handles the header-area events of a supplier entry form. Combo boxes, check boxes and text boxes
' write their values into m_Target or look up master records through the FK02 search routines,
' then fill the dependent boxes and labels. Most user edits call ChangeKosinBtnStateToCanUse so
' the update button tracks unsaved changes. Validating handlers act only when the control's
' Modified flag is set and clear it afterwards. Space/F4 searches clear Modified themselves, so
' focus leaving does not repeat the lookup. GetSaimuInfo combines FK20 balances with this
' document's unsaved amounts and shows them in a modal dialog, while currency, rate and
' payment-mode changes recalculate the grid lines.
Option Strict On
Option Explicit On

Imports LornefenCommon

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "イベント(税処理方法ComboBox)"
    ''' <summary>
    ''' 税処理方法ComboBox選択イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        ' SelectedItem.Tag is cast straight to genmTaxProcFl and stored in m_Target, so each
        ' item's Tag has to hold that enum type or CType throws. GetSaimuInfo later branches on
        ' this stored value.
        Me.m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, FKDef.genmTaxProcFl)
    End Sub
#End Region

#Region "イベント(計上CheckBox)"
    ''' <summary>
    ''' 計上CheckBoxチェック変更イベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkKeijoFl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKeijoFl.CheckedChanged
        ' Any toggle of the posting box counts as an edit. GetSaimuInfo also reads this box to
        ' decide whether this document's amounts are added to the balances.
        ChangeKosinBtnStateToCanUse()
    End Sub

    ''' <summary>
    ''' 計上CheckBox EnabledChangedイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub chkKeijoFl_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkKeijoFl.EnabledChanged
        With chkKeijoFl
            ' Disabled boxes get the shared locked colour so they match other read-only controls,
            ' and enabled ones return to Transparent to show the parent's background.
            If .Enabled = True Then
                .BackColor = System.Drawing.Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

#End Region

#Region "イベント(伝票日付)"
    ''' <summary>
    ''' 伝票日付テキストボックスValidatedイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtDenYmd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDenYmd.Validated
        Dim sErrMsg As String = ""

        ' Modified is set by typing, so tabbing through or setting Text in code skips the
        ' recalculation. It is cleared at the end so a later Validated with no edit does nothing.
        If txtDenYmd.Modified = True Then
            '締日計算
            If Trim(txtDenYmd.Text) <> "" Then
                ' The closing date is derived from the typed document date, the supplier's
                ' SIME_TYPE and the SIME_YMD and KET_MD fields of m_SimeYmdChkArgs.
                ' txtSimeYmd_MouseEnter later checks against the same structure. On a zero return
                ' the text placed in sErrMsg goes into the closing-date box, and on any other
                ' return that box keeps its old text. A blank date skips this call.
                If FK01_CalcSimeYmd(txtDenYmd.Text, Me.m_Sirsk.SIME_TYPE, Me.m_SimeYmdChkArgs.SIME_YMD, _
                                    Me.m_SimeYmdChkArgs.KET_MD, sErrMsg) = 0 Then
                    txtSimeYmd.Text = sErrMsg
                End If
            End If

            '計上日関連
            ResetKjnDate(txtDenYmd.Text, True, True)

            ' Base dates are reset from the document date even when it is blank, and then
            ' EditorUpdateFromCell reloads the open grid editor from its current cell.
            Call EditorUpdateFromCell()
            txtDenYmd.Modified = False
        End If
    End Sub
#End Region

#Region "イベント(入力済の締日ボックスのクリック又はフォーカスを取得)"
    ''' <summary>
    ''' 入力済の締日ボックスのMouseEnterイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtSimeYmd_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseEnter
        Dim iRtn As Integer
        Dim sErrMsg As String = ""
        Dim sKaisyu As String = ""

        ' The closing date is checked against m_SimeYmdChkArgs and m_sKaisyuCd, and the
        ' collection-method text comes back in sKaisyu. A zero return with blank text shows a "not
        ' set" message, and one with text gets a heading line prefixed. Any other return shows
        ' sErrMsg instead. The result goes only to the explanation label and is replaced when the
        ' mouse leaves.
        iRtn = FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, m_sKaisyuCd, sKaisyu, sErrMsg)

        If iRtn = 0 Then
            If sKaisyu.Trim = "" Then
                sKaisyu = "この締日の回収方法は設定されていません"
            Else
                sKaisyu = "<この締日の回収方法>" & vbCrLf & sKaisyu
            End If
        Else
            sKaisyu = sErrMsg
        End If

        lblSetumei.Text = sKaisyu
    End Sub

    ''' <summary>
    ''' 入力済の締日ボックスのMouseLeaveイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtSimeYmd_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSimeYmd.MouseLeave
        ' Leaving restores the explanation for whichever control has focus, at the current grid
        ' row and column, replacing the MouseEnter text.
        Me.ShowSetumei(Me.ActiveControl.Name, m_curRow, m_curCol)
    End Sub
#End Region

#Region "ファンクション(仕入先債務残高)検索・印刷"
    ''' <summary>
    ''' 仕入先債務残高検索・印刷
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSaimuInfo() As Integer
        ' -255 stays the return value unless every step up to closing the dialog succeeds. A
        ' failed FK20 call or any exception returns it.
        Dim iRetCd As Integer = -255
        Dim sErrMsg As String = ""
        Dim DlgSaimu As FRM_FK20_SIR = Nothing
        Dim usrFK20_InitJoken As FK20.typFK20Saimu
        usrFK20_InitJoken = New FK20.typFK20Saimu

        Try
            ' The conditions are reset and then filled from the current supplier record.
            ' JogaiSirDataNo receives this document's DATA_NO and JogaiShaDataNo receives 0 before
            ' CalcSirskSimu runs with the document date.
            usrFK20_InitJoken.Initialize_Joken()
            usrFK20_InitJoken.SihskCd = m_Sirsk.SIHSK_CD
            usrFK20_InitJoken.SihskRm = m_Sirsk.SIHSK_RM
            usrFK20_InitJoken.SousaiTokskCd = m_Sirsk.SOUSAI_TOKSK_CD
            usrFK20_InitJoken.JogaiSirDataNo = m_Target.DATA_NO
            usrFK20_InitJoken.JogaiShaDataNo = 0

            ' A non-zero return adds a heading to the FK20 message and leaves through Exit Try.
            ' The Finally block then shows the message and the function returns -255.
            If FK20.CalcSirskSimu(Me.txtDenYmd.Text, usrFK20_InitJoken, sErrMsg) <> 0 Then
                sErrMsg = "仕入先債務情報の失敗しました。" & vbCrLf & vbCrLf & sErrMsg
                Exit Try
            End If

            '掛計上チェックボックスチェックONの場合
            If Me.m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso _
                    Me.chkKeijoFl.Checked = True Then

                '今回伝票分の金額を反映
                With usrFK20_InitJoken
                    ' For a Kake document whose posting box is checked, the slip's Kake_KIN and
                    ' Syokeihi_KIN totals from m_BdTotal are added to the fetched KaikkZan and
                    ' MiharaiZan.
                    .KaikkZan += Me.m_BdTotal.Kake_KIN
                    .MiharaiZan += Me.m_BdTotal.Syokeihi_KIN
                End With
                '今回伝票分の金額を反映するとき売上・入金・出金の掛欄に発生している
                '外貨→円換算金額も含まれている場合は考慮の上その分は減算する(反映しない)
                Dim dblZeiSum As Decimal
                Dim dblKake_KIN As Decimal
                Dim dblSyokeihi_KIN As Decimal

                ' Tax is added according to the stored tax-processing value. DenSoto and
                ' DenMeisaiSoto sum the lump-sum tax per rate from g_TotalByZeirit, and SeiqSoto
                ' reads each grid line's tax. Any other value adds no tax.
                Select Case m_Target.TAX_PROC_FL
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        dblZeiSum = Me.txtZeiSum.Value.Value

                        '一括税額合計
                        For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                            ' Example: two rate entries with Kake_IKKATUZEI of 500 and 160 give
                            ' dblKake_KIN 660, which is then added to KaikkZan.
                            dblKake_KIN += MDL_Main.g_TotalByZeirit(i).Kake_IKKATUZEI
                            dblSyokeihi_KIN += MDL_Main.g_TotalByZeirit(i).Syokeihi_IKKATUZEI
                        Next

                        '掛本体額, 払税額計
                        dblZeiSum += dblKake_KIN + dblSyokeihi_KIN

                        With usrFK20_InitJoken
                            .KaikkZan += dblKake_KIN
                            .MiharaiZan += dblSyokeihi_KIN
                        End With
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        '請求書単位

                        '消費税区分がクリアされる、または課税区分が無効に変更(消費税区分が未課税(997)になる)されたら
                        '切り捨てられるようになる請求書単位においての計上された請求書の場合の考慮

                        If m_SirNew.DEN_NO = 999999999 Then
                            ' This line scan runs only when m_SirNew.DEN_NO equals 999999999. Each
                            ' grid line takes DanSuu rows, and when RowAdd is allowed the last
                            ' block is left out. Example: RowCount 9, DanSuu 3 and RowAdd True
                            ' give iMaxRow 5 and iLastTop 3, so ypos visits 0 and 3, which is two
                            ' lines.
                            Dim iMaxRow As Integer = spd1_Main.RowCount - 1
                            If m_GamenKyoka.RowAdd = True Then
                                iMaxRow -= m_SpdInfo.DanSuu
                            End If
                            Dim iLastTop As Integer = iMaxRow - m_SpdInfo.DanSuu + 1
                            For ypos As Integer = 0 To iLastTop Step m_SpdInfo.DanSuu
                                ' The tax code and tax amount sit at fixed row offsets (Dan) and
                                ' columns (Retu) inside each block, so both are read relative to
                                ' the block's top row ypos.
                                Dim strSYOZEI_KBN As String = SpdComm.GetCellValue_String(spd1_Main, ypos + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu)
                                Dim dblSYOHIZEI_KIN As Decimal = SpdComm.GetCellValue_Decimal(spd1_Main, ypos + m_SpdInfo.Fld(fldId.ZEI).Dan, m_SpdInfo.Fld(fldId.ZEI).Retu)

                                ' Tax on lines whose code is "997" goes into MiharaiZan, and every
                                ' other line's tax goes into KaikkZan.
                                If strSYOZEI_KBN = "997" Then
                                    usrFK20_InitJoken.MiharaiZan += dblSYOHIZEI_KIN
                                Else
                                    usrFK20_InitJoken.KaikkZan += dblSYOHIZEI_KIN
                                End If
                            Next
                        End If
                End Select
            End If

            ' KaikkSaimu has to be summed after the adjustments above so it includes this
            ' document's amounts, and before JunKaikkSaimu, which is derived from it.
            usrFK20_InitJoken.KaikkSaimu = usrFK20_InitJoken.KaikkZan + _
                                            usrFK20_InitJoken.MiharaiZan + _
                                            usrFK20_InitJoken.MiotiSite


            '前払の場合終了時仕入残高へ打消しかけた額を反映する
            If Me.m_Target.GENKAKE_FL = FKDef.genmGenKakeFl.Mae AndAlso _
                    Me.chkKeijoFl.Checked = True Then
                ' For a Mae document whose posting box is checked, the grand-total label is
                ' converted to Decimal and subtracted from MharZan. For example, 50000 minus 20000
                ' leaves 30000. Label text that does not convert throws and ends in the Catch.
                usrFK20_InitJoken.MharZan -= CType(Me.lblGokeiKin.Text, Decimal)
            End If

            ' Net debt is KaikkSaimu minus UrikkSaiken minus MharZan. For example, 300000 minus
            ' 100000 minus 30000 gives 170000.
            usrFK20_InitJoken.JunKaikkSaimu = usrFK20_InitJoken.KaikkSaimu - _
                                                usrFK20_InitJoken.UrikkSaiken - _
                                                usrFK20_InitJoken.MharZan

            '債務残高画面表示
            DlgSaimu = New FRM_FK20_SIR(usrFK20_InitJoken)
            ' The modal dialog receives the completed structure. It is disposed and set to Nothing
            ' right after it closes, so the Finally block does not dispose it a second time.
            DlgSaimu.ShowDialog(Me)
            DlgSaimu.Dispose()
            DlgSaimu = Nothing

            iRetCd = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so the message names the
            ' class and method that caught the exception.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally
            ' This disposal covers the exception path, where the dialog exists but was not yet
            ' disposed. Errors from Dispose are swallowed so the message below is still shown.
            If DlgSaimu IsNot Nothing Then
                Try
                    DlgSaimu.Dispose()
                    DlgSaimu = Nothing
                Catch ex As Exception
                End Try
            End If
            ' FK20 failures and caught exceptions both reach the user here, after cleanup.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRetCd
    End Function

#End Region

#Region "イベント(担当者)"
    ''' <summary>
    ''' 担当者KeyDownイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtTanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                ' Space or F4 opens the search. It is ignored on a read-only box, and otherwise
                ' the key is marked handled so no space is typed.
                If txtTanCd.ReadOnly = True Then
                    Exit Sub
                End If

                e.Handled = True

                ' Any non-zero return from the interactive search leaves the code, labels and
                ' m_Tanto unchanged.
                If FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) <> 0 Then Exit Sub

                ' The update button is enabled only when the chosen code differs from the typed
                ' one, so picking the same person again is not counted as an edit.
                If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                Me.m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    txtTanCd.Text = .TAN_CD
                    ' Modified is cleared so that the Validating run when focus leaves does not
                    ' repeat the lookup.
                    txtTanCd.Modified = False
                    lblTanRm.Text = .TAN_RM
                    lblJigyouRm.Text = .JIGYOU_RM
                End With
                txtTanCd_Validating(txtTanCd, Nothing)

            Case Keys.Enter
                ' Enter is consumed and moves focus to the next control, or to the previous one
                ' when Shift is held.
                e.Handled = True

                'FW注意喚起
                Call SetFocusToNextControl(Me, DirectCast(sender, Control), Not (e.Shift), DirectCast(sender, Control).TabStop, True)

        End Select
    End Sub

    ''' <summary>
    ''' 担当者Validatingイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        ' Only a typed change triggers the lookup. A found code is replaced by the master's code
        ' and names. A code that is not found, or a blank box, resets m_Tanto and clears the code
        ' and both labels, so after an edit m_Tanto and the labels agree.
        If txtTanCd.Modified = True Then
            If txtTanCd.Text <> "" Then
                'FK02 担当者検索
                If FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                    Me.m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    Me.m_Tanto.Initialize()
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
            Else
                Me.m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If
            txtTanCd.Modified = False
        End If
    End Sub

#End Region

#Region "イベント(直送先)"
    ''' <summary>
    ''' 直送先KeyDownイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtChokusoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtChokusoCd.KeyDown
        ' The code as it stood before the search is captured here and stored in the shared
        ' gusrFK02_ChokusoCdTop just before the search runs.
        Dim usrKnskJoken As New typChokusoKnskInitJoken, sChokusoCdTop As String = txtChokusoCd.Text

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtChokusoCd.ReadOnly = True Then
                    Exit Sub
                End If

                e.Handled = True

                '条件初期化
                usrKnskJoken.Initialize()

                'データ取得
                If gunyKNSK_INIT_SIR_CHOKUSO = FKDef.genmKnskInitSirChokuso.TanJigyou Then
                    ' The search filter depends on gunyKNSK_INIT_SIR_CHOKUSO. TanJigyou filters by
                    ' the selected person's JIGYOU_CD, and Sirsk filters by the code in
                    ' txtSirskCd. Any other value leaves both conditions as initialized.
                    usrKnskJoken.JigyouCd = Me.m_Tanto.JIGYOU_CD
                ElseIf gunyKNSK_INIT_SIR_CHOKUSO = FKDef.genmKnskInitSirChokuso.Sirsk Then
                    usrKnskJoken.SirskCd = txtSirskCd.Text
                End If

                gusrFK02_ChokusoCdTop = sChokusoCdTop     '検索直前の直送先コード保持

                'FK02検索
                If FK02_Search_Chokuso(usrKnskJoken.SirskCd, txtChokusoCd.Text, True, FK02.FK02Siyokbn.SiyoOn, usrKnskJoken.JigyouCd) <> 0 Then Exit Sub

                With gusrFK02_Chokuso

                    ' The update button is enabled only when the chosen code differs from the one
                    ' in the box before the copy.
                    If txtChokusoCd.Text <> .CHOKUSO_CD Then
                        ChangeKosinBtnStateToCanUse()
                    End If

                    txtChokusoCd.Text = .CHOKUSO_CD
                    txtChokusoCd.Modified = False
                    txtChokusoNm1.Text = .CHOKUSO_NM1
                    txtChokusoNm2.Text = .CHOKUSO_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    txtFaxNo.Text = .FAXNO

                    ' ADR3 and ADR4 are copied only for suppliers flagged Soto, so for others
                    ' those boxes keep their previous text.
                    If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                        txtAdr3.Text = .ADR3
                        txtAdr4.Text = .ADR4
                    End If
                End With

            Case Keys.Enter
                e.Handled = True

                'FW注意喚起
                Call SetFocusToNextControl(Me, DirectCast(sender, Control), Not (e.Shift), DirectCast(sender, Control).TabStop, True)

        End Select
    End Sub

    ''' <summary>
    ''' 直送先Validatingイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtChokusoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtChokusoCd.Validating
        ' The typed-code lookup passes no supplier or JIGYOU filter, unlike the key search. A code
        ' that is not found clears every delivery field, including ADR3 and ADR4.
        If txtChokusoCd.Modified = True Then
            If txtChokusoCd.Text <> "" Then
                'FK02検索
                If FK02_Search_Chokuso("", txtChokusoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                    With gusrFK02_Chokuso
                        txtChokusoCd.Text = .CHOKUSO_CD
                        txtChokusoNm1.Text = .CHOKUSO_NM1
                        txtChokusoNm2.Text = .CHOKUSO_NM2
                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2
                        txtTelNo.Text = .TELNO
                        txtFaxNo.Text = .FAXNO

                        If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            txtAdr3.Text = .ADR3
                            txtAdr4.Text = .ADR4
                        End If
                    End With
                Else
                    txtChokusoCd.Text = ""
                    txtChokusoNm1.Text = ""
                    txtChokusoNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtAdr3.Text = ""
                    txtAdr4.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""
                End If

            Else
                ' When the code is blanked, the user is asked whether to clear the rest. Answering
                ' No keeps the names, address and phone numbers next to an empty code.
                If MessageBox.Show("コード以外の直送先情報も表示クリアしますか？", C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    txtChokusoNm1.Text = ""
                    txtChokusoNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtAdr3.Text = ""
                    txtAdr4.Text = ""
                    txtTelNo.Text = ""
                    txtFaxNo.Text = ""
                End If

            End If
            txtChokusoCd.Modified = False
        End If
    End Sub
#End Region

#Region "イベント(通貨コンボボックス)"

    ''' <summary>
    ''' 通貨コンボボックスValidatingイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cboTuka_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTuka.Validating
        If cboTuka.Modified Then
            ' JPY fixes the rate at 1 and locks the box. Any other currency loads the rate for
            ' m_KjnDate.RateKjnYmd and leaves it editable. Clearing txtRate.Modified stops
            ' txtRate_Validating from recalculating a second time.
            If cboTuka.SelectedItem.Text = "JPY" Then
                txtRate.Value = 1
                txtRate.Modified = False
                txtRate.ReadOnly = True
            Else
                txtRate.Value = FK25_GetRate(cboTuka.SelectedItem.Text, m_KjnDate.RateKjnYmd)
                txtRate.Modified = False
                txtRate.ReadOnly = False
            End If
            ' The cell editor is hidden while every line is recalculated with the new rate, then
            ' reshown on the current row and column.
            Me.HideEditor(False)
            Call Me.ResetGaiTankaAndGaiKin_AllLine(CDec(txtRate.Value), True)
            Me.ShowEditor(Me.m_curRow, Me.m_curCol, False, False)
            cboTuka.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' 通貨コンボボックスSelectedIndexChangedイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub cboTuka_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTuka.SelectedIndexChanged
        ' SelectedIndex is -1 when nothing is selected, and this guard avoids indexing m_TukaLst
        ' with it. Because the same index is used, the combo's item order has to match m_TukaLst's
        ' order.
        If cboTuka.SelectedIndex >= 0 Then
            Me.m_Target.TUKA_CD = Me.m_TukaLst(cboTuka.SelectedIndex).TUKA_CD
            Me.m_Target.GAI_TANKA_KETA = Me.m_TukaLst(cboTuka.SelectedIndex).TANKA_KETA
            Me.m_Target.GAI_KIN_KETA = Me.m_TukaLst(cboTuka.SelectedIndex).KIN_KETA
        End If
    End Sub

#End Region

#Region "イベント(レート)"

    ''' <summary>
    ''' レートテキストボックスValidatingイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating
        If txtRate.Modified = True Then
            ' A typed rate recalculates every line, and the cell editor is then reloaded from its
            ' recalculated cell.
            Me.ResetGaiTankaAndGaiKin_AllLine(CDec(txtRate.Value), False)
            Me.EditorUpdateFromCell()
            txtRate.Modified = False
        End If
    End Sub
#End Region

#Region "イベント(摘要)"

    ''' <summary>
    ''' 摘要KeyDownイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown
        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                ' Space or F4 opens the search unless the box is read-only. The key is consumed,
                ' and a non-zero return leaves the boxes unchanged.
                If txtTekiCd.ReadOnly = True Then
                    Exit Sub
                End If

                e.Handled = True

                'FK02 摘要検索
                If FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then Exit Sub

                ' The update button is enabled only when the chosen code differs from the typed
                ' one, and clearing Modified below stops Validating from looking the code up
                ' again.
                If txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                With gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With

            Case Keys.Enter
                e.Handled = True

                'FW注意喚起
                Call SetFocusToNextControl(Me, DirectCast(sender, Control), Not (e.Shift), DirectCast(sender, Control).TabStop, True)

        End Select
    End Sub

    ''' <summary>
    ''' 摘要Validatingイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        ' A typed code that is not found clears the code and both names. A blank code leaves the
        ' names as they were.
        If txtTekiCd.Modified = True Then
            If txtTekiCd.Text <> "" Then
                'FK02 摘要検索
                If FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                    With gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm1.Text = .TEKI_NM1
                        txtTekiNm2.Text = .TEKI_NM2
                    End With
                Else
                    txtTekiCd.Text = ""
                    txtTekiNm1.Text = ""
                    txtTekiNm2.Text = ""
                End If
            End If
            txtTekiCd.Modified = False
        End If
    End Sub
#End Region

#Region "イベント(掛前現キRadioButton)"
    ''' <summary>
    ''' 掛前現キRadioButtonクリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub radGenkakeFl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles radGenkakeFl_Kake.Click, radGenkakeFl_Mae.Click, radGenkakeFl_Cash.Click

        Dim iRtn As Integer
        Dim sErrMsg As String = ""
        Dim nextGenkake As FKDef.genmGenKakeFl
        Dim isSuccessed As Boolean = False

        Try
            ' The clicked button's Name picks the new mode, and any sender other than the Cash or
            ' Mae button is treated as Kake.
            Select Case CType(sender, Control).Name
                Case Me.radGenkakeFl_Cash.Name
                    nextGenkake = FKDef.genmGenKakeFl.Cash
                Case Me.radGenkakeFl_Mae.Name
                    nextGenkake = FKDef.genmGenKakeFl.Mae
                Case Else
                    nextGenkake = FKDef.genmGenKakeFl.Kake
            End Select

            ' Clicking the mode that is already selected returns at once with isSuccessed True.
            ' The Finally block then only adjusts tab stops and re-enables the form.
            If Me.m_Target.GENKAKE_FL = nextGenkake Then
                isSuccessed = True
                Return
            Else
                Me.m_Target.GENKAKE_FL = nextGenkake
            End If

            ' The form is disabled while the grid is reworked, and the Finally block re-enables it
            ' on every path, including early returns and exceptions.
            Me.Enabled = False

            '伝区ComboBox表示切替
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            '現金/前払/掛で初期伝区対象が異なるため、一旦取得し直し
            Select Case Me.m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    ' The initial index m_nInitDenkuIdx is looked up again for the new mode: "120"
                    ' for Cash, "130" for Mae and "110" otherwise. This happens before
                    ' SpdReplaceDenku_ForGenkakeFlChanging rewrites the grid.
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSir, "120")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSir, "130")
                Case Else
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuSir, "110")
            End Select

            iRtn = SpdReplaceDenku_ForGenkakeFlChanging(sErrMsg)
            ' A non-zero return exits with isSuccessed still False, so the Finally block switches
            ' to InitErr and asks the user to close and reopen the screen. By then
            ' m_Target.GENKAKE_FL already holds the new mode.
            If iRtn <> 0 Then
                Exit Sub
            End If


            If nextGenkake = FKDef.genmGenKakeFl.Kake Then
                '掛金額
                For itr As Integer = 0 To g_TotalByZeirit.Count - 1
                    ' Switching to Kake copies each rate entry's KIN, ZEIOFF, ZEI, IKKATUZEI and
                    ' HasuuZei into the matching Kake_ fields and writes the entry back.
                    ' GetSaimuInfo later sums Kake_IKKATUZEI from these entries.
                    Dim dummy As typTotalByZeirit = New typTotalByZeirit
                    dummy = g_TotalByZeirit(itr)
                    dummy.Kake_KIN = g_TotalByZeirit(itr).KIN
                    dummy.Kake_ZEIOFF = g_TotalByZeirit(itr).ZEIOFF
                    dummy.Kake_ZEI = g_TotalByZeirit(itr).ZEI
                    dummy.Kake_IKKATUZEI = g_TotalByZeirit(itr).IKKATUZEI
                    dummy.Kake_HasuuZei = g_TotalByZeirit(itr).HasuuZei
                    g_TotalByZeirit(itr) = dummy
                Next

            End If

            Me.ShowEditor(Me.m_curRow, Me.m_curCol, False, False)
            ChangeKosinBtnStateToCanUse()
            isSuccessed = True

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name

        Finally

            ' When m_IsSkip_GenkakeFl is set, all three radio buttons are removed from the tab
            ' order after every click, including failed ones.
            If m_IsSkip_GenkakeFl = True Then
                Me.radGenkakeFl_Kake.TabStop = False
                Me.radGenkakeFl_Cash.TabStop = False
                Me.radGenkakeFl_Mae.TabStop = False
            End If

            Me.Enabled = True

            '失敗していたらモードを入力不可にする
            If isSuccessed Then
                '処理なし
            Else
                SubChangeMode(MyMode.InitErr)
            End If

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If isSuccessed Then
                '処理なし
            Else
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf &
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

#Region "イベント(メモボタン)"
    ''' <summary>
    ''' メモボタンクリックイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemo.Click

        Dim sErrMsg As String = ""

        Dim dlg As FRM_D31_002 = Nothing

        Try
            'ダイアログに値を渡す
            MDL_Main.g_sMemo = Me.m_Target.MEMO

            'メモ入力画面表示
            dlg = New FRM_D31_002
            ' The memo goes to FRM_D31_002 through the shared MDL_Main.g_sMemo and is read back
            ' from it after OK. The button, labels and update state change only when the returned
            ' text differs.
            dlg.ShowDialog(Me)

            If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                If MDL_Main.g_sMemo <> Me.m_Target.MEMO Then
                    Me.m_Target.MEMO = MDL_Main.g_sMemo

                    '文字が入っているかチェック
                    If Me.m_Target.MEMO.Trim = "" Then
                        Me.btnMemo.Text = "メモ 無"
                        Me.btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        Me.btnMemo.Text = "メモ 有"
                        Me.btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If
                    ' The label shows the trimmed memo on one line by turning each CR and each LF
                    ' into a space, so one CRLF becomes two spaces.
                    Me.lblMemo.Text = Me.m_Target.MEMO.Trim().Replace(ControlChars.Cr, " ").Replace(ControlChars.Lf, " ")

                    '更新ボタン制御
                    ChangeKosinBtnStateToCanUse()
                End If
            End If

            dlg.Dispose()
            dlg = Nothing

            ' Focus moves past the memo button after the dialog closes, whatever the result.
            Com09.SetFocusToNextControl(Me, Me.btnMemo, True, True, True)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If dlg IsNot Nothing Then
                Try
                    dlg.Dispose()
                    dlg = Nothing
                Catch ex As Exception
                End Try
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "イベント(ShipViaボタン)"
    ''' <summary>
    ''' btnShipVia_Clickイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnShipVia_Click(sender As Object, e As EventArgs) Handles btnShipVia.Click

        Dim sErrMsg As String = ""
        Dim dlg As FRM_D31_ShipVia = Nothing

        Try
            'ダイアログに値を渡す
            MDL_Main.g_sShipVia = Me.m_Target.SHIP_VIA

            'ShipVia入力画面表示
            dlg = New FRM_D31_ShipVia
            ' The text goes to FRM_D31_ShipVia through MDL_Main.g_sShipVia and is read back after
            ' OK. Nothing changes unless the returned text differs.
            dlg.ShowDialog(Me)

            If dlg.DialogResult = Windows.Forms.DialogResult.OK Then
                If MDL_Main.g_sShipVia <> Me.m_Target.SHIP_VIA Then
                    Me.m_Target.SHIP_VIA = MDL_Main.g_sShipVia

                    '文字が入っているかチェック
                    If Me.m_Target.SHIP_VIA.Trim = "" Then
                        Me.lblShipVia.Text = ""
                    Else
                        ' Only CRLF pairs are replaced, each with one space, and the text is not
                        ' trimmed, unlike the memo label. A lone CR or LF stays, and
                        ' whitespace-only text shows as an empty label.
                        Me.lblShipVia.Text = Me.m_Target.SHIP_VIA.Replace(ControlChars.CrLf, " ")
                    End If

                    '更新ボタン制御
                    ChangeKosinBtnStateToCanUse()
                End If
            End If

            dlg.Dispose()
            dlg = Nothing

            Com09.SetFocusToNextControl(Me, Me.btnShipVia, True, True, True)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If dlg IsNot Nothing Then
                Try
                    dlg.Dispose()
                    dlg = Nothing
                Catch ex As Exception
                End Try
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "chkDenchoUploadイベント"
    ''' <summary>
    ''' チェック状態変更時
    ''' </summary>
    Private Sub chkDenchoUpload_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDenchoUpload.CheckedChanged
        ' Toggling the upload box counts as an edit for the update button.
        ChangeKosinBtnStateToCanUse()
    End Sub
    ''' <summary>
    ''' 使用可能状態変更時
    ''' </summary>
    Private Sub chkDenchoUpload_EnabledChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDenchoUpload.EnabledChanged
        With chkDenchoUpload
            ' Same colour rule as chkKeijoFl: the locked colour when disabled, Transparent when
            ' enabled.
            If .Enabled = True Then
                .BackColor = System.Drawing.Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

#End Region
End Class
