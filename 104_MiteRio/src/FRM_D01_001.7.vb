' Handles user input for the estimate-detail grid screen. A string editor, a numeric editor and a
' unit combo sit over the spd1 grid. The handlers here check their keystrokes, open unit-price
' dialogs and write the chosen values back into the grid through CellUpdateFromEditor. Grid events
' keep the editor in step with the current cell: EnterCell shows it, LeaveCell hides it, scrolling
' repositions it, and a mouse-down flag decides whether Enter passes focus to it. Row-header menu
' items insert, move and delete-mark detail rows from the block start i_DanTop, then renumber,
' refresh totals and enable the update button; handlers with a Try block report errors once from
' Finally.
Imports FarPoint.Win.Spread

Imports JBCommon_Def
Imports FkMaster

Partial Public Class FRM_D01_001

    Inherits FRM_COM01_001

    '----------
    '   見積情報
    '----------

#Region "txtEditorStr_Nm_TextChanging"
    '********************************************************************************
    '*  [機能]  文字列型編集コントロールのTextChangingイベント
    '*  [引数]  sender As Object, e As GrapeCity.Win.Editors.TextChangingEventArgs
    '*  [戻値]  なし
    '*  [注意]
    '********************************************************************************
    Private Sub txtEditorStr_Nm_TextChanging(
        sender As Object, e As GrapeCity.Win.Editors.TextChangingEventArgs) _
        Handles txtEditorStr_Nm.TextChanging
        ' msgText stays empty unless the Catch fills it, so Finally shows a dialog only on
        ' failure; each handler below that has a Try block uses the same pattern.
        Dim msgText As String = ""

        Try
            Dim val As String

            ' Tag selects which field the shared string editor is standing in for. A Tag of
            ' Nothing converts to 0 and matches no case, so input goes unchecked. A non-numeric
            ' Tag throws and lands in the Catch.
            Select Case CInt(txtEditorStr_Nm.Tag)
                Case 7 '単位税込区分
                    ' e.Result is the whole text the control would hold after this change, so the
                    ' check is on the final value, not on the single typed character.
                    val = e.Result
                    Select Case val
                        Case "P", "K"
                            '変更なし或いはマスタから取得

                        Case Else
                            ' Cancelling refuses the change and the previous text stays, so the
                            ' field can hold exactly "P" or "K" and nothing else; a lower-case
                            ' letter, a second character or clearing the field is refused.
                            e.Cancel = True
                    End Select

                Case 8 '単位課税区分
                    val = e.Result
                    Select Case val
                        ' Same rule as Tag 7 but with three accepted codes; for example "C" is
                        ' kept here though it is refused under Tag 7.
                        Case "P", "C", "K"
                            '変更なし或いはマスタから取得

                        Case Else
                            e.Cancel = True
                    End Select

            End Select

        Catch ex As Exception
            ' GetFrame(0) is the frame of this handler itself, so the message ends with the form's
            ' type name and this method's name, showing where the error arose.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                ' Shown from Finally so the message appears once, after the Try or Catch has
                ' finished, and only when msgText was filled.
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "txtEditorNum_KeyDown"
    '********************************************************************************
    '*	[機能]	数値型編集コントロールのキー入力時処理
    '*	[引数]	sender As Object, e As System.Windows.Forms.KeyEventArgs
    '*	[戻値]	なし
    '*	[注意]
    '********************************************************************************
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtEditorNum.KeyDown _
            , txtEditorNum.KeyDownArrow
        ' Handles both KeyDown and KeyDownArrow of the shared numeric editor. Keys that change the
        ' sign or open a price dialog are dealt with here. Anything left with e.Handled False is
        ' passed to FncItiranKeyDown, the same routine spd1_KeyDown uses, so the grid's key
        ' handling also applies while the editor has focus.
        Dim msgText As String = ""
        Dim i_DanTop As Integer                     '   指定行の段先頭行のスプレッドのインデックス
        Dim s_DenkuCd As String = ""                '   電区画コード
        Dim i_DenkuCdIdx As Integer = 0             '   電区画コードのインデックス
        Dim s_Hinmei As String = ""                 '   品名
        Dim d_Suryo As Decimal = 0                  '   数量
        Dim d_Iriryo As Decimal = 0                 '   入目
        Dim d_Kyuryo As Decimal = 0                 '   給量
        Dim d_UriKin As Decimal = 0                 '   売上金額
        ' Starts as "P" so the F3 reference dialogs receive a value, because that path never reads
        ' the TANKA_FL cell before the call.
        Dim s_TnkFuguoKbn As String = "P"           '   単価符号区分

        ' i_DanTop rounds m_curRow down to the first physical row of its block. With DanSuu 3 and
        ' m_curRow 7, 7 Mod 3 is 1, so i_DanTop is 6. Every field is then addressed as i_DanTop
        ' plus that field's Dan offset.
        Try

            '   表示している行の段先頭行のインデックス取得
            i_DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            '   値編集コントロールに対してのキー操作に応じて処理を分岐
            Select Case e.KeyCode
                ' Plus only forces a positive sign. e.Handled is not set, so the key still goes on
                ' to FncItiranKeyDown afterwards.
                Case Keys.Add, Keys.Oemplus
                    '   符号プラス（数値型編集コントロールのみ対応）
                    With txtEditorNum
                        Select Case CInt(txtEditorNum.Tag)
                            Case 10, 11, 17, 18, 19, 20
                                '   見積書数量,見積書単価,運賃開始距離,運賃終了距離,運賃単価,特賃単価

                                If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                    .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                End If

                            ' Same sign reset as the group above. A Tag outside all listed cases
                            ' leaves the sign untouched.
                            Case 15, 16
                                '   仮単価（自動）/通し仮単価(手入力)
                                If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                    .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                End If

                            ' Tag 9 is matched only so that it falls through with no change.
                            Case 9
                                '   見積書数量単位のためプラスのみ

                        End Select

                    End With

                ' Back and Delete reset the sign only when the whole text is selected, that is,
                ' when the value is being wiped. Deleting just some digits leaves a negative sign
                ' in place.
                Case Keys.Back, Keys.Delete
                    '   符号リセット（数値型編集コントロールのみ対応）
                    With txtEditorNum
                        ' Comparing SelectedText with Text is how "everything selected" is
                        ' detected.
                        If .SelectedText = .Text Then
                            '   全選択時のBack、Delete
                            Select Case CInt(txtEditorNum.Tag)
                                Case 9
                                '   見積書数量単位のため符号の変更はなし

                                Case 10, 11, 17, 18, 19, 20
                                    '   見積書数量,見積書単価,運賃開始距離,運賃終了距離,運賃単価,特賃単価

                                    If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                        .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                    End If

                                Case 15, 16
                                    '   仮単価（自動）/通し仮単価(手入力)
                                    If .ValueSign <> GrapeCity.Win.Editors.ValueSignControl.Positive Then
                                        .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Positive
                                    End If

                            End Select

                        End If

                    End With

                ' F4 and Space open a price dialog only for Tags 15 and 19, and only while the
                ' editor's first side button is visible. When the button is hidden, e.Handled
                ' stays False and the key goes to FncItiranKeyDown instead.
                Case Keys.F4, Keys.Space
                    '   サイドボタンをクリック（数値型編集コントロールのみ対応）
                    Select Case CInt(txtEditorNum.Tag)
                        Case 15
                            '   仮単価（自動）ボタン有のコントロール
                            If txtEditorNum.SideButtons(0).Visible Then
                                ' Marking the key handled before the dialog keeps FncItiranKeyDown
                                ' from also acting on it, even if the dialog is cancelled.
                                e.Handled = True

                                ' Each value comes from the current block: the field's Dan offset
                                ' is added to i_DanTop and its Retu column is used. The dialog
                                ' therefore sees the row being edited even when the cursor sits on
                                ' a lower physical row of the block.
                                With m_SpdInfo
                                    '   電区画の値取得
                                    s_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                    ' The returned index picks the m_DenkuMit entry whose
                                    ' TANKA_FUGO later sets the sign of the chosen price, so it
                                    ' must come from this block's DENKU_CD cell.
                                    i_DenkuCdIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, s_DenkuCd)
                                    '   品名の値取得
                                    s_Hinmei = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                                    '   数量の値取得
                                    d_Suryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                                    '   単価符号区分の値取得
                                    s_TnkFuguoKbn = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu)
                                    '   給量の値取得
                                    d_Kyuryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                                    '   入目の値取得
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        ' The IRI_SUR value is read only when
                                        ' FK01.gunyUSE_IRISU_CASE equals Ari; otherwise d_Iriryo
                                        ' stays 0 when handed to the dialog.
                                        d_Iriryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                                    End If

                                    '-----------------------------
                                    '   売上単価ダイアログ表示
                                    '-----------------------------
                                    If FK08.ShowUriTnkBox_Gai(Me, m_FK08UriTnkArg, s_Hinmei, s_TnkFuguoKbn, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, d_Suryo, d_Iriryo, d_Kyuryo, d_UriKin) = 0 Then
                                        ' A zero result from the dialog is taken as a confirmed
                                        ' choice. The price's own sign is dropped and replaced by
                                        ' the entry's TANKA_FUGO: 120 or -120 from the dialog
                                        ' becomes 120 when TANKA_FUGO is 1, and -120 when it is
                                        ' -1.
                                        d_UriKin = Math.Abs(d_UriKin) * m_DenkuMit(i_DenkuCdIdx).TANKA_FUGO

                                        ' Nothing is written when the editor already shows the
                                        ' same amount, so re-confirming an unchanged price leaves
                                        ' the grid alone. An empty editor always takes the new
                                        ' value.
                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> d_UriKin Then
                                            '   選択単価と異なる場合は単価更新

                                            txtEditorNum.Value = d_UriKin
                                            ' Modified is raised only for the write-back and
                                            ' cleared right after it, so the editor leaves this
                                            ' path not flagged as modified.
                                            txtEditorNum.Modified = True

                                            '   スプレッドの更新
                                            Call CellUpdateFromEditor(Nothing)
                                            ' CellUpdateFromEditor receives Nothing here, whereas
                                            ' pnlBd_Spd_Leave passes the form's ActiveControl.
                                            txtEditorNum.Modified = False
                                        End If

                                    End If
                                End With
                            End If

                        ' Tag 19 follows the Tag 15 steps with two differences. It reads IRI_SUR
                        ' before JUR. It calls ShowUriTnkBox, which also takes txtNounyuCd.Text
                        ' but not m_Target's TUKA_CD or GAI_TANKA_KETA.
                        Case 19
                            '   特賃単価ボタン有のコントロール
                            If txtEditorNum.SideButtons(0).Visible Then
                                e.Handled = True

                                With m_SpdInfo
                                    '   電区画の値取得
                                    s_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                    i_DenkuCdIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, s_DenkuCd)
                                    '   品名の値取得
                                    s_Hinmei = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)
                                    '   数量の値取得
                                    d_Suryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu)
                                    '   入目の値取得
                                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        d_Iriryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu)
                                    End If
                                    '   給量の値取得
                                    d_Kyuryo = SpdComm.GetCellValue_Decimal(spd1_Main, i_DanTop + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu)
                                    '   単価符号区分の値取得
                                    s_TnkFuguoKbn = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.TANKA_FL).Dan, .Fld(fldId.TANKA_FL).Retu)

                                    '-----------------------------
                                    '   売上単価ダイアログ表示
                                    '-----------------------------
                                    If FK08.ShowUriTnkBox(Me, m_FK08UriTnkArg, txtNounyuCd.Text, s_Hinmei, s_TnkFuguoKbn, d_Suryo, d_Iriryo, d_Kyuryo, d_UriKin) = 0 Then
                                        ' Same sign rule as Tag 15: the dialog's sign is discarded
                                        ' and the TANKA_FUGO of the block's m_DenkuMit entry is
                                        ' applied.
                                        d_UriKin = Math.Abs(d_UriKin) * m_DenkuMit(i_DenkuCdIdx).TANKA_FUGO

                                        If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> d_UriKin Then
                                            '   選択単価と異なる場合は単価更新

                                            txtEditorNum.Value = d_UriKin
                                            txtEditorNum.Modified = True

                                            '   スプレッドの更新
                                            Call CellUpdateFromEditor(Nothing)
                                            txtEditorNum.Modified = False
                                        End If

                                    End If

                                End With
                            End If

                        ' Other tags ignore F4 and Space here, so the key goes on to
                        ' FncItiranKeyDown.
                        Case Else

                    End Select


                ' F3 opens the reference dialog for Tags 15 and 19 without checking any side
                ' button. It is always marked handled for those tags, so FncItiranKeyDown never
                ' sees F3 from them.
                Case Keys.F3
                    '   サイドボタンをクリック（参照ボタン）
                    Select Case CInt(txtEditorNum.Tag)
                        Case 15
                            '   手入力単価コントロール
                            e.Handled = True

                            ' Only DENKU_CD and HIN_NM1 are read. The dialog also gets the trimmed
                            ' m_Toksk.CD, m_Target.TUKA_CD and the default "P" in s_TnkFuguoKbn.
                            With m_SpdInfo
                                '   電区画の値取得
                                s_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                i_DenkuCdIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, s_DenkuCd)
                                '   品名の値取得
                                s_Hinmei = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)

                                '-----------------------------
                                '   売上単価照会ダイアログ表示
                                If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim, s_Hinmei, m_Target.TUKA_CD, d_UriKin, s_TnkFuguoKbn) = 0 Then
                                    ' A zero result is a confirmed choice; the price gets the sign
                                    ' from the block's m_DenkuMit entry, as in the F4 path.
                                    d_UriKin = Math.Abs(d_UriKin) * m_DenkuMit(i_DenkuCdIdx).TANKA_FUGO

                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> d_UriKin Then
                                        '   選択単価と異なる場合は単価更新

                                        txtEditorNum.Value = d_UriKin
                                        txtEditorNum.Modified = True

                                        '   スプレッドの更新
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False

                                        '   単価符号区分を更新
                                        Call SpdComm.SetCellValue_String(spd1_Main, i_DanTop + m_SpdInfo.Fld(fldId.TANKA_FL).Dan, m_SpdInfo.Fld(fldId.TANKA_FL).Retu, s_TnkFuguoKbn, False)

                                        ' After the new price is written back, the flag returned
                                        ' by the dialog is stored in the block's TANKA_FL cell,
                                        ' and SpdInput_On_TankaFl runs for the block with
                                        ' m_MeisaiInput_Hin. Both steps happen only when the price
                                        ' differs from the editor's value.
                                        SpdInput_On_TankaFl(i_DanTop, m_MeisaiInput_Hin, False, False)
                                    End If

                                End If

                            End With

                        ' Tag 19 repeats Tag 15's F3 steps exactly, including storing TANKA_FL and
                        ' calling SpdInput_On_TankaFl.
                        Case 19
                            '   特賃単価 (サイドボタンなし)
                            e.Handled = True

                            With m_SpdInfo
                                '   電区画の値取得
                                s_DenkuCd = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu)
                                i_DenkuCdIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, s_DenkuCd)
                                '   品名の値取得
                                s_Hinmei = SpdComm.GetCellValue_String(spd1_Main, i_DanTop + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu)

                                '-----------------------------
                                '   売上単価照会ダイアログ表示
                                If FK18Uri.ShowSansyo(Me, m_Toksk.CD.Trim, s_Hinmei, m_Target.TUKA_CD, d_UriKin, s_TnkFuguoKbn) = 0 Then
                                    d_UriKin = Math.Abs(d_UriKin) * m_DenkuMit(i_DenkuCdIdx).TANKA_FUGO

                                    If Not txtEditorNum.Value.HasValue OrElse txtEditorNum.Value.Value <> d_UriKin Then
                                        '   選択単価と異なる場合は単価更新

                                        txtEditorNum.Value = d_UriKin
                                        txtEditorNum.Modified = True

                                        '   スプレッドの更新
                                        Call CellUpdateFromEditor(Nothing)
                                        txtEditorNum.Modified = False

                                        '   単価符号区分を更新
                                        Call SpdComm.SetCellValue_String(spd1_Main, i_DanTop + m_SpdInfo.Fld(fldId.TANKA_FL).Dan, m_SpdInfo.Fld(fldId.TANKA_FL).Retu, s_TnkFuguoKbn, False)

                                        SpdInput_On_TankaFl(i_DanTop, m_MeisaiInput_Hin, False, False)
                                    End If

                                End If
                            End With

                    End Select

            End Select

            '   未処理のキーは一覧のキー操作処理へ
            If e.Handled = False Then
                ' Keys left unhandled reach the grid's routine. This call is inside the Try, so an
                ' exception from it is also reported by this handler's dialog.
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "cboEditableType_KeyPress"
    '********************************************************************************
    '*	[機能]	Editable_ComboChk コンポジットコントロールのKeyPressイベント
    '*	[引数]	sender As Object, e As System.Windows.Forms.KeyPressEventArgs
    '*	[戻値]	なし
    '*	[注意]
    '********************************************************************************
    Private Sub cboEditableType_KeyPress(
        sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        ' A full-width space toggles the combo's drop-down. Marking it handled keeps the character
        ' out of the text; every other character is typed normally.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            ' DirectCast expects the sender to be a Ctl_GcColorCombo and throws otherwise; this
            ' handler has no Try block.
            Dim cbo As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
            cbo.DroppedDown = Not cbo.DroppedDown
        End If
    End Sub
#End Region

#Region "spd1_ButtonClicked"
    '********************************************************************************
    '*	[機能]	ButtonClickedイベント
    '*	[引数]	sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs
    '*	[戻値]	なし
    '*	[注意]
    '********************************************************************************
    Private Sub spd1_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) _
        Handles spd1.ButtonClicked
        Dim iFldCol As Integer
        Dim iIdx As Integer

        ' GetSpdFldIdx turns the clicked grid row and column into a field id (iFldCol) and an
        ' index (iIdx), which is passed to the per-field routines.
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, iFldCol, iIdx)

        Select Case iFldCol
            Case fldId.DelChk   '削除チェック
                Call SpdInput_On_DelChk(iIdx)
                ' The update button is enabled after any click on the delete checkbox, whether it
                ' was checked or unchecked.
                Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする

            Case fldId.LOSS_FL  'ロスチェック
                Call SpdInput_On_LossChk(iIdx)
                ' Same for the loss checkbox: SpdInput_On_LossChk updates the block first, then
                ' the update button is enabled.
                Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする
            ' Field ids 3 and 23 only enable the update button, 2 is matched with no action, and
            ' any other field id does nothing.
            Case 3
                Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする
            Case 23
                Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする
            Case 2

        End Select

    End Sub
