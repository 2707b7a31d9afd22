' Loads an existing quote slip so it can be edited or deleted, and keeps the screen, the customer
' settings and the detail grid consistent with it. ErrCheck_Edit_1 fetches the slip and clones it
' into a working copy. It then looks up the customer, fills the pricing arguments, resets the base
' dates and pulls tax and discount data out of the detail list. Last, it narrows the permissions
' in m_GamenKyoka according to the input date limits, the numbering range and the customer's usage
' flag. Helpers such as SetSokudenCheck then read those permissions. Base dates taken from the
' slip date decide when tax rates, exchange rate and cost prices in the grid are refreshed, and
' m_PreVal holds the last applied date so a refresh runs only when the date changes.
Option Explicit On
Option Strict Off

Imports FarPoint.Win.Spread
Imports MiteRio

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "ﾒｲﾝ処理"

    '*****************************************************************
    '** 機能：入力前のｷｰﾁｪｯｸ
    '**　　　需要がある項目を制御
    '**　引数：PO_FocusCtl ･･･ OUT:ｴﾗｰ発生時点(位置)のｺﾝﾄﾛｰﾙ名 
    '**　引数：PO_ErrMsg　･･･ OUT:ｴﾗｰﾒｯｾｰｼﾞ 
    '**　戻値：0        ･･･　正常
    '**　　　：上記以外 　･･･　異常
    '*****************************************************************
    Private Function ErrCheck_Edit_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_IsQuickEdit As Boolean = False) As Integer
        ' The result starts at -255 and becomes 0 only at the very end. Every GoTo FuncEnd and the
        ' exception path leave -255, so any nonzero result means the slip cannot be shown, and
        ' PO_ErrMsg and PO_FocusCtl describe why.
        ErrCheck_Edit_1 = -255
        Try

            Dim wkRet As Integer

            'ｴﾗｰ項目の初期化
            PO_FocusCtl = Nothing
            ' Both outputs are cleared first so that values from an earlier call never reach the
            ' caller.
            PO_ErrMsg = ""

            '運用情報取得
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '見積Noﾁｪｯｸ
            If (Not PI_IsQuickEdit) Then
                ' In quick edit the number box is not required, because the fetch below uses
                ' m_Target.MDATA_NO in both modes; the box is filled from the loaded slip
                ' afterwards.
                If (Me.txtMitNo.Text = "") Then
                    PO_FocusCtl = Me.txtMitNo
                    PO_ErrMsg = "見積Noを入力して下さい。"
                    GoTo FuncEnd
                End If
            End If

            '=====================================================（データ取得）
            wkRet = m_clsMit.GetOneDenpyo(m_Target.MDATA_NO, m_MitOld, PO_ErrMsg, False)
            ' Only return code 15 gets its own not-found text, worded differently for quick edit.
            ' Any other nonzero code keeps whatever PO_ErrMsg holds after the fetch. Every failure
            ' puts focus on the quote number box.
            If (wkRet <> 0) Then
                PO_FocusCtl = Me.txtMitNo
                If (wkRet = 15) Then
                    If (PI_IsQuickEdit) Then
                        PO_ErrMsg = "指定された見積伝票は既に削除されています。" & vbCrLf & _
                            "（見積データヘッダ　データNo[" & m_Target.MDATA_NO & "]）"
                    Else
                        PO_ErrMsg = "入力された見積Noは存在しません。"
                    End If
                End If
                GoTo FuncEnd
            End If
            If (PI_IsQuickEdit) Then
                'SetData_ScreenをSkipする場合は、ここでセットしておく
                Me.txtMitNo.Text = m_MitOld.MIT_NO
                ' Modified is reset so the box counts as unedited after being filled from the
                ' slip.
                Me.txtMitNo.Modified = False
            End If

            '新しい見積データヘッダー情報
            m_MitNew = m_MitOld.Clone()

            '画面項目の位置入れ変えでいる伝票ヘッダ情報（課税区分など）を再設定
            With m_Target
                ' m_MitOld keeps the slip as loaded while m_MitNew becomes the working copy.
                ' m_Target takes the tax flag, state and memo from that copy, and later steps read
                ' them there: the tax mismatch warning, ZeiType and SetSokudenCheck.
                .TAX_PROC_FL = m_MitNew.TAX_PROC_FL
                .MIT_STATE = m_MitNew.MIT_STATE
                .MEMO = m_MitNew.MEMO
            End With

            '得意先情報をセット
            With m_MitNew
                ' The relay label is visible only when JYU_RELAY_FL equals Ari. The customer code
                ' box is reset to unedited in the same way as the quote number.
                Me.lblJyuRelayFl.Visible = (.JYU_RELAY_FL = genmJyuRelayFl.Ari)
                Me.txtTokskCd.Text = .TOKSK_CD
                Me.txtTokskCd.Modified = False
                Me.txtTokskNm1.Text = .TOKSK_NM1
                Me.txtTokskNm2.Text = .TOKSK_NM2
                Me.SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)
            End With
            '=====================================================（マスタ抽出）
            wkRet = GetTokskStruct(m_MitNew.TOKSK_CD, "", MstDef.defFindSiyoKbn.All)
            ' The customer lookup must succeed before m_Toksk is read below. Return code 15 gets a
            ' message naming the missing customer code; focus still goes to the quote number box.
            If (wkRet <> 0) Then
                PO_FocusCtl = Me.txtMitNo
                If (wkRet = 15) Then
                    PO_ErrMsg = "システムエラーです。" & vbCrLf & vbCrLf & _
                        "指定伝票の得意先コード（" & m_MitNew.TOKSK_CD & "）が得意先マスタから削除されているため、" & vbCrLf & _
                        "処理を続行できません"
                End If
                GoTo FuncEnd
            End If

            ' A mismatch only informs the user. The dialog is shown and loading continues, and the
            ' slip's own flag in m_Target still drives ZeiType below.
            If (m_Toksk.TAX_PROC_FL <> m_Target.TAX_PROC_FL) Then
                '伝票の課税処理区分変更済みの場合
                Dim wkMaeTP As String
                ' The first Select gives the customer's current flag its label and the second
                ' gives the slip's; any value not listed gets the 不課税 label.
                Select Case m_Toksk.TAX_PROC_FL
                    Case genmTaxProcFl.SeiqSoto
                        wkMaeTP = "請求時外税"
                    Case genmTaxProcFl.DenSoto
                        wkMaeTP = "伝票毎外税"
                    Case genmTaxProcFl.DenUti
                        wkMaeTP = "伝票毎内税"
                    Case genmTaxProcFl.DenMeisaiSoto
                        wkMaeTP = "明細毎外税"
                    Case Else
                        wkMaeTP = "不課税"  '発生し得ないはず
                End Select
                Dim wkAtoTP As String
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.SeiqSoto
                        wkAtoTP = "請求時外税"
                    Case genmTaxProcFl.DenSoto
                        wkAtoTP = "伝票毎外税"
                    Case genmTaxProcFl.DenUti
                        wkAtoTP = "伝票毎内税"
                    Case genmTaxProcFl.DenMeisaiSoto
                        wkAtoTP = "明細毎外税"
                    Case Else
                        wkAtoTP = "不課税"  '発生し得ないはず
                End Select
                MessageBox.Show("【注意】" & vbCrLf & _
                                "この伝票の税処理区分は " & wkAtoTP & " ですが、" & vbCrLf & _
                                "得意先の税処理区分は " & wkMaeTP & " に変更されています。", _
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            '品目金額等計算のための単価区分等(なるべく早めにセットすること)
            With m_FK08UriTnkArg
                ' The customer's price type, rate and rounding flags are copied into the argument
                ' block used for line amounts, before any line recalculation can happen.
                .TOKSK_CD = m_Toksk.CD
                .TKA_SYURUI = m_Toksk.TKA_SYURUI
                .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                ' Only DenUti selects Komi; every other flag, including SeiqSoto and
                ' DenMeisaiSoto, selects Nuki. Example: a DenUti slip whose customer is now
                ' DenSoto still gets Komi, because the slip's flag is tested.
                If (m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti) Then
                    .ZeiType = FK08ZeiType.Komi
                Else
                    .ZeiType = FK08ZeiType.Nuki
                End If
                .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                .TOKHIN_TANKA_KBN = gunyTOKHIN_TANKA_KBN
            End With

            '既定日付再設定（計算で使用する日付のｾｯﾄ）
            ResetKjnDate(m_MitNew.DEN_YMD, False, False, False)

            '----------------------------------------------
            '=====================================================
            wkRet = PullOutTaxInfoFromBdList(PO_ErrMsg)
            ' The ResetKjnDate call just above passes False for all three line resets, so no grid
            ' line changes there. It still records the dates in m_PreVal, and for a non-JPY
            ' currency it still updates txtRate. After that, the tax and discount extractions each
            ' end the check with -255 if they fail.
            If (wkRet <> 0) Then
                PO_FocusCtl = txtMitNo
                GoTo FuncEnd
            End If
            wkRet = PullOutNebikiInfoFromBdList(PO_ErrMsg)
            If (wkRet <> 0) Then
                PO_FocusCtl = txtMitNo
                GoTo FuncEnd
            End If

            '=====================================================（ｵﾍﾟﾚｰｼｮﾝﾛｸﾞ)
            FK01.FK01_WriteOpeLog("表示", "見積No: " & Me.txtMitNo.Text & ", 得意先コード: " & Me.txtTokskCd.Text & ", 伝票日付: " & m_MitNew.DEN_YMD)

            ' wkErr carries the numbering-range result in both branches of the mode Select.
            Dim wkErr As Boolean

            '修正・削除モードの制御
            Select Case m_Mode
                ' In the edit modes the checks run only when m_Kengen.Edit is set. A failed check
                ' does not return an error: it turns off all five permissions and shows a dialog,
                ' and the function still returns 0. The slip is therefore displayed with editing
                ' and saving off. The checks are independent, so several dialogs can appear in a
                ' row.
                Case MyMode.Edit_1, MyMode.Edit_2

                    If (m_Kengen.Edit) Then
                        ' A blank limit skips its check. The limit and DEN_YMD are compared
                        ' directly, so both must share one sortable date form.
                        If (Trim(gunyINP_MIN_YMD_JYUHTU) <> "") Then
                            'NG
                            If (gunyINP_MIN_YMD_JYUHTU > m_MitNew.DEN_YMD) Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With
                                ' In quick edit the form is shown first, before the dialog opens.
                                If (PI_IsQuickEdit) Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、修正できません。", _
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        If (Trim(gunyINP_MAX_YMD_JYUHTU) <> "") Then
                            'NG
                            If (m_MitNew.DEN_YMD > gunyINP_MAX_YMD_JYUHTU) Then
                                With m_GamenKyoka
                                    .EditValue = False
                                    .RowAdd = False
                                    .RowDel = False
                                    .RowMov = False
                                    .DbKousin = False
                                End With
                                If (PI_IsQuickEdit) Then
                                    Me.Show()
                                End If
                                MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、修正できません。", _
                                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End If
                        End If
                        '採番管理マスタチェック
                        wkErr = False
                        ' Example: with MIN_NO 1000 and MAX_NO 1999, an MDATA_NO of 2500 fails.
                        ' With MAX_NO 0 only the lower bound applies, so 2500 passes and 900
                        ' fails.
                        If (m_Saiban.MAX_NO <> 0) Then
                            If (m_Saiban.MIN_NO > m_MitNew.MDATA_NO) OrElse (m_MitNew.MDATA_NO > m_Saiban.MAX_NO) Then
                                wkErr = True
                            End If
                        Else
                            '最大値0の場合は「初期値～」だけチェック
                            If (m_Saiban.MIN_NO > m_MitNew.MDATA_NO) Then
                                wkErr = True
                            End If
                        End If
                        If (wkErr) Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If (PI_IsQuickEdit) Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、修正できません。" & vbCrLf & _
                                            vbCrLf & _
                                            "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                            "　拠点間で採番範囲が重複しないように設定されています。）", _
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        ' A customer whose SIYO_KBN is anything other than SiyoOn locks the slip,
                        ' even when every date and number check passed.
                        If (m_Toksk.SIYO_KBN <> genmSiyoKbn.SiyoOn) Then
                            With m_GamenKyoka
                                .EditValue = False
                                .RowAdd = False
                                .RowDel = False
                                .RowMov = False
                                .DbKousin = False
                            End With
                            If (PI_IsQuickEdit) Then
                                Me.Show()
                            End If
                            MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、修正できません。", _
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If

                ' Every other mode runs these checks whether or not m_Kengen.Edit is set. Date and
                ' numbering failures clear only DbKousin and leave the editing flags as they were,
                ' while a customer usage failure clears all five.
                Case Else

                    '修正・削除実効時点も同じロジック
                    If (Trim(gunyINP_MIN_YMD_JYUHTU) <> "") Then
                        'NG
                        If (gunyINP_MIN_YMD_JYUHTU > m_MitNew.DEN_YMD) Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、削除できません。", _
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    If (Trim(gunyINP_MAX_YMD_JYUHTU) <> "") Then
                        'NG
                        If (m_MitNew.DEN_YMD > gunyINP_MAX_YMD_JYUHTU) Then
                            m_GamenKyoka.DbKousin = False
                            MessageBox.Show("指定されたデータは、受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、削除できません。", _
                                            C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    '採番管理マスタチェック
                    wkErr = False
                    If (m_Saiban.MAX_NO <> 0) Then
                        If (m_Saiban.MIN_NO > m_MitNew.MDATA_NO) OrElse (m_MitNew.MDATA_NO > m_Saiban.MAX_NO) Then
                            wkErr = True
                        End If
                    Else
                        '最大値0の場合は「初期値～」だけチェック
                        If (m_Saiban.MIN_NO > m_MitNew.MDATA_NO) Then
                            wkErr = True
                        End If
                    End If
                    If (wkErr) Then
                        m_GamenKyoka.DbKousin = False
                        MessageBox.Show("指定されたデータは、採番管理マスタの番号範囲外のため、削除できません。" & vbCrLf & _
                                        vbCrLf & _
                                        "（複数の拠点(事業所)で運用しているユーザーの場合、システム導入時に" & vbCrLf & _
                                        "　拠点間で採番範囲が重複しないように設定されています。）", _
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    If (m_Toksk.SIYO_KBN <> genmSiyoKbn.SiyoOn) Then
                        With m_GamenKyoka
                            .EditValue = False
                            .RowAdd = False
                            .RowDel = False
                            .RowMov = False
                            .DbKousin = False
                        End With
                        If (PI_IsQuickEdit) Then
                            Me.Show()
                        End If
                        MessageBox.Show("指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、削除できません。", _
                                        C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

            End Select
            '=====================================================
            ErrCheck_Edit_1 = 0
            Exit Function
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its class and
            ' name. The result stays -255 and PO_FocusCtl keeps whatever was set before the
            ' exception.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        End Try
FuncEnd:
    End Function

#End Region

#Region "共通部品"

    '*****************************************************************
    '** 機能：即伝チェックの状態をセット
    '**
    '**　引数：PI_Mode　･･･　画面状態
    '**
    '*****************************************************************
    Private Sub SetSokudenCheck(ByVal PI_Mode As MyMode)

        Dim strEM As String = ""

        Try

            With Me.chkSokuden_Mit
                ' The checkbox is hidden, disabled and unchecked first, so every path that does
                ' not match below leaves it that way.
                .Enabled = False
                .Visible = False
                .Checked = False
            End With

            Select Case PI_Mode
                ' The checkbox can appear only in Add_2 and Edit_2, with EditValue on and a state
                ' other than Sittyu. When ErrCheck_Edit_1 has blocked editing, EditValue is False
                ' and the checkbox stays hidden.
                Case MyMode.Add_2, MyMode.Edit_2
                    If (m_GamenKyoka.EditValue = True) Then
                        If (m_Target.MIT_STATE <> genmMitState.Sittyu) Then
                            With Me.chkSokuden_Mit
                                ' A customer flagged Soto gets the overseas quote caption if
                                ' m_nKyokaKbn_GaiLstMit is usable. Any other customer needs
                                ' MIT_PRN_FL other than Nasi and m_nKyokaKbn_MitLst usable.
                                ' Without the permission the checkbox stays hidden.
                                If (m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto) Then
                                    If (FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstMit)) Then
                                        .Text = "海外文書（見積）"
                                        .Enabled = True
                                        .Visible = True
                                        .Checked = False
                                    End If
                                Else
                                    If (m_Toksk.MIT_PRN_FL <> genmMitPrnFl.Nasi) Then
                                        If (FK01_Kengen_CanUse(m_nKyokaKbn_MitLst)) Then
                                            .Text = "見積書"
                                            .Enabled = True
                                            .Visible = True
                                            .Checked = False
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
            End Select

        Catch ex As Exception
            strEM = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            ' The error is reported in Finally, and only when the Catch filled strEM.
            If (strEM <> "") Then
                MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*****************************************************************
    '** 機能：見積状態をセット
    '**　引数：PI_MitState　･･･　見積状態
    '*****************************************************************
    Private Sub SetRadMitState(ByVal PI_MitState As genmMitState)

        ' Any state other than lost or provisional selects the normal quote button.
        Select Case PI_MitState
            Case genmMitState.Sittyu
                radMitState_Sit.Checked = True
            Case genmMitState.KariMitumori
                radMitState_Kari.Checked = True
            Case Else
                radMitState_Mit.Checked = True
        End Select

        ' When the skip flag is set, all three buttons leave the tab order; when it is False,
        ' their TabStop settings are left as they are.
        If (Me.m_IsSkip_MitState = True) Then
            Me.radMitState_Kari.TabStop = False
            Me.radMitState_Mit.TabStop = False
            Me.radMitState_Sit.TabStop = False
        End If
    End Sub

    '*****************************************************************
    '** 機能：金額等のラベルに数字をセットする
    '**
    '**　引数：PI_Label[IN]   ･･･ 金額を表示するラベル
    '**　引数：PI_Value[IN]  ･･･　表示する値
    '*****************************************************************
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        ' A missing label is ignored.
        If (PI_Label Is Nothing) Then
            Exit Sub
        End If

        With PI_Label
            ' Only a negative number turns the text red. Zero, positive values and non-numeric
            ' input turn it black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If
            ' Text is cleared first, so a non-numeric value leaves the label empty.
            .Text = ""
            If IsNumeric(PI_Value) Then
                Select Case PI_Label.Name
                    Case Me.lblArariRitu.Name
                        ' The label is matched by control Name. CInt rounds half to even, so 12.5
                        ' shows "12%" and 13.5 shows "14%".
                        .Text = CInt(PI_Value) & "%"

                    Case Me.lblGokeiGaika.Name
                        ' GAI_KIN_KETA sets the number of decimals. With 2 the format becomes
                        ' "#,##0.00", so 1234.5 shows "1,234.50"; with 0 it shows "1,235".
                        If (m_Target.GAI_KIN_KETA = 0) Then
                            .Text = Format(CDec(PI_Value), "#,##0")
                        Else
                            .Text = Format(CDec(PI_Value), "#,##0." & New String("0"c, m_Target.GAI_KIN_KETA))
                        End If
                    Case Else   '今の所、不要項目
                        .Text = Format(CDec(PI_Value), "#,##0")
                End Select
            End If
        End With
    End Sub

    '*****************************************************************
    '** 機能：既定日付を設定
    '**　引数：PI_DenYmd　…　伝票日付（ヘッダ日付）
    '*****************************************************************
    Private Sub ResetKjnDate(ByVal PI_DenYmd As String, _
                             Optional ByVal PI_ResetZeirit_AllLine As Boolean = True, _
                             Optional ByVal PI_ResetGaiTankaAndGaiKin_AllLine As Boolean = True, _
                             Optional ByVal PI_ResetGentnk_AllLine As Boolean = True)


        ' Any exception is turned into this message and shown in Finally, so the method never
        ' throws to its caller. A Nothing date fails at the Trim call and ends up here.
        Dim strEM As String = ""
        Dim wkNeedCalc As Boolean = False

        Try

            '前後の空白を削除
            PI_DenYmd = PI_DenYmd.Trim()

            ' All four base dates get the same value: the trimmed slip date, or StartUpSysYmd when
            ' it is blank.
            With m_KjnDate
                '税率基準日
                If (PI_DenYmd <> "") Then
                    .TaxKjnYmd = PI_DenYmd
                Else
                    .TaxKjnYmd = .StartUpSysYmd
                End If
                '為替レート基準日
                If (PI_DenYmd <> "") Then
                    .RateKjnYmd = PI_DenYmd
                Else
                    .RateKjnYmd = .StartUpSysYmd
                End If
                '原価基準日
                If (PI_DenYmd <> "") Then
                    .GenkaKjnYmd = PI_DenYmd
                Else
                    .GenkaKjnYmd = .StartUpSysYmd
                End If
                '在庫基準日
                If (PI_DenYmd <> "") Then
                    .ZaikoKjnYmd = PI_DenYmd
                Else
                    .ZaikoKjnYmd = .StartUpSysYmd
                End If

                '税率基準日
                If (m_PreVal.TaxKjnYmd <> m_KjnDate.TaxKjnYmd) Then
                    ' m_PreVal is updated even when the reset flag is False. A later call with the
                    ' same date therefore finds no change and does not reapply the rate to the
                    ' lines.
                    m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd
                    '全明細行に適応
                    If (PI_ResetZeirit_AllLine) Then
                        '税率ファンクション呼出へ変更
                        If (ResetZeirit_AllLine(m_KjnDate.TaxKjnYmd) > 0) Then
                            wkNeedCalc = True
                        End If
                    End If
                End If

                '為替レート基準日
                If (m_PreVal.RateKjnYmd <> m_KjnDate.RateKjnYmd) Then
                    m_PreVal.RateKjnYmd = m_KjnDate.RateKjnYmd
                    ' For JPY nothing is fetched, but m_PreVal has already been updated above.
                    If (m_Target.TUKA_CD <> "JPY") Then
                        'データ取得
                        Dim curVal As Decimal = FK25_GetRate(m_Target.TUKA_CD, m_KjnDate.RateKjnYmd)
                        '値をセット
                        If (Me.txtRate.Value <> curVal) Then
                            Me.txtRate.Value = curVal
                            Me.txtRate.Modified = False

                            ' 見積書,発注書,注文請書　ヘッダ部為替レートが反映されない対応
                            '全明細行に適応
                            If (PI_ResetGaiTankaAndGaiKin_AllLine) Then
                                ' The exchange rate reset does not set wkNeedCalc, so on its own
                                ' it never triggers RefreshTotal.
                                ResetGaiTankaAndGaiKin_AllLine(Me.txtRate.Value, False)
                            End If
                        End If
                    End If

                End If

                '原価基準日
                If (m_PreVal.GenkaKjnYmd <> m_KjnDate.GenkaKjnYmd) Then
                    ' Cost dates follow the same pattern as tax dates: m_PreVal is recorded first,
                    ' and the lines are refreshed only when the flag allows it.
                    m_PreVal.GenkaKjnYmd = m_KjnDate.GenkaKjnYmd
                    '全明細行に適応
                    If (PI_ResetGentnk_AllLine) Then
                        '原価取得ファンクション呼出へ変更
                        If (ResetGenTnk_AllLine(m_KjnDate.GenkaKjnYmd) > 0) Then
                            wkNeedCalc = True
                        End If
                    End If
                End If

                ' Totals are refreshed only when a tax or cost reset reports at least one changed
                ' line. The stock date has no change handling here.
                If (wkNeedCalc) Then
                    '合計行の結果集計
                    Me.RefreshTotal(-1)
                End If

            End With

        Catch ex As Exception
            strEM = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If (strEM <> "") Then
                MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '*****************************************************************
    '** 機能：消費税率を再設定する
    '**　　　（全行再設定）
    '**　引数：PI_TaxKjnYmd　…　税率基準日
    '**　戻値：再設定された行数
    '*****************************************************************
    Private Function ResetZeirit_AllLine(ByVal PI_TaxKjnYmd As String) As Integer

        Dim strEM As String = ""

        Dim curRow As Integer
        Dim endRow As Integer

        Dim retc As Integer = 0
        Dim wkKomoku As String = ""
        Dim wkZeirit As Integer = 0
        Dim b_Chng_flg As Boolean

        Dim wkKomoku_flg As Boolean

        Dim wkStr_Cmt As String = ""

        Try

            'Note!!
            'm_GamenKyoka.Genka_Kyousei については、再設定しない。
            '
            'm_GamenKyoka.Kin_Kyousei [表示だけどセットしておく - しなくても良い]
            'の場合、最後の分岐処理へ
            'd.消費税率=行の消費税率 ⇒ JDLDDATA 基準 // で、NGの時は、再計算

            '最終行（ダミー）を除く
            endRow = spd1_Main.RowCount - 1
            ' endRow leaves out the trailing dummy row, and when RowAdd is on it also leaves out
            ' the record used for input. Example: RowCount 7 and DanSuu 2 give endRow 4.
            If (m_GamenKyoka.RowAdd = True) Then
                'スプレッド入力項目がある場合、挿入済みの行も除く
                endRow -= m_SpdInfo.DanSuu
            End If

            With m_SpdInfo
                ' Each record spans DanSuu rows; Fld(n).Dan is the row offset inside the record
                ' and Retu is the column. Continuing the example, the loop runs from 0 to 3 in
                ' steps of 2, visiting records at rows 0 and 2.
                For curRow = 0 To (endRow - .DanSuu + 1) Step .DanSuu

                    ' V6.2.0.5   2013/07/10
                    wkKomoku_flg = GetCellValue_Boolean(spd1_Main, curRow + .Fld(0).Dan, .Fld(0).Retu)                 'コメント行チェック
                    wkStr_Cmt = GetCellValue_String(spd1_Main, curRow + .Fld(4).Dan, .Fld(4).Retu)                     'ｺﾒﾝﾄ

                    ' The rate is looked up from the hidden item code in Fld(34) and the base
                    ' date. It is written to Fld(35), which sets b_Chng_flg when the value
                    ' changes.
                    wkKomoku = GetCellValue_String(spd1_Main, curRow + .Fld(34).Dan, .Fld(34).Retu)                    '非表示で取得
                    wkZeirit = FK14_GetZeirit(m_KazeiAll, wkKomoku, PI_TaxKjnYmd)      '税率取得

                    ' V6.2.0.5   2013/07/10  次行
                    SetCellValue_Integer(spd1_Main, curRow + .Fld(35).Dan, .Fld(35).Retu, wkZeirit, b_Chng_flg)
                    If b_Chng_flg Then
                        ' Only a changed rate triggers recalculation, with cost recalculated first
                        ' and then the amount.
                        Call SpdInput_On_Genka(curRow, False)   '再計算
                        Call SpdInput_On_Kin(curRow, False)     '再計算

                        ' Comment rows are recalculated but not counted, so the result counts only
                        ' real lines whose rate changed.
                        If wkKomoku_flg = False Then
                            retc += 1
                        End If

                    End If

                Next

            End With

            GoTo Proc_Exit

        Catch ex As Exception
            strEM = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If (strEM <> "") Then
                MessageBox.Show(strEM, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
Proc_Exit:
        ' After an exception the message is shown in Finally, and control still reaches this line,
        ' so the lines counted before the failure are returned.
        Return retc

    End Function

#End Region

End Class
