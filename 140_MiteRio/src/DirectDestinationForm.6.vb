' Drives the detail panel of the direct-destination master form. It resets the inputs, looks up a
' typed code, and then either opens an empty panel for a new record or fills the panel from the
' found record. It also tracks edits so the mode moves to edited once a loaded record changes.
' txtCd_Validated hands off to SubChangeMode with add or edit mode. The change handlers act only
' while lblMode reads 修正, a text that KobetuInitContorl resets to 新規. Saving runs on a background
' worker whose completion handler reports errors and redraws the list or detail panel.
Option Strict On
Option Explicit On
Partial Public Class DirectDestinationForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。

#Region "詳細画面用コントロール初期化"
    ''' <summary>
    ''' 詳細画面用コントロール初期化
    ''' </summary>
    Private Sub KobetuInitContorl()
        ' Resets to new-record mode; lblMode's text is also the switch that the change handlers
        ' test, so leaving it as 新規 keeps them from raising the edited mode.
        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        lblMode.Visible = False

        ' The input panel stays hidden until a code has been entered and looked up in
        ' txtCd_Validated.
        pnlInputForm.Visible = False

        txtCd.Text = ""
        ' The code box is locked once a lookup opens the panel, so it is unlocked here to let a
        ' new code be typed.
        txtCd.ReadOnly = False

        txtNm1.Text = ""
        txtNm2.Text = ""
        ' With an empty combo, index 0 would be out of range, so -1 (no selection) is used
        ' instead.
        If cboKeisyoNm.Items.Count > 0 Then
            cboKeisyoNm.SelectedIndex = 0
        Else
            cboKeisyoNm.SelectedIndex = -1
        End If
        txtRm.Text = ""
        txtKm.Text = ""
        txtPostNo.Text = ""
        txtAdr1.Text = ""
        txtAdr2.Text = ""
        txtAdr3.Text = ""
        txtAdr4.Text = ""
        txtTelno.Text = ""
        txtFaxno.Text = ""
        txtMail.Text = ""
        txtUrl.Text = ""
        txtSirskCd.Text = ""
        ' CdCheck runs on the cleared value, just as it runs after each code is set when a record
        ' is loaded.
        txtSirskCd.CdCheck()
        ' Only when gunyKNSK_INIT_JIGYOU equals LoginJigyou is cboJigyou preset from
        ' gstrInpJigyou; otherwise the combo keeps its current selection.
        If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            FK04_GetComboSelectIndex(CType(cboJigyou, Object), gstrInpJigyou, True, 0, 0)
        End If
        txtUnsouCd.Text = ""
        txtUnsouCd.CdCheck()
        txtBikou.Text = ""

        radSiyoOn.Checked = True
        lblMntYmd.Text = ""
        lblInpman.Text = ""
        lblCnter.Text = "0回"

        If gunyGAIKOKU_RIYO = FKDef.genmKyokaKbn.Nasi Then
            txtAdr3.Visible = False
            txtAdr4.Visible = False
        End If

        ' Clearing the Modified flags last means none of the resets above counts as a user edit.
        InitKobetuModified()

    End Sub
#End Region

#Region "詳細画面「コード」テキストボックスイベント"
    ''' <summary>
    ''' 詳細画面「コード」テキストボックスエンターキー押下時処理
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown

        ' Enter with a code moves focus on, which validates txtCd and runs the lookup; Enter on an
        ' empty box opens the reference picker as if F4 had been pressed.
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub
    ''' <summary>
    ''' 詳細画面「コード」テキストボックスvalidated処理
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        ' strMsg collects a lookup or exception message, and Finally shows it once; paths that
        ' only exit leave it empty and show nothing.
        Dim strMsg As String = ""
        Dim intRtn As Integer

        Try
            '必須入力
            If txtCd.Text = "" Then
                ' An empty code skips the lookup entirely; Finally still re-enables the form.
                Exit Try
            End If

            'MST取得
            If txtCd.ReadOnly = True Then
                '参照から移動してきた場合は何もしない
                ActiveControl = txtNm1
                Exit Try
            Else
                ' The form is disabled during the lookup, and Finally re-enables it on every exit
                ' path.
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor

                '条件クリア
                m_clsChokuso.m_Joken.Initialize()
                ' From and To both hold the typed code so the range query matches that code alone,
                ' and UseCategory All finds it whether it is in use or not.
                m_clsChokuso.m_Joken.CodeFrom = txtCd.Text
                m_clsChokuso.m_Joken.CodeTo = txtCd.Text
                m_clsChokuso.m_Joken.UseCategory = defFindSiyoKbn.All

                Dim MstList As New List(Of CLS_M34_Chokuso.gtypChokuso)
                intRtn = m_clsChokuso.GetChokuso(MstList, strMsg)
                ' A negative return ends the lookup; any text GetChokuso left in strMsg is shown
                ' by Finally.
                If intRtn < 0 Then
                    Exit Try

                ElseIf intRtn = 15 Then
                    'データがない場合
                    If m_kengenAdd = False Then
                        ' Return value 15 is the no-data case: registering a new record needs add
                        ' permission, otherwise the code is cleared and focus returns to it.
                        MessageBox.Show("追加権限がないので新しい直送先は登録できません", "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtCd.Text = ""
                        ActiveControl = txtCd
                        Exit Try
                    End If

                    ' New-record mode: the code is locked so it cannot change under the record
                    ' being entered, and lblMode keeps the 新規 text set at initialisation.
                    lblMode.Visible = True
                    txtCd.ReadOnly = True
                    pnlInputForm.Visible = True
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    ActiveControl = txtNm1

                    SubChangeMode(MyMode.KobetuAdd)

                Else

                    ' Any other non-negative return loads MstList(0); viewing needs display
                    ' permission, while missing edit permission only warns and the record is still
                    ' loaded.
                    If m_kengenHyj = False Then
                        MessageBox.Show("権限が無いので表示できません", "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtCd.Text = ""
                        ActiveControl = txtCd
                        Exit Try
                    End If
                    If m_kengenEdt = False Then
                        MessageBox.Show("修正権限がないので修正後の登録はできません", "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    pnlInputForm.Visible = True
                    ' Setting 修正 here is what enables txtCd_ModifiedChanged and
                    ' radSiyoOn_CheckedChanged.
                    lblMode.Text = "修正"
                    lblMode.BackColor = gcolorModeEdt
                    lblMode.Visible = True

                    Dim objMst = MstList(0)
                    txtCd.ReadOnly = True
                    txtNm1.Text = Trim(objMst.Name1)
                    txtNm2.Text = Trim(objMst.Name2)
                    ' txtKeisyoNm and cboKeisyoNm get the same trimmed text, the same pairing that
                    ' cboKeisyoNm_Validated keeps in step afterwards.
                    txtKeisyoNm.Text = Trim(objMst.KEISYO_NM)
                    cboKeisyoNm.Text = Trim(objMst.KEISYO_NM)
                    txtRm.Text = Trim(objMst.ShortName)
                    txtKm.Text = Trim(objMst.KanaName)
                    txtPostNo.Text = Trim(objMst.POST_NO)
                    txtAdr1.Text = Trim(objMst.Address1)
                    txtAdr2.Text = Trim(objMst.Address2)
                    txtAdr3.Text = Trim(objMst.Address3)
                    txtAdr4.Text = Trim(objMst.Address4)
                    txtTelno.Text = Trim(objMst.TELNO)
                    txtFaxno.Text = Trim(objMst.Fax)
                    txtMail.Text = Trim(objMst.MAIL)
                    txtUrl.Text = Trim(objMst.URL)
                    txtSirskCd.Text = Trim(objMst.SIRSK_CD)
                    txtSirskCd.CdCheck()
                    FK04_GetComboSelectIndex(CType(cboJigyou, Object), objMst.BusinessCode, True, 0, 0)
                    txtUnsouCd.Text = Trim(objMst.UNSOU_CD)
                    txtUnsouCd.CdCheck()
                    txtBikou.Text = Trim(objMst.Remarks)

                    ' Any UseCategory other than SiyoOn is shown as not in use.
                    If objMst.UseCategory = genmSiyoKbn.SiyoOn Then
                        radSiyoOn.Checked = True
                    Else
                        radSiyoOff.Checked = True
                    End If

                    lblMntYmd.Text = MstList(0).UpdatedDate
                    lblInpman.Text = MstList(0).INPMAN
                    ' For example, a CNTER of 3 shows as 3回.
                    lblCnter.Text = CStr(MstList(0).CNTER) & "回"

                    objMst = Nothing
                    ' Flags are reset after filling, so the loaded values are the starting point
                    ' and only later changes raise KobetuEditChanged.
                    InitKobetuModified()


                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    ActiveControl = txtNm1

                    SubChangeMode(MyMode.KobetuEdit)

                End If

            End If

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method itself, so the message names
            ' txtCd_Validated and its declaring type after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every path, including the early Exit Try ones, so the form is not left
            ' disabled or showing the wait cursor.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region

#Region "詳細画面「漢字名称」テキストボックスイベント"
    ''' <summary>
    ''' 詳細画面「漢字名称」テキストボックスvalidated処理
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated

        ' The short name is copied from the kanji name only while it is blank, so a short name
        ' already typed is kept.
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If

    End Sub
#End Region

#Region "参照ボタンコントロール"
    ''' <summary>
    ''' After a pick from the reference list, focus moves on, which validates txtCd and runs the
    ''' lookup.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub
