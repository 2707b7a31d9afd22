' Handles the closing and header-field input of a slip-entry form whose mode, kept in m_Mode,
' decides how fields react. On close it asks before discarding pending input, ends both lookup
' sessions, and stores window geometry and, optionally, spread column widths in the program INI.
' Input handlers route the dropdown button and the full-width space to each lookup field's KeyDown
' as F4 or Space, turn Enter into Tab, trim text and enable the update button on edits. The
' order-number and estimate-number fields read slips by lookup dialog or by exact number, copy
' customer and tax data into the controls and m_Target, and then advance the mode.
Imports FKCOM

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "定数定義"
    ''' <summary>
    ''' Program ID and executable for the customer master program, which txtTokskCd_DoubleClick
    ''' launches with the current customer code.
    ''' </summary>
    Private Const C_TOKMST_PGID As String = "M32"
    Private Const C_TOKMST_EXENAME As String = "FkHb_M32.exe"

#End Region

    '===============================================================================
    'プロパティ定義
    '===============================================================================
    'SpreadをINIに保存するフラグ

    '権限区分

#Region "フォームクローズイベント"
    ''' <summary>
    ''' In Add_2 and Edit_2 an enabled btnF5 is read as unsaved input, so closing needs a Yes; any
    ''' other answer cancels and returns before the log, INI writes or caller activation run.
    ''' </summary>
    Private Sub FRM_D06_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Select Case m_Mode
            Case MyMode.Add_2, MyMode.Edit_2
                If btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        ' The Catch is empty, so a failure in any step silently skips every later step and the
        ' form still closes.
        Try
            FK01.FK01_WriteOpeLog("終了", "")

            'サーバ側の読込情報破棄
            FK03Jyu.EndSansyo()
            FK03Mit.EndSansyo()

            ' The WindowState enum is stored as its integer value, alongside the four geometry
            ' values below, under a section named after the form.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))

            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)

            ' Widths are joined with a trailing comma, so columns of width 80, 120 and 60 are
            ' stored as "80,120,60,", and whatever reads the value must ignore the empty last
            ' element.
            If m_saveSpdWidth Then
                Dim wkWidth As String = ""

                For intCol As Integer = 0 To spd1.ActiveSheet.ColumnCount - 1
                    wkWidth &= spd1.ActiveSheet.Columns(intCol).Width & ","
                Next

                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "spdWidth", wkWidth)
            End If

            ' A nonzero handle is the window that opened this form; it is brought back to the
            ' front as this one closes.
            If m_Yobidasimoto_Handle <> 0 Then
                Call FK01.FK01_FncToTopGamenEx(New IntPtr(m_Yobidasimoto_Handle), "")
            End If

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "ドロップダウン"
    ''' <summary>
    ''' Cancelling the editor's own dropdown and replaying the press as F4 makes the dropdown button
    ''' open the same lookup dialog as the F4 key.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
        Handles txtJyuNo.DropDownOpening, txtTokskCd.DropDownOpening, txtTanCd.DropDownOpening, _
                txtNounyuCd.DropDownOpening, txtTekiCd.DropDownOpening, txtZeiSum.DropDownOpening, txtNebiki.DropDownOpening, _
                txtMitNo.DropDownOpening

        e.Cancel = True

        ' The KeyEventArgs is synthetic, so a handler that sets Handled on it has no effect on any
        ' real key event.
        Dim wkKeyDownE As New KeyEventArgs(Keys.F4)

        Select Case DirectCast(sender, Control).Name
            Case txtJyuNo.Name
                Call txtJyuNo_KeyDown(sender, wkKeyDownE)
            Case txtMitNo.Name
                Call txtMitNo_KeyDown(sender, wkKeyDownE)
            Case txtTokskCd.Name
                Call txtTokskCd_KeyDown(sender, wkKeyDownE)
            Case txtTanCd.Name
                Call txtTanCd_KeyDown(sender, wkKeyDownE)
            Case txtNounyuCd.Name
                Call txtNounyuCd_KeyDown(sender, wkKeyDownE)
            Case txtTekiCd.Name
                Call txtTekiCd_KeyDown(sender, wkKeyDownE)
            Case txtZeiSum.Name
                Call txtZeiSum_KeyDown(sender, wkKeyDownE)
            Case txtNebiki.Name
                Call txtNebiki_KeyDown(sender, wkKeyDownE)
        End Select
    End Sub
#End Region

#Region "GotFocus"
    ''' <summary>
    ''' Shows the help text for whichever control gains focus; -1, -1 are passed for the two numeric
    ''' arguments from every control here.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As System.Object, e As System.EventArgs) _
        Handles txtJyuNo.GotFocus, txtDenYmd.GotFocus, txtTokskCd.GotFocus, txtTanCd.GotFocus, txtNounyuCd.GotFocus, txtNounyuNm1.GotFocus, _
                txtAdr2.GotFocus, txtAdr1.GotFocus, txtNounyuNm2.GotFocus, txtPostNo.GotFocus, txtTelNo.GotFocus, txtTikuCd.GotFocus, txtTokskTno.GotFocus, _
                txtTekiCd.GotFocus, btnMemo.GotFocus, txtZeiSum.GotFocus, txtKenmei.GotFocus, pnlGenkakeFl.Enter, cboTaxProcFl.GotFocus, txtNoukiYmd.GotFocus, txtFaxNo.GotFocus, txtTokskNm2.GotFocus, txtTokskNm1.GotFocus, txtGotantou.GotFocus, _
                txtTekiNm1.GotFocus, txtNebiki.GotFocus, chkSokuden_Jyu.GotFocus, txtTekiNm2.GotFocus, txtMitNo.GotFocus, txtAdr3.GotFocus, txtNounyuGotantou.GotFocus, txtAdr4.GotFocus, btnVessel.GotFocus, btnShipVia.GotFocus, cboVesselNameTitle.GotFocus, cboTuka.GotFocus, txtRate.GotFocus, chkSokuden_GaiJyu.GotFocus, lblFilePath.GotFocus, chkDenchoUpload.GotFocus, _
                btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        '説明文の表示
        Call ShowSetumei(DirectCast(sender, Control).Name, -1, -1)

        '単一日入力欄の場合は、日の部分を選択する
        If TypeName(sender) = "Ctl_GcColorDate" Then
            ' On a date field that holds a value, the selection is set to the two characters from
            ' index 4; an empty date keeps the default caret.
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Fires for the header subset only; if the header group is visible but collapsed to height 0,
    ''' entering one of its fields restores the height saved in m_grpHdHeight.
    ''' </summary>
    Private Sub hdCtl_GotFocus(sender As System.Object, e As System.EventArgs) _
        Handles txtDenYmd.GotFocus, txtTanCd.GotFocus, txtNounyuCd.GotFocus, txtNounyuNm1.GotFocus, _
                txtAdr2.GotFocus, txtAdr1.GotFocus, txtNounyuNm2.GotFocus, txtPostNo.GotFocus, txtTelNo.GotFocus, txtTikuCd.GotFocus, txtTokskTno.GotFocus, _
                txtTekiCd.GotFocus, btnMemo.GotFocus, txtKenmei.GotFocus, pnlGenkakeFl.Enter, txtNoukiYmd.GotFocus, txtFaxNo.GotFocus, txtGotantou.GotFocus, _
                txtTekiNm1.GotFocus, txtTekiNm2.GotFocus, txtAdr3.GotFocus, txtNounyuGotantou.GotFocus, txtAdr4.GotFocus, btnVessel.GotFocus, btnShipVia.GotFocus, cboVesselNameTitle.GotFocus, cboTuka.GotFocus, txtRate.GotFocus

        '非表示の場合、ヘッダー表示状態にする
        If grpHd.Visible AndAlso grpHd.Height = 0 Then
            grpHd.Height = m_grpHdHeight
        End If

    End Sub
