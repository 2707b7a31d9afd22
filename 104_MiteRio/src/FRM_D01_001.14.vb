' Switches the slip entry form between its key-entry stage (the _1 routines) and its detail-entry
' stage (the _2 routines) for adding, editing, deleting and copy-adding a slip. Key-stage routines
' clear the number, customer and tax-mode fields and reset m_Target, m_Toksk and m_Seqsk.
' Detail-stage routines build or check m_MitNew, fill the header from it, fill the grid from its
' Bd list, then the footer, totals and tax sum. Each routine calls SubChangeMode late, once its
' data is in place. Its Finally block then re-enables or shows the form, moves focus and shows any
' text left in strErrConst as a warning.
Imports GrapeCity.Win.Editors
Partial Public Class FRM_D01_001
    Inherits MiteRio.FRM_COM01_001

    '◇テーブルdefine化

    Private Sub SubModeAdd_1()

        ' Callees receive this buffer along with the focus target; any non-empty text here when
        ' the Finally block runs is shown in a warning box, and an empty string means nothing is
        ' shown.
        Dim strErrConst As String = ""
        Dim strDenNo As String = ""
        ' Control to focus after the routine ends; when it stays Nothing or is disabled, focus
        ' moves to the next control in pnlKey instead.
        Dim ObjTargControl As Control = Nothing

        Try

            '伝票番号の採番
            If FK01.FK01_GetSaiban(False, "C", m_KjnDate.DefaultDenYmd, m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO, strErrConst, m_Saiban.MIN_NO, m_Saiban.MAX_NO) <> 0 Then
                ' Exit Sub still runs the Finally block, so the form is shown and any numbering
                ' error text is displayed.
                Exit Sub
            End If

            ' With manual numbering (Nyuryoku) the number box starts blank and receives focus;
            ' otherwise the numbered DEN_NO is prefilled and focus skips ahead to the customer
            ' code.
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                strDenNo = ""
                ObjTargControl = txtMitNo
            Else
                strDenNo = m_Saiban.DEN_NO
                ObjTargControl = txtTokskCd
            End If

            'テーブル要素数の初期化
            m_Target.Initialize()

            ' Modified is reset after each programmatic Text assignment so the prefilled value is
            ' not flagged as a user change.
            txtMitNo.Text = strDenNo : txtMitNo.Modified = False
            lblJyuRelayFl.Visible = False

            txtTokskCd.Text = "" : txtTokskCd.Modified = False

            ' Customer and billing structures are cleared together with the name boxes so no
            ' earlier customer's data remains on screen or in memory.
            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)

            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

            ' Runs after all clearing; the Enabled check on ObjTargControl in the Finally block
            ' sees the control states set here.
            SubChangeMode(MyMode.Add_1)     'モード設定、各コントロールのEnable設定、制御変数の初期化

        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method itself, so the message names this
            ' routine and its class, not the callee where the exception arose.
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrConst = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString _
                        + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            ' Focus handling has its own Try with an empty Catch so that a failure while focusing
            ' cannot prevent the error message below from being shown.
            Try
                Me.Show()                               '画面の表示

                If Not ObjTargControl Is Nothing AndAlso ObjTargControl.Enabled = True Then
                    ObjTargControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ObjTargControl = Nothing
            Catch exc As Exception
            End Try

            ' Only a non-empty buffer produces a message; the success path leaves it empty.
            If strErrConst <> "" Then
                MessageBox.Show(strErrConst, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' PI_Mode is the key-stage mode to enter, such as Edit_1 or Delete_1.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)

        Dim strErrConst As String = ""
        Dim ObjTargControl As Control = Nothing

        Try

            ' Switching between Edit_1 and Delete_1 skips all clearing, so e.g. going from Edit_1
            ' to Delete_1 keeps the typed number and customer and only changes the mode.
            If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then GoTo SETMODE
            'テーブル要素数の初期化
            m_Target.Initialize()

            txtMitNo.Text = "" : txtMitNo.Modified = False
            lblJyuRelayFl.Visible = False

            txtTokskCd.Text = "" : txtTokskCd.Modified = False

            m_Toksk.Initialize(False)
            m_Seqsk.Initialize(False)

            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""

            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)