#End Region

#Region "一覧画面「検索項目」ラジオボタンイベント"

    ''' <summary>
    ''' Each search radio clears txtJoken and copies IME mode and format from the matching detail
    ''' field, so the search box takes the same kind of input as that field.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged

        If radSearchCd.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If

    End Sub
    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged

        If radSearchNm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If

    End Sub
    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged

        If radSearchKm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format
        End If

    End Sub
#End Region

#Region "ホームページアドレス"
    ''' <summary>
    ''' A blank URL does nothing; any exception from COM08_OpenFile is caught and nothing is shown.
    ''' </summary>
    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click

        Try
            If Trim(txtUrl.Text) <> "" Then
                COM08_OpenFile(txtUrl.Text)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The mailto: prefix turns the address into a mail URI before it is opened the same way as the
    ''' URL.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnMail.Click

        Try
            If Trim(txtMail.Text) <> "" Then
                COM08_OpenFile("mailto:" & txtMail.Text)
            End If
        Catch ex As Exception

        End Try

    End Sub


#End Region

#Region "修正時にmodifiedイベントをセット"
    ''' <summary>
    ''' One handler serves all detail inputs; it acts only when lblMode reads 修正, and any control
    ''' reporting Modified switches the mode to KobetuEditChanged.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles txtCd.ModifiedChanged _
                                                                          , txtNm1.ModifiedChanged _
                                                                          , txtNm2.ModifiedChanged _
                                                                          , cboKeisyoNm.ModifiedChanged _
                                                                          , txtRm.ModifiedChanged _
                                                                          , txtKm.ModifiedChanged _
                                                                          , txtPostNo.ModifiedChanged _
                                                                          , txtAdr1.ModifiedChanged _
                                                                          , txtAdr2.ModifiedChanged _
                                                                          , txtAdr3.ModifiedChanged _
                                                                          , txtAdr4.ModifiedChanged _
                                                                          , txtTelno.ModifiedChanged _
                                                                          , txtFaxno.ModifiedChanged _
                                                                          , txtMail.ModifiedChanged _
                                                                          , txtUrl.ModifiedChanged _
                                                                          , txtSirskCd.ModifiedChanged _
                                                                          , txtUnsouCd.ModifiedChanged _
                                                                          , cboJigyou.ModifiedChanged _
                                                                          , txtBikou.ModifiedChanged

        If lblMode.Text <> "修正" Then
            Exit Sub
        End If

        ' Select Case True runs the first Case whose type test matches; senders of other types
        ' change nothing.
        Select Case True
            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                Dim objCon = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                If objCon.Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                Dim objCon = CType(sender, GrapeCity.Win.Editors.GcNumber)
                If objCon.Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                Dim objCon = CType(sender, GrapeCity.Win.Editors.GcDateTime)
                If objCon.Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                Dim objCon = CType(sender, GrapeCity.Win.Editors.GcComboBox)
                If objCon.Modified = True Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
        End Select

    End Sub