#End Region

#Region "更新ボタンの活性制御"
    ''' <summary>
    ''' Enables the update button once any listed control reports Modified; the event also fires
    ''' when Modified turns False, and that case is ignored, so this handler never disables the
    ''' button.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As System.Object, e As System.EventArgs) _
        Handles txtJyuNo.ModifiedChanged, txtDenYmd.ModifiedChanged, _
                txtTokskCd.ModifiedChanged, txtTanCd.ModifiedChanged, txtNounyuCd.ModifiedChanged, txtNounyuNm1.ModifiedChanged, _
                txtAdr2.ModifiedChanged, txtAdr1.ModifiedChanged, txtNounyuNm2.ModifiedChanged, txtPostNo.ModifiedChanged, txtTelNo.ModifiedChanged, txtTikuCd.ModifiedChanged, txtTokskTno.ModifiedChanged, _
                txtTekiCd.ModifiedChanged, txtZeiSum.ModifiedChanged, txtKenmei.ModifiedChanged, _
                cboTaxProcFl.ModifiedChanged, txtNoukiYmd.ModifiedChanged, txtFaxNo.ModifiedChanged, txtTokskNm2.ModifiedChanged, txtTokskNm1.ModifiedChanged, txtGotantou.ModifiedChanged, _
                txtTekiNm1.ModifiedChanged, txtNebiki.ModifiedChanged, txtTekiNm2.ModifiedChanged, txtMitNo.ModifiedChanged, txtAdr3.ModifiedChanged, txtNounyuGotantou.ModifiedChanged, txtAdr4.ModifiedChanged, cboVesselNameTitle.ModifiedChanged, cboTuka.ModifiedChanged, txtRate.ModifiedChanged

        Dim blnModified As Boolean = False

        ' TypeName compares the exact runtime class name, so a control of any type not listed
        ' leaves blnModified False and never enables the button.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                blnModified = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                blnModified = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                blnModified = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                blnModified = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                blnModified = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        If blnModified = True Then

            ChangeKosinBtnStateToCanUse()

        End If

    End Sub

