' Handles the field-level events of the order-entry form: header code lookups, currency and rate
' changes that recompute foreign amounts on all lines, the cash/advance/credit radio group that
' swaps the document-type list, the memo and ship-via dialogs, the external tax total, and the
' grid's cell editors. Most Validating handlers exit when Modified is False, do a lookup or
' recalculation, then reset Modified so leaving the field again without editing does nothing. A
' change that alters the record calls ChangeKosinBtnStateToCanUse to enable the update button. The
' Try blocks build a message from the exception text and the current method name, and their
' Finally blocks show it.
Imports System.ComponentModel
Imports CL30
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '発注入力

    '選択中のセルの行
    '選択中のセルの列

    Private Sub txtChokusoCd_Validating(sender As Object, e As CancelEventArgs) Handles txtChokusoCd.Validating

        ' The lookup runs only after the user edits the code. Modified is cleared at the end, so
        ' tabbing through again keeps whatever was loaded or cleared.
        If txtChokusoCd.Modified = False Then Exit Sub

        If txtChokusoCd.Text <> "" Then
            '読み込み
            If FK02.FK02_Search_Chokuso("", txtChokusoCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                ' A search result of 0 means a record was found in FK02.gusrFK02_Chokuso. The code
                ' is rewritten from that record and the names, address and phone fields are filled
                ' from it.
                With FK02.gusrFK02_Chokuso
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
                ' Any nonzero search result clears the code and every destination field, so an
                ' unmatched code never stays on screen.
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
            'スペースブランクの場合は画面クリアする
            If MessageBox.Show("コード以外の直送先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The code is already blank here. The other fields are cleared only if the user
                ' answers Yes; with No they remain next to an empty code.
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

    End Sub
    Private Sub cboTuka_Validating(sender As Object, e As CancelEventArgs) Handles cboTuka.Validating

        If Not cboTuka.Modified Then Exit Sub

        ' For "JPY" the rate is fixed at 1 and locked. Any other currency gets FK25_GetRate for
        ' that currency text and m_KjnDate.RateKjnYmd, and the rate stays editable.
        If cboTuka.SelectedItem.Text = "JPY" Then
            '日本円のコードだったら１固定
            Me.txtRate.Value = 1
            ' Clearing txtRate.Modified after setting the rate in code stops txtRate_Validating
            ' from running a second all-line recalculation.
            txtRate.Modified = False
            txtRate.ReadOnly = True
        Else
            ' Like the JPY branch, this branch marks the rate unmodified, so only the
            ' recalculation below runs.
            Me.txtRate.Value = MDL_FK25.FK25_GetRate(cboTuka.SelectedItem.Text, m_KjnDate.RateKjnYmd)
            Me.txtRate.Modified = False
            txtRate.ReadOnly = False
        End If

        'セルエディタクリア
        Me.HideEditor(False)

        '金額を計算し直し、更新する
        ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, True)

        'セルエディタ表示
        Me.ShowEditor(m_curRow, m_curCol, False, False)

        ' The editor is hidden before all lines are recomputed and shown again at
        ' m_curRow/m_curCol afterwards, so it displays the new values.
        cboTuka.Modified = False

    End Sub
    Private Sub cboTuka_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTuka.SelectedIndexChanged

        ' A SelectedIndex of -1 leaves m_Target unchanged. Otherwise the same index is used in
        ' m_TukaLst, so that list must be in the same order as the combo items.
        If cboTuka.SelectedIndex >= 0 Then
            m_Target.TUKA_CD = m_TukaLst(cboTuka.SelectedIndex).TUKA_CD 'これと
            m_Target.GAI_TANKA_KETA = m_TukaLst(cboTuka.SelectedIndex).TANKA_KETA 'これと
            m_Target.GAI_KIN_KETA = m_TukaLst(cboTuka.SelectedIndex).KIN_KETA 'これは、同時に変更する
        End If

    End Sub
    Private Sub txtRate_Validating(sender As Object, e As CancelEventArgs) Handles txtRate.Validating

        ' Unlike a currency change, this passes False to the recalculation and refreshes the
        ' visible editor from its cell instead of hiding and re-showing it.
        If Not txtRate.Modified Then Exit Sub

        '外貨換算金額を計算し直し、更新する
        ResetGaiTankaAndGaiKin_AllLine(txtRate.Value, False)

        'セルエディタが表示中だったらセルの値更新
        Call EditorUpdateFromCell()

        txtRate.Modified = False

    End Sub
    Private Sub txtTekiCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTekiCd.KeyDown

        ' Enter moves focus forward, and Shift+Enter moves it backward because Not e.Shift is
        ' passed.
        Select Case e.KeyCode
            Case Keys.Enter '次のコントロールへ
                e.Handled = True
                Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4
                ' Space and F4 open the search only when the field is editable. In a read-only
                ' field the key is left unhandled.
                If txtTekiCd.ReadOnly Then Exit Sub
                e.Handled = True

                ' A nonzero result leaves the code and names exactly as they were.
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then Exit Sub

                ' The update button is enabled only when the chosen code differs from the typed
                ' text. Choosing the same code refreshes the names without marking a change.
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    Call ChangeKosinBtnStateToCanUse() '変更があれば更新ボタン使用可能にする
                End If

                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    ' Modified is cleared so the Validating that follows on leaving the field does
                    ' not search a second time.
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
        End Select

    End Sub
    Private Sub txtTekiCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTekiCd.Validating

        If txtTekiCd.Modified = False Then Exit Sub

        ' A blank code skips the lookup and leaves the name fields unchanged. Unlike the
        ' destination code, there is no prompt, and the names are cleared only when a search
        ' fails.
        If txtTekiCd.Text <> "" Then
            '読み込み
            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                With FK02.gusrFK02_Tekiyou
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

    End Sub
    ''' <summary>
    ''' 現掛区分ラジオボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radGenkakeFl_Click(sender As Object, e As EventArgs) Handles radGenkakeFl_Mae.Click, radGenkakeFl_Cash.Click, radGenkakeFl_Kake.Click

        ' Any message stored here is shown by the Finally block after the form is re-enabled.
        Dim WW_ERR_MES As String = ""
        Dim wDenpyoKbn As FKDef.genmGenKakeFl
        ' WW_OK stays False unless the switch finishes. If it stays False, Finally puts the form
        ' into InitErr mode and tells the user to close and reopen the screen.
        Dim WW_OK As Boolean = False

        Try
            ' Sender names other than the Cash and Mae buttons, including radGenkakeFl_Kake, map
            ' to Kake.
            Select Case CType(sender, Control).Name
                Case radGenkakeFl_Cash.Name
                    wDenpyoKbn = FKDef.genmGenKakeFl.Cash

                Case radGenkakeFl_Mae.Name
                    wDenpyoKbn = FKDef.genmGenKakeFl.Mae

                Case Else
                    wDenpyoKbn = FKDef.genmGenKakeFl.Kake

            End Select

            ' WW_OK is set before Exit Sub because Finally still runs. Clicking the
            ' already-selected button therefore counts as success and shows no warning.
            If m_Target.GENKAKE_FL = wDenpyoKbn Then WW_OK = True : Exit Sub '値が変わらない場合は処理をスキップする

            m_Target.GENKAKE_FL = wDenpyoKbn

            'テンプレートは入れ替える前にコンボボックスを表示させることとする
            Me.Enabled = False
            ' The form is disabled while the combo visibility and grid template change. Finally
            ' re-enables it on every path, including exceptions.
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            ' m_nInitDenkuIdx becomes the index that FK07_GetDenkuIdx finds in m_DenkuHtu for the
            ' code tied to each flag. It is set before the grid's document-type column is
            ' replaced.
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    '現金にした時の伝票区分は現金払いを取得

                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "020")

                Case FKDef.genmGenKakeFl.Mae
                    '前受金にした時の伝票区分は前受入庫を選択

                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "030")

                Case Else
                    '掛けにした時の伝票区分は仕入を表示

                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, "010")

            End Select

            ' A nonzero return leaves WW_OK False. GENKAKE_FL has already been changed by then,
            ' and the form drops into InitErr mode.
            If SpdReplaceDenku_ForGenkakeFlChanging(WW_ERR_MES) <> 0 Then Exit Sub
            Me.ShowEditor(m_curRow, m_curCol, False, False)

            Call ChangeKosinBtnStateToCanUse()
            WW_OK = True

        Catch ex As Exception

            ' GetFrame(0) is this handler's own frame, so the message names this form's type and
            ' method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub

        Finally

            ' When m_IsSkip_GenkakeFl is set, all three buttons lose their tab stop after any
            ' click, whether the switch succeeded or not.
            If m_IsSkip_GenkakeFl Then
                radGenkakeFl_Kake.TabStop = False
                radGenkakeFl_Cash.TabStop = False
                radGenkakeFl_Mae.TabStop = False
            End If
            Me.Enabled = True
            If Not WW_OK Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If Not WW_OK Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbNewLine & "メニューから再度この画面を呼び出して下さい。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


    End Sub

    ''' <summary>
    ''' メモ入力ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click

        Dim WW_ERR_MES As String = ""
        Dim WW_MemoIptForm As FRM_D21_002 = Nothing

        Try

            ' g_sMemo is how the memo passes to and from FRM_D21_002. It is seeded with the
            ' current memo and read back only after OK.
            g_sMemo = m_Target.MEMO

            WW_MemoIptForm = New FRM_D21_002
            WW_MemoIptForm.ShowDialog(Me)
            If WW_MemoIptForm.DialogResult = DialogResult.OK Then
                ' Cancel, or OK with unchanged text, leaves the memo, button and update state
                ' untouched.
                If g_sMemo <> m_Target.MEMO Then
                    m_Target.MEMO = g_sMemo

                    ' A whitespace-only memo is shown as "none" on the button, but it is stored
                    ' untrimmed in m_Target.MEMO.
                    If m_Target.MEMO.Trim = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If
                    ' The label shows the trimmed memo on one line. CR and LF are each replaced,
                    ' so a CRLF becomes two spaces.
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                    Call ChangeKosinBtnStateToCanUse() '変更を行ったことで更新ボタンを使用可能にする

                End If
            End If

            '終わったら即解放（applicationのidle検知で解放されない場合のため）
            WW_MemoIptForm.Dispose()
            ' Setting the reference to Nothing keeps the Finally block from disposing the dialog
            ' twice. The Finally disposal covers only the exception path.
            WW_MemoIptForm = Nothing

            Call Com09.SetFocusToNextControl(Me, btnMemo, True, True, True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub

        Finally
            ' Errors during disposal in the Finally block are swallowed so they cannot hide the
            ' original message.
            If Not WW_MemoIptForm Is Nothing Then
                Try
                    WW_MemoIptForm.Dispose()
                    WW_MemoIptForm = Nothing
                Catch ex As Exception

                End Try
            End If

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 出荷便名称入力ボタンクリック時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnShipVia_Click(sender As Object, e As EventArgs) Handles btnShipVia.Click

        Dim WW_ERR_MES As String = ""
        Dim WW_ShipViaIptForm As FRM_D21_ShipVia = Nothing

        Try

            ' g_sShipVia carries the ship-via text to and from FRM_D21_ShipVia in the same way
            ' g_sMemo does for the memo.
            g_sShipVia = m_Target.SHIP_VIA

            WW_ShipViaIptForm = New FRM_D21_ShipVia
            WW_ShipViaIptForm.ShowDialog(Me)
            If WW_ShipViaIptForm.DialogResult = DialogResult.OK Then
                If g_sShipVia <> m_Target.SHIP_VIA Then
                    m_Target.SHIP_VIA = g_sShipVia

                    If m_Target.SHIP_VIA.Trim = "" Then
                        lblShipVia.Text = ""
                    Else
                        ' Only CRLF pairs become spaces here, and the text is not trimmed, unlike
                        ' the memo label.
                        lblShipVia.Text = m_Target.SHIP_VIA.Replace(vbCrLf, " ")
                    End If

                    Call ChangeKosinBtnStateToCanUse() '変更を行ったことで更新ボタンを使用可能にする

                End If
            End If

            '終わったら即解放（applicationのidle検知で解放されない場合のため）
            WW_ShipViaIptForm.Dispose()
            ' Clearing the reference after Dispose leaves the Finally block with nothing to
            ' dispose on the normal path.
            WW_ShipViaIptForm = Nothing

            Call Com09.SetFocusToNextControl(Me, btnShipVia, True, True, True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub

        Finally
            If Not WW_ShipViaIptForm Is Nothing Then
                Try
                    WW_ShipViaIptForm.Dispose()
                    WW_ShipViaIptForm = Nothing
                Catch ex As Exception

                End Try
            End If

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' 伝票アップロードチェックボックスの値が変わった時、更新ボタンの状態を変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkDenchoUpload_CheckedChanged(sender As Object, e As EventArgs) Handles chkDenchoUpload.CheckedChanged

        ' Every check-state change enables the update button, including changes made by code while
        ' loading.
        Call ChangeKosinBtnStateToCanUse()

    End Sub
    ''' <summary>
    ''' 状態が変わった時背景色を切り替える
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkDenchoUpload_EnabledChanged(sender As Object, e As EventArgs) Handles chkDenchoUpload.EnabledChanged

        ' A disabled checkbox takes the locked background color, and re-enabling it makes the
        ' background transparent again.
        With chkDenchoUpload
            If .Enabled Then
                .BackColor = Color.Transparent
            Else
                .BackColor = CtlDef.lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' 外税計項目キー押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtZeiSum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim WW_ERR_MES As String = ""

        Try

            Select Case e.KeyCode
                Case Keys.Enter '次のコントロールへ
                    e.Handled = True
                    Call Com09.SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                Case Keys.Space, Keys.F4
                    ' The tax dialog opens only while the first side button of txtZeiSum is shown.
                    If txtZeiSum.SideButtons(0).Visible = ButtonVisibility.NotShown Then Exit Sub

                    e.Handled = True

                    ' Any result other than OK exits without touching the total. Using disposes
                    ' the dialog on both paths.
                    Using wForm As New FRM_D21_005(m_Target.TAX_PROC_FL)
                        If wForm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub
                    End Using

                    ' The total is the sum of IKKATUZEI over MDL_Main.g_TotalByZeirit. For
                    ' example, entries of 800 and 100 give 900.
                    Me.txtZeiSum.Value = 0
                    For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += MDL_Main.g_TotalByZeirit(i).IKKATUZEI
                    Next

                    ' Modified is forced to True so the direct Validating call recalculates.
                    ' Nothing is passed as e, so that handler must check e before cancelling.
                    txtZeiSum.Modified = True
                    Call txtZeiSum_Validating(Nothing, Nothing)

                    Call ChangeKosinBtnStateToCanUse() '変更があれば更新ボタン使用可能にする

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub
        Finally

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    Private Sub txtZeiSum_Validating(sender As Object, e As CancelEventArgs) Handles txtZeiSum.Validating
        Dim WW_ERR_MES As String = ""

        Try

            If Not txtZeiSum.Modified Then Exit Sub

            ' Only DenSoto and DenMeisaiSoto update the grand-total label, as m_BdTotal.KIN plus
            ' the entered tax; for example, 10000 + 800 = 10800. Other tax modes leave the label
            ' unchanged.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto  '指定税率方法伝票計金額適用による外税計入力
                    SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)
            End Select

            txtZeiSum.Modified = False

        Catch ex As System.OverflowException
            ' On overflow the tax resets to 0 and the label shows the body total alone. A real
            ' Validating event is cancelled so focus stays in the field.
            WW_ERR_MES = "入力した外税計が大きすぎます。"
            Me.txtZeiSum.Value = 0
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)

            If Not e Is Nothing Then
                e.Cancel = True
            End If
            Exit Sub

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ERR_MES = ex.Message + vbNewLine + vbNewLine + sf.GetMethod.ReflectedType.ToString + vbNewLine + sf.GetMethod.Name
            Exit Sub
        Finally

            If WW_ERR_MES <> "" Then
                MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' 伝票一覧表示エディタが表示されている時にF4が押された場合のキーイベント発生処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) _
        Handles txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening


        ' Opening the drop-down is cancelled and turned into an F4 KeyDown on the same editor, so
        ' it runs the same search as pressing F4.
        e.Cancel = True 'ドロップダウンリストはひらかない

        Dim evArg As New KeyEventArgs(Keys.F4)
        With CType(sender, Control)
            Select Case .Name
                Case txtEditorStr_Cd.Name
                    Call txtEditorStr_Cd_KeyDown(sender, evArg)
                Case txtEditorStr_Nm.Name
                    Call txtEditorStr_Nm_KeyDown(sender, evArg)
                Case txtEditorNum.Name
                    Call txtEditorNum_KeyDown(sender, evArg)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' 伝票入力エディタフォーカス時に値を全選択する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) _
        Handles txtEditorStr_Cd.GotFocus, cboEditor_Tani.GotFocus, cboEditor_Hinsyu.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus,
        txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Kazei.GotFocus, cboEditor_Bikou.GotFocus, cboEditor_Nyuuka.GotFocus

        ' Focus on any grid editor refreshes the explanation for the current cell, using an empty
        ' first argument.
        Call ShowSetumei("", m_curRow, m_curCol)

        ' For the date editor with a value, two characters starting at index 4 are preselected.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If IsNothing(.Value) = False Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If


    End Sub
    ''' <summary>
    ''' 伝票一覧表示エディタのキー押下時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown,
        cboEditor_Kazei.KeyDown, cboEditor_Bikou.KeyDown, cboEditor_Nyuuka.KeyDown

        ' Keys pressed while a custom drop-down list is open, or already handled, are not passed
        ' to FncItiranKeyDown.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub '項目を選択しているときにキーが押された場合は無視する
        If e.Handled Then Exit Sub

        Call FncItiranKeyDown(sender, e)

    End Sub
    ''' <summary>
    ''' ダブルクリックされた場合商品マスタ参照モードを呼び出して、現在表示中の行と同じコードで参照モードを表示する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick

        ' The external item program is launched without waiting, and only when the editor's Tag
        ' converts to 3, the code is non-blank and m_nKyokaKbn_HinMst grants permission.
        If CInt(txtEditorStr_Cd.Tag) = 3 AndAlso txtEditorStr_Cd.Text.Trim <> "" AndAlso FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = True Then
            Call KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
        End If
    End Sub

End Class