#End Region

#Region "有効無効"
    ''' <summary>
    ''' Toggling the in-use radio counts as an edit only on a loaded record, by the same 修正 test.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles radSiyoOn.CheckedChanged

        If lblMode.Text <> "修正" Then
            Exit Sub
        End If

        SubChangeMode(MyMode.KobetuEditChanged)


    End Sub
#End Region

#Region "更新処理"
    ''' <summary>
    ''' 非同期処理
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        ' e.Result starts at -255 and is replaced by KousinChokuso's return; a rethrown exception
        ' reaches RunWorkerCompleted through e.Error instead of a result.
        Try
            ' 更新処理
            e.Result = -255
            Dim intRtn As Integer
            intRtn = -255

            '更新
            intRtn = KousinChokuso()

            ' 終了
            e.Result = intRtn

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Progress reports are not used.
    ''' </summary>
    Private Sub bgWorker_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged
        Return
    End Sub

    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strMsg As String = ""

        Try
            ' -255 is the failure value returned by KousinChokuso; an exception thrown in DoWork
            ' arrives in e.Error.
            If e.Error IsNot Nothing Then
                ' FK01_FncToTopGamenEx may put text into strMsg; the exception message goes first,
                ' joined by a line break only when that text is non-empty, so error X and text Y
                ' give X, CRLF, Y.
                FK01_FncToTopGamenEx(Me.Handle, strMsg)
                strMsg = e.Error.Message & If(strMsg <> "", ControlChars.CrLf & strMsg, "")
            ElseIf CInt(e.Result) = -255 Then
                FK01_FncToTopGamenEx(Me.Handle, strMsg)
            ElseIf m_curTaisyo = enmTaisyo.Itiran Then
                ' On success the list panel is shown again when the list was the current view,
                ' otherwise the detail panel with an empty argument.
                ShowItiranPanel()
            Else
                ShowKobetuPanel("")
            End If

        Catch ex As Exception

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "直送先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Whatever the outcome, the form is re-enabled and the progress animation ended.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        End Try

    End Sub
#End Region

#Region "選択リスト作成"
    ''' <summary>
    ''' Builds the in-use choices in order: value 1 for 使用する, then value 0 for 使用しない.
    ''' </summary>
    Private Sub MakeSentakuList()

        With m_listSiyoKbn
            .Clear()
            Dim tmpVal As gtypValList
            tmpVal.value = CStr(1)
            tmpVal.nm = "使用する"
            .Add(tmpVal)
            tmpVal.value = CStr(0)
            tmpVal.nm = "使用しない"
            .Add(tmpVal)
        End With

    End Sub