#End Region

#Region "spd1_CellClick"
    '********************************************************************************
    '*  [機能]  セルクリックイベント・業務処理を呼ぶ
    '*  [引数]  sender As Object, e As CellClickEventArgs
    '*  [戻値]  なし
    '*  [機能]  セルクリック時処理
    '********************************************************************************
    Private Sub spd1_CellClick(sender As Object, e As CellClickEventArgs) _
        Handles spd1.CellClick
        Dim sysMsg As String = ""

        Try
            ' Only a right-click on a row header opens the row menu, and only while
            ' m_GamenKyoka.EditValue is True.
            If e.RowHeader = True AndAlso
                e.Button = Windows.Forms.MouseButtons.Right Then
                '   右クリックの場合

                '   メニュー項目の可否チェック、Menu表示
                If m_GamenKyoka.EditValue Then
                    ' A non-zero result from ChangeMenuEnabled stops the menu from opening. Exit
                    ' Sub still runs Finally, so any text left in sysMsg is shown.
                    If ChangeMenuEnabled(e.Row, sysMsg) <> 0 Then
                        Exit Sub
                    End If

                    ' The menu opens at the click point; X and Y are relative to spd1.
                    mnuSpd.Show(spd1, e.X, e.Y)
                End If

            End If

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sysMsg = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If sysMsg <> "" Then
                MessageBox.Show(sysMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "spd1_EnabledChanged"
    '********************************************************************************
    '*  [機能]  EnabledChangedイベント
    '*  [引数]  sender As Object, e As System.EventArgs
    '*  [戻値]  なし
    '*  [機能]  コントロールの使用可能状態が変更された時処理
    '********************************************************************************
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) _
        Handles spd1.EnabledChanged
    End Sub
