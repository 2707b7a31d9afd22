' Drives the header inputs of an entry screen: customer and staff codes can be looked up through a
' search window (Space/F4) or checked when the field is validated, and the matched record's names
' and tax-processing flag are copied into the controls and into m_Target. In mode Add_1, Return on
' the customer code or the tax combo calls SubModeAdd_2 to move the screen on. Other keys move
' focus instead. Date edits recompute derived dates and refresh the grid editor. The remaining
' routines compute receivable totals from m_Seqsk, m_Toksk and the on-screen totals, let a dialog
' change the tax-processing flag and rebuild the screen, and recompute foreign-currency prices and
' amounts for every detail row in m_JyuNew.Bd.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    '#### private変数定義[B] ####

    '#### private変数定義[E] ####

    '============================<<< イベント処理 >>>========================================================================

    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTokskCd.KeyDown

        ' Captured before any key handling; the search paths hand it to the search window through
        ' gusrFK02_TokskCdTop.
        Dim PrevValue As String = txtTokskCd.Text

        Select Case e.KeyCode
            ' F3 starts or raises the customer master program without waiting, passing the trimmed
            ' current code; without the permission, e.Handled stays False and the key passes
            ' through.
            Case Keys.F3
                '得意先登録[起動or最前面表示]
                If FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) Then
                    e.Handled = True
                    KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
                End If

            ' A customer is taken only if the search returns FK02.C_OK and GetTokskStruct then
            ' loads the chosen code into m_Toksk; a cancelled or failed lookup leaves every field
            ' as it was.
            Case Keys.Space, Keys.F4
                '検索wnd起動
                If txtTokskCd.ReadOnly = False Then
                    e.Handled = True

                    gusrFK02_TokskCdTop = PrevValue
                    If FK02_Search_Toksk(txtTokskCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = FK02.C_OK _
                        AndAlso GetTokskStruct(gusrFK02_Toksk.TOKSK_CD, "", defFindSiyoKbn.SiyoOn) = FK02.C_OK Then
                        With m_Toksk
                            txtTokskCd.Text = .CD.Trim
                            ' Clearing Modified keeps txtTokskCd_Validating from looking up the
                            ' code again when focus leaves.
                            txtTokskCd.Modified = False
                            txtTokskNm1.Text = .NM1.Trim
                            txtTokskNm2.Text = .NM2.Trim
                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                            ' These two are assigned explicitly, so m_Target is set whether or not
                            ' the combo's selection change raises
                            ' cboTaxProcFl_SelectedIndexChanged.
                            m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                            m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL

                            ' Like the Return path, this path calls SubModeAdd_2 only in Add_1.
                            If m_Mode = MyMode.Add_1 Then
                                SubModeAdd_2()
                            End If
                        End With
                    End If
                End If
            ' Return in Add_1 on an editable field validates the typed code first, opens the
            ' search if the code is still empty, and advances with SubModeAdd_2 only once a code
            ' is present.
            Case Keys.Return
                If m_Mode = MyMode.Add_1 AndAlso txtTokskCd.ReadOnly = False Then
                    e.Handled = True
                    ' Passing Nothing as the event args works because txtTokskCd_Validating never
                    ' reads e; if the text was not edited, the call does nothing.
                    Call txtTokskCd_Validating(sender, Nothing)

                    'ﾌｫｰｶｽ移動があるので再度チェック
                    If Trim(txtTokskCd.Text) = "" Then
                        '→スキップ
                        '※すぐ移動した場合などに備えている為。古い処理では発生した。
                        '  今も起こり得る為、念のため残しておく（U_04296）
                        ' →検索入力に切り替える（U_17176）
                        gusrFK02_TokskCdTop = PrevValue
                        If FK02_Search_Toksk(txtTokskCd.Text, True, FK02Siyokbn.SiyoOn, m_sKnskInitJigyouCd, 0, 0) = FK02.C_OK _
                            AndAlso GetTokskStruct(gusrFK02_Toksk.TOKSK_CD, "", defFindSiyoKbn.SiyoOn) = FK02.C_OK Then
                            With m_Toksk
                                txtTokskCd.Text = .CD.Trim
                                txtTokskCd.Modified = False
                                txtTokskNm1.Text = .NM1.Trim
                                txtTokskNm2.Text = .NM2.Trim
                                SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                                m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                                m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                            End With
                        End If
                    End If

                    ' If the search was cancelled and the code is still blank, the mode does not
                    ' advance; e.Handled is already True, so focus also stays on the field.
                    If Trim(txtTokskCd.Text) <> "" Then
                        SubModeAdd_2()
                    End If
                End If
                ' Reached with Handled False only when the screen is not in Add_1 or the field is
                ' read-only; Shift+Return moves focus backwards.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Runs only for edited text. A code that loads copies the customer's data in. A blank or
    ''' unknown code clears the code and names and resets the tax combo to SeiqSoto. Cancel is never
    ''' set, so focus can always leave.
    ''' </summary>
    Private Sub txtTokskCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTokskCd.Validating

        If txtTokskCd.Modified = True Then
            If txtTokskCd.Text <> "" Then
                If GetTokskStruct(txtTokskCd.Text, "", defFindSiyoKbn.SiyoOn) = FK02.C_OK Then
                    With m_Toksk
                        txtTokskCd.Text = .CD.Trim
                        txtTokskNm1.Text = .NM1.Trim
                        txtTokskNm2.Text = .NM2.Trim
                        SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                        m_Target.GENKAKE_FL = m_Toksk.GENKAKE_FL
                        m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL
                    End With
                Else
                    txtTokskCd.Text = ""
                    txtTokskNm1.Text = ""
                    txtTokskNm2.Text = ""
                    SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
                End If
            Else
                txtTokskCd.Text = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                SetSelectedIndex_CboTaxProcFl(genmTaxProcFl.SeiqSoto)
            End If

            ' Cleared on every branch, so the lookup repeats only after the user edits the field
            ' again.
            txtTokskCd.Modified = False
        End If

    End Sub

    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTaxProcFl.KeyDown

        ' While the drop-down is open, Return/Space belong to the combo itself, so no hot-key
        ' handling is done.
        If GetCustomControlIsDroppedDown(sender) Then
            '自操作している場合、(Enter/Space キー押下でDropDownされる)HotKeyは処理しない。
        Else
            Select Case e.KeyCode
                Case Keys.Return
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True
                        SubModeAdd_2()
                    Else
                        e.Handled = True
                        SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    End If
            End Select
        End If

    End Sub

    Private Sub cboTaxProcFl_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTaxProcFl.SelectedIndexChanged

        ' Keeps m_Target.TAX_PROC_FL equal to the Tag of whichever item is selected, including
        ' selections made by SetSelectedIndex_CboTaxProcFl.
        m_Target.TAX_PROC_FL = CInt(cboTaxProcFl.SelectedItem.Tag)

    End Sub

    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated

        ' Recomputes the derived dates from the slip and delivery dates, then pushes the results
        ' into the grid editor; Modified is cleared last so the next unchanged exit does nothing.
        If txtDenYmd.Modified Then
            ResetKjnDate(txtDenYmd.Text, txtNoukiYmd.Text, True, True, True, False)
            EditorUpdateFromCell()
            txtDenYmd.Modified = False
        End If

    End Sub

    Private Sub txtNoukiYmd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNoukiYmd.Validated

        Dim dr As Integer
        Dim bRowEndNow As Boolean = False

        If txtNoukiYmd.Modified = True Then
            ' dr is the last row index, reduced by DanSuu when row adding is allowed. For example,
            ' 10 rows with DanSuu 2 and RowAdd gives dr = 9 - 2 = 7, so bRowEndNow is True (7 >=
            ' 1). With 3 rows, dr = 0 and it stays False.
            dr = spd1_Main.RowCount - 1
            If m_GamenKyoka.RowAdd Then dr -= m_SpdInfo.DanSuu
            If dr >= m_SpdInfo.DanSuu - 1 Then bRowEndNow = True
            ResetKjnDate(txtDenYmd.Text, txtNoukiYmd.Text, True, False, True, bRowEndNow) '計上日等を再表示
            EditorUpdateFromCell()                   'このモジュール内で、値を移せる場合は[移して]OKです。
            txtNoukiYmd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Fills the receivable query from the billing record, excludes this order's own JDATA_NO, and
    ''' runs CalcTokskSaiken for the slip date. It adds the open-order and net-receivable figures,
    ''' optionally shows the breakdown dialog, and returns FK02.C_OK. It returns -255 after showing
    ''' a message on failure.
    ''' </summary>
    Private Function GetSaikenInfo(PI_ShowUtiwake As Boolean, Optional ByRef PO_usrSaiken As typFK20Saiken = Nothing) As Integer
        Dim ret As Integer = -255

        Dim sErrMsg As String = ""
        Dim tFRM_FK20_URI As FRM_FK20_URI = Nothing
        Dim rec As New typFK20Saiken

        Try
            rec.Initialize_Joken()
            rec.SeqskCd = m_Seqsk.SEQSK_CD               '請求先を導く得意先ｺｰﾄﾞ
            rec.SeqskRm = m_Seqsk.SEQSK_RM               '請求先を導く得意先名略称
            rec.SousaiSirskCd = m_Seqsk.SOUSAI_SIRSK_CD  '売掛控除する支払先ｺｰﾄﾞ
            rec.JogaiJDataNo = m_Target.JDATA_NO         '除外する受注売上ﾃﾞｰﾀNo
            rec.JogaiUriDataNo = 0                      '除外する売上仮計上ﾃﾞｰﾀNo
            rec.JogaiNykDataNo = 0
            rec.YSN_T_DAY = m_Seqsk.YSN_T_DAY                    '債権消去時 月単位の予約年月[日付]
            rec.YSN_T_GAK = m_Seqsk.YSN_T_GAK                    '債権消去時 月単位の予約金額(債権残高)
            rec.YSN_R_DAY = m_Seqsk.YSN_R_DAY                    '債権消去時 日単位＆未定の予約年月[日付]
            rec.YSN_R_GAK = m_Seqsk.YSN_R_GAK                    '債権消去時 日単位＆未定の予約金額(債権残高)
            rec.TAX_HSU_FL = m_Toksk.TAX_HSU_FL                   '端数処理区分

            ' A failed calculation jumps to STEP_EXIT; the Finally block still runs and shows the
            ' combined message.
            If CalcTokskSaiken(txtDenYmd.Text, rec, sErrMsg) <> FK02.C_OK Then
                sErrMsg = "得意先債権情報の取得に失敗しました。" & vbCrLf & vbCrLf & sErrMsg
                GoTo STEP_EXIT
            End If

            '請求先毎の『受注残』＝対象受注データの受注金額に対する『税込金額－売上計上を行った金額』＝請求合計(lblGokeiKin)＋消費税額(txtZeiSum)－消費税計上済額(MyJyuKin)
            Dim decGokeiKin As Decimal = CDec(lblGokeiKin.Text)   '請求合計
            Dim decZeiSum As Decimal = CDec(txtZeiSum.Text)       '消費税額
            ' With flag 0, total 10000, tax 1000, MyJyuKin 3000, MyJyuZan 0 and NotMyJyuZan 500
            ' give 10000 + 1000 - 3000 + 0 + 500 = 8500. Any other flag leaves out the tax: 7500.
            If m_Target.TAX_PROC_FL = 0 Then
                rec.JyuZan = decGokeiKin + decZeiSum - rec.MyJyuKin + rec.MyJyuZan + rec.NotMyJyuZan
            Else
                rec.JyuZan = decGokeiKin - rec.MyJyuKin + rec.MyJyuZan + rec.NotMyJyuZan     '内消の場合、請求金額は消費税を含まない。
            End If
            ' For example, UrikkSaiken 50000, KaikkSaimu 2000 and MukeZan 0 give 48000; adding
            ' JyuZan 8500 makes EigyoSaiken 56500.
            rec.JunUrikkSaiken = rec.UrikkSaiken - rec.KaikkSaimu - rec.MukeZan   '純売掛金債権額＝ 売掛金債権額 － 回収債務額 － 無形債務額  ＜ 売掛処理・化粧品では、無形債務額=0固定 ＞
            rec.EigyoSaiken = rec.JunUrikkSaiken + rec.JyuZan

            If PI_ShowUtiwake Then
                tFRM_FK20_URI = New FRM_FK20_URI(rec)
                tFRM_FK20_URI.ShowDialog(Me)
                ' Setting the variable to Nothing after Dispose stops the Finally block from
                ' disposing the dialog a second time.
                tFRM_FK20_URI.Dispose() : tFRM_FK20_URI = Nothing
            End If
            ' Reached only after a successful calculation; callers that omit the optional argument
            ' simply ignore the result.
            PO_usrSaiken = rec.Clone
            '###########################################################################################################################################

            ret = FK02.C_OK

        Catch ex As Exception

            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names this class and method after the
            ' exception text.
            Dim stfrm As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stfrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfrm.GetMethod.Name

            GoTo STEP_EXIT

        Finally
            'Disposeして良いオブジェクトは、ここに記述
            If tFRM_FK20_URI IsNot Nothing Then
                Try
                    tFRM_FK20_URI.Dispose() : tFRM_FK20_URI = Nothing
                Catch ex As Exception

                End Try
            End If

            '本関数内でエラーが発生していたら表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

STEP_EXIT:

        Return ret

    End Function

    ''' <summary>
    ''' Return always moves focus. Space/F4 search staff filtered by m_sKnskInitJigyouCd and, when
    ''' the chosen code differs from the current text, enable the update button before the labels
    ''' are filled.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTanCd.KeyDown

        Select Case e.KeyCode

            Case Keys.Return
                e.Handled = True
                SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)

            Case Keys.Space, Keys.F4
                '検索wnd起動
                If txtTanCd.ReadOnly = False Then
                    e.Handled = True

                    If FK02_Search_Tanto(txtTanCd.Text, True, FK02Siyokbn.SiyoOn, "", m_sKnskInitJigyouCd) = FK02.C_OK Then
                        If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                            ChangeKosinBtnStateToCanUse()
                        End If
                        m_Tanto = gusrFK02_Tanto
                        With m_Tanto
                            txtTanCd.Text = .TAN_CD
                            txtTanCd.Modified = False
                            lblTanRm.Text = .TAN_RM
                            lblJigyouRm.Text = .JIGYOU_RM
                        End With
                        txtTanCd_Validating(txtTanCd, Nothing)  '開発元標準の担当者処理を反映
                    End If

                End If

        End Select

    End Sub

    Private Sub txtTanCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating

        If txtTanCd.Modified = True Then
            If txtTanCd.Text <> "" Then
                ' Direct validation looks the code up without showing the window or an office
                ' filter. An unknown or blank code resets m_Tanto and clears the code and labels,
                ' and unlike the search path it does not enable the update button.
                If FK02_Search_Tanto(txtTanCd.Text, False, FK02Siyokbn.SiyoOn, "", "") = FK02.C_OK Then
                    m_Tanto = gusrFK02_Tanto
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

            txtTanCd.Modified = False
        End If

    End Sub

    ''' <summary>
    ''' Passes the closing type and current flag to FRM_D06_009 through g_nSimeType and g_nTaxProcFl
    ''' and reads the choice back from g_nTaxProcFl. The header and detail lines are rebuilt only
    ''' when OK is pressed and the flag really changed.
    ''' </summary>
    Private Sub btnChangeTaxProcFl_Click(sender As Object, e As EventArgs)
        Dim sErrMsg As String = ""
        Dim nTaxProcFlBefore As genmTaxProcFl
        Dim frmD06009 As FRM_D06_009 = Nothing
        Dim bInitErr As Boolean = False

        Try

            Dim eResult As DialogResult
            nTaxProcFlBefore = m_Target.TAX_PROC_FL

            g_nSimeType = m_Toksk.SIME_TYPE
            g_nTaxProcFl = m_Target.TAX_PROC_FL

            frmD06009 = New FRM_D06_009()
            frmD06009.ShowDialog(Me)
            eResult = frmD06009.DialogResult
            If eResult = DialogResult.OK Then
                ' nTaxProcFlBefore still holds the old flag, so the rebuild can convert from the
                ' previous setting to the new one.
                If g_nTaxProcFl <> m_Target.TAX_PROC_FL Then  'データが変更された場合は、明細を再構築
                    m_Target.TAX_PROC_FL = g_nTaxProcFl

                    ChangeKosinBtnStateToCanUse()  '内消費税再計算(税率変更)可能にする
                    If RefreshHdAndBd_on_TaxProcFlChanged(nTaxProcFlBefore, sErrMsg) <> FK02.C_OK Then
                        ' Exit Sub still runs Finally, which disposes the dialog that was not yet
                        ' disposed, switches to InitErr and tells the user to reopen the screen
                        ' from the menu.
                        bInitErr = True  'メニューに戻るレベル
                        Exit Sub
                    End If
                End If

            End If
            frmD06009.Dispose()
            frmD06009 = Nothing

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim stfrm As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                stfrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                stfrm.GetMethod.Name

            ' The exception message is shown by the Finally block; bInitErr stays False, so the
            ' mode is not changed.
            Exit Sub

        Finally
            'Disposeして良いオブジェクトは、ここに記述

            If frmD06009 IsNot Nothing Then
                Try
                    frmD06009.Dispose()
                    frmD06009 = Nothing
                Catch ex As Exception

                End Try
            End If

            If bInitErr Then
                SubChangeMode(MyMode.InitErr)
            End If

            '本関数内でエラーが発生していたら表示
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bInitErr Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf & _
                                "メニューから再度この画面を呼び出して下さい。",
                             C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Recomputes foreign unit price and amount for each detail row. For JPY they copy the domestic
    ''' values. A zero rate sets them to 0. Otherwise, with TANKA 1500, rate 150 and 2 price digits,
    ''' GAI_TANKA becomes 10.00, and if AutoCalc_GaiKin yields GAI_KIN 30.00, KIN becomes 4500.
    ''' </summary>
    Private Function ReCalcGaiTankaAndGaiKin_ForCopyAdd(PI_TukaCd As String, PI_Rate As Decimal, ByRef PO_ErrMsg As String) As Integer
        Dim ret As Integer = -255

        Dim recBd As CLS_D06_Jyu.gtypJyuBd
        recBd = New CLS_D06_Jyu.gtypJyuBd

        Try
            PO_ErrMsg = ""
            ' An empty detail list changes nothing and still returns FK02.C_OK.
            For i As Integer = 0 To m_JyuNew.Bd.Count - 1
                ' Each row is read into recBd, edited, and stored back at the same index so the
                ' list holds the new values.
                recBd = m_JyuNew.Bd(i)
                If PI_TukaCd = "JPY" Then
                    recBd.GAI_TANKA = recBd.TANKA
                    recBd.GAI_KIN = recBd.KIN
                Else
                    If PI_Rate = 0 Then
                        recBd.GAI_TANKA = 0
                        recBd.GAI_KIN = 0
                    Else
                        recBd.GAI_TANKA = COM07_RoundDecimal(recBd.TANKA / PI_Rate, m_Target.GAI_TANKA_KETA, m_Toksk.KNG_HSU_FL, False)   '内貨単価[外貨設定][外貨単価小数桁/内貨金額端数処理区分]  ※外貨基準
                        AutoCalc_GaiKin(recBd.JUR, recBd.TANKA_FL, recBd.CASE_SUR, recBd.SUR, recBd.GAI_TANKA, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, recBd.GAI_KIN)   '外貨金額計算
                        ' The domestic amount is rebuilt from the rounded foreign amount with 0
                        ' decimals, so KIN follows the foreign value; the JPY and zero-rate
                        ' branches leave KIN untouched.
                        recBd.KIN = COM07_RoundDecimal(recBd.GAI_KIN * PI_Rate, 0, m_Toksk.KNG_HSU_FL, False) '受注金額計算               '内貨金額[外貨設定][内貨小数桁(0)/内貨金額端数処理区分]  ※内貨基準
                    End If
                End If
                m_JyuNew.Bd(i) = recBd
            Next

            ret = FK02.C_OK

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim stfrm As StackFrame = st.GetFrame(0)

            ' No message is shown here; the caller receives -255 and must display PO_ErrMsg
            ' itself.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stfrm.GetMethod.ReflectedType.ToString & vbCrLf & _
                        stfrm.GetMethod.Name

            GoTo STEP_EXIT

        End Try

STEP_EXIT:

        Return ret

    End Function

End Class
