' Validates and saves edits to a payment slip, or deletes it, and hands the database write to the
' bgwKousin background worker, with m_BgKousin describing the task. SubDataUpdate calls
' ReadSpdToList, ErrCheck_2, ReadHdControlsToStruct and UpdateBdList in that order and stops at
' the first nonzero result; SubDataDelete works from the loaded m_ShaOld instead. Both then check
' the supplier's payment closing date and the slip's transfer state, build warnings, and ask the
' user to confirm. They share one exit rule: unless the worker was started, Finally records an
' error result in m_BgKousin and calls SubAfterKousinBtn. Helpers return 0 on success and -255
' otherwise, with text in PO_ErrMsg.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Partial Public Class FRM_D81_001
    Inherits MiteRio.FRM_COM01_001

#Region "クラス定数定義"

#End Region

#Region "クラス変数定義(今回更新内容)"

#End Region

#Region "データ更新処理"
    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim strErrMsg As String = ""
        Dim strConfMsg As String = ""
        ' Error focus target. It stays Nothing and -1/-1 unless ErrCheck_2 fills it, and Finally
        ' copies it into m_BgKousin so the error path can place focus.
        Dim objErrCtl As Control = Nothing
        Dim nErrRow As Integer = -1
        Dim nErrCol As Integer = -1
        ' Set only after the worker has been started. While it is False, Finally treats the exit
        ' as an error or a cancel.
        Dim bEndButtomRunning As Boolean = False
        Dim iRet As Integer

        Try
            ' Both offset flags are cleared on every attempt, and m_bLetDoujiKsi is set again
            ' further down only when all of its conditions hold.
            m_bLetDoujiKsi = False
            m_nLetDoujiSousai = False

            CellUpdateFromEditor(btnF5)

            ' Nothing in this method re-enables the form, so it stays disabled while the
            ' background worker runs.
            Me.Enabled = False

            ' Logged before any validation, so attempts that are later rejected or cancelled are
            ' logged too.
            FK01.FK01_WriteOpeLog("修正", "支払No: " & txtDenNo.Text & ", 支払先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            'スプレッドの値を変数に読込
            iRet = ReadSpdToList(strErrMsg)
            ' Each nonzero result jumps to Finally, carrying whatever message the helper left in
            ' strErrMsg.
            If iRet <> 0 Then Exit Try

            'エラーチェック
            iRet = ErrCheck_2(objErrCtl, nErrRow, nErrCol, strErrMsg)
            If iRet <> 0 Then Exit Try

            '伝票ヘッダコントロールの値を構造体に読込
            iRet = ReadHdControlsToStruct(strErrMsg)
            ' The header is read only after the detail rows pass ErrCheck_2, so m_ShaNew's header
            ' fields are filled only for slips whose rows are valid.
            If iRet <> 0 Then Exit Try

            'データリスト作成
            iRet = UpdateBdList(strErrMsg)
            If iRet <> 0 Then Exit Try

            '支払締切チェック
            If Trim(m_Sirsk.SHA_SIM_YMD) <> "" Then
                Dim strSys_SimeYmd99 As String
                Dim strNow_SimeYmd99 As String
                Dim strOld_SimeYmdYMD As String
                Dim strNew_SimeYmdYMD As String
                Dim strOld_DisplayText As String

                ' Both closing dates go through Com06_99toDD so the Select below can compare them
                ' as strings; Is < is a string comparison, so both values need the same
                ' fixed-width layout.
                strSys_SimeYmd99 = Com06.Com06_99toDD(m_Sirsk.SHA_SIM_YMD)
                strNow_SimeYmd99 = Com06.Com06_99toDD(m_ShaOld.SIME_YMD)

                strNew_SimeYmdYMD = Com06.ToYMDFormat(strNow_SimeYmd99, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' Despite the Old prefix, these two hold the closing date now in the box on
                ' screen; strNew_SimeYmdYMD is the slip's stored closing date.
                strOld_SimeYmdYMD = txtSimeYmd.Text
                strOld_DisplayText = CType(txtSimeYmd, FieldsEditorControl).DisplayText

                ' If the supplier's closing date is before the slip's stored one, nothing is
                ' added. If it is equal, the text depends on SHA_FL and CHU_PRN_FL. If it is
                ' later, a closed message is added.
                Select Case strSys_SimeYmd99
                    Case Is < strNow_SimeYmd99
                    Case strNow_SimeYmd99
                        ' In this first block a missing gunySIHAKYOKA_KBN permission adds no text
                        ' and does not stop the update. Only the changed-date block below can
                        ' block it.
                        If m_Sirsk.SHA_FL = 1 Then
                            '支払済み…更新可
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    ' CHU_PRN_FL = 0 gives the close-only message. Otherwise the
                                    ' text also asks for the payment notice to be reissued.
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済み、支払書発行済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine
                                End If
                            End If
                        Else
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                '未支払…更新可
                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済み、支払書未発行です。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine
                                End If
                            End If
                        End If
                    Case Else
                        If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                            '立てウインドウを出して更新可
                            If m_Sirsk.CHU_PRN_FL = 0 Then
                                strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                              "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine
                            Else
                                strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                              "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine
                            End If
                        End If
                End Select

                'それでも尚，締日の変更を行っている場合。
                If strNow_SimeYmd99 <> strOld_SimeYmdYMD Then
                    Select Case strSys_SimeYmd99
                        ' The screen date is after the supplier's closing date, so there is
                        ' nothing to warn about or block.
                        Case Is < strOld_SimeYmdYMD
                        Case strOld_SimeYmdYMD
                            If m_Sirsk.SHA_FL = 1 Then
                                '支払済み…更新可
                                If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        strConfMsg &= strOld_DisplayText & "の支払締切済みです。" & vbNewLine & _
                                                      "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理を行って下さい。）" & vbNewLine
                                    Else
                                        strConfMsg &= strOld_DisplayText & "の支払締切済み、支払書発行済みです。" & vbNewLine & _
                                                      "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine
                                    End If
                                Else
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        strErrMsg = strOld_DisplayText & "の支払締切済みです。" & vbNewLine & "修正できません。"
                                    Else
                                        strErrMsg = strOld_DisplayText & "の支払締切済み、支払書発行済みです。" & vbNewLine & "修正できません。"
                                    End If
                                    ' Leaving with strErrMsg set takes the Finally error path, and
                                    ' any confirmation text built so far is discarded.
                                    Exit Try
                                End If
                            Else
                                If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                    '未支払…更新可
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        strConfMsg &= strOld_DisplayText & "の支払締切済みです。" & vbNewLine & _
                                                      "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理を行って下さい。）" & vbNewLine
                                    Else
                                        strConfMsg &= strOld_DisplayText & "の支払締切済み、支払書未発行です。" & vbNewLine & _
                                                      "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理を行って下さい。）" & vbNewLine
                                    End If
                                Else
                                    If m_Sirsk.CHU_PRN_FL = 0 Then
                                        strErrMsg = strOld_DisplayText & "の支払締切済みですので修正できません。"
                                    Else
                                        strErrMsg = strOld_DisplayText & "の支払締切済みですので修正できません。" & vbNewLine & "支払書は未発行です。"
                                    End If
                                    Exit Try
                                End If
                            End If
                        Case Else
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                '立てウインドウを出して更新可
                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    strConfMsg &= strOld_DisplayText & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strConfMsg &= strOld_DisplayText & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strOld_DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine
                                End If
                            Else
                                ' In this later-than-close case, without permission, the same
                                ' message is used whatever CHU_PRN_FL holds.
                                strErrMsg = strOld_DisplayText & "の支払締切済みです。" & vbNewLine & "修正できません。"
                                Exit Try
                            End If
                    End Select

                    If strConfMsg <> "" Then
                        ' strConfMsg is cumulative, so this "changing closing date from A to B"
                        ' header also comes before any message the stored-date block added. It is
                        ' added only when some text exists.
                        strConfMsg = "支払締日を" & strNew_SimeYmdYMD & "から" & strOld_DisplayText & "へ変更しようとしています。" & vbNewLine & strConfMsg
                    End If
                End If
            End If

            ' Adds a blank line to separate the closing-date text from the transfer warning, but
            ' only when there is earlier text.
            If strConfMsg <> "" Then strConfMsg &= vbNewLine

            '転記済みの警告を出す
            If m_ShaOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                strConfMsg &= "転記済みのデータを更新しようとしています。" & vbNewLine
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strConfMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbNewLine
                Else
                    strConfMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbNewLine
                End If

                strConfMsg &= vbNewLine
            End If

            ' The dialog appears only when there is a warning, and Button2 makes No the default.
            ' Any answer but Yes exits with an empty strErrMsg, so a cancel also runs the Finally
            ' error branch.
            If strConfMsg <> "" Then
                If MessageBox.Show(strConfMsg & "この内容で更新してもよろしいですか？", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Try
                End If
            End If

            ' The simultaneous offset is allowed only when the slip type is not Maeuke, GAIKOKU_FL
            ' is 0, the gunyUSE_SHA_KESI option is Ari and the user holds the m_nKyokaKbn_ShaKsi
            ' permission.
            If m_Target.SHADEN_SYU_FL <> FKDef.genmNyuShaDenSyuFl.Maeuke Then
                If m_Sirsk.GAIKOKU_FL = 0 Then
                    If FK01.gunyUSE_SHA_KESI = FKDef.genmKyokaKbn.Ari Then
                        If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_ShaKsi) Then
                            m_bLetDoujiKsi = True
                        End If
                    End If
                End If
            End If

            '画面需要データを引数としてバックグラウンド処理起動
            With m_BgKousin
                ' Initialize clears the previous task's result before the task type is set. MntYmd
                ' takes the server time from gcnnMain.
                .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()

            ' RunWorkerAsync returns at once and the save runs on the worker. If the worker is
            ' still busy, .NET throws InvalidOperationException, which is caught below while
            ' bEndButtomRunning is still False.
            bgwKousin.RunWorkerAsync()

            bEndButtomRunning = True
            Exit Try
        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message names this class and method, not
            ' the place where the exception arose.
            Dim oCurrentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        oCurrentMethod.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        oCurrentMethod.GetMethod.Name
            Exit Try
        Finally
            ' Reached on every exit that did not start the worker: a helper failure, a blocked
            ' closing date, a user cancel or an exception. m_BgKousin is reset and filled as an
            ' error, then SubAfterKousinBtn is called directly.
            If bEndButtomRunning = False Then
                '直接到達することも
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = objErrCtl
                End With

                SubAfterKousinBtn()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' データ削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubDataDelete()

        Dim strErrMsg As String = ""
        Dim strConfMsg As String = ""
        Dim objErrCtl As Control = Nothing
        Dim nErrRow As Integer = -1
        Dim nErrCol As Integer = -1
        Dim bEndButtomRunning As Boolean = False
        ' Becomes True if any loaded detail row has DENKU_CD "318", which the message below treats
        ' as an offset-payment line.
        Dim bSkrsm As Boolean = False

        Try
            ' Deletion never sets these flags again, so they stay False for the worker.
            m_bLetDoujiKsi = False
            m_nLetDoujiSousai = False
            Me.Enabled = False

            FK01.FK01_WriteOpeLog("削除", "支払No: " & txtDenNo.Text & ", 支払先コード: " & txtSirskCd.Text & ", 伝票日付: " & txtDenYmd.Text.Trim)

            'データリスト作成
            m_ShaOld.KousinSiji = CLS_D81_Sha.enmKouSiji.Del
            For nRow As Integer = 0 To m_ShaOld.Bd.Count - 1
                Select Case m_ShaOld.Bd(nRow).DENKU_CD
                    Case "318"
                        bSkrsm = True
                End Select
            Next nRow

            ' Informational only. Deletion goes on to the confirmation whatever the answer.
            If bSkrsm = True Then
                System.Windows.Forms.MessageBox.Show("相殺支払の行を含む伝票を削除しようとしています。" & vbNewLine & _
                                                     "相殺支払に対応する同時入金相殺伝票がある場合は、" & vbNewLine & _
                                                     "その入金伝票についても同様に削除して下さい。", C_GAMEN_NAME, _
                                                     MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' A printed slip only adds a warning and does not prevent deletion.
            If m_ShaOld.DENH_FL = 1 Then
                strConfMsg &= "伝票発行済みですので、通常は削除すべきではありません。" & vbNewLine & vbNewLine
            End If

            ' The same stored-date test as the update, but no branch here blocks deletion, and
            ' each message ends with a blank line.
            If Trim(m_Sirsk.SHA_SIM_YMD) <> "" Then
                Dim strSys_SimeYmd99 As String
                Dim strNow_SimeYmd99 As String
                Dim strNew_SimeYmdYMD As String

                strSys_SimeYmd99 = Com06.Com06_99toDD(m_Sirsk.SHA_SIM_YMD)
                strNow_SimeYmd99 = Com06.Com06_99toDD(m_ShaOld.SIME_YMD)

                strNew_SimeYmdYMD = Com06.ToYMDFormat(strNow_SimeYmd99, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' An earlier supplier closing date adds nothing. Equal or later adds closed text,
                ' and only when gunySIHAKYOKA_KBN is Ari.
                Select Case strSys_SimeYmd99
                    Case Is < strNow_SimeYmd99
                    Case strNow_SimeYmd99
                        If m_Sirsk.SHA_FL = 1 Then
                            '支払済み…更新可
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine & vbNewLine
                                Else
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済み、支払書発行済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine & vbNewLine
                                End If
                            End If
                        Else
                            If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                                '未支払…更新可
                                If m_Sirsk.CHU_PRN_FL = 0 Then
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine & vbNewLine
                                Else
                                    strConfMsg &= strNew_SimeYmdYMD & "の支払締切済み、支払書未発行です。" & vbNewLine & _
                                                  "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine & vbNewLine
                                End If
                            End If
                        End If
                    Case Else
                        If FK01.gunySIHAKYOKA_KBN = FKDef.genmKyokaKbn.Ari Then
                            '立てウインドウを出して更新可
                            If m_Sirsk.CHU_PRN_FL = 0 Then
                                strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                              "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strConfMsg &= strNew_SimeYmdYMD & "の支払締切済みです。" & vbNewLine & _
                                              "（[はい]を押下した場合は、再度" & strNew_SimeYmdYMD & "の支払締切処理及び支払書発行を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        End If
                End Select
            End If
            '転記済みの警告を出す
            If m_ShaOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                strConfMsg &= "転記済みのデータを削除しようとしています。" & vbNewLine
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strConfMsg &= "（[はい]を選択した場合は削除前赤伝を発行します。）" & vbNewLine
                Else
                    strConfMsg &= "（[はい]を選択した場合は会計データの削除もして下さい。）" & vbNewLine
                End If

                strConfMsg &= vbNewLine
            End If

            ' Unlike the update, confirmation is always asked, even with no warnings, and No is
            ' the default button.
            If MessageBox.Show(strConfMsg & "この伝票を削除してもよろしいですか？", _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                Exit Try
            End If

            '画面需要データを引数としてバックグラウンド処理起動
            With m_BgKousin
                .Initialize()
                .TaskType = bgKousinType.DataDelete
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            m_BgKick_WithWait.Initialize()

            bgwKousin.RunWorkerAsync()

            bEndButtomRunning = True
            Exit Try
        Catch ex As Exception
            Dim oCurrentMethod As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        oCurrentMethod.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        oCurrentMethod.GetMethod.Name
            Exit Try
        Finally
            If bEndButtomRunning = False Then
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataDelete
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = nErrRow
                    .FocusCol = nErrCol
                    .FocusCtl = objErrCtl
                End With

                SubAfterKousinBtn()
            End If
        End Try

    End Sub
#End Region

#Region "SQL発行用データ作成"
    ''' <summary>伝票ヘッダコントロールの値を構造体に読込</summary>
    Private Function ReadHdControlsToStruct(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the end of the Try is reached, so any early exit or exception reports
        ' failure.
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""
            Dim iRtn As Integer

            With m_ShaNew
                .KAISYA_CD = FK01.gstrKaiCd

                ' -100 gets the specific "older than the oldest fiscal period" message. Any other
                ' nonzero code exits with PO_ErrMsg still empty.
                iRtn = FK01.FK01_CalcKessanYmd(txtDenYmd.Text, .SETL_YMD)
                If iRtn <> 0 Then
                    If iRtn = -100 Then
                        PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine & _
                                    "支払日に入力することはできません。"
                    End If
                    Exit Try
                End If

                ' The return value of the monthly closing-date calculation is not checked.
                FK01.FK01_CalcMonSimYmd(txtDenYmd.Text, .MON_SIMYMD)
                .DEN_YMD = txtDenYmd.Text
                .SIHSK_CD = m_Sirsk.CD.Trim '実支払先。になるはず。
                .SIRSK_CD = txtSirskCd.Text
                .TAN_CD = txtTanCd.Text
                .BUKA_CD = m_Tanto.BUKA_CD
                .JIGYOU_CD = m_Tanto.JIGYOU_CD
                ' The closing date is taken from the screen box and converted with Com06_DDto99
                ' before it is stored.
                .SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text)
                .SHADEN_SYU_FL = m_Target.SHADEN_SYU_FL
                .TEKI_CD = txtTekiCd.Text
                .TEKI_NM1 = txtTekiNm1.Text
                .TEKI_NM2 = txtTekiNm2.Text
                .TUKA_CD = lblTuka.Text
                .RATE = txtRate.Value.Value
                ' With the web report option on and upload checked, only the file name is kept.
                ' Otherwise the trimmed full path from the label is stored.
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkDenchoUpload.Checked = True Then
                    .FILE_PATH = System.IO.Path.GetFileName(lblFilePath.Text.Trim)
                Else
                    .FILE_PATH = lblFilePath.Text.Trim
                End If
                ' CInt(True) is -1 in VB, so Math.Abs turns a checked box into 1 and an unchecked
                ' one into 0.
                .FB_FL = Math.Abs(CInt(chkFbFl.Checked))
                ' The printed flag is cleared on every save, so an edited slip counts as not yet
                ' printed.
                .DENH_FL = 0
                .INPMAN = FK01.gstrInpMan
                .SIRSK_NM1 = m_Sirsk.NM1  '仕入先マスタの物。
                .SIRSK_NM2 = m_Sirsk.NM2
                .SIRSK_RM = m_Sirsk.RM

                .TAN_RM = lblTanRm.Text
                .JIGYOU_RM = lblJigyouRm.Text

                ' Only Add_2, DoujiSousai and Edit_2 set the key, transfer and command fields. Any
                ' other mode leaves those fields as they were in m_ShaNew.
                Select Case m_Mode
                    Case MyMode.Add_2, MyMode.DoujiSousai
                        .DATA_NO = 0
                        ' A non-numeric slip number makes CInt throw, which the Catch turns into
                        ' PO_ErrMsg.
                        .DEN_NO = CInt(txtDenNo.Text)
                        .TENSO_FL = FKDef.genmTensoFl.Mi
                        .SIH_FL = FKDef.genmShaFl.Mi
                        .CNTER_Sir = m_Sirsk.CNTER
                        .KousinSiji = CLS_D81_Sha.enmKouSiji.Add
                    Case MyMode.Edit_2
                        .DATA_NO = m_ShaOld.DATA_NO
                        .DEN_NO = m_ShaOld.DEN_NO     '更新時:画面の値ではなく，今読んだ値

                        ' A slip that was already transferred becomes Henko only when red/black
                        ' reissue is enabled. Otherwise it keeps the transfer flag read at load
                        ' time.
                        If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso _
                            m_ShaOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                            .TENSO_FL = FKDef.genmTensoFl.Henko
                        Else
                            .TENSO_FL = m_ShaOld.TENSO_FL '更新時:今読んだ値
                        End If

                        .SIH_FL = FKDef.genmShaFl.Mi
                        .KousinSiji = CLS_D81_Sha.enmKouSiji.Upd
                End Select
            End With

            RtnSts = 0
        Catch ex As Exception
            Dim oCurrentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        oCurrentMethod.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        oCurrentMethod.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' 削除チェックが無く金額が0の行に削除チェックを付け，編集不可にする。
    ''' </summary>
    Private Function SpdAutoDelChk(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim nMaxRow As Integer
            Dim nRow As Integer

            ' The spread holds records of DanSuu rows each. When row adding is allowed, the last
            ' DanSuu rows are the add footer and are excluded.
            nMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                nMaxRow -= m_SpdInfo.DanSuu    'フッタは行追加不可だ
            End If

            Dim curKingaku As Decimal
            With m_SpdInfo
                ' Example: RowCount 10, DanSuu 2, RowAdd on gives nMaxRow = 9 - 2 = 7, and the
                ' loop visits 0, 2, 4, 6 (rows 0 to 7), skipping footer rows 8 and 9.
                For nRow = 0 To nMaxRow - .DanSuu + 1 Step .DanSuu
                    Dim bChecked As Boolean
                    bChecked = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu)
                    curKingaku = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu)
                    ' Only rows that are not yet checked and have an amount (Fld 7) of exactly 0
                    ' are changed. Rows already checked are left as they are.
                    If Not (bChecked = False AndAlso curKingaku = 0) Then Continue For

                    SpdComm.SetCellValue_Boolean(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu, True, False)

                    ' Every physical row of the record is locked from the column after the delete
                    ' check up to the last displayed column, so only the check itself stays
                    ' editable.
                    For nAddRow As Integer = nRow To nRow + .DanSuu - 1
                        For nColIdx As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, nAddRow, nColIdx, False)
                        Next nColIdx
                    Next nAddRow

                    spd1_Main.Cells(nRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu).Locked = True

                    ' The deleted-row colour covers the same block that was just locked.
                    spd1_Main.Cells(nRow, .Fld(0).Retu + 1, nRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Next nRow
            End With
            ' Numbering and totals are refreshed after all rows are marked, so auto-deleted rows
            ' are reflected.
            SpdReNumber()
            RefreshTotal(nRow)

            ' The floating editor is hidden and shown again at the current cell, so it picks up
            ' the new locked state.
            HideEditor(True)
            ShowEditor(m_curRow, m_curCol, False, False)

            RtnSts = 0

        Catch ex As Exception
            Dim oCurrentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        oCurrentMethod.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        oCurrentMethod.GetMethod.Name
        End Try

        Return RtnSts
    End Function

    ''' <summary>
    ''' スプレッドの値をデータ変数に読込
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Dim curRow As Integer
        Dim nMaxRow As Integer
        Dim nRow As Integer

        ' One buffer is reused for every record. New rows reset it with Initialize, and existing
        ' rows overwrite it with their loaded detail.
        Dim curBd As New CLS_D81_Sha.gtypShaBd

        Try
            PO_ErrMsg = ""

            ' m_ShaNew.Bd is rebuilt from scratch each call, so calling twice does not duplicate
            ' rows.
            m_ShaNew.Bd.Clear()

            ' Uses the same record stepping and footer exclusion as SpdAutoDelChk.
            nMaxRow = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then
                nMaxRow -= m_SpdInfo.DanSuu    'フッタは行追加不可だ
            End If

            With m_SpdInfo
                For nRow = 0 To nMaxRow - .DanSuu + 1 Step .DanSuu
                    ' Fld 12 holds the detail's MEI_SEQ. A value of 0 marks a row added on screen
                    ' since loading.
                    curRow = SpdComm.GetCellValue_Integer(spd1_Main, nRow + .Fld(12).Dan, .Fld(12).Retu)
                    If curRow = 0 Then
                        curBd.Initialize()
                    Else
                        Dim nThisRow As Integer = -1
                        ' Linear search of the loaded details by MEI_SEQ. The first match wins.
                        For nRow2 As Integer = 0 To m_ShaOld.Bd.Count - 1
                            If m_ShaOld.Bd(nRow2).MEI_SEQ = curRow Then
                                nThisRow = nRow2
                                Exit For
                            End If
                        Next nRow2
                        ' A sequence shown on screen but missing from m_ShaOld stops the whole
                        ' read with an error, leaving m_ShaNew.Bd partly filled.
                        If nThisRow = -1 Then
                            PO_ErrMsg = "明細内容の読み込み処理でエラーが発生しました。" & vbNewLine & _
                                        "明細SEQ＝" & curRow & "のデータが読み込み時のリスト内に見つかりません。"
                            Exit Try
                        Else
                            ' Fields not overwritten below keep the loaded values from m_ShaOld.
                            curBd = m_ShaOld.Bd(nThisRow)
                        End If
                    End If

                    '変わり得る部分
                    curBd.DelChk = SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Fld(0).Dan, .Fld(0).Retu)
                    ' The line number comes from the row header of the record's first row. A
                    ' non-numeric header gives 0.
                    Dim objCell As Cell = spd1_Main.RowHeader.Cells(nRow, 0)
                    If IsNumeric(objCell.Value) = True Then
                        curBd.LINE_NO = CInt(objCell.Value)
                    Else
                        curBd.LINE_NO = 0
                    End If
                    objCell = Nothing
                    curBd.DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(13).Dan, .Fld(13).Retu)
                    curBd.DENKU_RM = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(1).Dan, .Fld(1).Retu)
                    curBd.KOZA_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(14).Dan, .Fld(14).Retu)
                    curBd.KOZA_NM = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(2).Dan, .Fld(2).Retu)
                    Dim nKozaIdx As Integer = FK07.FK07_GetKozaIdx(m_Koza, curBd.KOZA_CD)
                    ' An account code that is not found falls back to index 0, so KOZA_SYU is then
                    ' taken from the first account entry.
                    If nKozaIdx < 0 Then nKozaIdx = 0
                    curBd.KOZA_SYU = m_Koza(nKozaIdx).KOZA_SYU
                    curBd.TEG_NO = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(3).Dan, .Fld(3).Retu)
                    curBd.FUR_YMD = SpdComm.GetCellValue_Date(spd1_Main, nRow + .Fld(4).Dan, .Fld(4).Retu)
                    curBd.TEG_YMD = SpdComm.GetCellValue_Date(spd1_Main, nRow + .Fld(5).Dan, .Fld(5).Retu)
                    curBd.KIN = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(7).Dan, .Fld(7).Retu)
                    curBd.MIHA_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, nRow + .Fld(8).Dan, .Fld(8).Retu)
                    curBd.BIKOU = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(9).Dan, .Fld(9).Retu)
                    curBd.TOKSK_CD = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(15).Dan, .Fld(15).Retu)
                    curBd.TOKSK_RM = SpdComm.GetCellValue_String(spd1_Main, nRow + .Fld(10).Dan, .Fld(10).Retu)
                    ' The check-mark cell is stored as 1 or 0.
                    If SpdComm.GetCellValue_Boolean(spd1_Main, nRow + .Fld(11).Dan, .Fld(11).Retu) = True Then
                        curBd.CHECK_MK = 1
                    Else
                        curBd.CHECK_MK = 0
                    End If
                    curBd.INPMAN = FK01.gstrInpMan
                    curBd.CNTER = -1

                    '更新指示内容
                    If curRow = 0 Then
                        If curBd.DelChk = True Then
                            curBd.KousinSiji = CLS_D81_Sha.enmKouSiji.Skip
                        Else
                            curBd.KousinSiji = CLS_D81_Sha.enmKouSiji.Add
                        End If
                    Else
                        If curBd.DelChk = True Then
                            curBd.KousinSiji = CLS_D81_Sha.enmKouSiji.Del
                        Else
                            curBd.KousinSiji = CLS_D81_Sha.enmKouSiji.Upd
                        End If
                    End If

                    '追加
                    m_ShaNew.Bd.Add(curBd)
                Next nRow
            End With

            RtnSts = 0
        Catch ex As Exception
            Dim oCurrentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                       oCurrentMethod.GetMethod.ReflectedType.ToString() & vbNewLine & _
                       oCurrentMethod.GetMethod.Name
        End Try

        Return RtnSts
    End Function

#End Region
End Class