#End Region

#Region "EnterキーはTabと同じ動作にする"
    ''' <summary>
    ''' While a custom control's dropdown is open Enter is left alone so it can pick the item;
    ''' otherwise focus moves forward, or backward with Shift+Enter.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtDenYmd.KeyDown, txtNounyuNm1.KeyDown, txtAdr2.KeyDown, txtAdr1.KeyDown, txtNounyuNm2.KeyDown, txtPostNo.KeyDown, txtTelNo.KeyDown, txtTikuCd.KeyDown, txtTokskTno.KeyDown, _
                btnMemo.KeyDown, txtKenmei.KeyDown, radGenkakeFl_Mae.KeyDown, radGenkakeFl_Cash.KeyDown, radGenkakeFl_Kake.KeyDown, txtNoukiYmd.KeyDown, txtFaxNo.KeyDown, txtTokskNm2.KeyDown, txtTokskNm1.KeyDown, txtGotantou.KeyDown, txtTekiNm1.KeyDown, _
                txtNebiki.KeyDown, chkSokuden_Jyu.KeyDown, txtTekiNm2.KeyDown, txtAdr3.KeyDown, txtNounyuGotantou.KeyDown, txtAdr4.KeyDown, btnVessel.KeyDown, btnShipVia.KeyDown, cboVesselNameTitle.KeyDown, cboTuka.KeyDown, txtRate.KeyDown, chkSokuden_GaiJyu.KeyDown, chkDenchoUpload.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, DirectCast(sender, Control).TabStop, True)
        End Select
    End Sub

    ''' <summary>
    ''' A full-width space typed into a lookup field is swallowed and replayed as the Space key, so
    ''' it opens the same lookup dialog as a half-width space handled directly in KeyDown.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
        Handles txtJyuNo.KeyPress, txtTokskCd.KeyPress, txtTanCd.KeyPress, _
                txtNounyuCd.KeyPress, txtTekiCd.KeyPress, txtZeiSum.KeyPress, txtNebiki.KeyPress, txtMitNo.KeyPress

        If e.KeyChar = "　" Then

            e.Handled = True

            Dim wkKeyDownE As New KeyEventArgs(Keys.Space)

            Select Case DirectCast(sender, Control).Name
                Case txtJyuNo.Name
                    Call txtJyuNo_KeyDown(sender, wkKeyDownE)
                Case txtMitNo.Name
                    Call txtMitNo_KeyDown(sender, wkKeyDownE)
                Case txtTokskCd.Name
                    Call txtTokskCd_KeyDown(sender, wkKeyDownE)
                Case txtTanCd.Name
                    Call txtTanCd_KeyDown(sender, wkKeyDownE)
                Case txtNounyuCd.Name
                    Call txtNounyuCd_KeyDown(sender, wkKeyDownE)
                Case txtTekiCd.Name
                    Call txtTekiCd_KeyDown(sender, wkKeyDownE)
                Case txtZeiSum.Name
                    Call txtZeiSum_KeyDown(sender, wkKeyDownE)
                Case txtNebiki.Name
                    Call txtNebiki_KeyDown(sender, wkKeyDownE)
            End Select
        End If
    End Sub

