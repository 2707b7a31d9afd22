' Handles the keyboard, validation and click events for the header fields of an estimate slip:
' estimate number, customer code, tax-processing combo, estimate-state radios, slip date, staff
' code and delivery destination. Each lookup either opens a FK02/FK03 search dialog or queries
' directly, copies the result into the text boxes, and stores key values in the shared m_Target,
' m_Toksk and m_Tanto records that the rest of the form reads. Enter on the estimate number in
' Edit_1/Delete_1 runs its Validating handler first, opens the search dialog only if the field is
' still empty, and then moves on through SubModeEdit_2. Enter on the customer code in Add_1 works
' the same way and moves on through SubModeAdd_2. After each programmatic fill, Modified is reset
' so that the Validating handlers, which act only on Modified, do not query again. Caught
' exceptions are turned into a message holding the method name and shown in a warning box titled
' C_GAMEN_NAME.
Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "変数宣言"

    '自動的に伝票入力ボタンをクリックするべきか


#End Region

#Region "コントロール"

#End Region

    ''' <summary>見積№入力枠でキーが押された時に実行</summary>
    ''' <remarks></remarks>
    Private Sub txtMitNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtMitNo.KeyDown
        ' ShowSansyo fills this list. After a zero return, only element 0 is read.
        Dim usrSearchKey As New List(Of FK03Mit.gtypFK03Mit)
        Dim retv As Integer

        ' Only Return, Space and F4 are acted on. Any other key keeps e.Handled False and reaches
        ' the text box unchanged.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Return
                ' Enterキー
                Select Case m_Mode
                    ' In the first step of edit or delete, the estimate number is the key used to
                    ' pick the slip to work on.
                    Case MyMode.Edit_1, MyMode.Delete_1
                        e.Handled = True

                        ' The Validating handler is called directly with Nothing for e, which
                        ' works because that handler never reads e. The typed number is then
                        ' resolved, or the field is cleared, before the code decides whether to
                        ' open the search dialog.
                        txtMitNo_Validating(sender, Nothing)
                        ' An empty field here means nothing was typed or the typed number was not
                        ' found. In either case the user picks a slip from the search dialog.
                        If Trim(txtMitNo.Text) = "" Then
                            '見積情報の参照画面を開く
                            retv = FK03Mit.ShowSansyo(Me, usrSearchKey,
                                                      FK03Mit.genmFK03MitStateBit.Any,
                                                      FK03Mit.genmFK03InitialCond_JyuRelayFl.Any,
                                                      False,
                                                      False,
                                                      FK03Mit.genmFK03MitInitialCond_LogData.OutOfUse)

                            ' Runs with this form's window handle right after the modal search
                            ' dialog closes, whether or not a row was chosen.
                            FK01.FK01_FncToTopGamen(Me.Handle, "")

                            ' A return of 0 means the user chose a row. Any other value leaves the
                            ' fields as they are.
                            If retv = 0 Then

                                With usrSearchKey(0)
                                    txtMitNo.Text = .MIT_NO
                                    ' Clearing Modified stops the next txtMitNo_Validating from
                                    ' querying the number that was just filled in.
                                    txtMitNo.Modified = False

                                    ' The relay label is shown only when JYU_RELAY_FL equals Ari,
                                    ' and is hidden for every other value.
                                    lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)

                                    txtTokskCd.Text = .TOKSK_CD
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .TOKSK_NM1
                                    txtTokskNm2.Text = .TOKSK_NM2
                                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                                End With

                                ' m_Target keeps the chosen header's MDATA_NO, tax flag, state and
                                ' memo for the later steps of the edit or delete.
                                With m_Target
                                    .MDATA_NO = usrSearchKey(0).MDATA_NO
                                    .TAX_PROC_FL = usrSearchKey(0).TAX_PROC_FL
                                    .MIT_STATE = usrSearchKey(0).MIT_STATE
                                    .MEMO = usrSearchKey(0).MEMO
                                End With

                                ' True only when a slip was picked from the dialog; a cancelled
                                ' dialog sets it to False. Other parts of the form read this flag.
                                m_bAutoDenpyoBox = True
                            Else
                                '選択されなかった場合
                                m_bAutoDenpyoBox = False
                            End If
                        End If

                        ' Covers both paths: a number resolved by Validating and a number picked
                        ' in the dialog. If the dialog was cancelled and the field is still empty,
                        ' the mode stays where it is.
                        If Trim(txtMitNo.Text) <> "" Then
                            If m_Mode = MyMode.Edit_1 Then
                                '「修正」モードの2へ
                                SubModeEdit_2(MyMode.Edit_2)
                            Else
                                '「削除」モードの2へ
                                SubModeEdit_2(MyMode.Delete_2)
                            End If
                        End If

                    ' In every mode except Edit_1/Delete_1, Enter only moves focus. Not e.Shift is
                    ' passed as the third argument, so holding Shift flips that flag.
                    Case Else
                        '他であればネクストコントロールへ
                        e.Handled = True

                        Call Com09.SetFocusToNextControl(Me,
                                                         CType(sender, Control),
                                                         Not e.Shift,
                                                         CType(sender, Control).TabStop,
                                                         True)
                End Select

            ' Unlike Enter, Space and F4 open the search dialog straight away, without validating
            ' the typed text first.
            Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                '「SPACE」「F4」

                If txtMitNo.ReadOnly Then
                    Exit Sub
                End If
                ' In Add_1, the dialog is suppressed when m_Saiban.SAIBANHOU equals Nyuryoku. The
                ' key then reaches the text box, because e.Handled is still False at that point.
                If m_Mode = MyMode.Add_1 Then
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        Exit Sub
                    End If
                End If

                ' e.Handled is set only after the read-only and Add_1 checks, so in those cases
                ' the key gets its default processing.
                e.Handled = True

                '========================================================================================
                ' 見積情報の参照画面を開く
                '========================================================================================
                retv = FK03Mit.ShowSansyo(Me, usrSearchKey,
                                                          FK03Mit.genmFK03MitStateBit.Any,
                                                          FK03Mit.genmFK03InitialCond_JyuRelayFl.Any,
                                                          False,
                                                          False,
                                                          FK03Mit.genmFK03MitInitialCond_LogData.OutOfUse)

                FK01.FK01_FncToTopGamen(Me.Handle, "")

                ' Fills the fields the same way as the Enter path. Here, though, the mode change
                ' happens only in Edit_1 or Delete_1, so in other modes the number is filled in
                ' and the mode stays the same.
                If retv = 0 Then

                    txtMitNo.Text = usrSearchKey(0).MIT_NO
                    txtMitNo.Modified = False

                    With usrSearchKey(0)
                        lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)

                        txtTokskCd.Text = .TOKSK_CD
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = .TOKSK_NM1
                        txtTokskNm2.Text = .TOKSK_NM2
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                    End With

                    '========================================================================================
                    'クラス変数に設定
                    '========================================================================================

                    With m_Target
                        .MDATA_NO = usrSearchKey(0).MDATA_NO
                        .TAX_PROC_FL = usrSearchKey(0).TAX_PROC_FL
                        .MIT_STATE = usrSearchKey(0).MIT_STATE
                        .MEMO = usrSearchKey(0).MEMO
                    End With

                    m_bAutoDenpyoBox = True

                    If m_Mode = MyMode.Edit_1 Then
                        '「修正」モードの2へ
                        SubModeEdit_2(MyMode.Edit_2)

                    ElseIf m_Mode = MyMode.Delete_1 Then
                        '「削除」モードの2へ
                        SubModeEdit_2(MyMode.Delete_2)
                    End If

                Else
                    '選択されなかった場合
                    m_bAutoDenpyoBox = False
                End If

        End Select
    End Sub

    ''' <summary>見積№がフォーカスを失った時に発生</summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">バリデートイベント</param>
    ''' <remarks></remarks>
    Private Sub txtMitNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMitNo.Validating
        Dim usrMsg As String = ""
        Dim retv As Integer
        Dim lstMitHd As New List(Of CLS_D01_Mit.gtypMitHd)

        ' Runs only when the user has edited the text since the last programmatic fill. Every fill
        ' path resets Modified.
        If txtMitNo.Modified Then
            ' 入力文字がある場合、1件抽出してテキストボックスにセット

            Select Case m_Mode
                ' In Edit_1/Delete_1 the number is looked up in the database. In all other modes
                ' it is only trimmed.
                Case MyMode.Edit_1, MyMode.Delete_1
                    If Not (txtMitNo.Text = "") Then
                        ' The shared search conditions in m_clsMit are reused. Initialize clears
                        ' any earlier criteria before the range is set.
                        With m_clsMit.m_Joken
                            .Initialize()

                            ' From and To get the same value, so the range matches exactly one
                            ' estimate number.
                            .MitNo_Fr = txtMitNo.Text
                            .MitNo_To = txtMitNo.Text

                            ' Sorts by newest slip date first, then by highest MDATA_NO. Index 0
                            ' is therefore the latest header when several share the number.
                            .OrderBy = "MH.DEN_YMD DESC, MH.MDATA_NO DESC"
                        End With

                        ' GetDenpyoLst fills lstMitHd and returns 0 on success. On failure usrMsg
                        ' holds the reason. A return of 15 is handled quietly below.
                        retv = m_clsMit.GetDenpyoLst(lstMitHd, usrMsg, True)
                        If retv = 0 Then
                            Dim idx As Integer
                            idx = 0
                            ' idx starts at 0, the newest match. When more than one header
                            ' matches, ShowSansyoForMitNo is called with the list and idx before
                            ' the row at idx is used.
                            If lstMitHd.Count > 1 Then
                                Call ShowSansyoForMitNo(lstMitHd, idx)
                            End If

                            With lstMitHd(idx)
                                txtMitNo.Text = .MIT_NO

                                lblJyuRelayFl.Visible = (.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari)

                                txtTokskCd.Text = .TOKSK_CD
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .TOKSK_NM1
                                txtTokskNm2.Text = .TOKSK_NM2

                                Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
                            End With

                            With m_Target
                                .MDATA_NO = lstMitHd(idx).MDATA_NO
                                .TAX_PROC_FL = lstMitHd(idx).TAX_PROC_FL
                                .MIT_STATE = lstMitHd(idx).MIT_STATE
                                .MEMO = lstMitHd(idx).MEMO
                            End With

                        Else
                            '例外があれば初期状態に戻す（メッセージを出力)

                            txtMitNo.Text = ""

                            ' txtMitNo has just been cleared, so the Enter handler that called
                            ' this method finds an empty field and opens the search dialog.
                            lblJyuRelayFl.Visible = False

                            txtTokskCd.Text = ""
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = ""
                            txtTokskNm2.Text = ""

                            ' When the lookup fails, the tax combo goes back to SeiqSoto.
                            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                            ' Clears the stored header so that the MDATA_NO of an earlier slip
                            ' cannot be used for later steps.
                            m_Target.Initialize()

                            ' A return of 15 resets the fields without a warning. Every other
                            ' failure code shows usrMsg.
                            If retv <> 15 Then
                                MessageBox.Show(usrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If

                    Else
                        '空の場合は初期状態に戻す
                        txtMitNo.Text = ""

                        ' Blank input resets the header fields the same way a failed lookup does,
                        ' but shows no message.
                        lblJyuRelayFl.Visible = False

                        txtTokskCd.Text = ""
                        txtTokskCd.Modified = False
                        txtTokskNm1.Text = ""
                        txtTokskNm2.Text = ""

                        Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

                        m_Target.Initialize()

                    End If

                ' In modes other than Edit_1/Delete_1, the number is only trimmed and nothing is
                ' looked up.
                Case Else
                    txtMitNo.Text = txtMitNo.Text.Trim
            End Select

            ' Cleared at the end of every branch, so the next Validating does nothing until the
            ' user edits again.
            txtMitNo.Modified = False
        End If
    End Sub

    ''' <summary>得意先コードがダブルクリックされた時に実行</summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_DoubleClick(sender As Object, e As System.EventArgs) Handles txtTokskCd.DoubleClick
        ' Opens customer master maintenance for the trimmed code. This happens only when the field
        ' is not blank and FK01_Kengen_CanUse allows m_nKyokaKbn_TokMst.
        If txtTokskCd.Text.Trim <> "" Then
            '権限無しの場合は処理しない
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) = False Then
                Exit Sub
            End If

            KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
        End If
    End Sub


    ''' <summary>得意先コードでキーが押された時に発生</summary>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTokskCd.KeyDown

        Dim retv As Integer
        ' Holds the text as it was when the key was pressed. It is passed to the search dialog
        ' through FK02.gusrFK02_TokskCdTop.
        Dim tmpTopMstStr As String = txtTokskCd.Text

        Select Case e.KeyCode

            ' F3 works like a double-click. e.Handled is set only when maintenance is launched, so
            ' without permission the key passes through.
            Case System.Windows.Forms.Keys.F3
                If txtTokskCd.Text.Trim <> "" Then
                    '権限無しの場合は処理しない
                    If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) = False Then
                        Exit Sub
                    End If

                    ' Set just before the launch, after the blank and permission checks, so only a
                    ' launched F3 is consumed.
                    e.Handled = True
                    KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
                End If

            Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                '「SPACE」「F4」

                If txtTokskCd.ReadOnly Then
                    Exit Sub
                End If

                e.Handled = True

                '参照画面を開く
                FK02.gusrFK02_TokskCdTop = tmpTopMstStr
                ' On a zero return, FK02_Search_Toksk leaves the chosen row in
                ' FK02.gusrFK02_Toksk. GetTokskStruct then reloads the full customer record into
                ' m_Toksk by that code.
                retv = FK02.FK02_Search_Toksk(txtTokskCd.Text, True,
                                                FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)

                If retv = 0 Then
                    '参照画面で選択された場合
                    retv = Me.GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)

                    If retv = 0 Then
                        '得意先情報を取得できた場合、値を反映

                        With m_Toksk
                            txtTokskCd.Text = .CD.Trim
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .NM1.Trim
                            txtTokskNm2.Text = .NM2.Trim
                            ' Unlike the Validating path, picking from the dialog also fills the
                            ' staff code from the customer's EIG_TNT_CD.
                            txtTanCd.Text = .EIG_TNT_CD.Trim

                            Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                            m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                        End With

                        ' Here the form moves to Add_2 after a successful pick, with no check of
                        ' the current mode.
                        SubModeAdd_2()
                    End If

                End If

            Case System.Windows.Forms.Keys.Return
                ' Enterキー
                If m_Mode = MyMode.Add_1 Then
                    e.Handled = True

                    ' Validating runs first. It clears the field when the typed code is not found,
                    ' and that empty field leads to the search dialog below.
                    txtTokskCd_Validating(sender, Nothing)
                    If Trim(txtTokskCd.Text) = "" Then
                        '検索結果値があれば反映

                        FK02.gusrFK02_TokskCdTop = tmpTopMstStr
                        retv = FK02.FK02_Search_Toksk(txtTokskCd.Text, True,
                                                        FK02.FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0)

                        If retv = 0 Then
                            '参照画面で選択された場合
                            retv = Me.GetTokskStruct(FK02.gusrFK02_Toksk.TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)

                            If retv = 0 Then
                                '得意先情報を取得できた場合、値を反映

                                With m_Toksk
                                    txtTokskCd.Text = .CD.Trim
                                    txtTokskCd.Modified = False
                                    txtTokskNm1.Text = .NM1.Trim
                                    txtTokskNm2.Text = .NM2.Trim
                                    txtTanCd.Text = .EIG_TNT_CD.Trim

                                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                                    m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                                End With
                            End If
                        End If
                    End If


                    ' In Add_1, the form moves to Add_2 whenever a code remains, whether it was
                    ' typed or picked.
                    If Trim(txtTokskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If
                End If

                ' In Add_1, e.Handled is already True, so focus does not move even when the code
                ' stayed empty. In other modes, Enter just moves to the next control.
                If e.Handled = False Then
                    e.Handled = True

                    Call Com09.SetFocusToNextControl(Me,
                                                     CType(sender, Control),
                                                     Not e.Shift,
                                                     CType(sender, Control).TabStop,
                                                     True)
                End If
        End Select
    End Sub

    ''' <summary> 得意先コードがフォーカスを失った時に発生 </summary>
    ''' <param name="sender">発生元</param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtTokskCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating
        Dim retv As Integer

        ' Does nothing unless the user edited the code, because every programmatic fill resets
        ' Modified.
        If txtTokskCd.Modified = False Then
            Exit Sub
        End If

        If txtTokskCd.Text <> "" Then
            '得意先情報取得関数
            retv = Me.GetTokskStruct(txtTokskCd.Text, "", MstDef.defFindSiyoKbn.SiyoOn)

            If retv = 0 Then
                '得意先情報を取得できた場合、値を反映

                With m_Toksk
                    txtTokskCd.Text = .CD.Trim
                    txtTokskNm1.Text = .NM1.Trim
                    txtTokskNm2.Text = .NM2.Trim

                    Call SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    ' Copies the customer's tax flag into m_Target, in addition to the combo
                    ' update on the line above.
                    m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                End With

            Else
                '得意先情報を取得できなかった場合、初期化
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""

                ' When the code is not found, the text, both names and the combo are reset.
                ' m_Target.TAX_PROC_FL changes only if SetSelectedIndex_CboTaxProcFl actually
                ' changes the selection, which fires cboTaxProcFl_SelectedIndexChanged.
                Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
            End If

        Else
            ' A blank code is reset the same way as an unknown code.
            txtTokskCd.Text = ""
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
        End If

        ' Cleared so that focus moving again does not repeat the lookup.
        txtTokskCd.Modified = False
    End Sub

    ''' <summary>
    ''' 「伝票区分」がキーダウンされた時に発生
    ''' </summary>
    ''' <param name="sender">発生元オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboTaxProcFl.KeyDown
        '「伝票区分」

        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            '選択中でない場合のみ反応

            Select Case e.KeyCode
                ' Enter is acted on only while the drop-down is closed, so an open list keeps its
                ' own Enter handling. In Add_1 this moves to Add_2 without checking the customer
                ' code.
                Case System.Windows.Forms.Keys.Return
                    ' Enterキー
                    If m_Mode = MyMode.Add_1 Then
                        '１の状態の時に追加へ

                        e.Handled = True

                        '追加モード２へ
                        SubModeAdd_2()

                    Else
                        '他はネクストコントロールへ
                        e.Handled = True

                        ' In modes other than Add_1, Enter only moves focus to the next control.
                        Call Com09.SetFocusToNextControl(Me,
                                                         CType(sender, Control),
                                                         Not e.Shift,
                                                         CType(sender, Control).TabStop,
                                                         True)
                    End If

            End Select
        End If
    End Sub


    ''' <summary>
    ''' Every selection change, including those made by SetSelectedIndex_CboTaxProcFl, ends here.
    ''' The item's Tag is cast to genmTaxProcFl, so each combo item must carry such a value in its
    ''' Tag.
    ''' </summary>
    Private Sub cboTaxProcFl_SelectedIndexChanged(
                                    sender As Object, e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged
        ' 「伝票区分」

        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, FKDef.genmTaxProcFl)
    End Sub

    ''' <summary>見積状態が変更された時に発生</summary>
    ''' <remarks></remarks>
    Private Sub radMitState_Click(
                     sender As Object, e As System.EventArgs) Handles radMitState_Sit.Click, radMitState_Mit.Click, radMitState_Kari.Click

        ' Filled only by the Catch block. A non-empty value is shown in Finally.
        Dim usrMsg As String = ""

        Try

            Dim usrMitState As FKDef.genmMitState
            ' なぜかselected_changedが正常に動いていなかったため、
            '     clickに置き換えました

            Select Case CType(sender, Control).Name
                Case Me.radMitState_Kari.Name
                    usrMitState = FKDef.genmMitState.KariMitumori
                Case Me.radMitState_Sit.Name
                    usrMitState = FKDef.genmMitState.Sittyu
                Case Else
                    usrMitState = FKDef.genmMitState.Mitumori
            End Select

            ' Only a real change of state updates m_Target, rechecks the quick-slip flag for the
            ' current mode, and enables the update button. Clicking the state that is already
            ' selected does nothing.
            If m_Target.MIT_STATE <> usrMitState Then
                m_Target.MIT_STATE = usrMitState

                ' 速伝フラグをチェックする
                Call SetSokudenCheck(m_Mode)

                Call ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this method, so the message names its
            ' type and method.
            Dim strSt As New StackTrace()
            Dim strSf As StackFrame = strSt.GetFrame(0)
            usrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & strSf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & strSf.GetMethod().Name

        Finally

            '見積状態を変更できない場合設定
            If m_IsSkip_MitState = True Then
                ' Runs in Finally on every click. When m_IsSkip_MitState is True, all three radios
                ' are removed from the tab order.
                Me.radMitState_Kari.TabStop = False
                Me.radMitState_Mit.TabStop = False
                Me.radMitState_Sit.TabStop = False
            End If

            If usrMsg <> "" Then
                MessageBox.Show(usrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>伝票日付が確定された時に発生</summary>
    ''' <remarks></remarks>
    Private Sub txtDenYmd_Validated(sender As Object, e As System.EventArgs) Handles txtDenYmd.Validated

        ' Runs only when the user changed the date. ResetKjnDate is given the date text and three
        ' True flags, then EditorUpdateFromCell runs, and Modified is cleared so the next
        ' Validated does nothing.
        If txtDenYmd.Modified Then
            ' 締日取得等の処理

            Call ResetKjnDate(txtDenYmd.Text, True, True, True)

            Call EditorUpdateFromCell()

            txtDenYmd.Modified = False
        End If
    End Sub

    ''' <summary>得意先の債権情報を取得する</summary>
    ''' <param name="PI_ShowUtiwake">内訳画面を表示するか</param>
    ''' <param name="PO_usrSaiken">取得した債権情報</param>
    ''' <returns>0:正常</returns>
    ''' <remarks></remarks>
    Private Function GetSaikenInfo(PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As FK20.typFK20Saiken = Nothing) As Integer
        ' Starts at -255 and becomes 0 only when every step succeeds, so any failure or exception
        ' returns -255.
        Dim rtn As Integer = -255
        Dim usrMsg As String = ""
        Dim frmUtiwake As FRM_FK20_URI = Nothing
        Dim usrSaiken As FK20.typFK20Saiken
        usrSaiken = New FK20.typFK20Saiken

        Try
            ' The conditions are built from m_Seqsk and m_Toksk, so both must be loaded before
            ' this is called. The three exclusion data numbers are set to 0.
            usrSaiken.Initialize_Joken()
            usrSaiken.SeqskCd = m_Seqsk.SEQSK_CD
            usrSaiken.SeqskRm = m_Seqsk.SEQSK_RM
            usrSaiken.SousaiSirskCd = m_Seqsk.SOUSAI_SIRSK_CD
            usrSaiken.JogaiJDataNo = 0
            usrSaiken.JogaiUriDataNo = 0
            usrSaiken.JogaiNykDataNo = 0
            usrSaiken.YSN_T_DAY = m_Seqsk.YSN_T_DAY
            usrSaiken.YSN_T_GAK = m_Seqsk.YSN_T_GAK
            usrSaiken.YSN_R_DAY = m_Seqsk.YSN_R_DAY
            usrSaiken.YSN_R_GAK = m_Seqsk.YSN_R_GAK
            usrSaiken.TAX_HSU_FL = m_Toksk.TAX_HSU_FL

            ' The calculation uses the slip date text. A non-zero result adds a prefix to the
            ' message, and Exit Try jumps straight to Finally with rtn still -255.
            If FK20.CalcTokskSaiken(txtDenYmd.Text, usrSaiken, usrMsg) <> 0 Then
                usrMsg = "得意先債権情報の失敗しました。" & ControlChars.CrLf & ControlChars.CrLf & usrMsg
                Exit Try
            End If

            ' The sales receivable is the sum of the two parts. For example, 300,000 in
            ' JunUrikkSaiken plus 50,000 in JyuZan gives 350,000.
            usrSaiken.EigyoSaiken = usrSaiken.JunUrikkSaiken + usrSaiken.JyuZan

            ' The breakdown dialog is shown modally only when the caller asks for it, and is
            ' disposed as soon as it closes.
            If PI_ShowUtiwake Then
                '内訳画面を表示
                frmUtiwake = New FRM_FK20_URI(usrSaiken)
                frmUtiwake.ShowDialog(Me)
                frmUtiwake.Dispose()
                frmUtiwake = Nothing
            End If

            ' PO_usrSaiken is Optional ByRef, so a caller that omits it gets only the return code.
            PO_usrSaiken = usrSaiken.Clone()
            rtn = 0

        Catch ex As Exception
            Dim strSt As New StackTrace()
            Dim strSf As StackFrame = strSt.GetFrame(0)
            usrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & strSf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & strSf.GetMethod().Name

        Finally
            ' If an exception left the dialog still assigned, it is disposed here. Any error
            ' during that Dispose is swallowed.
            If frmUtiwake IsNot Nothing Then
                Try
                    frmUtiwake.Dispose()
                    frmUtiwake = Nothing
                Catch ex2 As Exception
                End Try
            End If

            ' The message box is shown here, so callers only need to check the return value.
            If usrMsg <> "" Then
                MessageBox.Show(usrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' Enter moves focus. Space and F4 open the staff search, which starts from m_sKnskInitJigyouCd
    ''' and is skipped when the field is read-only.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtTanCd.KeyDown

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.Return
                ' Enterキー
                e.Handled = True

                Call Com09.SetFocusToNextControl(Me,
                                               CType(sender, Control),
                                               Not e.Shift,
                                               CType(sender, Control).TabStop,
                                               True)

            Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                '「SPACE」「F4」

                If txtTanCd.ReadOnly Then
                    Exit Sub
                End If

                e.Handled = True

                '参照画面を開く

                Dim retv As Integer

                ' The second argument True opens the search dialog. A zero return leaves the
                ' chosen staff record in FK02.gusrFK02_Tanto.
                retv = FK02.FK02_Search_Tanto(txtTanCd.Text, True, FK02.FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd)

                If retv = 0 Then
                    '参照画面で選択された場合

                    ' 変更フラグをチェック
                    If txtTanCd.Text <> FK02.gusrFK02_Tanto.TAN_CD Then
                        '担当者コードが変わっていればチェック
                        Call ChangeKosinBtnStateToCanUse()
                    End If

                    ' m_Tanto takes the whole result record, which txtNounyuCd_KeyDown later reads
                    ' through JIGYOU_CD.
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        txtTanCd.Modified = False
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With

                    Call txtTanCd_Validating(txtTanCd, Nothing)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Resolves a typed staff code. A match fills m_Tanto and the two labels. A miss or a blank
    ''' field calls m_Tanto.Initialize and clears the code and labels.
    ''' </summary>
    Private Sub txtTanCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        Dim retv As Integer

        ' 入力文字がある場合、1件抽出してテキストボックスにセット
        If txtTanCd.Modified Then
            If txtTanCd.Text <> "" Then
                ' The second argument is False here, not True as in the key handler, and the last
                ' argument is empty rather than m_sKnskInitJigyouCd.
                retv = FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "")
                ' 検索結果値があれば反映
                If retv = 0 Then
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD
                        lblTanRm.Text = .TAN_RM
                        lblJigyouRm.Text = .JIGYOU_RM
                    End With
                Else
                    m_Tanto.Initialize()
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
            Else
                m_Tanto.Initialize()
                txtTanCd.Text = ""
                lblTanRm.Text = ""
                lblJigyouRm.Text = ""
            End If

            ' Cleared so that the lookup runs only once per edit.
            txtTanCd.Modified = False
        End If
    End Sub

    ''' <summary>消費税処理区分の変更ボタンがクリックされた時に発生</summary>
    ''' <remarks></remarks>
    Private Sub btnChangeTaxProcFl_Click(sender As Object, e As System.EventArgs)
        Dim usrMsg As String = ""
        Dim usrOldTaxProcFl As FKDef.genmTaxProcFl
        Dim frmTaxProcFl As FRM_D01_009 = Nothing
        Dim bInitErr As Boolean = False

        Try
            ' The old value is kept so that RefreshHdAndBd_on_TaxProcFlChanged can recompute the
            ' header and body from it.
            usrOldTaxProcFl = m_Target.TAX_PROC_FL

            ' FRM_D01_009 exchanges data through these module fields. The new flag is read back
            ' from g_nTaxProcFl after the dialog closes.
            MDL_D01_001.g_nSimeType = m_Toksk.SIME_TYPE
            MDL_D01_001.g_nTaxProcFl = m_Target.TAX_PROC_FL

            frmTaxProcFl = New FRM_D01_009()
            frmTaxProcFl.ShowDialog(Me)

            ' The new value is applied only when the user pressed OK and the flag actually differs
            ' from the current one.
            If frmTaxProcFl.DialogResult = System.Windows.Forms.DialogResult.OK AndAlso MDL_D01_001.g_nTaxProcFl <> m_Target.TAX_PROC_FL Then
                m_Target.TAX_PROC_FL = MDL_D01_001.g_nTaxProcFl

                Call ChangeKosinBtnStateToCanUse()

                ' If the refresh fails, bInitErr is set and Exit Sub leaves the method. Finally
                ' still runs: it disposes the dialog, switches to InitErr mode and warns the user.
                If RefreshHdAndBd_on_TaxProcFlChanged(usrOldTaxProcFl, usrMsg) <> 0 Then
                    bInitErr = True
                    Exit Sub
                End If
            End If

            ' On the normal path the dialog is disposed here, so Finally finds it Nothing and
            ' skips its own Dispose.
            frmTaxProcFl.Dispose()
            frmTaxProcFl = Nothing

        Catch ex As Exception
            Dim strSt As New StackTrace()
            Dim strSf As StackFrame = strSt.GetFrame(0)
            usrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & strSf.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                        & strSf.GetMethod().Name

        Finally
            If frmTaxProcFl IsNot Nothing Then
                Try
                    frmTaxProcFl.Dispose()
                    frmTaxProcFl = Nothing
                Catch ex2 As Exception
                End Try
            End If

            If bInitErr Then
                ' The form is switched to InitErr mode before either message box is shown.
                SubChangeMode(MyMode.InitErr)
            End If

            If usrMsg <> "" Then
                MessageBox.Show(usrMsg, C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If bInitErr Then
                ' Asks the user to close the screen and open it again from the menu, because the
                ' form cannot continue after a failed refresh.
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & ControlChars.CrLf &
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME,
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>納入先コードで〈SPACE〉キーが押された時に発生</summary>
    ''' <remarks></remarks>
    Private Sub txtNounyuCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuCd.KeyDown
        Dim udtKnskInit As typNounyuKnskInitJoken
        udtKnskInit = New typNounyuKnskInitJoken
        ' Holds the code as it was when the key was pressed. It is passed to the search through
        ' FK02.gusrFK02_NounyuCdTop.
        Dim tmpTopMstStr As String = CStr(txtNounyuCd.Text)

        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Space, System.Windows.Forms.Keys.F4
                '「SPACE」「F4」

                If txtNounyuCd.ReadOnly Then
                    Exit Sub
                End If

                e.Handled = True

                '========================================================================================
                ' ***** 納入先の初期検索条件設定 *****

                udtKnskInit.Initialize()

                ' A global setting picks the initial filter. TanJigyou uses the staff's JIGYOU_CD
                ' from m_Tanto, Toksk uses the customer code on screen, and any other value leaves
                ' both as Initialize set them.
                If FK01.gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.TanJigyou Then
                    ' 納入先検索初期値＝「担当者事業場」の場合。
                    udtKnskInit.JigyouCd = m_Tanto.JIGYOU_CD

                ElseIf FK01.gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.Toksk Then
                    ' 納入先検索初期値＝「納品書得意先」の場合。
                    udtKnskInit.TokskCd = CStr(txtTokskCd.Text)
                End If

                '========================================================================================


                '参照画面を開く
                FK02.gusrFK02_NounyuCdTop = tmpTopMstStr
                Dim retv As Integer
                ' A zero return leaves the chosen delivery destination in FK02.gusrFK02_Nounyu.
                retv = FK02.FK02_Search_Nounyusaki(udtKnskInit.TokskCd, txtNounyuCd.Text, True,
                                                    FK02.FK02Siyokbn.SiyoOn, udtKnskInit.JigyouCd)

                If retv = 0 Then
                    '参照画面で選択された場合

                    ' 変更フラグをチェック
                    If txtNounyuCd.Text <> FK02.gusrFK02_Nounyu.NOUNYU_CD Then
                        '納入先コードが変わっていればチェック
                        Call ChangeKosinBtnStateToCanUse()
                    End If

                    With FK02.gusrFK02_Nounyu
                        txtNounyuCd.Text = .NOUNYU_CD                                     ' 納入先コード
                        txtNounyuCd.Modified = False
                        txtNounyuNm1.Text = .NOUNYU_NM1                                   ' 納入先名１
                        txtNounyuNm2.Text = .NOUNYU_NM2                                   ' 納入先名２
                        txtPostNo.Text = .POST_NO                                         ' 郵便番号
                        txtAdr1.Text = .ADR1                                              ' 住所１
                        txtAdr2.Text = .ADR2                                              ' 住所２
                        txtTelNo.Text = .TELNO                                            ' 電話番号
                        txtFaxNo.Text = .FAXNO                                            ' ＦＡＸ番号

                        If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                            ' 対象の得意先が「外国得意先」の場合。
                            txtAdr3.Text = .ADR3                                          ' 住所３
                            txtAdr4.Text = .ADR4                                          ' 住所４
                            txtNounyuGotantou.Text = .GOTANTOU                            ' 御担当
                        End If
                    End With
                End If

            Case System.Windows.Forms.Keys.Return
                ' Enterキー
                e.Handled = True

                ' Enter always moves focus, with no lookup, in every mode.
                Call Com09.SetFocusToNextControl(Me,
                                                 CType(sender, Control),
                                                 Not e.Shift,
                                                 CType(sender, Control).TabStop,
                                                 True)
        End Select
    End Sub

End Class