#End Region

#Region "spd1_Enter"
    '********************************************************************************
    '*  [機能]  エンターイベント
    '*  [引数]  sender As Object, e As System.EventArgs
    '*  [戻値]  なし
    '*  [機能]  フォーカス取得時処理
    '********************************************************************************
    Private Sub spd1_Enter(sender As Object, e As EventArgs) _
        Handles spd1.Enter
        ' m_SpdMouseDownFlg is True only between a MouseDown on the grid and the next Enter,
        ' EnterCell or LeaveCell, so here it tells whether the grid was entered by mouse. When it
        ' was not, focus moves on to the current editor.
        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing Then
            '   一覧以外からのフォーカス取得の場合
            '   (一覧内でフォーカス取得時はEnterCell時に
            '    カレントのセルに対応する編集コントロールを表示する)
            If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                ' A hidden or disabled editor is not focused, and focus stays on the grid.
                m_curEditor.Focus()
            End If
        End If
        ' Cleared on every Enter so a stale mouse-down cannot affect the next focus change.
        m_SpdMouseDownFlg = False
    End Sub
#End Region

#Region "spd1_EnterCell"
    '********************************************************************************
    '*  [機能]  セル移動イベント
    '*  [引数]  sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs
    '*  [戻値]  なし
    '*  [機能]  フォーカス移動時処理
    '********************************************************************************
    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) _
        Handles spd1.EnterCell
        ' Clears the mouse flag, then ShowEditor places the matching editor over the new cell,
        ' with the same flags used after row insertion and moves.
        m_SpdMouseDownFlg = False

        'カレントのセルに対応する編集コントロールを表示
        Call ShowEditor(e.Row, e.Column, True, False)
    End Sub
