' Handles three save paths of the purchase slip screen (batch-tax update, delete and batch-tax
' delete) and the routine that copies header controls into the new purchase record. Each of the
' three subs follows the same steps. It disables the form and builds warnings from the payment
' close date and the transfer state, plus issued-slip and import-cost warnings for the plain
' delete. After the user confirms, it fills m_BgKousin with a task type and the server time and
' starts bgwKousin. Whenever the worker is not started, the Finally block writes an Err result
' into m_BgKousin and calls SubAfterKousinBtn so the screen becomes usable again. System.IO is
' imported for Path.GetFileName in ReadHdControlsToStruct, which returns 0 on success and -255 on
' any failure.
Imports System.IO

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    '_Btn_Clicked発生後にバックグラウンドタスクから設定されたデータ

    '実行終了待ち前提で呼び出す場合に使用

    Private Sub SubDataUpdate_IkkatuZei()

        ' Prepares a batch-tax update and hands the write to bgwKousin. The Finally block uses
        ' only L_bCalledBg to decide what to do. It stays False on every early Exit Sub, on a No
        ' answer and on an exception, so each of those ends with m_BgKousin marked Err and the
        ' buttons restored. The focus locals are never reassigned in this sub, so the Err record
        ' always carries row -1, column -1 and no control.
        Dim L_Shori_ErrMsg As String = "" 'エラーメッセージ
        Dim L_cnfMsg As String = ""
        Dim L_focusCtl As Control = Nothing
        Dim L_focusRow As Integer = -1
        Dim L_focusCol As Integer = -1

        Dim L_bCalledBg As Boolean = False

        Try
            '削電タイプ初期化
            m_nSokudenType = enmSokudenType.None

            ' Runs before the form is disabled and before the grid is read, so
            ' ReadSpdToList_IkkatuZei works on whatever CellUpdateFromEditor leaves in the grid.
            CellUpdateFromEditor(btnF5)
            '更新ボタン
            Me.Enabled = False

            '仕入ファイル更新用構造体セット
            If ReadSpdToList_IkkatuZei(L_Shori_ErrMsg) <> 0 Then Exit Sub

            ' Both builders report failure by a nonzero return and fill L_Shori_ErrMsg. Exiting
            ' here skips the dialog and the worker, and the Finally block passes that message on
            ' in m_BgKousin.ErrMsg.
            If UpdateSirNewStruct_IkkatuZei(L_Shori_ErrMsg) <> 0 Then Exit Sub

            With m_SirNew
                '支払予定ファイル更新用構造体初期化
                .AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.None
                ' The payment-schedule totals are zeroed and auto creation is switched off, so
                ' nothing left in m_SirNew from an earlier save carries into this one.
                .GokeiKin_for_KesaiYoteiData = 0
                .UtiKaikKin_for_KesaiYoteiData = 0
                .UtiMihaKin_for_KesaiYoteiData = 0

                '戻り処理
                .KaisyuMstRec.Initialize()
            End With

            ' Close warnings are built only when the payment destination has a close date; a blank
            ' or all-space SHA_SIM_YMD skips the whole block.
            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then

                Dim Work_new_shayy_sm As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                Dim Work_old_sm As String = Com06.Com06_99toDD(m_SirOld.SIME_YMD)

                'DBに登録されている仕入締年月日
                Dim Work_kai_ymd As String = Com06.ToYMDFormat(Work_old_sm, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' The two converted dates are compared as strings, character by character; for
                ' equal-length digit strings that matches date order. When the new close date
                ' sorts before the stored one, no case matches and no close warning is added.
                ' Every warning in this Select also requires gunySIHAKYOKA_KBN to be Ari.
                Select Case Work_new_shayy_sm
                    ' For the same close date, both SHA_FL = 1 and any other SHA_FL value produce
                    ' a warning. CHU_PRN_FL = 0 gives the short text, and a nonzero CHU_PRN_FL
                    ' gives a text that differs between the two SHA_FL branches.
                    Case Is = Work_old_sm
                        '支払終了の場合
                        If m_Sihsk.SHA_FL = 1 Then

                            '支払書発行可なら
                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                                '支払書未発行なら
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf

                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                End If
                            End If
                        Else
                            '未締済みなら
                            '支払書発行可なら

                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf
                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf
                                End If
                            End If
                        End If

                    ' A new close date that sorts later also warns. With a nonzero CHU_PRN_FL, the
                    ' text additionally asks for the payment slip to be issued again.
                    Case Is > Work_old_sm
                        If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf
                            Else
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & _
                                            "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                            End If
                        End If
                End Select

            End If

            ' Each close warning above ends with a single line break. This adds one blank line, so
            ' the transfer warning or the final question starts apart from it.
            If L_cnfMsg <> "" Then
                L_cnfMsg &= vbCrLf
            End If

            ' A slip whose stored TENSO_FL is Sumi always gets this warning. The second line
            ' depends on whether red/black slip output is enabled.
            If m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                L_cnfMsg &= "転記済みのデータを更新しようとしています。" & vbCrLf
                If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    L_cnfMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    L_cnfMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                L_cnfMsg &= vbCrLf
            End If
            ' Unlike the two delete paths, the dialog appears only when some warning was built;
            ' with no warning the update goes straight to the worker. Button2 (No) is the default.
            ' Any answer but Yes leaves through Exit Sub, which the Finally block records as an
            ' Err result with an empty message.
            If L_cnfMsg <> "" Then
                If MessageBox.Show(L_cnfMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                                                                    <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '修正サブ処理でバックグラウンド処理に渡す情報設定
            With m_BgKousin
                ' Initialize runs before the fields are set, so only TaskType and MntYmd carry
                ' values from this call.
                .Initialize()    '構造体初期化
                .TaskType = bgKousinType.DataUpdate_IkkatuZei
                'サーバー日付取得
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            'バックグラウンド処理情報初期化
            m_BgKick_WithWait.Initialize()

            'バックグラウンドで更新実行
            Call bgwKousin.RunWorkerAsync()

            ' Set only after RunWorkerAsync returns without throwing. From here on, the Finally
            ' block leaves m_BgKousin and the buttons untouched.
            L_bCalledBg = True

        Catch ex As Exception

            ' GetFrame(0) of a trace created here is this sub's own frame, so the message ends
            ' with this class and method name after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            L_Shori_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

        Finally
            ' Covers cancel, builder failure, exception and a failed worker start alike.
            ' Initialize clears the structure first, so only TaskType, Result, ErrMsg and the
            ' focus fields hold values afterwards.
            If L_bCalledBg = False Then
                With m_BgKousin
                    .Initialize()    '構造体初期化
                    .TaskType = bgKousinType.DataUpdate_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = L_Shori_ErrMsg
                    '引数で渡されたフォーカスセット情報セット
                    .FocusRow = L_focusRow
                    .FocusCol = L_focusCol
                    .FocusCtl = L_focusCtl
                End With

                'ボタン活性化処理
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the displayed slip in the background after confirmation. The operation log is
    ''' written before any check or dialog, so a delete the user answers No to is still logged.
    ''' Unlike the update path, the dialog is always shown, and each warning here ends with its own
    ''' blank line.
    ''' </summary>
    Private Sub SubDataDelete()

        Dim L_Shori_ErrMsg As String = "" 'エラーメッセージ
        Dim L_cnfMsg As String = ""
        Dim L_focusCtl As Control = Nothing
        Dim L_focusRow As Integer = -1
        Dim L_focusCol As Integer = -1

        Dim L_bCalledBg As Boolean = False

        Try
            '削電タイプ初期化
            m_nSokudenType = enmSokudenType.None
            '更新ボタン
            Me.Enabled = False

            'ログ出力
            FK01_WriteOpeLog("削除", "仕入No: " & txtDenNo.Text & _
                                    ", 仕入先コード: " & txtSirskCd.Text & _
                                    ", 伝票日付: " & txtDenYmd.Text.Trim)

            '仕入ファイル更新用構造体セット
            m_SirOld.KousinSiji = CLS_D31_Sir.enmKouSiji.Del

            ' DEN_FL = 1 puts the issued-slip warning at the top of the message. It is only a
            ' warning, and the user can still answer Yes.
            If m_SirOld.DEN_FL = 1 Then L_cnfMsg &= "入荷伝票発行済みですので、通常は削除すべきではありません。" & vbCrLf & vbCrLf

            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then

                Dim Work_new_shayy_sm As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                Dim Work_old_sm As String = Com06.Com06_99toDD(m_SirOld.SIME_YMD)

                'DBに登録されている仕入締年月日
                Dim Work_kai_ymd As String = Com06.ToYMDFormat(Work_old_sm, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' This uses the same string comparison of close dates as the update path. There is
                ' no warning when the new date sorts earlier, and every warning needs
                ' gunySIHAKYOKA_KBN = Ari.
                Select Case Work_new_shayy_sm
                    Case Is = Work_old_sm
                        '支払終了の場合
                        If m_Sihsk.SHA_FL = 1 Then

                            '支払書発行可なら
                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                                '支払書未発行なら
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            '未締済みなら
                            '支払書発行可なら

                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        End If

                    Case Is > Work_old_sm
                        If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & _
                                            "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If
                End Select

            End If

            ' With red/black output enabled, the Yes text says a pre-delete red slip is issued;
            ' otherwise the user is asked to delete the accounting data as well.
            If m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then

                L_cnfMsg &= "転記済みのデータを削除しようとしています。" & vbCrLf

                If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    L_cnfMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    L_cnfMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                L_cnfMsg &= vbCrLf
            End If
            ' Only this delete path checks HAIFU_SUMI_FL; the batch-tax delete does not.
            If m_SirOld.HAIFU_SUMI_FL = 1 Then

                L_cnfMsg &= "輸入経費配賦済みのデータを削除しようとしています。" & vbCrLf
                L_cnfMsg &= "（[はい]を選択した場合は必要に応じて再配賦（輸入経費伝票の修正）を行って下さい。）" & vbCrLf
                L_cnfMsg &= vbCrLf
            End If
            ' Shown even when L_cnfMsg is empty, in which case only the question appears. No is
            ' the default button, and a No answer ends in the Finally block's Err record with an
            ' empty message.
            If MessageBox.Show(L_cnfMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                                                                <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            '削除サブ処理でバックグラウンド処理に渡す情報設定
            With m_BgKousin
                .Initialize()    '構造体初期化
                .TaskType = bgKousinType.DataDelete
                'サーバー日付取得
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            'バックグラウンド処理情報初期化
            m_BgKick_WithWait.Initialize()

            'バックグラウンドで更新実行
            Call bgwKousin.RunWorkerAsync()

            ' Set only after the worker has been started, so the Finally block does not overwrite
            ' the worker's state or re-enable the buttons.
            L_bCalledBg = True

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            L_Shori_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

        Finally
            ' Cancel, exception and a failed worker start all end here with TaskType DataDelete,
            ' Result Err and the unchanged focus values -1, -1 and Nothing.
            If L_bCalledBg = False Then
                With m_BgKousin
                    .Initialize()    '構造体初期化
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = L_Shori_ErrMsg
                    '引数で渡されたフォーカスセット情報セット
                    .FocusRow = L_focusRow
                    .FocusCol = L_focusCol
                    .FocusCtl = L_focusCtl
                End With

                'ボタン活性化処理
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as SubDataDelete but sends TaskType DataDelete_IkkatuZei. It writes no
    ''' operation log and has neither the DEN_FL warning nor the import-cost allocation warning.
    ''' </summary>
    Private Sub SubDataDelete_IkkatuZei()

        Dim L_Shori_ErrMsg As String = "" 'エラーメッセージ
        Dim L_cnfMsg As String = ""
        Dim L_focusCtl As Control = Nothing
        Dim L_focusRow As Integer = -1
        Dim L_focusCol As Integer = -1

        Dim L_bCalledBg As Boolean = False

        Try
            '削電タイプ初期化
            m_nSokudenType = enmSokudenType.None
            '更新ボタン
            Me.Enabled = False

            '仕入ファイル更新用構造体セット
            m_SirOld.KousinSiji = CLS_D31_Sir.enmKouSiji.Del

            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then

                Dim Work_new_shayy_sm As String = Com06.Com06_99toDD(m_Sihsk.SHA_SIM_YMD)
                Dim Work_old_sm As String = Com06.Com06_99toDD(m_SirOld.SIME_YMD)

                'DBに登録されている仕入締年月日
                Dim Work_kai_ymd As String = Com06.ToYMDFormat(Work_old_sm, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Select Case Work_new_shayy_sm
                    Case Is = Work_old_sm
                        '支払終了の場合
                        If m_Sihsk.SHA_FL = 1 Then

                            '支払書発行可なら
                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                                '支払書未発行なら
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        Else
                            '未締済みなら
                            '支払書発行可なら

                            If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sihsk.CHU_PRN_FL = 0 Then
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    L_cnfMsg &= Work_kai_ymd & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                                "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If
                            End If
                        End If

                    Case Is > Work_old_sm
                        If gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then

                            If m_Sihsk.CHU_PRN_FL = 0 Then
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                L_cnfMsg &= Work_kai_ymd & "の支払締切済みです。" & vbCrLf & _
                                            "（[はい]を押下した場合は、再度" & Work_kai_ymd & _
                                            "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If
                        End If
                End Select

            End If

            If m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then

                L_cnfMsg &= "転記済みのデータを削除しようとしています。" & vbCrLf

                If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    L_cnfMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbCrLf
                Else
                    L_cnfMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbCrLf
                End If
                L_cnfMsg &= vbCrLf
            End If
            ' The question is always shown. Answering No, even with no warnings, cancels through
            ' the Finally block's Err record.
            If MessageBox.Show(L_cnfMsg & "この伝票を削除してもよろしいですか？", C_GAMEN_NAME, _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                                                                                <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If

            '削除サブ処理でバックグラウンド処理に渡す情報設定
            With m_BgKousin
                .Initialize()    '構造体初期化
                .TaskType = bgKousinType.DataDelete_IkkatuZei
                'サーバー日付取得
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            'バックグラウンド処理情報初期化
            m_BgKick_WithWait.Initialize()

            'バックグラウンドで更新実行
            Call bgwKousin.RunWorkerAsync()

            L_bCalledBg = True

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            L_Shori_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

        Finally
            If L_bCalledBg = False Then
                With m_BgKousin
                    .Initialize()    '構造体初期化
                    .TaskType = bgKousinType.DataDelete_IkkatuZei
                    .Result = bgKousinResult.Err
                    .ErrMsg = L_Shori_ErrMsg
                    '引数で渡されたフォーカスセット情報セット
                    .FocusRow = L_focusRow
                    .FocusCol = L_focusCol
                    .FocusCtl = L_focusCtl
                End With

                'ボタン活性化処理
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' ヘッダ部の入力値を変更後仕入ヘッダレコードにセット
    ''' </summary>
    ''' <param name="PO_ErrMsg">[OUT]失敗時返信メッセージ</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only after every assignment has finished, so an early Exit
        ' Try or an exception returns -255. Fields are written straight into m_SirNew as the
        ' method goes, so a failure can leave that record partly filled.
        Dim RtnSub As Integer = -255
        Dim RtnLen As Integer

        Try
            PO_ErrMsg = ""
            With m_SirNew

                .KAISYA_CD = gstrKaiCd '会社コード

                '販売年度開始日から更新日を見て、販売年度と期間No,期間内の月No取得
                RtnLen = FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD) '決算年月（YYYY/MM）
                ' Any nonzero result from FK01_CalcKessanYmd fails the function, but only -100
                ' gets a message. Other codes return -255 with PO_ErrMsg still empty.
                If RtnLen <> 0 Then
                    If RtnLen = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & _
                        vbCrLf & "仕入日に入力することはできません。"
                    End If
                    Exit Try
                End If
                ' Unlike the fiscal-period call above, this call's return value is not checked.
                FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD) '伝票月末日（YYYY/MM/DD）

                .DEN_YMD = txtDenYmd.Text '伝票日付（YYYY/MM/DD）
                ' The delivery date is always set equal to the slip date here.
                .HAIT_YMD = .DEN_YMD '配達日（YYYY/MM/DD）
                .TIKU_CD = txtTikuCd.Text '地区コード
                .SIHSK_CD = m_Sihsk.CD.Trim '支払先コード
                .SIRSK_CD = txtSirskCd.Text '仕入先コード
                .SIRSK_NM1 = txtSirskNm1.Text '仕入先名
                .SIRSK_NM2 = txtSirskNm2.Text '仕入先名２
                .GOTANTOU = txtGotantou.Text '御担当

                .GENKAKE_FL = m_Target.GENKAKE_FL '現掛返品区分
                .JDATA_NO = m_Target.JDATA_NO '受注データ№
                .JYU_NO = txtJyuNo.Text '受注番号
                .HDATA_NO = m_Target.HDATA_NO '発注データ№
                .HTU_NO = txtHtuNo.Text '発注番号
                .TAX_PROC_FL = m_Target.TAX_PROC_FL '税計算区分
                .TAN_CD = txtTanCd.Text 'マスタ内部コード（スタッフコード）
                .BUKA_CD = m_Tanto.BUKA_CD '部課コード
                .JIGYOU_CD = m_Tanto.JIGYOU_CD '事業コード
                .KENMEI = txtKenmei.Text '件名
                .CHOKUSO_CD = txtChokusoCd.Text '一括請求得意先コード
                .CHOKUSO_NM1 = txtChokusoNm1.Text '直送先名１
                .CHOKUSO_NM2 = txtChokusoNm2.Text '直送先名２
                .POST_NO = txtPostNo.Text '郵便番号
                .ADR1 = txtAdr1.Text '住所１
                .ADR2 = txtAdr2.Text '住所２
                .ADR3 = txtAdr3.Text '住所３
                .ADR4 = txtAdr4.Text '住所４
                .TELNO = txtTelNo.Text '電話番号
                .FAXNO = txtFaxNo.Text 'FAX番号
                ' The close date is stored in the form produced by Com06_DDto99. The update and
                ' delete checks compare it after passing it through Com06_99toDD.
                .SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text) '仕入締年月日
                If chkKeijoFl.Checked = True Then
                    .KEIJO_FL = FKDef.genmKeijoFl.Sumi '経理処理済区分
                Else
                    .KEIJO_FL = FKDef.genmKeijoFl.Mi '経理処理済区分
                End If
                .TEKI_CD = txtTekiCd.Text '摘要コード
                .TEKI_NM1 = txtTekiNm1.Text '摘要１
                .TEKI_NM2 = txtTekiNm2.Text '摘要２

                .TUKA_CD = m_Target.TUKA_CD '通貨コード
                .RATE = txtRate.Value.Value '換算レート
                .SHIP_VIA = m_Target.SHIP_VIA '出荷方法コード
                .SIR_DEN_TYPE_FL = FKDef.genmSirDenTypeFl.Normal '仕入伝票種別区分

                .MEMO = m_Target.MEMO 'メモ

                '伝票アップロードオプションが有効、かつ伝票アップロードチェックボックスが選択の場合はファイル名のみ
                If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkDenchoUpload.Checked Then
                    ' Example: a label of C:\work\den.pdf stores only den.pdf when the web report
                    ' option is Ari and the upload box is checked. Otherwise the full trimmed
                    ' label text is kept.
                    .FILE_PATH = Path.GetFileName(lblFilePath.Text.Trim)
                Else
                    .FILE_PATH = lblFilePath.Text.Trim
                End If

                ' DEN_FL is reset to 0 in both add and edit modes, whatever the stored record
                ' held.
                .DEN_FL = 0 '入荷伝票発行済フラグ
                .INPMAN = gstrInpMan '入力担当
                .KNG_HSU_FL = m_Sirsk.KNG_HSU_FL '金額端数モード
                .TAX_HSU_FL = m_Sirsk.TAX_HSU_FL '消費税端数モード
                .TIKU_NM = lblTikuNm.Text '地区名
                .SIRSK_RM = m_Sirsk.RM '仕入先略名
                .TAN_RM = lblTanRm.Text '担当者略名
                .JIGYOU_RM = lblJigyouRm.Text

                ' Only Add_2 and Edit_2 set the data number, slip number, transfer flag and update
                ' instruction. Any other mode leaves those members as they were and still returns
                ' 0.
                Select Case m_Mode
                    Case MyMode.Add_2 '新規

                        ' In add mode DATA_NO is 0 and the slip number comes from txtDenNo through
                        ' CInt. Non-numeric text throws, and the function returns -255 through the
                        ' Catch.
                        .DATA_NO = 0 '仕入データNo

                        '伝票番号取得後の新規のみ採番されたNOを使用する．
                        '他の更新時は，表示時の伝票番号を使用する．
                        .DEN_NO = CInt(txtDenNo.Text) '伝票番号（繰り上げ後既存チェック）

                        .TENSO_FL = FKDef.genmTensoFl.Mi '転送済みフラグ
                        .SIH_FL = 0 '支払書発行済フラグ

                        .KousinSiji = CLS_D31_Sir.enmKouSiji.Add '更新指示

                    Case MyMode.Edit_2 '修正

                        ' Edit mode keeps the stored record's data number and slip number, so the
                        ' screen's slip number text is not used.
                        .DATA_NO = m_SirOld.DATA_NO '仕入データNo

                        .DEN_NO = m_SirOld.DEN_NO '伝票番号

                        '赤伝黒伝機能が「有り」＋既存データが「転記済」なら'2:黒伝変更
                        If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                            m_SirOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                            ' Example: with red/black output Ari and a stored TENSO_FL of Sumi,
                            ' the new record gets Henko. With the option off, a Sumi record stays
                            ' Sumi, and a Mi record stays Mi either way.
                            .TENSO_FL = FKDef.genmTensoFl.Henko '転送済みフラグ
                        Else
                            .TENSO_FL = m_SirOld.TENSO_FL '転送済みフラグ
                        End If
                        ' SIH_FL is cleared in edit mode too, so both modes save with it at 0.
                        .SIH_FL = 0 '支払書発行済フラグ（支払区分）

                        .KousinSiji = CLS_D31_Sir.enmKouSiji.Upd '更新指示

                End Select

            End With

            RtnSub = 0 '戻り値：正常

        Catch ex As Exception

            ' The message names this function after the exception text, and RtnSub is still -255
            ' when it is returned.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                     & st.GetMethod.ReflectedType.ToString & vbCrLf _
                     & st.GetMethod.Name

        End Try

        Return RtnSub

    End Function

End Class
