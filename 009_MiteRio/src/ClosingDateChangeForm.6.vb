' Validates the closing-date change form and copies the accepted inputs into the shared records
' g_Sirsk or g_Toksk and their SimeYmdChkArgs. It then derives the last closing date under the old
' settings. Control splits on g_Target.MstType: the supplier path does its monthly work inside its
' own branch, only order-checks weekly input, and jumps to the success label. Any other master
' type runs the settlement and collection checks and the first-closing-date work for every closing
' type. Calc_PreSimeYmd takes the old settings and fills g_Target.OldSimeYmd_Limit, from which the
' labels and the next-day field are derived. After that, FK01.FK01_CheckSimeYmd tests the new
' first date against the new settings.
Option Strict On
Option Explicit On

Partial Public Class ClosingDateChangeForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 入力内容チェック汎用①
    ''' </summary>
    Private Function ValidateClosingInput(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer

        ' Holds FUNCTION_ERR until the final step, so each "Return intRtn" reports FUNCTION_ERR,
        ' while the collection-method, settlement and cutoff-date failures return CONDITION_ERR
        ' explicitly.
        Dim intRtn As Integer = FK01.FUNCTION_ERR
        Dim intChkRtn As Integer
        Try

            ' Outputs are cleared first, so a passing run returns Nothing and an empty message;
            ' every failure sets the focus control immediately before returning.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '----------------------------------------------------------------------
            ' 仕入先の場合、ADD STR 2012/01/06 FK00 仕入れ先対応
            '----------------------------------------------------------------------
            If g_Target.MstType = MstType.Sihsk Then
                ' 今回締日の入力チェック

                '----------------------------------------------------------------------
                ' 月締の場合
                '----------------------------------------------------------------------
                If g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Tuki Then

                    '----------------------------------------------------------------------
                    ' 締日２を入力した時、締日３入力してもＯＫ
                    '----------------------------------------------------------------------
                    If cboSimeYmd2_New.SelectedIndex = 0 AndAlso cboSimeYmd3_New.SelectedIndex > 0 Then
                        ' Index 0 of each closing-day combo is treated as no selection, so a third
                        ' day without a second is refused and focus goes to the second combo.
                        PO_FocusCtl = cboSimeYmd2_New
                        PO_ErrMsg = "締日を２種類だけ指定したい場合は、締日３ではなく締日２に入力してください"
                        Return intRtn
                    ElseIf (cboSimeYmd2_New.SelectedIndex > 0 AndAlso CInt(cboSimeYmd1_New.Text) >= CInt(cboSimeYmd2_New.Text)) _
                        OrElse (cboSimeYmd3_New.SelectedIndex > 0 AndAlso CInt(cboSimeYmd2_New.Text) >= CInt(cboSimeYmd3_New.Text)) Then
                        ' Days must rise strictly, judged on the combos' Text parsed as whole
                        ' numbers: 10, 20, 25 passes, while 20 then 10, or 15 twice, fails; a
                        ' second or third day is compared only when it is selected.
                        PO_FocusCtl = cboSimeYmd1_New
                        PO_ErrMsg = "締日は　締日1＜締日2＜締日3　でなければいけません"
                        Return intRtn
                    End If
                    ' Ver.7.9.2 2013/3/14 回収方法チェック追加
                    '----------------------------------------------------------------------
                    ' 回収方法チェック
                    '----------------------------------------------------------------------
                    If txtKaisyuCd1_New.Text = "" Then
                        ' In monthly mode the first collection method is always required, and each
                        ' selected extra closing day needs its own.
                        PO_FocusCtl = txtKaisyuCd1_New
                        PO_ErrMsg = "月締めの回収方法を指定してください"
                        Return FK01.CONDITION_ERR
                    End If
                    If cboSimeYmd2_New.SelectedIndex <> 0 And txtKaisyuCd2_New.Text = "" Then
                        PO_FocusCtl = txtKaisyuCd2_New
                        PO_ErrMsg = "締日２の回収方法を指定してください"
                        Return FK01.CONDITION_ERR
                    End If
                    If cboSimeYmd3_New.SelectedIndex <> 0 And txtKaisyuCd3_New.Text = "" Then
                        PO_FocusCtl = txtKaisyuCd3_New
                        PO_ErrMsg = "締日３の回収方法を指定してください"
                        Return FK01.CONDITION_ERR
                    End If
                    ' End Ver.7.9.2 2013/3/14 回収方法チェック追加

                    '----------------------------------------------------------------------
                    ' 今回取得情報セット
                    '----------------------------------------------------------------------
                    With g_Sirsk
                        ' Stored days come from each selected item's Tag, while the order check
                        ' above read Text; g_Sirsk is overwritten here, before the first-date
                        ' checks, so it holds the new inputs even when those checks fail.
                        .SIME_YMD1 = CInt(cboSimeYmd1_New.SelectedItem.Tag)
                        .KAISYU_CD1 = txtKaisyuCd1_New.Text
                        .KAISYU_NM1 = txtKaisyuCd1_New.m_Nm1
                        .SIME_YMD2 = CInt(cboSimeYmd2_New.SelectedItem.Tag)
                        .KAISYU_CD2 = txtKaisyuCd2_New.Text
                        .KAISYU_NM2 = txtKaisyuCd2_New.m_Nm1
                        .SIME_YMD3 = CInt(cboSimeYmd3_New.SelectedItem.Tag)
                        .KAISYU_CD3 = txtKaisyuCd3_New.Text
                        .KAISYU_NM3 = txtKaisyuCd3_New.m_Nm1
                    End With

                    With g_SirskSimeYmdChkArgs
                        ' Days are zero-padded to two characters, so 5 becomes "05", matching the
                        ' two-digit day strings that are compared as text; this record is what
                        ' FK01_CheckSimeYmd receives below.
                        .SIME_YMD(FK01.IDX_SIME_1) = g_Sirsk.SIME_YMD1.ToString().PadLeft(2, "0"c)
                        .KAISYU_CD(FK01.IDX_SIME_1) = Trim$(g_Sirsk.KAISYU_CD1)
                        .KAISYU_NM(FK01.IDX_SIME_1) = Trim$(g_Sirsk.KAISYU_NM1)
                        .SIME_YMD(FK01.IDX_SIME_2) = g_Sirsk.SIME_YMD2.ToString().PadLeft(2, "0"c)
                        .KAISYU_CD(FK01.IDX_SIME_2) = Trim$(g_Sirsk.KAISYU_CD2)
                        .KAISYU_NM(FK01.IDX_SIME_2) = Trim$(g_Sirsk.KAISYU_NM2)
                        .SIME_YMD(FK01.IDX_SIME_3) = g_Sirsk.SIME_YMD3.ToString().PadLeft(2, "0"c)
                        .KAISYU_CD(FK01.IDX_SIME_3) = Trim$(g_Sirsk.KAISYU_CD3)
                        .KAISYU_NM(FK01.IDX_SIME_3) = Trim$(g_Sirsk.KAISYU_NM3)
                    End With


                    '----------------------------------------------------------------------
                    ' 変更後初回締日入力チェック
                    '----------------------------------------------------------------------
                    If txtNewSimeYmd_1st.Value Is Nothing Then
                        ' A Nothing Value counts as no date entered; from here on the control's
                        ' Text is what gets used.
                        PO_FocusCtl = txtNewSimeYmd_1st
                        PO_ErrMsg = "変更後初回締日を入力して下さい。"
                        Return intRtn
                    Else
                        '---------------------------------------
                        ' 入力された 変更後初回締日 を設定する
                        '---------------------------------------
                        g_Target.NewSimeYmd_1st = txtNewSimeYmd_1st.Text

                        '-------------------------------------------------------------------
                        ' 変更前締末日取得処理
                        '-------------------------------------------------------------------
                        With g_SirskOld
                            ' The old closing days from g_SirskOld are passed, not the new ones
                            ' just stored, and settlement dates are excluded, so the result is the
                            ' last old closing date before the new first date; it is written
                            ' straight into g_Target.OldSimeYmd_Limit.
                            intChkRtn = Calc_PreSimeYmd(txtNewSimeYmd_1st.Text, _
                                                         g_Sirsk.SIME_TYPE, _
                                                         .SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_1), _
                                                         .SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_2), _
                                                         .SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_3), _
                                                         "", _
                                                         "", _
                                                         False, _
                                                         g_Target.OldSimeYmd_Limit, _
                                                         PO_ErrMsg)

                            ' On failure PO_ErrMsg already holds the message from Calc_PreSimeYmd,
                            ' so only the focus is set.
                            If intChkRtn <> FK01.FUNCTION_NORMAL_END Then
                                '----------------------------------------------------------------------
                                ' 取得エラー
                                '----------------------------------------------------------------------
                                PO_FocusCtl = txtNewSimeYmd_1st
                                Return intRtn
                            Else
                                ' These labels and g_Target fields are updated before
                                ' FK01_CheckSimeYmd and the cutoff check run, so they keep the new
                                ' values even when a later check fails.
                                lblOldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                                ' 対象データを取得して、対象データの最終締日の翌日をセットする
                                Dim dtmToday As Date = CDate(lblOldSimeYmd_Limit.Text)
                                ' The day after the old limit is found by parsing the
                                ' slash-formatted label text back into a Date and adding one day,
                                ' so a limit on the last day of a month rolls to the 1st of the
                                ' next, and year end rolls into the next year.
                                dtmToday = DateAdd(DateInterval.DayOfYear, 1, dtmToday)
                                ' Kept as eight-digit yyyyMMdd text like the other date strings in
                                ' g_Target, and only reformatted for display.
                                g_Target.NextDay_Of_OldSimeYmd_Limit = Format(dtmToday, "yyyyMMdd")
                                lblNextDay_Of_OldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.NextDay_Of_OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                            End If
                        End With
                        ' Ver.7.7.0 2013/12/11 承認依頼 対応
                        '-------------------------------------------------------------------
                        ' 変更後初回締日が締日マスタと合致しているかチェック
                        ' 今回締日に入力された締日を引数にセットする
                        '-------------------------------------------------------------------
                        Select Case FK01.FK01_CheckSimeYmd(txtNewSimeYmd_1st.Text, _
                                                      g_SirskSimeYmdChkArgs, _
                                                      "", _
                                                      "", _
                                                      PO_ErrMsg)

                            ' For FUNCTION_ERR the message written by FK01_CheckSimeYmd is kept;
                            ' for CONDITION_ERR it is replaced by a fixed text; any other return
                            ' value falls through like FUNCTION_NORMAL_END.
                            Case FK01.FUNCTION_ERR
                                '----------------------------------------------------------------------
                                ' 日付チェックエラー
                                '----------------------------------------------------------------------
                                PO_FocusCtl = txtNewSimeYmd_1st
                                Return intRtn
                            Case FK01.CONDITION_ERR
                                '----------------------------------------------------------------------
                                ' 日付チェックエラー
                                '----------------------------------------------------------------------
                                PO_FocusCtl = txtNewSimeYmd_1st
                                PO_ErrMsg = "変更後初回締日が、変更後の締日条件に合致していません。"
                                Return intRtn
                            Case FK01.FUNCTION_NORMAL_END

                        End Select

                        ' Applies only when FK01.gunySIHAKYOKA_KBN is 0 and g_SirskOld.SHA_SIM_YMD
                        ' is not blank; both dates pass through Com06.Com06_DDto99 before the text
                        ' comparison, and a new first date equal to the stored one is refused as
                        ' well.
                        If FK01.gunySIHAKYOKA_KBN = 0 AndAlso
                           g_SirskOld.SHA_SIM_YMD.Trim <> "" AndAlso
                           Com06.Com06_DDto99(txtNewSimeYmd_1st.Text) <= Com06.Com06_DDto99(g_SirskOld.SHA_SIM_YMD) Then
                            '----------------------------------------------------------------------
                            ' エラー返却
                            '----------------------------------------------------------------------
                            PO_FocusCtl = txtNewSimeYmd_1st
                            PO_ErrMsg = "変更後初回締日には最終支払締切日以前の日付を指定することはできません。"
                            Return FK01.CONDITION_ERR
                        End If
                        ' End Ver.7.7.0 2013/12/11 承認依頼 対応
                    End If

                    '----------------------------------------------------------------------
                    ' 任意月締の場合
                    '----------------------------------------------------------------------
                ElseIf g_Sirsk.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    '----------------------------------------------------------------------
                    ' 締日２を入力した時、締日３入力してもＯＫ
                    '----------------------------------------------------------------------
                    If cboSimeYmd2_New.SelectedIndex = 0 AndAlso cboSimeYmd3_New.SelectedIndex > 0 Then
                        ' Weekly suppliers get only these order checks; no collection method or
                        ' first closing date is examined for them.
                        PO_FocusCtl = cboSimeYmd2_New
                        PO_ErrMsg = "締日を２種類だけ指定したい場合は、締日３ではなく締日２に入力してください"
                        Return intRtn
                    ElseIf (cboSimeYmd2_New.SelectedIndex > 0 AndAlso CInt(cboSimeYmd1_New.Text) >= CInt(cboSimeYmd2_New.Text)) _
                    OrElse (cboSimeYmd3_New.SelectedIndex > 0 AndAlso CInt(cboSimeYmd2_New.Text) >= CInt(cboSimeYmd3_New.Text)) Then
                        PO_FocusCtl = cboSimeYmd1_New
                        PO_ErrMsg = "締日は　締日1＜締日2＜締日3　でなければいけません"
                        Return intRtn
                    End If
                End If

                ' Every supplier case leaves here, so the settlement checks, the g_Toksk update
                ' and the later first-date work never run for suppliers, and a supplier with any
                ' other closing type passes with no checks at all.
                GoTo atode
            Else

                '----------------------------------------------------------------------
                ' 月締の場合
                '----------------------------------------------------------------------
                If g_Toksk.SIME_TYPE = FKDef.genmSimeType.Tuki Then

                    '----------------------------------------------------------------------
                    ' 締日２を入力した時、締日３入力してもＯＫ
                    '----------------------------------------------------------------------
                    If cboSimeYmd2_New.SelectedIndex = 0 AndAlso cboSimeYmd3_New.SelectedIndex > 0 Then
                        PO_FocusCtl = cboSimeYmd2_New
                        PO_ErrMsg = "締日を２種類だけ指定したい場合は、締日３ではなく締日２に入力してください"
                        Return intRtn
                    ElseIf (cboSimeYmd2_New.SelectedIndex > 0 AndAlso CInt(cboSimeYmd1_New.Text) >= CInt(cboSimeYmd2_New.Text)) _
                    OrElse (cboSimeYmd3_New.SelectedIndex <> 0 AndAlso CInt(cboSimeYmd2_New.Text) >= CInt(cboSimeYmd3_New.Text)) Then
                        ' Only a monthly closing type is order-checked on this path; everything
                        ' after this block runs whatever g_Toksk.SIME_TYPE is.
                        PO_FocusCtl = cboSimeYmd1_New
                        PO_ErrMsg = "締日は　締日1＜締日2＜締日3　でなければいけません"
                        Return intRtn
                    End If
                End If

            End If

            ' 中間決算日をチェック
            If cboChuketMM_New.SelectedIndex <> 0 Then
                ' Once a settlement month is chosen, its day is required.
                If cboChuketDD_New.SelectedIndex = 0 Then
                    PO_FocusCtl = cboChuketDD_New
                    PO_ErrMsg = "中間決算日を指定してください"
                    Return FK01.CONDITION_ERR
                End If
            Else
                ' With no month chosen the day is forced back to index 0, so CHUKET_MD below is
                ' built from the index-0 day text rather than an earlier choice.
                cboChuketDD_New.SelectedIndex = 0
            End If
            ' 本決算日をチェック
            If cboHonketMM_New.SelectedIndex <> 0 Then
                If cboHonketDD_New.SelectedIndex = 0 Then
                    PO_FocusCtl = cboHonketDD_New
                    PO_ErrMsg = "本決算日を指定してください"
                    Return FK01.CONDITION_ERR
                End If
            Else
                ' Same reset as for the interim settlement day, feeding HONKET_MD.
                cboHonketDD_New.SelectedIndex = 0
            End If
            ' 中間決算月と本決算月が同じ場合エラー
            If cboChuketMM_New.SelectedIndex > 0 AndAlso _
               cboHonketMM_New.SelectedIndex > 0 AndAlso _
               cboChuketMM_New.SelectedIndex = cboHonketMM_New.SelectedIndex Then
                ' Months are compared by list position rather than text, and only when both are
                ' selected.
                PO_FocusCtl = cboChuketMM_New
                PO_ErrMsg = "中間決算と本決算の月が同じです。別の月を指定してください"
                Return FK01.CONDITION_ERR
            End If

            ' 回収方法チェック
            If txtKaisyuCd1_New.Text = "" Then
                ' These repeat the supplier monthly collection checks but run for every closing
                ' type on this path.
                PO_FocusCtl = txtKaisyuCd1_New
                PO_ErrMsg = "月締めの回収方法を指定してください"
                Return FK01.CONDITION_ERR
            End If
            If cboSimeYmd2_New.SelectedIndex <> 0 And txtKaisyuCd2_New.Text = "" Then
                PO_FocusCtl = txtKaisyuCd2_New
                PO_ErrMsg = "締日２の回収方法を指定してください"
                Return FK01.CONDITION_ERR
            End If
            If cboSimeYmd3_New.SelectedIndex <> 0 And txtKaisyuCd3_New.Text = "" Then
                PO_FocusCtl = txtKaisyuCd3_New
                PO_ErrMsg = "締日３の回収方法を指定してください"
                Return FK01.CONDITION_ERR
            End If

            ' 中間決算があるのに中間決算回収方法名無しの場合エラー
            If cboChuketMM_New.SelectedIndex <> 0 And txtChuketKaisyuCd_New.Text = "" Then
                ' Each selected settlement month needs its own collection method.
                PO_FocusCtl = txtChuketKaisyuCd_New
                PO_ErrMsg = "中間決算の回収方法を指定してください"
                Return FK01.CONDITION_ERR
            End If

            ' 本決算があるのに本決算回収方法名無しの場合エラー
            If cboHonketMM_New.SelectedIndex <> 0 And txtHonketKaisyuCd_New.Text = "" Then
                PO_FocusCtl = txtHonketKaisyuCd_New
                PO_ErrMsg = "本決算の回収方法を指定してください"
                Return FK01.CONDITION_ERR
            End If

            ' 今回締日②③取得
            With g_Toksk
                ' g_Toksk and g_TokskSimeYmdChkArgs are overwritten before the first-date checks
                ' below, so they hold the new inputs even when those checks fail.
                .SIME_YMD1 = CInt(cboSimeYmd1_New.SelectedItem.Tag)
                .KAISYU_CD1 = txtKaisyuCd1_New.Text
                .KAISYU_NM1 = txtKaisyuCd1_New.m_Nm1
                .SIME_YMD2 = CInt(cboSimeYmd2_New.SelectedItem.Tag)
                .KAISYU_CD2 = txtKaisyuCd2_New.Text
                .KAISYU_NM2 = txtKaisyuCd2_New.m_Nm1
                .SIME_YMD3 = CInt(cboSimeYmd3_New.SelectedItem.Tag)
                .KAISYU_CD3 = txtKaisyuCd3_New.Text
                .KAISYU_NM3 = txtKaisyuCd3_New.m_Nm1
                ' Month and day texts are joined into one month-day string: texts "09" and "30"
                ' give "0930", the form Calc_PreSimeYmd compares against the last four characters
                ' of a yyyyMMdd date.
                .CHUKET_MD = (cboChuketMM_New.Text & cboChuketDD_New.Text).Trim()
                .CHUKET_KAISYU_CD = txtChuketKaisyuCd_New.Text
                .CHUKET_KAISYU_NM = txtChuketKaisyuCd_New.m_Nm1
                .HONKET_MD = (cboHonketMM_New.Text & cboHonketDD_New.Text).Trim()
                .HONKET_KAISYU_CD = txtHonketKaisyuCd_New.Text
                .HONKET_KAISYU_NM = txtHonketKaisyuCd_New.m_Nm1
            End With

            With g_TokskSimeYmdChkArgs
                ' Closing days are zero-padded to two characters as in the supplier branch, so
                ' they compare correctly as text.
                .SIME_YMD(FK01.IDX_SIME_1) = g_Toksk.SIME_YMD1.ToString().PadLeft(2, "0"c)
                .KAISYU_CD(FK01.IDX_SIME_1) = Trim$(g_Toksk.KAISYU_CD1)
                .KAISYU_NM(FK01.IDX_SIME_1) = Trim$(g_Toksk.KAISYU_NM1)
                .SIME_YMD(FK01.IDX_SIME_2) = g_Toksk.SIME_YMD2.ToString().PadLeft(2, "0"c)
                .KAISYU_CD(FK01.IDX_SIME_2) = Trim$(g_Toksk.KAISYU_CD2)
                .KAISYU_NM(FK01.IDX_SIME_2) = Trim$(g_Toksk.KAISYU_NM2)
                .SIME_YMD(FK01.IDX_SIME_3) = g_Toksk.SIME_YMD3.ToString().PadLeft(2, "0"c)
                .KAISYU_CD(FK01.IDX_SIME_3) = Trim$(g_Toksk.KAISYU_CD3)
                .KAISYU_NM(FK01.IDX_SIME_3) = Trim$(g_Toksk.KAISYU_NM3)
                ' IDX_KET_1 holds the interim settlement and IDX_KET_2 the final one, alongside
                ' the three closing-day slots.
                .KET_MD(IDX_KET_1) = Trim(g_Toksk.CHUKET_MD)
                .KET_KAISYU_CD(IDX_KET_1) = Trim(g_Toksk.CHUKET_KAISYU_CD)
                .KET_KAISYU_NM(IDX_KET_1) = Trim(g_Toksk.CHUKET_KAISYU_NM)
                .KET_MD(IDX_KET_2) = Trim(g_Toksk.HONKET_MD)
                .KET_KAISYU_CD(IDX_KET_2) = Trim(g_Toksk.HONKET_KAISYU_CD)
                .KET_KAISYU_NM(IDX_KET_2) = Trim(g_Toksk.HONKET_KAISYU_NM)
            End With

            '----------------------------------------------------------------------
            ' 変更後初回締日入力チェック
            '----------------------------------------------------------------------
            If txtNewSimeYmd_1st.Value Is Nothing Then
                ' Unlike the supplier branch, this check runs for weekly as well as monthly
                ' closing.
                PO_FocusCtl = txtNewSimeYmd_1st
                PO_ErrMsg = "変更後初回締日を入力して下さい。"
                Return intRtn
            End If

            '---------------------------------------
            ' 入力された 変更後初回締日 を設定する
            '---------------------------------------
            g_Target.NewSimeYmd_1st = txtNewSimeYmd_1st.Text

            '-------------------------------------------------------------------
            ' 変更前末日取得処理呼出
            '-------------------------------------------------------------------
            intChkRtn = Calc_PreSimeYmd(txtNewSimeYmd_1st.Text, _
                                         g_Toksk.SIME_TYPE, _
                                         g_TokskOld.SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_1), _
                                         g_TokskOld.SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_2), _
                                         g_TokskOld.SimeYmdChkArgs.SIME_YMD(FK01.IDX_SIME_3), _
                                         g_TokskOld.CHUKET_MD, _
                                         g_TokskOld.HONKET_MD, _
                                         True, _
                                         g_Target.OldSimeYmd_Limit, _
                                         PO_ErrMsg)

            ' The call above passes the old closing days and old settlement month-days from
            ' g_TokskOld with inclusion on, so an old settlement date between the last old closing
            ' day and the new first date becomes the limit instead.
            If intChkRtn <> FK01.FUNCTION_NORMAL_END Then
                '----------------------------------------------------------------------
                ' 取得エラー
                '----------------------------------------------------------------------
                PO_FocusCtl = txtNewSimeYmd_1st
                Return intRtn
            Else
                ' Same next-day derivation as in the supplier branch; the labels stay updated even
                ' if a later check fails.
                lblOldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' 対象データを取得して、対象データの最終締日の翌日をセットする
                Dim dtmToday As Date = CDate(lblOldSimeYmd_Limit.Text)
                dtmToday = DateAdd(DateInterval.DayOfYear, 1, dtmToday)
                g_Target.NextDay_Of_OldSimeYmd_Limit = Format(dtmToday, "yyyyMMdd")
                lblNextDay_Of_OldSimeYmd_Limit.Text = Com06.ToYMDFormat(g_Target.NextDay_Of_OldSimeYmd_Limit, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            End If

            ' Ver.7.7.0 2013/12/11 承認依頼 対応
            '-------------------------------------------------------------------
            ' 変更後初回締日が締日マスタと合致しているかチェック
            ' 今回締日に入力された締日を引数にセットする
            '-------------------------------------------------------------------
            Select Case FK01.FK01_CheckSimeYmd(txtNewSimeYmd_1st.Text, _
                                          g_TokskSimeYmdChkArgs, _
                                          "", _
                                          "", _
                                          PO_ErrMsg)

                ' As in the supplier branch, the checker's own message is kept for FUNCTION_ERR
                ' and replaced for CONDITION_ERR.
                Case FK01.FUNCTION_ERR
                    '----------------------------------------------------------------------
                    ' 日付チェックエラー
                    '----------------------------------------------------------------------
                    PO_FocusCtl = txtNewSimeYmd_1st
                    Return intRtn
                Case FK01.CONDITION_ERR
                    '----------------------------------------------------------------------
                    ' 日付チェックエラー
                    '----------------------------------------------------------------------
                    PO_FocusCtl = txtNewSimeYmd_1st
                    PO_ErrMsg = "変更後初回締日が、変更後の締日条件に合致していません。"
                    Return intRtn
                Case FK01.FUNCTION_NORMAL_END

            End Select

            ' When g_TokskOld.SEIQ_KAKUTEI_YMD is set, the new first date must come after it; both
            ' go through Com06.Com06_DDto99 before the text comparison, so an equal date is
            ' refused too.
            If g_TokskOld.SEIQ_KAKUTEI_YMD.Trim <> "" AndAlso _
               Com06.Com06_DDto99(txtNewSimeYmd_1st.Text) <= Com06.Com06_DDto99(g_TokskOld.SEIQ_KAKUTEI_YMD) Then
                '----------------------------------------------------------------------
                ' エラー返却
                '----------------------------------------------------------------------
                PO_FocusCtl = txtNewSimeYmd_1st
                PO_ErrMsg = "変更後初回締日には最終請求確定日以前の日付を指定することはできません。"
                Return FK01.CONDITION_ERR
            End If
            ' End Ver.7.7.0 2013/12/11 承認依頼 対応
atode:

            ' The supplier path jumps here as well; this is the only place the result becomes
            ' FUNCTION_NORMAL_END.
            intRtn = FK01.FUNCTION_NORMAL_END
        Catch ex As Exception

            ' The trace is built from a frame of this method, so frame 0 names it; the message
            ' carries the exception text, then the type and method name, while the focus control
            ' stays Nothing.
            Dim st As New StackTrace(New StackFrame(True))
            Dim objCurrentMethod As System.Reflection.MethodBase = st.GetFrame(0).GetMethod()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objCurrentMethod.ReflectedType.ToString() & vbCrLf & objCurrentMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 変更前締末日取得処理
    ''' </summary>
    Public Function Calc_PreSimeYmd(ByVal PI_KonSimeYmd As String, _
                                    ByRef PI_SimeType As FKDef.genmSimeType, _
                                    ByRef PI_SimeYmd1 As String, _
                                    ByRef PI_SimeYmd2 As String, _
                                    ByRef PI_SimeYmd3 As String, _
                                    ByRef PI_ChuketMD As String, _
                                    ByRef PI_HonketMD As String, _
                                    ByVal PI_IsIncludeChuHonKet As Boolean, _
                                    ByRef PO_PreSimeYmd As String, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Only an exception produces FUNCTION_ERR; no branch below reports a logical failure.
        Dim intRtn As Integer = FK01.FUNCTION_ERR
        Try

            ' Starting as eight spaces means an exception before any candidate is assigned leaves
            ' that blank value in the caller's variable.
            PO_PreSimeYmd = Space(8)

            ' The new first date goes through Com06.Com06_DDto99 and slash formatting; its first
            ' seven characters serve as year and month and its last two as the day, which the
            ' monthly branch compares as text with the two-digit closing days.
            Dim strKonSimeYmd As String = Com06.Com06_DDto99(PI_KonSimeYmd)
            Dim strKonSimeYmdSlash As String = Com06.ToYMDFormat(strKonSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
            Dim strKonSimeYM As String = Strings.Left(strKonSimeYmdSlash, 7)
            Dim strKonSimeDD As String = Strings.Right(strKonSimeYmdSlash, 2)
            Dim strChuketYmd As String
            Dim strHonketYmd As String

            '----------------------------------------------------------------------
            ' 週締の場合
            '----------------------------------------------------------------------
            If PI_SimeType = FKDef.genmSimeType.Syu Then
                ' For weekly closing a Date is built from the new first date, and Weekday's 1 to
                ' 7, counted from Sunday, is mapped to a one-character weekday name.
                Dim dtmKonSimeYmd As Date = Com06.Com06_ToDate(Com06.ToYMDFormat(Com06.Com06_99toDD(PI_KonSimeYmd), Com06.FORMAT_DATE_TYPE.SLASH_YMD), Com06.DATESTR_TYPE.SLASH_YMD)
                Dim strYoubi As String
                Select Case Weekday(dtmKonSimeYmd, FirstDayOfWeek.Sunday)
                    Case 1
                        strYoubi = "日"
                    Case 2
                        strYoubi = "月"
                    Case 3
                        strYoubi = "火"
                    Case 4
                        strYoubi = "水"
                    Case 5
                        strYoubi = "木"
                    Case 6
                        strYoubi = "金"
                    Case Else
                        strYoubi = "土"
                End Select
                ' GetDateGapBack_Youbi_and_YoubiNo gets that name and the first closing-day value;
                ' the day count it returns is subtracted from the new first date. Only the first
                ' closing day is used for weekly closing.
                Dim intDateGap As Integer = GetDateGapBack_Youbi_and_YoubiNo(strYoubi, PI_SimeYmd1)
                PO_PreSimeYmd = dtmKonSimeYmd.AddDays(intDateGap * -1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                '----------------------------------------------------------------------
                ' 締日①
                '----------------------------------------------------------------------
                If PI_SimeYmd1 < strKonSimeDD Then
                    ' A closing day below the new date's day lies in the same month: the first six
                    ' characters of PI_KonSimeYmd get the day appended, so day "10" with a first
                    ' date on the 15th gives the 10th of that month.
                    PO_PreSimeYmd = Strings.Left(PI_KonSimeYmd, 6) & PI_SimeYmd1
                    PO_PreSimeYmd = Com06.Com06_99toDD(PO_PreSimeYmd)
                Else
                    ' A day equal to or above the new day belongs to the previous month, because
                    ' the result must fall strictly before the new date; day "20" with a first
                    ' date on the 15th gives the 20th of the month before. Starting from the 1st
                    ' keeps DateAdd from clamping the day.
                    PO_PreSimeYmd = strKonSimeYM & "/01"
                    ' DateAdd converts the "yyyy/MM/01" text to a Date, steps back one month and
                    ' the result is written as invariant yyyyMMdd.
                    PO_PreSimeYmd = DateAdd("m", -1, PO_PreSimeYmd).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    PO_PreSimeYmd = Strings.Left(PO_PreSimeYmd, 6) & PI_SimeYmd1
                    PO_PreSimeYmd = Com06.Com06_99toDD(PO_PreSimeYmd)
                End If

                '----------------------------------------------------------------------
                ' 締日②
                '----------------------------------------------------------------------
                If CInt(PI_SimeYmd2) <> 0 Then
                    ' A second or third day whose value converts to 0 is skipped; otherwise its
                    ' candidate is built the same way and kept only if later, so with days 10 and
                    ' 20 and a first date on the 15th, the 10th of the same month beats the 20th
                    ' of the previous month.
                    Dim strPreSimeYmd2 As String = Space(8)
                    If PI_SimeYmd2 < strKonSimeDD Then
                        strPreSimeYmd2 = Strings.Left(PI_KonSimeYmd, 6) & PI_SimeYmd2
                        strPreSimeYmd2 = Com06.Com06_99toDD(strPreSimeYmd2)
                    Else
                        strPreSimeYmd2 = strKonSimeYM & "/01"
                        strPreSimeYmd2 = DateAdd("m", -1, strPreSimeYmd2).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        strPreSimeYmd2 = Strings.Left(strPreSimeYmd2, 6) & PI_SimeYmd2
                        strPreSimeYmd2 = Com06.Com06_99toDD(strPreSimeYmd2)
                    End If
                    ' Equal-length yyyyMMdd strings sort like the dates they hold, so the text
                    ' comparison keeps the latest candidate.
                    If PO_PreSimeYmd < strPreSimeYmd2 Then
                        PO_PreSimeYmd = strPreSimeYmd2
                    End If
                End If

                '----------------------------------------------------------------------
                ' 締日③
                '----------------------------------------------------------------------
                If CInt(PI_SimeYmd3) <> 0 Then
                    ' Same derivation for the third closing day, again competing with the best
                    ' result so far.
                    Dim strPreSimeYmd3 As String = Space(8)
                    If PI_SimeYmd3 < strKonSimeDD Then
                        strPreSimeYmd3 = Strings.Left(PI_KonSimeYmd, 6) & PI_SimeYmd3
                        strPreSimeYmd3 = Com06.Com06_99toDD(strPreSimeYmd3)
                    Else
                        strPreSimeYmd3 = strKonSimeYM & "/01"
                        strPreSimeYmd3 = DateAdd("m", -1, strPreSimeYmd3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        strPreSimeYmd3 = Strings.Left(strPreSimeYmd3, 6) & PI_SimeYmd3
                        strPreSimeYmd3 = Com06.Com06_99toDD(strPreSimeYmd3)
                    End If
                    If PO_PreSimeYmd < strPreSimeYmd3 Then
                        PO_PreSimeYmd = strPreSimeYmd3
                    End If
                End If
            End If

            '----------------------------------------------------------------------
            ' 中間決算・本決算を含める場合
            '----------------------------------------------------------------------
            If PI_IsIncludeChuHonKet Then
                ' 中間決算日
                If PI_ChuketMD.Trim() <> "" Then
                    ' A settlement month-day below the new date's month-day falls in the same
                    ' year, otherwise in the year before: "0930" gives the 30th of September of
                    ' the same year for a December first date, but of the previous year for a June
                    ' one. An equal month-day also goes to the previous year.
                    If PI_ChuketMD < Strings.Right(strKonSimeYmd, 4) Then
                        strChuketYmd = Strings.Left(strKonSimeYmd, 4) & PI_ChuketMD
                    Else
                        ' The previous year comes from converting the first four characters to a
                        ' number and subtracting one.
                        strChuketYmd = CStr(CInt(Strings.Left(strKonSimeYmd, 4)) - 1) & PI_ChuketMD
                    End If
                    strChuketYmd = Com06.Com06_99toDD(strChuketYmd)
                Else
                    ' A blank settlement stays as eight spaces, which the replacement checks below
                    ' skip.
                    strChuketYmd = Space(8)
                End If

                ' 本決算日
                If PI_HonketMD.Trim() <> "" Then
                    If PI_HonketMD < Strings.Right(strKonSimeYmd, 4) Then
                        strHonketYmd = Strings.Left(strKonSimeYmd, 4) & PI_HonketMD
                    Else
                        strHonketYmd = CStr(CInt(Strings.Left(strKonSimeYmd, 4)) - 1) & PI_HonketMD
                    End If
                    strHonketYmd = Com06.Com06_99toDD(strHonketYmd)
                Else
                    strHonketYmd = Space(8)
                End If

                ' A settlement date replaces the result only when it lies strictly between that
                ' result and PI_KonSimeYmd. When both qualify the later of the two is taken.
                If strHonketYmd.Trim() <> "" AndAlso PO_PreSimeYmd < strHonketYmd AndAlso strHonketYmd < PI_KonSimeYmd Then
                    PO_PreSimeYmd = strHonketYmd
                End If
                If strChuketYmd.Trim() <> "" AndAlso PO_PreSimeYmd < strChuketYmd AndAlso strChuketYmd < PI_KonSimeYmd Then
                    PO_PreSimeYmd = strChuketYmd
                End If
            End If

            ' Reached whenever no exception occurred, whichever branch computed the result.
            intRtn = FK01.FUNCTION_NORMAL_END
        Catch ex As Exception

            ' Frame 0 of this trace is the current method, so the message ends with its type and
            ' name; PO_PreSimeYmd keeps whatever value it held when the exception was raised.
            Dim st As New StackTrace()
            Dim objCurrentMethod As System.Reflection.MethodBase = st.GetFrame(0).GetMethod()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objCurrentMethod.ReflectedType.ToString() & vbCrLf & objCurrentMethod.Name
        End Try

        Return intRtn
    End Function
End Class