#End Region

#Region "spd1_KeyDown"
    '********************************************************************************
    '*  [機能]  キーが押し下げられたときに発生するイベントハンドラ
    '*  [引数]  sender As System.Object, e As System.Windows.Forms.KeyEventArgs
    '*  [戻値]  なし
    '*  [機能]  一覧のフォーカスがされている状態のキー操作処理（ファンクションキー含む）
    '********************************************************************************
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles spd1.KeyDown
        ' Grid key presses share FncItiranKeyDown with the keys the numeric editor leaves
        ' unhandled.
        Call FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region "spd1_LeaveCell"
    '********************************************************************************
    '*  [機能]  セル移動直前イベント
    '*  [引数]  sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs
    '*  [戻値]  なし
    '*  [機能]  フォーカスが外れる直前処理
    '********************************************************************************
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) _
        Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False

        ' HideEditor(True) runs before the cell changes, so the editor for the cell being left is
        ' put away before EnterCell shows the next one.
        Call HideEditor(True)
    End Sub
#End Region

#Region "spd1_LeftChange"
    '********************************************************************************
    '*  [機能]  表示範囲の最も左にある列が変わったイベント
    '*  [引数]  sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs
    '*  [戻値]  なし
    '*  [機能]  スクロールによる左端表示位置変更時処理
    '********************************************************************************
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) _
        Handles spd1.LeftChange
        ' Frozen columns do not scroll, so the editor is repositioned only when the current column
        ' is in the scrolling part. With no current editor there is nothing to move.
        If m_curEditor IsNot Nothing _
                AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub
