' Handles the update and delete buttons of a deposit entry screen, plus helpers that copy the
' detail grid and header controls into the record being saved. Update runs ReadSpdToList,
' ValidateEntry, ReadHdControlsToStruct and UpdateBdList in that order to fill m_NykNew, then
' compares the customer's billing dates with the record as loaded (m_NykOld) to build warnings for
' a Yes/No prompt. Delete builds its warnings from m_NykOld alone. After confirmation, both fill
' m_BgKousin and start bgwKousin. Every early exit or exception instead reaches the Finally block,
' which fills m_BgKousin with an Err result and calls SubAfterKousinBtn. SpdAutoDelChk separately
' marks detail records that are unchecked and have a zero amount as deleted and locks them.
Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "定数宣言"

#End Region

#Region "クラス内変数宣言"

#End Region

#Region "コントロール"

#End Region

#Region "更新処理"

    ''' <summary>
    ''' データ更新ボタン押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubDataUpdate()

        ' Messages from failed steps come back through sErrMsg, and the control, row and column to
        ' focus come back through ErrCtl, nErrRow and nErrCol. The Finally block forwards all of
        ' them to SubAfterKousinBtn.
        Dim sErrMsg As String = ""
        Dim sOverDenMsg As String = ""
        Dim ErrCtl As Control = Nothing
        Dim nErrRow As Integer = -1
        Dim nErrCol As Integer = -1
        ' This stays False until the background worker has actually been started. Finally treats
        ' any other exit, including a No answer at a prompt, as an Err result.
        Dim bParamSetedToBG As Boolean = False

        Try
            '消込フラグ初期化
            _allowSimultaneousDeposit = False
            ' Both simultaneous-deposit flags are cleared on every press, so a value left over
            ' from an earlier attempt never carries into this one. _allowSimultaneousDeposit is
            ' set again further down, only after all prompts are accepted.
            m_nLetDoujiSousai = False

            ' This pushes any value still held in the cell editor into the grid before the grid is
            ' read. Without it, the last edit could be missed by ReadSpdToList.
            CellUpdateFromEditor(btnF5)

            ' The form is disabled before any check runs, and nothing in this method re-enables
            ' it. Both the background path and the Finally path leave that to code outside this
            ' method.
            Me.Enabled = False

            '操作ログ
            FK01_WriteOpeLog("修正",
                "入金No" & ": " & txtDenNo.Text & ", " &
                                "請求先コード" & ": " & txtTokskCd.Text & ", " &
                                "伝票日付" & ": " & txtDenYmd.Text.Trim)

            'spd上のデータをリストに反映(ユーザーがいじったあとかもしれないので)
            If ReadSpdToList(sErrMsg) <> 0 Then Exit Sub

            'エラーチェック
            If ValidateEntry(ErrCtl, nErrRow, nErrCol, sErrMsg) <> 0 Then Exit Sub

            'ヘッダのコントロール上のデータを構造体に反映
            If ReadHdControlsToStruct(sErrMsg) <> 0 Then Exit Sub

            ' 明細リストの更新
            If UpdateBdList(sErrMsg) <> 0 Then Exit Sub

            '対象請求先の追加指定期日チェック (請求確定済みの日付）
            If Trim(m_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' This is the customer's confirmed-billing date. The checks compare strings, so
                ' they order correctly only when both sides use the same fixed-width date format.
                Dim nCheck As String = Com06_99toDD(m_Toksk.SEIQ_KAKUTEI_YMD)
                Dim nCheck2 As String = txtSimeYmd.Text
                Dim Check3 As String = ToYMDFormat(txtSimeYmd.Text,
                                                FORMAT_DATE_TYPE.SLASH_YMD)
                ' If the confirmed-billing date is on or after the slip's closing date, the update
                ' is refused. Exit Sub leads to Finally, which reports sErrMsg as an Err result.
                If nCheck >= nCheck2 Then
                    sErrMsg &= Check3 & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If

            '対象請求先の追加指定期日チェック
            ' 締め日または請求〆日が変わったら…最後に請求書を発行してから、新しい請求を行っているかをみる（この場合、伝票日付もかわる）
            '                           …比較は締め日または請求〆日で行う。
            ' 明細だけの変更ならチェックしない

            If Trim(m_Toksk.SEIQ_SIM_YMD) <> "" Then                        '新しい請求〆日
                ' The billing cutoff is compared in turn with the closing date the slip was loaded
                ' with and, if that changed, with the new one. Each comparison chooses which
                ' warning text is added to sOverDenMsg.
                Dim nSeiqSimYmd As String = Com06_99toDD(m_Toksk.SEIQ_SIM_YMD)

                Dim sOldShimeBi As String = Com06_99toDD(m_NykOld.SIME_YMD)     '処理前の元の〆日
                Dim sOldShimeBi2 As String = ToYMDFormat(sOldShimeBi,
                                    FORMAT_DATE_TYPE.SLASH_YMD)
                Dim sNewShimeBi2 As String = txtSimeYmd.Text               '処理後の〆日

                ' The text shown to the user is read from the control's DisplayText, which
                ' requires txtSimeYmd to be a GrapeCity FieldsEditorControl. A failed cast would
                ' be caught by the Catch below.
                Dim sNewSeikyuBi As String = ((CType(txtSimeYmd, GrapeCity.Win.Editors.FieldsEditorControl)).DisplayText)
                ' 日付カレントは処理前の元の〆日

                Select Case nSeiqSimYmd
                    ' A cutoff earlier than the old closing date adds no warning. Only an equal or
                    ' later cutoff does.
                    Case Is < sOldShimeBi
                    Case Is = sOldShimeBi                               '逆にはならないはず
                        ' On an exact match, the wording depends on both SEIQ_FL and SEK_PRN_FL.
                        ' When SEK_PRN_FL is nonzero, the message says the bill is already issued
                        ' if SEIQ_FL is 1, and not yet issued otherwise.
                        If m_Toksk.SEIQ_FL = 1 Then
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                            End If
                        Else
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf
                            End If
                        End If
                    ' A later cutoff ignores SEIQ_FL. SEK_PRN_FL only decides whether the message
                    ' also asks the user to re-issue the bill.
                    Case Is > sOldShimeBi
                        If m_Toksk.SEK_PRN_FL = 0 Then
                            sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf
                        Else
                            sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                        End If
                End Select

                ' The new closing date is checked only when it differs from the old one. A change
                ' confined to the detail lines produces only the old-date warnings.
                If sOldShimeBi <> sNewShimeBi2 Then
                    Select Case nSeiqSimYmd
                        ' This branch follows the same case structure as the old-date branch, but
                        ' the dates in its messages come from sNewSeikyuBi.
                        Case Is < sNewShimeBi2
                        Case Is = sNewShimeBi2                               '逆にはならないはず
                            If m_Toksk.SEIQ_FL = 1 Then
                                If m_Toksk.SEK_PRN_FL = 0 Then
                                    sOverDenMsg &= sNewSeikyuBi & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sOverDenMsg &= sNewSeikyuBi & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                                End If
                            Else
                                If m_Toksk.SEK_PRN_FL = 0 Then
                                    sOverDenMsg &= sNewSeikyuBi & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sOverDenMsg &= sNewSeikyuBi & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理を行って下さい。）" & vbCrLf
                                End If
                            End If
                        Case Is > sNewShimeBi2
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                sOverDenMsg &= sNewSeikyuBi & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理を行って下さい。）" & vbCrLf
                            Else
                                sOverDenMsg &= sNewSeikyuBi & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sNewSeikyuBi & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf
                            End If
                    End Select

                    If sOverDenMsg <> "" Then
                        ' The heading describing the closing-date change goes in front of
                        ' everything gathered so far, including any old-date warnings. It is added
                        ' only when at least one warning exists.
                        sOverDenMsg = "請求締日を" & sOldShimeBi2 & "から" & sNewSeikyuBi & "へ変更しようとしています。" & vbCrLf & sOverDenMsg
                    End If
                End If
            End If

            ' A blank line separates the billing warnings from the posted-data warning that may
            ' follow.
            If sOverDenMsg <> "" Then sOverDenMsg &= vbCrLf

            ' For a slip already posted, the message depends on gunyAKAKUROTENKI_KBN. When it is
            ' Ari, saving issues a red slip for the data before the change and a black slip for
            ' the data after it. Otherwise, the user is told to correct the accounting data by
            ' hand.
            If m_NykOld.TENSO_FL = genmTensoFl.Sumi Then
                sOverDenMsg &= "転記済みのデータを更新しようとしています。" & vbCrLf
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    sOverDenMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    sOverDenMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                sOverDenMsg &= vbCrLf
            End If

            If sOverDenMsg <> "" Then
                ' The prompt appears only when there is at least one warning. Button2 (No) is the
                ' default, so pressing Enter cancels, and any answer other than Yes leaves through
                ' Finally as an Err result with an empty message.
                If MessageBox.Show(sOverDenMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME,
                       MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                       MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '同時消込するかどうか
            If m_Target.NYUDEN_SYU_FL <> genmNyuShaDenSyuFl.Maeuke AndAlso
                        m_Toksk.GAIKOKU_FL = 0 AndAlso
                        gunyUSE_NYUKN_KESI = genmKyokaKbn.Ari AndAlso       '入金消込機能を使用するか
                        FK01_Kengen_CanUse(_nykKsiPermissionKind) Then         '入金消込の権限あるか
                _allowSimultaneousDeposit = True
            End If

            '別スレッド起動
            With m_BgKousin
                ' The background task receives only its type and a server timestamp. The worker
                ' reads the prepared data from form state such as m_NykNew.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' The flag is set only after RunWorkerAsync returns. If starting the worker throws,
            ' for example because it is already busy, Finally still reports an Err result.
            bgwKousin.RunWorkerAsync()
            bParamSetedToBG = True

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0. The appended type and method
            ' name therefore identify this handler, not the place where the exception was raised.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' This branch runs on every exit that did not start the worker: validation failures, a
            ' No answer, the date check and exceptions. It keeps the focus position that was
            ' gathered earlier.
            If bParamSetedToBG = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = ErrCtl
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' データ削除ボタン押下時の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubDataDelete()

        Dim sErrMsg As String = ""
        Dim sOverDenMsg As String = ""
        Dim ErrCtl As Control = Nothing
        Dim nErrRow As Integer = -1
        Dim nErrCol As Integer = -1
        Dim bParamSetedToBG As Boolean = False
        Dim bHasDouji As Boolean = False

        Try
            '消込フラグ初期化
            _allowSimultaneousDeposit = False
            m_nLetDoujiSousai = False

            ' The delete path skips CellUpdateFromEditor and ReadSpdToList. It works only from
            ' m_NykOld as it was loaded.
            Me.Enabled = False

            '操作ログ
            FK01_WriteOpeLog("削除",
                "入金No" & ": " & txtDenNo.Text & ", " &
                                "請求先コード" & ": " & txtTokskCd.Text & ", " &
                                "伝票日付" & ": " & txtDenYmd.Text.Trim)

            ' Marking the loaded header with EditKind.Del is the instruction the background delete
            ' acts on. The header keeps its key fields.
            m_NykOld.KousinSiji = ReceiptDataAccess.EditKind.Del        'Keyであり更新指示

            '同時支払相殺を含むかチェック
            For L As Integer = 0 To m_NykOld.Details.Count - 1
                Dim sDenkuCd As String = m_NykOld.Details(L).DENKU_CD
                If sDenkuCd = "618" Then
                    bHasDouji = True
                End If
            Next

            If bHasDouji = True Then
                MessageBox.Show("相殺入金の行を含む伝票を削除しようとしています。" & vbCrLf &
                                "相殺入金に対応する同時支払相殺伝票がある場合は、" & vbCrLf &
                                "その支払伝票についても同様に削除して下さい。",
                                C_GAMEN_NAME,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            End If

            ' If m_furikaeList holds any entries, the user must confirm, because the message says
            ' every transfer slip that process created is deleted too. Any answer but Yes cancels.
            If m_furikaeList.Count > 0 Then
                '入力チェック
                '「入金振替処理済みの伝票を削除しようとしています。
                'この伝票を削除した場合、入金振替処理で作成した全ての振替伝票も削除されますがよろしいですか？」
                If MessageBox.Show("入金振替処理済みの伝票を削除しようとしています。" & vbCrLf &
                                    "この伝票を削除した場合、入金振替処理で作成した全ての振替伝票も削除されますがよろしいですか？",
                                        C_GAMEN_NAME,
                                        MessageBoxButtons.YesNo,
                                        MessageBoxIcon.Question,
                                        MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If
            ' A slip that has already been issued only adds a warning. It does not block deletion.
            If m_NykOld.DENH_FL = 1 Then
                sOverDenMsg &= "伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf & vbCrLf
            End If

            '対象請求先の追加指定期日チェック (請求確定済みの日付）
            If Trim(m_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                ' This is the same confirmed-billing refusal as in the update path, and it uses
                ' the same message text. It compares against the closing date currently shown in
                ' txtSimeYmd.
                Dim nCheck As String = Com06_99toDD(m_Toksk.SEIQ_KAKUTEI_YMD)
                Dim nCheck2 As String = txtSimeYmd.Text
                Dim nCheck3 As String = ToYMDFormat(txtSimeYmd.Text,
                                                FORMAT_DATE_TYPE.SLASH_YMD)
                If nCheck >= nCheck2 Then
                    sErrMsg &= nCheck3 & "の請求確定済みのため、登録できません。"
                    Exit Sub
                End If
            End If

            '対象請求先の追加指定期日チェック
            ' 締め日または請求〆日が変わったら…最後に請求書を発行してから、新しい請求を行っているかをみる（この場合、伝票日付もかわる）
            '                           …比較は締め日または請求〆日で行う。
            ' 明細だけの変更ならチェックしない

            If Trim(m_Toksk.SEIQ_SIM_YMD) <> "" Then                        '新しい請求〆日
                ' Only the slip's original closing date is checked here, because a delete has no
                ' new date. Each message ends with a blank line so that the entries stay
                ' separated.
                Dim nSeiqSimYmd As String = Com06_99toDD(m_Toksk.SEIQ_SIM_YMD)

                Dim sOldShimeBi As String = Com06_99toDD(m_NykOld.SIME_YMD)     '処理前の元の〆日
                Dim sOldShimeBi2 As String = ToYMDFormat(sOldShimeBi,
                                    FORMAT_DATE_TYPE.SLASH_YMD)

                Select Case nSeiqSimYmd
                    Case Is < sOldShimeBi
                    Case Is = sOldShimeBi                               '逆にはならないはず
                        If m_Toksk.SEIQ_FL = 1 Then
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        Else
                            If m_Toksk.SEK_PRN_FL = 0 Then
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                sOverDenMsg &= sOldShimeBi2 & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If
                    Case Is > sOldShimeBi
                        If m_Toksk.SEK_PRN_FL = 0 Then
                            sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf
                        Else
                            sOverDenMsg &= sOldShimeBi2 & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & sOldShimeBi2 & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf
                        End If
                End Select
            End If

            ' For posted data, delete offers only the red slip for the data before deletion, or a
            ' manual deletion of the accounting data.
            If m_NykOld.TENSO_FL = genmTensoFl.Sumi Then
                sOverDenMsg &= "転記済みのデータを削除しようとしています。" & vbCrLf
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    sOverDenMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    sOverDenMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                sOverDenMsg &= vbCrLf
            End If

            ' Unlike the update path, this confirmation is always shown, even when there are no
            ' warnings.
            If MessageBox.Show(sOverDenMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                    MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            '別スレッド起動
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With
            m_BgKick_WithWait.Initialize()
            ' This mirrors the update hand-off. bParamSetedToBG turns True only after the worker
            ' has started.
            bgwKousin.RunWorkerAsync()
            bParamSetedToBG = True

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If bParamSetedToBG = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = sErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = ErrCtl
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダコントロール上のデータを、構造体に反映
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' The function returns -255 unless every step succeeds, and 0 on success. Callers test
        ' only for a nonzero result.
        ReadHdControlsToStruct = -255

        Try
            PO_ErrMsg = ""

            Dim rtn As Integer

            With m_NykNew
                .KAISYA_CD = gstrKaiCd
                ' Any nonzero result stops the function. Only -100 gets a message, meaning the
                ' slip date is older than the oldest fiscal period on record. Other codes return
                ' with PO_ErrMsg empty.
                rtn = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If rtn <> 0 Then
                    If rtn = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf &
                            "入金日に入力することはできません。"
                    End If
                    Exit Function
                End If

                FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD)

                .DEN_YMD = txtDenYmd.Text
                .SEQSK_CD = m_Toksk.CD.Trim
                .TOKSK_CD = txtTokskCd.Text
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                ' The closing date is converted back from the displayed form into the stored form.
                ' This reverses the Com06_99toDD conversion used in the checks above.
                .SIME_YMD = Com06_DDto99(txtSimeYmd.Text)
                .NYUDEN_SYU_FL = m_Target.NYUDEN_SYU_FL      '画面には出ない。伝票種別区分の入金前受使用ありの場合の前受け登録伝票種別フラグ(SYS_NYKN_DEN_SYU.SYU_FL)として使用
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                .GAI_TESURYO = txtGaiTesuryo.Value
                .TUKA_CD = CurrencyLabel.Text
                .RATE = txtRate.Value
                ' DENH_FL is reset to 0 on every save, whatever value the loaded record had.
                .DENH_FL = 0
                .INPMAN = gstrInpMan
                '請求先名称
                .TOKSK_NM1 = m_Toksk.NM1
                .TOKSK_NM2 = m_Toksk.NM2
                .TOKSK_RM = m_Toksk.RM
                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = BusinessNameLabel.Text
                '↑表示用

                Select Case m_Mode
                    ' New records in AddMulti or DoujiSousai mode start with DATA_NO 0, the slip
                    ' number typed on screen, and both posted and billed set to Mi. Any mode not
                    ' listed here leaves these fields unchanged.
                    Case MyMode.AddMulti, MyMode.DoujiSousai
                        .DATA_NO = 0
                        .DEN_NO = CInt(txtDenNo.Text)
                        .FURI_OYA_DATA_NO = 0
                        .TENSO_FL = genmTensoFl.Mi
                        .SEIQ_FL = genmSeiqFl.Mi
                        .CNTER_Tok = m_Toksk.CNTER
                        .KousinSiji = ReceiptDataAccess.EditKind.Add

                    ' An edit keeps the original keys. SEIQ_FL is always reset to Mi.
                    Case MyMode.EditMulti
                        .DATA_NO = m_NykOld.DATA_NO
                        .DEN_NO = m_NykOld.DEN_NO
                        .FURI_OYA_DATA_NO = m_NykOld.FURI_OYA_DATA_NO
                        ' A slip that is already posted becomes Henko only when red/black slip
                        ' issuance is enabled. Otherwise, the original posting state is carried
                        ' over.
                        If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari AndAlso
                                    m_NykOld.TENSO_FL = genmTensoFl.Sumi Then
                            .TENSO_FL = genmTensoFl.Henko
                        Else
                            .TENSO_FL = m_NykOld.TENSO_FL
                        End If

                        .SEIQ_FL = genmSeiqFl.Mi
                        .KousinSiji = ReceiptDataAccess.EditKind.Update

                End Select

            End With

            ReadHdControlsToStruct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    Private Function SpdAutoDelChk(ByRef PO_ErrMsg As String) As Integer

        SpdAutoDelChk = -255

        Try
            PO_ErrMsg = ""

            Dim ExDanPos As Integer

            ' With RowAdd allowed, the trailing blank input record is left out. For example, with
            ' RowCount 10 and DanSuu 2, LastRow becomes 7. The loop then visits ExDanPos 0, 2, 4
            ' and 6, which is four records of two rows each.
            Dim LastRow As Integer = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then     'データ追加可ならば、末尾に空行がある筈
                LastRow = LastRow - m_SpdInfo.DanSuu            '新規行を除く。
            End If

            Dim sDataNo As Decimal
            With m_SpdInfo
                For ExDanPos = 0 To LastRow - .DanSuu + 1 Step .DanSuu

                    '全項目なしなら削除する
                    Dim AnyDataNo As Boolean = SpdComm.GetCellValue_Boolean(Me.spd1_Main, ExDanPos + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu)
                    ' A record is auto-deleted only when its DelChk cell is unchecked and its KIN
                    ' amount is 0. Records already marked are left as they are.
                    sDataNo = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ExDanPos + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu)

                    If AnyDataNo = False AndAlso sDataNo = 0 Then

                        ' This marks the record for deletion. It also makes every cell to the
                        ' right of the DelChk column read-only on all of the record's rows, locks
                        ' CHECK_MK, and paints that area with spdDeathRowBackColor.
                        SpdComm.SetCellValue_Boolean(Me.spd1_Main, ExDanPos + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu, True, False)
                        For a As Integer = ExDanPos To ExDanPos + .DanSuu - 1
                            For c As Integer = .Fld(FieldId.DelChk).Retu + 1 To .ColCnt_Dsp - 1
                                SpdComm.SetCellState_Editable(Me.spd1_Main, a, c, False)
                            Next
                        Next

                        Me.spd1_Main.Cells(ExDanPos + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu).Locked = True

                        Me.spd1_Main.Cells(ExDanPos, .Fld(FieldId.DelChk).Retu + 1, ExDanPos + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor

                    End If

                Next
            End With

            '空行を採番しなおす
            SpdReNumber()
            ' After the loop, ExDanPos holds one step past the last record visited, which is 8 in
            ' the example above. If no record was visited, it stays 0.
            RefreshTotal(ExDanPos)
            HideEditor(True)

            ' The editor is hidden and shown again at m_curRow and m_curCol, so that it reflects
            ' the newly locked cells.
            ShowEditor(m_curRow, m_curCol, False, False)

            SpdAutoDelChk = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ReadSpdToList = -255

        Dim ExDanPos As Integer, LastRow As Integer

        Dim nSeq As Integer
        Dim nListNo As Integer
        Dim rec As New ReceiptDataAccess.ReceiptDetail

        Try
            PO_ErrMsg = ""
            ' The new detail list is rebuilt from nothing on each call, so calling this more than
            ' once does not duplicate lines.
            m_NykNew.Details.Clear()

            LastRow = Me.spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then     'データ追加可ならば、末尾に空行がある筈
                LastRow = LastRow - m_SpdInfo.DanSuu            '新規行を除く。
            End If

            With m_SpdInfo
                ' The loop walks the same range of records as SpdAutoDelChk and adds one detail
                ' per record in grid order, including records marked for deletion.
                For ExDanPos = 0 To LastRow - .DanSuu + 1 Step .DanSuu

                    '-------↓シーケンス番号の保持↓-----------------------------------

                    nSeq = SpdComm.GetCellValue_Integer(Me.spd1_Main, ExDanPos + .Fld(FieldId.MEI_SEQ).Dan, .Fld(FieldId.MEI_SEQ).Retu)

                    ' A MEI_SEQ of 0 means the line was entered on screen. Any other value is
                    ' looked up by a linear search of the loaded lines, and the first match wins.
                    If nSeq = 0 Then                    '新規行はシーケンスをクリア
                        rec.Initialize()
                    Else
                        nListNo = -1
                        For i As Integer = 0 To m_NykOld.Details.Count - 1
                            If m_NykOld.Details(i).MEI_SEQ = nSeq Then
                                nListNo = i
                                Exit For
                            End If
                        Next
                        ' A nonzero sequence must match a line loaded into m_NykOld.Details. Otherwise
                        ' the whole read fails, rather than saving a line with no original to
                        ' update.
                        If nListNo = -1 Then        'なんかリストの内容がおかしい
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbCrLf &
                                        "明細SEQ＝" & nSeq & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Function
                        Else
                            rec = m_NykOld.Details(nListNo)  '旧リストのシーケンスからレコードセット
                        End If
                    End If
                    '-------↑シーケンス番号の保持（ここまで）↑-----------------------------------

                    rec.DelChk = SpdComm.GetCellValue_Boolean(Me.spd1_Main, ExDanPos + .Fld(FieldId.DelChk).Dan, .Fld(FieldId.DelChk).Retu)

                    Dim c As FarPoint.Win.Spread.Cell
                    ' The line number is read from the row header of the record's first row. A
                    ' non-numeric header gives 0.
                    c = Me.spd1_Main.RowHeader.Cells(ExDanPos, 0)
                    If IsNumeric(c.Value) Then
                        rec.LINE_NO = c.Value       '行番号
                    Else
                        rec.LINE_NO = 0
                    End If
                    c = Nothing

                    ',FieldId.MEI_SEQを先に読む必要ある
                    rec.DENKU_CD = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.DENKU_CD).Dan, .Fld(FieldId.DENKU_CD).Retu)
                    rec.DENKU_RM = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.DENKU_RM).Dan, .Fld(FieldId.DENKU_RM).Retu)
                    rec.KOZA_CD = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu)
                    rec.KOZA_NM = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu)

                    ' An account code that is not found falls back to entry 0, so the line takes
                    ' the first account's KOZA_SYU. If _bankAccounts is empty, indexing it throws,
                    ' and the Catch turns that into an error message.
                    Dim nIdx = FK07_GetKozaIdx(_bankAccounts, rec.KOZA_CD)
                    If nIdx < 0 Then
                        nIdx = 0
                    End If
                    rec.KOZA_SYU = _bankAccounts(nIdx).KOZA_SYU
                    rec.TEG_NO = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu)
                    rec.FUR_YMD = SpdComm.GetCellValue_Date(Me.spd1_Main, ExDanPos + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu)
                    rec.TEG_YMD = SpdComm.GetCellValue_Date(Me.spd1_Main, ExDanPos + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu)
                    rec.KIN = SpdComm.GetCellValue_Decimal(Me.spd1_Main, ExDanPos + .Fld(FieldId.KIN).Dan, .Fld(FieldId.KIN).Retu)
                    rec.BIKOU = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.BIKOU).Dan, .Fld(FieldId.BIKOU).Retu)
                    rec.SIRSK_CD = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.SIRSK_CD).Dan, .Fld(FieldId.SIRSK_CD).Retu)
                    rec.SIRSK_RM = SpdComm.GetCellValue_String(Me.spd1_Main, ExDanPos + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu)
                    ' The checkbox value is stored as 1 when checked and 0 when not.
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, ExDanPos + .Fld(FieldId.CHECK_MK).Dan, .Fld(FieldId.CHECK_MK).Retu) Then
                        rec.CHECK_MK = 1
                    Else
                        rec.CHECK_MK = 0
                    End If

                    rec.INPMAN = gstrInpMan
                    rec.CNTER = -1

                    ' The update instruction comes from two things: whether the line is new and
                    ' whether it is marked deleted. A new line becomes Skip if deleted and Add
                    ' otherwise. An existing line becomes Del if deleted and Update otherwise.
                    If nSeq = 0 Then
                        If rec.DelChk = True Then
                            rec.KousinSiji = ReceiptDataAccess.EditKind.Skip
                        Else
                            rec.KousinSiji = ReceiptDataAccess.EditKind.Add
                        End If
                    Else
                        If rec.DelChk = True Then
                            rec.KousinSiji = ReceiptDataAccess.EditKind.Del
                        Else
                            rec.KousinSiji = ReceiptDataAccess.EditKind.Update
                        End If
                    End If

                    m_NykNew.Details.Add(rec)

                Next

            End With

            ReadSpdToList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region

End Class