#End Region

#Region "コンボボックスセット"
    ''' <summary>
    ''' Clears the combo, then adds each entry's name and value in list order.
    ''' </summary>
    Private Sub SetComboItem(ByRef PI_List As List(Of gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)

        PO_Cbo.Items.Clear()
        For i As Integer = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next

    End Sub
#End Region

#Region "詳細画面modified初期化"
    ''' <summary>
    ''' Only direct children of pnlInputForm are reset; controls inside nested containers keep their
    ''' Modified flag.
    ''' </summary>
    Private Sub InitKobetuModified()

        For Each objCon As Control In pnlInputForm.Controls

            Select Case True
                Case TypeOf objCon Is GrapeCity.Win.Editors.GcTextBox
                    CType(objCon, GrapeCity.Win.Editors.GcTextBox).Modified = False
                Case TypeOf objCon Is GrapeCity.Win.Editors.GcNumber
                    CType(objCon, GrapeCity.Win.Editors.GcNumber).Modified = False
                Case TypeOf objCon Is GrapeCity.Win.Editors.GcDateTime
                    CType(objCon, GrapeCity.Win.Editors.GcDateTime).Modified = False
                Case TypeOf objCon Is GrapeCity.Win.Editors.GcComboBox
                    CType(objCon, GrapeCity.Win.Editors.GcComboBox).Modified = False
            End Select

        Next

    End Sub
#End Region

#Region "選択しているデータ名表示"
    Private Sub SetCurrentName(PI_Row As Integer)
        ' Joins the texts in columns 2, 3 and 4 of the given row with single spaces.
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 2).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub
#End Region

    ''' <summary>
    ''' Shared by the detail and list honorific combos: the trimmed text goes to txtKeisyoNm and
    ''' back into the combo, so both hold the same value.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(sender As Object, e As EventArgs) Handles cboKeisyoNm.Validated, cboItiranKeisyoNm.Validated

        Dim objCbo = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        txtKeisyoNm.Text = Trim(objCbo.Text)
        objCbo.Text = txtKeisyoNm.Text

    End Sub

    Private Sub cboKeisyoNm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboKeisyoNm.KeyPress, cboItiranKeisyoNm.KeyPress

        Dim objCbo = CType(sender, GrapeCity.Win.Editors.GcComboBox)

        ' A full-width space toggles the drop-down instead of being typed; setting e.Handled keeps
        ' the character out of the text.
        If CStr(e.KeyChar) = "　" Then    '全角スペース
            e.Handled = True
            CType(sender, Ctl_GcColorCombo).DroppedDown = Not (CType(sender, Ctl_GcColorCombo).DroppedDown)
        End If

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only when called with disposing True, then the base form does
        ' its own cleanup.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