#End Region

#Region "spd1_MouseDown"
    '********************************************************************************
    '*  [機能]  マウスが押し下げられた時発生するイベントハンドラ
    '*  [引数]  sender As Object, e As System.Windows.Forms.MouseEventArgs
    '*  [戻値]  なし
    '*  [機能]  マウスが押し下げられた時処理
    '********************************************************************************
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles spd1.MouseDown
        ' Read and cleared by spd1_Enter, and also cleared by EnterCell and LeaveCell.
        m_SpdMouseDownFlg = True
    End Sub
#End Region

#Region "spd1_TopChange"
    '********************************************************************************
    '*  [機能]  表示範囲の最も上にある行が変わったイベント
    '*  [引数]  sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs
    '*  [戻値]  なし
    '*  [機能]  スクロールによる上端表示位置変更時処理
    '********************************************************************************
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) _
        Handles spd1.TopChange
        ' Same as the horizontal case: the editor follows a vertical scroll only when the current
        ' row is below the frozen rows.
        If m_curEditor IsNot Nothing _
                AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub
#End Region

#Region "pnlBd_Spd_Leave"
    '********************************************************************************
    '*  [機能]  一覧と枠とのフォーカス遷移にてスプレッドのEditModeが自動的にOffにならない問題の対応
    '*  [引数]  sender As Object, e As System.EventArgs
    '*  [戻値]  なし
    '*  [機能]
    '********************************************************************************
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) _
        Handles pnlBd_Spd.Leave
        ' Passes the form's ActiveControl at the moment the panel loses focus, unlike the menu and
        ' dialog paths, which pass Nothing.
        Call CellUpdateFromEditor(ActiveControl)
    End Sub