#End Region

#Region "文字列両端のスペースを削除"
    Private Sub txtNrmCtl_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtNounyuNm1.Validating, txtAdr2.Validating, txtAdr1.Validating, txtNounyuNm2.Validating, txtPostNo.Validating, txtTelNo.Validating, txtTokskTno.Validating, _
                txtKenmei.Validating, txtFaxNo.Validating, txtTokskNm2.Validating, txtTokskNm1.Validating, txtGotantou.Validating, _
                txtTekiNm1.Validating, txtTekiNm2.Validating, txtAdr3.Validating, txtNounyuGotantou.Validating, txtAdr4.Validating

        Dim CtlBox As GrapeCity.Win.Editors.GcTextBox

        CtlBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
        CtlBox.Text = CtlBox.Text.Trim
    End Sub
#End Region

#Region "変更のみ可コントロールは、[BaCK]、[DELETE]キーでコードを空白にする"

    ''' <summary>
    ''' Back and Delete reset the combo to its first item instead of editing text; Modified is set
    ''' by hand because the change is made in code.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles cboEditor_Hinsyu.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Back, Keys.Delete
                e.Handled = True
                With DirectCast(sender, Ctl_GcColorCombo)
                    ' Nothing changes when the combo is disabled, read-only or already at index 0,
                    ' but the key is still consumed in every case.
                    If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With
        End Select
    End Sub

#End Region

#Region "受注番号"
    ''' <summary>
    ''' Space or F4 opens the order lookup, and Enter in Edit_1 or Delete_1 reads the typed number,
    ''' falling back to the lookup when it is blank; a chosen order fills the order, estimate and
    ''' customer fields and m_Target, then moves the mode on.
    ''' </summary>
    Private Sub txtJyuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtJyuNo.KeyDown

        Dim JyuList As New List(Of FK03Jyu.gtypFK03Jyu)

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                ' The lookup is blocked when the field is read-only, and also in Add_1 when the
                ' numbering method is Nyuryoku, so that in that case the key reaches the field.
                If Not txtJyuNo.ReadOnly AndAlso Not (m_Mode = MyMode.Add_1 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku) Then

                    e.Handled = True

                    '参照
                    Dim nRet As Integer = FK03Jyu.ShowSansyo(Me, JyuList, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                    ' Brings this form back to the front after the lookup dialog closes.
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    ' A return of 0 is treated as a selection; only the first list entry is used.
                    If nRet = 0 Then
                        txtJyuNo.Text = JyuList(0).JYU_NO
                        ' Clearing Modified keeps txtJyuNo_Validating from querying again for the
                        ' number the lookup has just supplied.
                        txtJyuNo.Modified = False

                        With JyuList(0)
                            txtMitNo.Text = .MIT_NO
                            txtMitNo.Modified = False
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2

                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With

                        With m_Target
                            .JDATA_NO = JyuList(0).JDATA_NO
                            .MDATA_NO = JyuList(0).MDATA_NO
                            .GENKAKE_FL = JyuList(0).GENKAKE_FL
                            .TAX_PROC_FL = JyuList(0).TAX_PROC_FL
                            .MEMO = JyuList(0).MEMO
                        End With

                        ' Set True when the lookup supplies an order and False when it returns
                        ' nothing.
                        m_bAutoDenpyoBox = True

                        '伝票枠外れ
                        If m_Mode = MyMode.Edit_1 Then
                            ' Only the first-stage edit and delete modes advance; in any other
                            ' mode the fields are filled and the mode stays.
                            Call SubModeEdit_2(MyMode.Edit_2)
                        ElseIf m_Mode = MyMode.Delete_1 Then
                            Call SubModeEdit_2(MyMode.Delete_2)
                        End If

                    Else
                        m_bAutoDenpyoBox = False
                    End If

                End If

            Case Keys.Enter

                Select Case m_Mode
                    Case MyMode.Edit_1, MyMode.Delete_1
                        e.Handled = True

                        ' Passing Nothing is allowed because txtJyuNo_Validating never reads its
                        ' CancelEventArgs; the call reads the slip now rather than waiting for
                        ' focus to leave.
                        Call txtJyuNo_Validating(sender, Nothing)

                        ' The text is still blank here when nothing was typed, or when the
                        ' validation found no slip and cleared it.
                        If Trim(txtJyuNo.Text) = "" Then

                            Dim nRet As Integer = FK03Jyu.ShowSansyo(Me, JyuList, FK03Jyu.genmFK03InitialCond_SyukkaFl.Any, False, False, FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse)
                            Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                            If nRet = 0 Then
                                With JyuList(0)
                                    txtJyuNo.Text = .JYU_NO
                                    txtJyuNo.Modified = False
                                    txtMitNo.Text = .MIT_NO
                                    txtMitNo.Modified = False
                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .TOKSK_NM1
                                    txtTokskNm2.Text = .TOKSK_NM2

                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                End With

                                With m_Target
                                    .JDATA_NO = JyuList(0).JDATA_NO
                                    .MDATA_NO = JyuList(0).MDATA_NO
                                    .GENKAKE_FL = JyuList(0).GENKAKE_FL
                                    .TAX_PROC_FL = JyuList(0).TAX_PROC_FL
                                    .MEMO = JyuList(0).MEMO
                                End With

                                m_bAutoDenpyoBox = True

                            Else
                                m_bAutoDenpyoBox = False
                            End If

                        End If

                        ' After a cancelled lookup the number stays blank, so the mode does not
                        ' advance and the caret stays in the field.
                        If Trim(txtJyuNo.Text) <> "" Then
                            '伝票枠外れ
                            If m_Mode = MyMode.Edit_1 Then
                                Call SubModeEdit_2(MyMode.Edit_2)
                            Else
                                Call SubModeEdit_2(MyMode.Delete_2)
                            End If

                        End If

                    ' In every other mode Enter behaves like Tab.
                    Case Else
                        e.Handled = True
                        SetFocusToNextControl(Me, sender, Not e.Shift, DirectCast(sender, Control).TabStop, True)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' Runs only after a user edit; in Edit_1 and Delete_1 it reads the slip whose number equals
    ''' the text, and in other modes it only trims.
    ''' </summary>
    Private Sub txtJyuNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtJyuNo.Validating
        Dim sErrMsg As String = ""
        Dim nRet As Integer
        Dim JyuList As New List(Of CLS_D06_Jyu.gtypJyuHd)

        If txtJyuNo.Modified Then

            Select Case m_Mode
                Case MyMode.Edit_1, MyMode.Delete_1
                    If txtJyuNo.Text <> "" Then
                        With m_clsJyu.m_Joken
                            .Initialize()

                            'パラメータセット
                            .JyuNo_Fr = txtJyuNo.Text
                            ' The same value for both ends of the range makes this an exact-number
                            ' search.
                            .JyuNo_To = txtJyuNo.Text

                            '並び順
                            .OrderBy = "JH.DEN_YMD DESC, JH.JDATA_NO DESC"

                            '伝票読込
                            nRet = m_clsJyu.GetDenpyoLst(JyuList, sErrMsg, True)

                            ' Results are sorted newest slip date first, then by descending data
                            ' number, so index 0 is the latest slip with that number unless
                            ' ShowSansyoForJyuNo sets another index.
                            If nRet = 0 Then

                                Dim index As Integer = 0

                                '伝票の選択（複数の場合）
                                If JyuList.Count > 1 Then
                                    ' Called only for more than one hit, so the picker is skipped
                                    ' when the number is unique.
                                    ShowSansyoForJyuNo(JyuList, index)
                                End If

                                With JyuList(index)
                                    txtJyuNo.Text = .JYU_NO

                                    txtMitNo.Text = .MIT_NO
                                    txtMitNo.Modified = False
                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .TOKSK_NM1
                                    txtTokskNm2.Text = .TOKSK_NM2

                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                End With

                                With m_Target
                                    .JDATA_NO = JyuList(index).JDATA_NO
                                    .MDATA_NO = JyuList(index).MDATA_NO
                                    .GENKAKE_FL = JyuList(index).GENKAKE_FL
                                    .TAX_PROC_FL = JyuList(index).TAX_PROC_FL
                                    .MEMO = JyuList(index).MEMO
                                End With

                            Else
                                '枠外れ
                                txtJyuNo.Text = ""
                                txtMitNo.Text = ""
                                txtMitNo.Modified = False
                                txtTokskCd.Text = ""
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = ""
                                txtTokskNm2.Text = ""

                                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                                m_Target.Initialize()

                                ' A return of 15 clears the fields without a message box; every
                                ' other nonzero return shows the error text.
                                If nRet <> 15 Then
                                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End With
                    Else
                        ' A blank number clears the same fields as a failed read, so deleting the
                        ' number also drops the selected slip.
                        txtJyuNo.Text = ""
                        txtMitNo.Text = ""
                        txtMitNo.Modified = False
                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""

                        SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                        m_Target.Initialize()

                    End If

                Case Else
                    txtJyuNo.Text = txtJyuNo.Text.Trim()
            End Select

            ' Reset in every mode so the handler runs again only after the next user edit.
            txtJyuNo.Modified = False

        End If
    End Sub
#End Region

#Region "見積番号"
    ''' <summary>
    ''' Space or F4 opens the estimate lookup and a chosen estimate fills the customer fields, locks
    ''' the customer code and switches to Add_2; Enter in Add_1 reads the typed number instead.
    ''' </summary>
    Private Sub txtMitNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMitNo.KeyDown
        Dim wMitList As New List(Of FK03Mit.gtypFK03Mit)

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4

                If Not txtMitNo.ReadOnly Then

                    e.Handled = True

                    '参照（受・売伝で使用された見積データは選択不可）
                    Dim nRet As Integer = FK03Mit.ShowSansyo(Me, wMitList, FK03Mit.genmFK03MitStateBit.Any, FK03Mit.genmFK03InitialCond_JyuRelayFl.Nasi, False, FK01_Kengen_CanUse(m_nKyokaKbn_MitDsp) And FK01_Kengen_CanSyokai(m_nKyokaKbn_MitDsp), FK03Mit.genmFK03MitInitialCond_LogData.OutOfUse)
                    Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                    If nRet = 0 Then
                        With wMitList(0)
                            txtMitNo.Text = .MIT_NO
                            txtMitNo.Modified = False
                            txtTokskCd.Text = .TOKSK_CD
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .TOKSK_NM1
                            txtTokskNm2.Text = .TOKSK_NM2

                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                        End With

                        ' Only the estimate data number and tax flag are copied; the order-side
                        ' fields of m_Target keep their values.
                        With m_Target
                            .MDATA_NO = wMitList(0).MDATA_NO
                            .TAX_PROC_FL = wMitList(0).TAX_PROC_FL
                        End With

                        'ReadOnly可
                        txtTokskCd.ReadOnly = True

                        ' This path calls SubModeAdd_2 in whatever mode the form is in, provided
                        ' the field is editable.
                        Call SubModeAdd_2()

                    End If

                End If

            Case Keys.Enter
                ' In Add_1 a number that survives validation switches to Add_2 and marks the key
                ' handled; a blank number, or any other mode, falls through to the Tab behaviour
                ' below.
                If m_Mode = MyMode.Add_1 Then
                    Call txtMitNo_Validating(sender, Nothing)
                    If Trim(txtMitNo.Text) <> "" Then
                        e.Handled = True
                        Call SubModeAdd_2()
                    End If
                End If

                ' e.Handled doubles as the flag that the mode already changed, so Enter never both
                ' switches mode and moves focus.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, DirectCast(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' In Add_1 the customer code can be typed only while the estimate number is blank; code
    ''' changes to the text, such as those made by validation, fire this too.
    ''' </summary>
    Private Sub txtMitNo_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMitNo.TextChanged

        If m_Mode = MyMode.Add_1 Then

            If Trim(txtMitNo.Text) = "" Then
                txtTokskCd.ReadOnly = False
            Else
                txtTokskCd.ReadOnly = True
            End If

        End If

    End Sub

    Private Sub txtMitNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtMitNo.Validating

        Dim sErrMsg As String = ""
        Dim nRet As Integer
        Dim MitList As New List(Of CLS_D01_Mit.gtypMitHd)

        ' Only Add_1 reads the estimate; in other modes an edit just clears Modified, and unlike
        ' the order number the text is not trimmed.
        If txtMitNo.Modified Then

            Select Case m_Mode
                Case MyMode.Add_1
                    If txtMitNo.Text <> "" Then
                        With m_clsMit.m_Joken
                            .Initialize()

                            'パラメータセット
                            .MitNo_Fr = txtMitNo.Text
                            ' Exact-number search, sorted newest first, so index 0 is the latest
                            ' estimate unless the picker chooses another.
                            .MitNo_To = txtMitNo.Text

                            '並び順
                            .OrderBy = "MH.DEN_YMD DESC, MH.MDATA_NO DESC"

                            '伝票読込
                            nRet = m_clsMit.GetDenpyoLst(MitList, sErrMsg, True)

                            If nRet = 0 Then

                                Dim index As Integer = 0

                                '伝票が複数あったときは選択画面を表示
                                If MitList.Count > 1 Then
                                    ShowSansyoForMitNo(MitList, index)
                                End If

                                With MitList(index)
                                    txtMitNo.Text = .MIT_NO
                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .TOKSK_NM1
                                    txtTokskNm2.Text = .TOKSK_NM2

                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                                End With

                                With m_Target
                                    .MDATA_NO = MitList(index).MDATA_NO
                                    .TAX_PROC_FL = MitList(index).TAX_PROC_FL

                                End With

                            Else
                                '枠外れ
                                txtMitNo.Text = ""
                                txtTokskCd.Text = ""
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = ""
                                txtTokskNm2.Text = ""

                                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                                m_Target.Initialize()

                                ' As with the order number, a return of 15 clears without a
                                ' message box.
                                If nRet <> 15 Then
                                    MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            End If
                        End With
                    Else
                        ' A blank estimate number drops only the estimate data number; customer
                        ' fields and tax flag keep their values.
                        txtMitNo.Text = ""
                        m_Target.MDATA_NO = 0

                    End If

            End Select

            txtMitNo.Modified = False

        End If

    End Sub
#End Region


    ''' <summary>
    ''' Double-clicking the customer code starts the customer master program without waiting,
    ''' passing the trimmed code, only when the customer master permission allows use.
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtTokskCd.DoubleClick

        If FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
            KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
        End If

    End Sub

End Class