SETMODE:
            ' Edit and delete always return focus to the number box, because an existing slip is
            ' picked by its number.
            ObjTargControl = txtMitNo
            SubChangeMode(PI_Mode)          'モード設定、各コントロールのEnable設定、制御変数の初期化

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrConst = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString _
                        + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Try
                Me.Show()                               '画面の表示

                If Not ObjTargControl Is Nothing AndAlso ObjTargControl.Enabled = True Then
                    ObjTargControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ObjTargControl = Nothing
            Catch exc As Exception
            End Try

            If strErrConst <> "" Then
                MessageBox.Show(strErrConst, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    Private Sub SubModeAdd_2()

        Dim strErrConst As String = ""
        Dim ObjTargControl As Control = Nothing

        Try
            ' The form is disabled while data loads so no input can interleave; the Finally block
            ' re-enables it on every path.
            Me.Enabled = False

            '各変数の再初期化
            HensuuClear_On_DataInput()
            ' No previous record exists when adding, so the old-data structure is cleared before
            ' the checks run.
            m_MitOld.Initialize()

            'エラーチェック
            If ErrCheck_Add_1(ObjTargControl, strErrConst) <> 0 Then Exit Sub

            With m_MitNew

                .DEN_YMD = m_KjnDate.DefaultDenYmd
                ' m_Target and m_MitNew are given the same state so later code reading either sees
                ' a consistent value.
                m_Target.MIT_STATE = FKDef.genmMitState.Mitumori
                .MIT_STATE = m_Target.MIT_STATE
                ' The person in charge is the login user when the input-person setting is Login,
                ' otherwise the customer's sales-rep code, trimmed.
                If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                    .TAN_CD = FK01.gstrInpMan
                Else
                    .TAN_CD = Trim$(m_Toksk.EIG_TNT_CD)
                End If
                .GOTANTOU = CStr(m_Toksk.GOTANTOU).Trim
                .TIKU_CD = m_Toksk.TIKU_CD
                .NOUNYUKIGEN_CD = C_NOUNYUKIGEN_CD_DEF
                ' Each lookup writes into the shared FK02.gusrFK02_MitTekiyo, so every name must
                ' be read right after its own lookup; reordering these pairs would attach one
                ' code's name to another code.
                FK02.FK02_Search_MitTekiyo(.NOUNYUKIGEN_CD, False)
                .NOUNYUKIGEN_NM = FK02.gusrFK02_MitTekiyo.BNR_NM
                .TORIHIKI_CD = C_TORIHIKI_CD_DEF
                FK02.FK02_Search_MitTekiyo(.TORIHIKI_CD, False)
                .TORIHIKI_NM = FK02.gusrFK02_MitTekiyo.BNR_NM
                .NOUNYUBASYO_CD = C_NOUNYUBASYO_CD_DEF
                FK02.FK02_Search_MitTekiyo(.NOUNYUBASYO_CD, False)
                .NOUNYUBASYO_NM = FK02.gusrFK02_MitTekiyo.BNR_NM
                .YUKOKIGEN_CD = C_YUKOKIGEN_CD_DEF
                FK02.FK02_Search_MitTekiyo(.YUKOKIGEN_CD, False)
                .YUKOKIGEN_NM = FK02.gusrFK02_MitTekiyo.BNR_NM


                ' Currency comes from the customer; JPY fixes the rate at 1, any other currency
                ' takes the rate for the slip date from FK25_GetRate.
                .TUKA_CD = m_Toksk.TUKA_CD
                If .TUKA_CD = "JPY" Then
                    .RATE = 1
                Else
                    .RATE = FK25_GetRate(.TUKA_CD, .DEN_YMD)
                End If

            End With

            ' The header is filled before ResetKjnDate, because ResetKjnDate reads txtDenYmd.Text,
            ' which this call sets.
            If SetHd_FromStruct(m_MitNew, strErrConst) <> 0 Then Exit Sub

            'g_DefaultDenYMDを再セットする
            ResetKjnDate(txtDenYmd.Text, False, False, False)

            ' Grid, then footer, then totals: RefreshTotal runs last so it totals rows and footer
            ' values that are already on screen.
            If SetSpdFromList(m_MitNew.Bd, strErrConst) <> 0 Then Exit Sub

            If SetFooterPropaties(strErrConst) <> 0 Then Exit Sub
            '合計算出
            RefreshTotal(-1)

            SubChangeMode(MyMode.Add_2) 'モード設定、各コントロールのEnable設定、制御変数の初期化

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrConst = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString _
                        + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If Not ObjTargControl Is Nothing AndAlso ObjTargControl.Enabled = True Then
                    ObjTargControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ObjTargControl = Nothing
            Catch exc As Exception
            End Try

            If strErrConst <> "" Then
                MessageBox.Show(strErrConst, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' PI_Mode is the detail-stage mode to enter; Delete_2, and Edit_2 without edit rights, lock
    ''' the grid below.
    ''' </summary>
    Private Sub SubModeEdit_2(ByVal PI_Mode As MyMode)
        Dim strErrConst As String = ""
        Dim ObjTargControl As Control = Nothing

        Try
            Me.Enabled = False

            '各変数の再初期化
            HensuuClear_On_DataInput()
            m_MitOld.Initialize()

            ' Deleting, or editing without the edit right, turns off value editing and row add,
            ' delete and move, before the grid is filled.
            If (PI_Mode = MyMode.Edit_2 And m_Kengen.Edit = False) _
            Or PI_Mode = MyMode.Delete_2 Then
                With m_GamenKyoka
                    .EditValue = False
                    .RowAdd = False
                    .RowDel = False
                    .RowMov = False
                End With
            End If

            ' Header and grid are filled from m_MitNew only after ErrCheck_Edit_1 returns zero.
            If ErrCheck_Edit_1(ObjTargControl, strErrConst, False) <> 0 Then Exit Sub

            If SetHd_FromStruct(m_MitNew, strErrConst) <> 0 Then Exit Sub

            If SetSpdFromList(m_MitNew.Bd, strErrConst) <> 0 Then Exit Sub

            ' Each stored discount line is re-applied to the per-rate totals before the footer and
            ' totals are refreshed.
            Dim i As Integer : For i = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            If SetFooterPropaties(strErrConst) <> 0 Then Exit Sub

            RefreshTotal(-1)

            '20140224
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' For slip-level external tax (DenSoto or DenMeisaiSoto) with stored tax lines,
                ' the tax sum is their IKKATUZEI total (e.g. 800 and 100 give 900), each line also
                ' overwriting its per-rate total.
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0
                        For i = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(i).IKKATUZEI
                            Uwagaki_TotalByZeirit(i)
                        Next i
                        .Modified = True
                    End With
                    ' Marking the box Modified and calling its validating handler directly pushes
                    ' the summed tax through the same path as a typed value.
                    txtZeiSum_Validating(txtZeiSum, Nothing)
                Else
                    ' Without stored tax lines the slip tax is recomputed by CalcDenpyoZei and
                    ' summed from the per-rate totals it leaves in g_TotalByZeirit.
                    txtZeiSum.Value = 0
                    CalcDenpyoZei(False)
                    For i = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next i
                End If
            Else
                ' Every other tax mode always recomputes the tax rather than using stored tax
                ' lines.
                txtZeiSum.Value = 0
                CalcDenpyoZei(False)
                For i = 0 To g_TotalByZeirit.Count - 1
                    txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                Next i
            End If

            SubChangeMode(PI_Mode)          'モード設定、各コントロールのEnable設定、制御変数の初期化

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrConst = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString _
                        + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            Try
                If Not ObjTargControl Is Nothing AndAlso ObjTargControl.Enabled = True Then
                    ObjTargControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ObjTargControl = Nothing
            Catch exc As Exception
            End Try

            If strErrConst <> "" Then
                MessageBox.Show(strErrConst, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Builds a new slip from the loaded one (m_MitOld) using the new number, customer, person, tax
    ''' mode and date held in g_CopySetting.
    ''' </summary>
    Private Sub SubModeCopyAdd_2()

        Dim intRetCode As Integer
        Dim strErrConst As String = "", ObjTargControl As Control = Nothing
        Dim strNewDenNo As String = ""
        ' Passed to PullOutTaxInfoFromBdList_ForCopyAdd, which receives it along with the error
        ' buffer.
        Dim bKinClear As Boolean = False
        ' Set True only after every step succeeds; any early exit or exception leaves it False, so
        ' the Finally block switches to InitErr and tells the user to reopen the screen.
        Dim bModeSiEditable As Boolean = False

        Try
            Me.Enabled = False

            '各変数の再初期化
            HensuuClear_On_DataInput()

            '伝票番号の採番
            intRetCode = FK01.FK01_GetSaiban(False, "C", g_CopySetting.New_DEN_YMD,
                                             m_Saiban.SAIBANHOU, m_Saiban.DATA_NO, m_Saiban.DEN_NO,
                                             strErrConst, m_Saiban.MIN_NO, m_Saiban.MAX_NO)
            ' Numbering uses the new slip date from the copy settings, not the default date; with
            ' manual numbering the number box stays blank.
            If intRetCode <> 0 Then
                Exit Sub
            Else
                If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                    strNewDenNo = m_Saiban.DEN_NO
                End If
            End If

            With g_CopySetting
                txtMitNo.Text = strNewDenNo : txtMitNo.Modified = False
                lblJyuRelayFl.Visible = False

                txtTokskCd.Text = CStr(.New_TOKSK_CD).Trim : txtTokskCd.Modified = False
                txtTokskNm1.Text = CStr(.New_TOKSK_NM1).Trim
                txtTokskNm2.Text = CStr(.New_TOKSK_NM2).Trim

                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)
                ' Set here because the unit-price tax type below and the final tax summation both
                ' read m_Target.TAX_PROC_FL.
                m_Target.TAX_PROC_FL = g_CopySetting.New_TAX_PROC_FL


                intRetCode = GetTokskStruct(g_CopySetting.New_TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                If intRetCode <> 0 Then
                    ' Return code 15 gets a specific message; any other non-zero code exits with
                    ' whatever text the buffer already holds.
                    If intRetCode = 15 Then
                        strErrConst = "新伝票に指定された得意先コードは、他端末もしくは自端末で" + vbCrLf _
                                        + "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If
                '行毎単価計算のための補足セット
                With m_FK08UriTnkArg
                    ' Per-line price arguments come from the new customer; the tax type is Komi
                    ' only for DenUti and Nuki for every other mode.
                    .TOKSK_CD = m_Toksk.CD
                    .TKA_SYURUI = m_Toksk.TKA_SYURUI
                    .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If
                    .TAX_HSU_FL = m_Toksk.TAX_HSU_FL
                    .KNG_HSU_FL = m_Toksk.KNG_HSU_FL
                    .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
                End With
                SubChangeMode(MyMode.Add_1)

                '複写元データから複写先データをエコー
                m_MitNew = m_MitOld.Clone
                ' The clone keeps the old lines and header, but its number, relay flag, check and
                ' slip flags, dates and input person are reset; CNTER becomes -1 and the customer
                ' counter comes from the current customer.
                With m_MitNew
                    .MDATA_NO = 0
                    .MIT_NO = ""
                    .JYU_RELAY_FL = FKDef.genmJyuRelayFl.Nasi

                    '２０１３追加
                    .CHECK_FL = 0
                    .DEN_FL = 0
                    .DEN_GAI_FL = 0

                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = "" '20160301 追加←（複写元データの INPMAN が複写先に表示されるバグ対応）

                    .CNTER = -1
                    .CNTER_Tok = m_Toksk.CNTER
                    .RelayJyuCnt = 0
                End With
                '--------------------------------------------
                intRetCode = ClearBd_ForCopyAdd(strErrConst)
                ' Only a negative return aborts here; zero or positive continues.
                If intRetCode < 0 Then Exit Sub
                With m_Target
                    .MDATA_NO = 0
                    .MIT_STATE = m_MitNew.MIT_STATE
                    .MEMO = m_MitNew.MEMO
                End With
                ' The new date replaces the cloned one after the lines are cleared, and the base
                ' date is reset from it.
                m_MitNew.DEN_YMD = g_CopySetting.New_DEN_YMD
                'g_DefaultDenYMDを再セットする
                ResetKjnDate(m_MitNew.DEN_YMD, False, False, False)

                ' A changed customer replaces the customer-dependent header fields, including the
                ' person; only when the customer is unchanged does a changed person alone trigger
                ' the person, department and business lookup below.
                If CStr(.Old_TOKSK_CD).Trim <> CStr(.New_TOKSK_CD).Trim Then
                    intRetCode = ReplaceHdFields_ForTokskChanging(strErrConst)
                    If intRetCode <> 0 Then Exit Sub
                ElseIf CStr(.Old_TAN_CD).Trim <> CStr(.New_TAN_CD).Trim Then
                    With m_MitNew
                        '担当者の入替（ただし、ドリルダウン入力専用処理としてのみ実行：得意先変更による入替は上で処理済み）
                        .TAN_CD = g_CopySetting.New_TAN_CD
                        intRetCode = FK02.FK02_Search_Tanto(.TAN_CD, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                        ' A negative lookup result aborts; the person's name and business fields
                        ' are copied from the shared FK02.gusrFK02_Tanto.
                        If intRetCode < 0 Then Exit Sub
                        m_Tanto = FK02.gusrFK02_Tanto
                        .TAN_RM = m_Tanto.TAN_RM
                        .BUKA_CD = m_Tanto.BUKA_CD
                        .JIGYOU_CD = m_Tanto.JIGYOU_CD
                        .JIGYOU_RM = m_Tanto.JIGYOU_RM
                    End With
                End If

                '得意による旧 TUKA_CD と、得意による新 TUKA_CD の値が異なる場合
                '新 TUKA_CD に関連するデータの入替
                '有効期間Fromから価格改定を調べる ⇒　前置詞項目 m_KjnDate.RateKjnYmd を使う
                If CStr(m_MitOld.TUKA_CD).Trim <> CStr(m_MitNew.TUKA_CD).Trim _
                OrElse CStr(m_MitOld.DEN_YMD).Trim <> CStr(m_KjnDate.RateKjnYmd).Trim Then

                    ' When the currency or the date differs from the rate base date, the combo is
                    ' reselected, its handler invoked directly, and the rate re-fetched for
                    ' RateKjnYmd, with JPY fixed at 1.
                    cboTuka.SelectedIndex = FK25_GetTukaIdx(m_TukaLst, m_MitNew.TUKA_CD)
                    cboTuka_SelectedIndexChanged(Nothing, Nothing)

                    If m_MitNew.TUKA_CD = "JPY" Then
                        m_MitNew.RATE = 1
                    Else
                        m_MitNew.RATE = FK25_GetRate(m_MitNew.TUKA_CD, m_KjnDate.RateKjnYmd)
                    End If
                End If

                'MITSI全行のTUKA_KIN,JPY_KIN,RATEをクリアする。
                If CStr(m_MitOld.TUKA_CD).Trim <> CStr(m_MitNew.TUKA_CD).Trim Then
                    intRetCode = ClearBdKin_ForCopyAdd_ByChangTukaCd(strErrConst)
                    If intRetCode <> 0 Then Exit Sub
                Else
                    If m_MitNew.TUKA_CD <> "JPY" Then
                        If m_MitOld.RATE <> m_MitNew.RATE Then
                            intRetCode = RecalcBdKin_ForCopyAdd_ByChangRate(strErrConst)
                            If intRetCode <> 0 Then Exit Sub
                        End If
                    End If
                End If

                ' A changed customer, tax mode or date forces tax recalculation over all lines;
                ' otherwise tax data is pulled from the cloned lines. The date is compared without
                ' trimming.
                If CStr(.Old_TOKSK_CD).Trim <> CStr(.New_TOKSK_CD).Trim _
                OrElse .Old_TAX_PROC_FL <> g_CopySetting.New_TAX_PROC_FL _
                OrElse CStr(.Old_DEN_YMD) <> g_CopySetting.New_DEN_YMD Then
                    m_MitNew.TAX_PROC_FL = g_CopySetting.New_TAX_PROC_FL
                    '全行の消費税ルーチンコール（端数処理、仮単価）
                    '課税区分、総額区分変更⇒税計算と仮単価クリア
                    intRetCode = ReCalcKinFields_ForTaxProcFlChanging(strErrConst)
                    If intRetCode <> 0 Then Exit Sub
                Else
                    intRetCode = PullOutTaxInfoFromBdList_ForCopyAdd(bKinClear, strErrConst)
                    If intRetCode <> 0 Then Exit Sub
                End If


                intRetCode = PullOutNebikiInfoFromBdList(strErrConst)      'ｺﾋﾟｰ追加の時に行毎割引と値引の計算
                If intRetCode <> 0 Then Exit Sub

                ' For customers flagged Soto the stored discount lines are dropped, so none are
                ' re-applied below.
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    m_NebikiLineOldData.Clear()
                End If

                ' The old data is cleared only after every comparison against m_MitOld above;
                ' moving this earlier would make those comparisons see cleared values.
                m_MitOld.Initialize()
                intRetCode = SetHd_FromStruct(m_MitNew, strErrConst)
                If intRetCode <> 0 Then Exit Sub

                intRetCode = SetSpdFromList(m_MitNew.Bd, strErrConst)
                If intRetCode <> 0 Then Exit Sub

                Dim i As Integer : For i = 0 To m_NebikiLineOldData.Count - 1
                    Uwagaki_TotalByZeirit_Nebiki(i)
                Next
                intRetCode = SetFooterPropaties(strErrConst)
                If intRetCode <> 0 Then Exit Sub

                RefreshTotal(-1)

                ' Same tax-sum rules as in edit mode, with the box zeroed once before either
                ' branch adds to it.
                txtZeiSum.Value = 0
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                    If m_TaxLineOldData.Count > 0 Then
                        With txtZeiSum
                            For i = 0 To m_TaxLineOldData.Count - 1
                                .Value += m_TaxLineOldData(i).IKKATUZEI
                                Uwagaki_TotalByZeirit(i)
                            Next i
                            .Modified = True
                        End With
                        txtZeiSum_Validating(txtZeiSum, Nothing)
                    Else
                        CalcDenpyoZei(False)
                        For i = 0 To g_TotalByZeirit.Count - 1
                            txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                        Next i
                    End If
                Else
                    CalcDenpyoZei(False)
                    For i = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next i
                End If

                ' The key stage was entered earlier with Add_1; the routine ends in Add_2, ready
                ' for detail entry.
                SubChangeMode(MyMode.Add_2)

                ' Set only when the customer or tax mode changed; it stays as it was otherwise.
                If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim _
                OrElse g_CopySetting.Old_TAX_PROC_FL <> g_CopySetting.New_TAX_PROC_FL Then
                    m_bCopyAddExMode = True 'PI→SI の時には、新ユーザーが編集することになる。
                End If
            End With

            ' Reached only when no step above exited early or threw.
            bModeSiEditable = True

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrConst = ex.Message + vbCrLf + vbCrLf + objStackFrame.GetMethod().ReflectedType.ToString _
                        + vbCrLf + objStackFrame.GetMethod().Name
        Finally
            Me.Enabled = True
            If bModeSiEditable = False Then
                ' Any failure leaves the screen in InitErr instead of a half-built add mode.
                SubChangeMode(MyMode.InitErr)
            End If
            Try
                If Not ObjTargControl Is Nothing AndAlso ObjTargControl.Enabled = True Then
                    ObjTargControl.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ObjTargControl = Nothing
            Catch exc As Exception
            End Try

            If strErrConst <> "" Then
                MessageBox.Show(strErrConst, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)    '再表示
            End If

            ' Shown after any step-specific message, asking the user to close the screen and call
            ' it again from the menu.
            If bModeSiEditable = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" + vbCrLf _
                                + "メニューから再度この画面を呼び出して下さい。",
                                C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)    '再表示
            End If

        End Try

    End Sub

End Class