#End Region

#Region "mnuRowIns_Click"
    '******************************************************************************
    '   行挿入
    '******************************************************************************
    Private Sub mnuRowIns_Click(sender As Object, e As EventArgs) _
        Handles mnuRowIns.Click
        Dim msgText As String = ""
        Dim i_DanTop As Integer

        ' With DanSuu 2 and m_curRow 5, i_DanTop is 4, so the new block is added at row 4
        ' whichever physical row of the block held the cursor.
        Try
            '   表示している行の段先頭行のインデックス取得
            i_DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            Call SpdAddNewRow(i_DanTop)
            ' Renumbering follows the insert so row headings match the new layout before the
            ' editor is reshown.
            Call SpdReNumber()
            ' The editor is hidden before ShowEditor, so the old cell's editor is put away before
            ' the new one is placed on the HIN_NM1 field of the block at i_DanTop.
            Call HideEditor(True)

            With m_SpdInfo.Fld(fldId.HIN_NM1)
                '   品名列にカーソル・編集コントロールを移動

                Call ShowEditor(i_DanTop + .Dan, .Retu, True, False)
            End With

            ' Totals are refreshed after the editor moves; -1 is the same argument every row
            ' operation here passes.
            Call RefreshTotal(-1)
            Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name

        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "mnuMultiRowIns_Click"
    '******************************************************************************
    '	複数行挿入
    '******************************************************************************
    Private Sub mnuMultiRowIns_Click(sender As Object, e As EventArgs) _
        Handles mnuMultiRowIns.Click

        Dim msgText As String = ""
        Dim i_DanTop As Integer
        Dim s_RowCnt As String = ""  '   挿入行数

        Try
            '   表示している行の段先頭行のインデックス取得
            i_DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)

            ' InputBox returns an empty string on Cancel, so Cancel and a blank entry both leave
            ' without a message or any change.
            s_RowCnt = InputBox(
                "挿入する行数を入力して下さい" & vbCrLf &
                "(1以上" & CStr(200) & "以下の整数)",
                "挿入行数入力ダイアログ")
            '   数字以外 または 1より小さい 、200より上 は 警告

            If s_RowCnt.Trim = "" Then
                '   キャンセル時
                Exit Try
            End If

            Dim iRowCnt As Integer  '   挿入行数

            ' Int32.TryParse rejects entries such as "3.5" or "abc" and accepts surrounding
            ' spaces. A parsed 0, 201 or negative number fails the range check and sets the same
            ' message.
            If Int32.TryParse(s_RowCnt, iRowCnt) Then
                If iRowCnt > 200 Or iRowCnt < 1 Then
                    msgText = "1以上" & CStr(200) & "以下の整数を入力して下さい"
                    ' Exit Sub inside Try still runs Finally, which shows msgText; no rows are
                    ' inserted.
                    Exit Sub
                End If
            Else
                '   エラーメッセージを表示
                msgText = "1以上" & CStr(200) & "以下の整数を入力して下さい"
                Exit Sub
            End If

            Dim i As Integer
            ' SpdAddNewRow is called iRowCnt times with the same i_DanTop, for example three calls
            ' for an entry of 3. Renumbering and the total refresh run only once afterwards.
            For i = 0 To iRowCnt - 1
                Call SpdAddNewRow(i_DanTop)
            Next

            Call SpdReNumber()
            '   表示行の見出し行を再表示

            Call HideEditor(True)

            With m_SpdInfo.Fld(fldId.HIN_NM1)
                '   品名列にカーソル・編集コントロールを移動
                Call ShowEditor(i_DanTop + .Dan, .Retu, True, False)
            End With

            Call RefreshTotal(-1)
            '   金額等の合計行の再表示
            Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "mnuAllRowDel_Click"
    '******************************************************************************
    '   全行削除チェック
    '******************************************************************************
    Private Sub mnuAllRowDel_Click(sender As Object, e As EventArgs) _
        Handles mnuAllRowDel.Click
        Dim msgText As String = ""
        Dim i_DanTop As Integer
        Dim iEndRow As Integer
        Dim blnChange As Boolean

        Try
            ' With m_GamenKyoka.RowAdd True, the last block is left out of the loop.
            iEndRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                '標準計上行がある場合はひとつ前の行までを対象とする。

                iEndRow = iEndRow - m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Example: RowCount 10, DanSuu 2 and RowAdd True give iEndRow 7 and an upper bound
                ' of 7 - 2 + 1 = 6. Blocks therefore start at 0, 2, 4 and 6, and rows 8 and 9 are
                ' skipped.
                For i_DanTop = 0 To (iEndRow - m_SpdInfo.DanSuu) + 1 Step m_SpdInfo.DanSuu
                    ' A block whose DelChk cell is not editable is left untouched.
                    If SpdComm.GetCellState_Editable(spd1_Main, i_DanTop + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu) = True Then
                        '   削除チェックが編集可の行でのみ動作する

                        Call SpdComm.SetCellValue_Boolean(
                            spd1_Main, i_DanTop + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True, blnChange)

                        ' Locking and recolouring happen only when SetCellValue_Boolean reports a
                        ' change through blnChange.
                        If blnChange Then
                            '   削除チェックがONにできた場合は、
                            '   行全体を入力不可に、行全体の色を変更する処理を行う

                            'チェックボックスは入力不可にしない。

                            For iDan As Integer = i_DanTop To i_DanTop + .DanSuu - 1

                                ' Columns from the one after DelChk up to ColCnt_Dsp - 1 become
                                ' read-only on every physical row of the block. DelChk itself
                                ' stays editable, so the check can still be removed.
                                For iCol As Integer = .Fld(fldId.DelChk).Retu + 1 To _
                                    .ColCnt_Dsp - 1

                                    Call SpdComm.SetCellState_Editable(spd1_Main, iDan, iCol, False)
                                Next
                            Next
                            ' The block's HIN_CD cell is also locked directly through its Locked
                            ' property.
                            spd1_Main.Cells(i_DanTop + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu).Locked = True

                            ' The background colour covers the same rectangle that was made
                            ' read-only, from the column after DelChk to ColCnt_Dsp - 1 across all
                            ' rows of the block.
                            spd1_Main.Cells(i_DanTop, .Fld(fldId.DelChk).Retu + 1,
                                            i_DanTop + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                        End If
                    End If
                Next
            End With

            ' Renumbering, hiding the editor, reshowing it and refreshing totals follow the same
            ' order as in row insertion.
            Call SpdReNumber()
            '   表示行の見出し行を再表示

            Call HideEditor(True)

            ' After the loop, i_DanTop holds the first start past the bound (8 in the example
            ' above), and the editor is shown on that block's HIN_NM1 cell.
            With m_SpdInfo.Fld(fldId.HIN_NM1)
                '   品名列の最終行にカーソル・編集コントロールを移動
                Call ShowEditor(i_DanTop + .Dan, .Retu, True, False)
            End With

            Call RefreshTotal(-1)
            '   金額等の合計行の再表示
            Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "mnuRowUp_Click"
    '******************************************************************************
    '   行を上に移動
    '******************************************************************************
    Private Sub mnuRowUp_Click(sender As Object, e As EventArgs) _
        Handles mnuRowUp.Click
        Dim msgText As String = ""
        Dim i_DanTop As Integer

        Try
            '   表示している行の段先頭行のインデックス取得
            i_DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' SwapRange with -1 for the columns exchanges whole rows. With DanSuu 2 and m_curRow
            ' 5, i_DanTop is 4, so rows 4 and 5 trade places with rows 2 and 3.
            spd1_Main.SwapRange(i_DanTop, -1, i_DanTop - m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            '行移動

            Call SpdReNumber()  '   表示行の見出し行を再表示

            Call RefreshTotal(-1)

            ' The editor is hidden before it is reshown. m_curRow - DanSuu keeps the cursor on the
            ' same field of the moved block: row 3 in the example.
            Call HideEditor(True)   '   編集コントロールの非表示

            '   移動後の位置にカーソル移動
            Call ShowEditor(m_curRow - m_SpdInfo.DanSuu, m_curCol, True, False)

            ' The update button is enabled after any move, because row order has changed.
            Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "mnuRowDown_Click"
    '******************************************************************************
    '   行を下に移動
    '******************************************************************************
    Private Sub mnuRowDown_Click(sender As Object, e As EventArgs) _
        Handles mnuRowDown.Click

        Dim msgText As String = ""
        Dim i_DanTop As Integer

        Try
            '   表示している行の段先頭行のインデックス取得
            i_DanTop = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Downward swap: with DanSuu 2 and m_curRow 5, rows 4 and 5 trade places with rows 6
            ' and 7, and the editor returns at row 7.
            Call spd1_Main.SwapRange(i_DanTop, -1, i_DanTop + m_SpdInfo.DanSuu, -1, m_SpdInfo.DanSuu, -1, False)
            '行移動

            Call SpdReNumber()  '   表示行の見出し行を再表示

            Call RefreshTotal(-1)

            ' Hidden before ShowEditor so the editor left over the old position is put away before
            ' the cursor follows the moved block.
            Call HideEditor(True)   '   編集コントロールの非表示

            '   移動後の位置にカーソルと編集コントロールの移動
            Call ShowEditor(m_curRow + m_SpdInfo.DanSuu, m_curCol, True, False)

            Call ChangeKosinBtnStateToCanUse()  '更新ボタンを有効にする


        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            msgText = ex.Message & vbCrLf & vbCrLf &
                      sf.GetMethod.ReflectedType.ToString & vbCrLf &
                      sf.GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "mnuHint_Click"
    '******************************************************************************
    '　　入力ヒント(メッセージボックス)
    '******************************************************************************
    Private Sub mnuHint_Click(sender As Object, e As EventArgs) _
        Handles mnuHint.Click
        ' Displays a fixed list of row shortcuts and menu commands. Nothing in this handler binds
        ' those keys, so this text must be edited by hand if the key handling changes.
        MessageBox.Show(
           "【前行コピー】" & vbCrLf &
           "  ・品名、備考のセルで、Ctrl＋F キーを押すと、一つ上の行の内容を" & vbCrLf &
           "  　コピー入力できます。" & vbCrLf &
           vbCrLf &
           "【行の挿入】" & vbCrLf &
           "  ・最終行以外のセルで、Ctrl＋I キーを押すか、もしくは、" & vbCrLf &
           "  　行ヘッダを右クリック→行の挿入 で、新規入力行を挿入します。" & vbCrLf &
           vbCrLf &
           "【複数行の挿入】" & vbCrLf &
           "　・Ctrl＋A キーを押すか、もしくは、" & vbCrLf &
           "  　行ヘッダを右クリック→複数行の挿入 で、複数の新規入力行を挿入します。" & vbCrLf &
           vbCrLf &
           "【行を上に移動】" & vbCrLf &
           "  ・先頭行以外のセルで、Ctrl＋U キーを押すか、もしくは、" & vbCrLf &
           "  　行ヘッダを右クリック→行を上に移動 で、行ごと上に移動できます。" & vbCrLf &
           vbCrLf &
           "【行を下に移動】" & vbCrLf &
           "  ・最終行以外のセルで、Ctrl＋D キーを押すか、もしくは、" & vbCrLf &
           "  　行ヘッダを右クリック→行を下に移動 で、行ごと下に移動できます。" & vbCrLf &
           vbCrLf &
           "【全行削除チェックON】" & vbCrLf &
           "　・Ctrl＋L キーを押すか、もしくは、" & vbCrLf &
           "  　行ヘッダを右クリック→全行削除チェックON で、全ての行の削除チェックをONにします。",
           "明細の入力ヒント",
           MessageBoxButtons.OK,
           MessageBoxIcon.None)

    End Sub
#End Region
End Class
