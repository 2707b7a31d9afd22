' Loads a saved estimate slip (a header structure plus a detail list) into this form for editing,
' deleting or read-only reference, and also handles returning from the second stage of a mode to
' the first and checking key input for a new slip. SubModeQuickEdit_2 and SubModeRef share one
' sequence: clear state with HensuuClear_On_DataInput, switch to the first-stage mode, set
' permission flags, run the edit check, fill the header with SetHd_FromStruct and the grid with
' SetSpdFromList, overwrite rows of g_TotalByZeirit from the stored discount and tax lines, then
' set the tax total and switch to the requested mode. m_Target, m_MitNew, m_TaxLineOldData,
' m_NebikiLineOldData and g_TotalByZeirit are shared across these steps. Each method builds an
' error text in its Catch, and the callers show it in their Finally.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region " イベントサブルーチン "

#Region " 登録前処理サブルーチン "

    ''' <summary>確定（登録）モード設定サブルーチン（クイック編集）</summary>
    ''' <param name="PI_MDataNo">見積原価明細Ｔのレコード識別No（CSV出力機能で使用）</param>
    ''' <remarks></remarks>
    Private Sub SubModeQuickEdit_2(ByVal PI_MDataNo As Integer, ByVal PI_Mode As MyMode)

        ' Any step that fails leaves its text here, and the Finally shows it. ErrCheck_Edit_1 may
        ' also set FocusCtlThis to the control that should receive focus.
        Dim strErrMsg As String = ""
        Dim FocusCtlThis As Control = Nothing      '処理後に強制設定するフォーカスコントロール

        Try
            ' The form stays disabled while it loads. The Finally re-enables it on every path,
            ' including each early Exit Sub.
            Me.Enabled = False      '全コントロールの使用不可

            ' This must run before the grid is filled: it sets the row count to 0 and empties the
            ' tax line list, the discount line list and g_TotalByZeirit that the later steps read.
            HensuuClear_On_DataInput()

            m_MitOld.Initialize()

            '変更前のモードがEdit_2なら、モードをEdit_1に変更後、Edit_2へ
            '変更前のモードがDelete_1なら、そのままDelete_2へ
            If PI_Mode = MyMode.Edit_2 Then
                ' The form first passes through a first-stage mode, and the target mode is applied
                ' only at the end. Every PI_Mode other than Edit_2 goes through Delete_1.
                SubChangeMode(MyMode.Edit_1)
            Else
                SubChangeMode(MyMode.Delete_1)
            End If

            ' The record number is stored in m_Target before the check and load steps that follow.
            m_Target.MDATA_NO = PI_MDataNo

            Select Case PI_Mode
                Case MyMode.Edit_2
                    '変更モードの場合

                    '「レコード変更する」の権限が無ければ、すべての項目に更新不可をセットする
                    If m_Kengen.Edit = False Then
                        With m_GamenKyoka
                            .EditValue = False   '項目変更可
                            .RowAdd = False    '行挿入可
                            .RowDel = False      '行削除可
                            .RowMov = False      '行移動可
                            .DbKousin = False          'データベース更新可
                        End With
                    End If
                ' In delete or any other mode, no field or row can change. Database update is
                ' allowed only when the user has the delete right.
                Case Else
                    With m_GamenKyoka
                        .EditValue = False      '項目変更不可
                        .RowAdd = False      '行挿入不可
                        .RowDel = False      '行削除不可
                        .RowMov = False      '行移動不可
                        .DbKousin = m_Kengen.Delete          'データベース更新可（削除権限があれば可）
                    End With
            End Select

            '全般得意先品番入力チェック処理
            If ErrCheck_Edit_1(FocusCtlThis, strErrMsg, True) <> 0 Then
                Exit Sub
            End If

            'DB値セット
            If SetHd_FromStruct(m_MitNew, strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' A nonzero return from either fill step stops the load, and PO_ErrMsg is shown. If
            ' that text is empty, no message box appears.
            If SetSpdFromList(m_MitNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '値引行の内訳を総計にも内訳を加算する
            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            '合計欄表示（共通部分）
            If SetFooterPropaties(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'フッターテキストボックス設定
            RefreshTotal(-1)

            ' The total is reset so that the sums below start from zero.
            txtZeiSum.Value = 0

            'DB設定時は行ごとに消費税額を内訳に加算する
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' For outside-tax slips that have stored tax lines, the stored amounts are used as
                ' they are, not recalculated. For example, tax lines of 800 and 1000 give
                ' txtZeiSum = 1800, and each amount also replaces IKKATUZEI in its matching rate
                ' row.
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0.0
                        For ii As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(ii).IKKATUZEI
                            '内訳に消費税の内訳を加算する
                            Uwagaki_TotalByZeirit(ii)
                        Next
                        ' The box is flagged as modified, and then its Validating handler is
                        ' called directly with Nothing for the event arguments.
                        CType(txtZeiSum, EditBase).Modified = True
                    End With

                    txtZeiSum_Validating(txtZeiSum, Nothing)   '消費税額の再計算
                    ' The jump skips CalcDenpyoZei, so the stored tax is not recalculated and
                    ' added to the total a second time.
                    GoTo ModeChange
                End If
                '消費税行無の時は内税の計算を行う
            End If

            '計算処理（外税の時は消費税を算出する）
            CalcDenpyoZei(False)
            ' The tax is calculated first, then the per-rate amounts are added. For example, rows
            ' of 1000 and 240 make txtZeiSum 1240.
            For ii As Integer = 0 To g_TotalByZeirit.Count - 1
                Me.txtZeiSum.Value += g_TotalByZeirit(ii).IKKATUZEI
            Next
ModeChange:
            ' Data is fully loaded at this point, so the requested mode is applied last.
            SubChangeMode(PI_Mode)
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is the current method, so the message shows the
            ' exception text followed by this class and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
            sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name

        Finally
            ' Me.Show redisplays the form after it is re-enabled.
            Me.Enabled = True       '全コントロールの使用可
            Me.Show()               '再表示（やや重い）

            Try
                ' Focus goes to the control chosen by the check if that control is enabled.
                ' Otherwise it goes to the next control in pnlHd. Any error while moving focus is
                ' ignored.
                If FocusCtlThis IsNot Nothing AndAlso FocusCtlThis.Enabled Then
                    FocusCtlThis.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                FocusCtlThis = Nothing
            Catch ex As Exception
                'エラーの場合 フォーカスは移動しない
            End Try

            'エラーメッセージがある場合は表示する
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>確定（登録）モード設定サブルーチン（参照モード）</summary>
    ''' <param name="PI_MDataNo">見積原価明細Ｔのレコード識別No（CSV出力機能で使用）</param>
    ''' <param name="PI_Mode">変更前のモード</param>
    ''' <remarks></remarks>
    Private Sub SubModeRef(ByVal PI_MDataNo As Integer, ByVal PI_Mode As MyMode)

        ' This method follows the same load sequence as SubModeQuickEdit_2, then adds
        ' reference-only labels and locks after the final mode switch.
        Dim strErrMsg As String = ""
        Dim FocusCtlThis As Control = Nothing      '処理後に強制設定するフォーカスコントロール

        Try
            Me.Enabled = False      '全コントロールの使用不可

            HensuuClear_On_DataInput()

            m_MitOld.Initialize()

            '変更前のモードがEdit_2なら、モードをEdit_1に変更後、Edit_2へ
            '変更前のモードがDelete_1なら、そのままDelete_2へ
            If PI_Mode = MyMode.Edit_2 Then
                SubChangeMode(MyMode.Edit_1)
            Else
                SubChangeMode(MyMode.Delete_1)
            End If

            m_Target.MDATA_NO = PI_MDataNo

            Select Case PI_Mode
                Case MyMode.Edit_2
                    '変更モードの場合

                    '「レコード変更する」の権限が無ければ、すべての項目に更新不可をセットする
                    If m_Kengen.Edit = False Then
                        With m_GamenKyoka
                            .EditValue = False   '項目変更可
                            .RowAdd = False    '行挿入可
                            .RowDel = False      '行削除可
                            .RowMov = False      '行移動可
                            .DbKousin = False          'データベース更新可
                        End With
                    End If
                Case Else
                    With m_GamenKyoka
                        .EditValue = False      '項目変更不可
                        .RowAdd = False      '行挿入不可
                        .RowDel = False      '行削除不可
                        .RowDel = False      '行削除不可
                        .RowMov = False      '行移動不可
                        .DbKousin = m_Kengen.Delete          'データベース更新可（削除権限があれば可）
                    End With
            End Select

            '全般得意品番入力チェック処理
            If ErrCheck_Edit_1(FocusCtlThis, strErrMsg, True) <> 0 Then
                Exit Sub
            End If

            'DB値セット
            If SetHd_FromStruct(m_MitNew, strErrMsg) <> 0 Then
                Exit Sub
            End If

            If SetSpdFromList(m_MitNew.Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '値引行の内訳を総計にも内訳を加算する
            For i As Integer = 0 To m_NebikiLineOldData.Count - 1
                Uwagaki_TotalByZeirit_Nebiki(i)
            Next

            '合計欄表示（共通部分）
            If SetFooterPropaties(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'フッターテキストボックス設定
            RefreshTotal(-1)


            'DB設定時は行ごとに消費税額を内訳に加算する
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
               m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                ' As in the quick edit, stored tax lines set txtZeiSum and the matching per-rate
                ' rows. Here there is no CalcDenpyoZei fallback, and txtZeiSum is reset only
                ' inside this branch.
                If m_TaxLineOldData.Count > 0 Then
                    With txtZeiSum
                        .Value = 0.0
                        For ii As Integer = 0 To m_TaxLineOldData.Count - 1
                            .Value += m_TaxLineOldData(ii).IKKATUZEI
                            '内訳に消費税の内訳を加算する
                            Uwagaki_TotalByZeirit(ii)
                        Next
                        CType(txtZeiSum, EditBase).Modified = True
                    End With

                    txtZeiSum_Validating(txtZeiSum, Nothing)   '消費税額の再計算
                End If
                '消費税行無の時は内税の計算を行う
            End If

            ' The mode is applied before the reference-specific changes below, so SubChangeMode
            ' cannot overwrite them.
            SubChangeMode(PI_Mode)

            '通常と参照の見分けがつくよう、メッセージ等変更
            lblMode.Text = "伝票参照"
            lblMode.BackColor = Color.YellowGreen

            '下記項目をロックする
            txtTokskCd.Enabled = False
            txtTokskNm1.Enabled = False
            txtTokskNm2.Enabled = False

            '各種ボタン--------------------------------
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
            sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name

        Finally
            Me.Enabled = True       '全コントロールの使用可
            Me.Show()               '再表示（やや重い）

            Try
                If FocusCtlThis IsNot Nothing AndAlso FocusCtlThis.Enabled Then
                    FocusCtlThis.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                FocusCtlThis = Nothing
            Catch ex As Exception
                'エラーの場合 フォーカスは移動しない
            End Try

            'エラーメッセージがある場合は表示する
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region


#Region " データ Set"
    ''' <summary>
    ''' Returns 0 on success and -255 otherwise. A failed person-in-charge lookup returns -255 with
    ''' PO_ErrMsg left empty, so the caller shows no message. Each code box gets Modified = False so
    ''' loaded values do not count as user changes.
    ''' </summary>
    Private Function SetHd_FromStruct(ByRef PI_HdNew As CLS_D01_Mit.gtypMitHd, ByRef PO_ErrMsg As String) As Integer
        SetHd_FromStruct = -255
        Try
            PO_ErrMsg = ""

            '---------------------------------------------------------------------------
            '画面クリアする
            '---------------------------------------------------------------------------
            txtDenYmd.Text = PI_HdNew.DEN_YMD             '伝票日付
            CType(txtDenYmd, EditBase).Modified = False

            m_Target.MIT_STATE = PI_HdNew.MIT_STATE       '見積ステータス
            SetRadMitState(m_Target.MIT_STATE)
            ' When JYU_RELAY_FL is Ari, the estimate status panel is disabled so the status cannot
            ' be changed.
            If PI_HdNew.JYU_RELAY_FL = FKDef.genmJyuRelayFl.Ari Then
                ChangeEnabled_Panel(pnlMitState, False)
            End If

            txtJyuKakudo.Text = PI_HdNew.JYU_KAKUDO         '受注確度
            CType(txtJyuKakudo, EditBase).Modified = False

            ' The person in charge is looked up again from TAN_CD. A negative result stops the
            ' header load.
            If FK02_Search_Tanto(PI_HdNew.TAN_CD,
                                           False,
                                           FK02Siyokbn.SiyoAll,
                                           "",
                                           "") < 0 Then
                Exit Function
            End If

            ' The lookup result is taken from gusrFK02_Tanto and kept in m_Tanto.
            m_Tanto = gusrFK02_Tanto  'グリッドの明細から担当者グループコード取得用
            With m_Tanto

                txtTanCd.Text = .TAN_CD.Trim       '担当者コード
                CType(txtTanCd, EditBase).Modified = False

                lblTanRm.Text = .TAN_RM.Trim       '担当者名
                lblJigyouRm.Text = .JIGYOU_RM          '事業部
            End With

            ' The delivery fields are blanked first. The fields set only for foreign customers
            ' below therefore stay empty for domestic ones.
            txtNounyuCd.Text = ""           '納入先コード
            CType(txtNounyuCd, EditBase).Modified = False
            txtNounyuNm1.Text = ""          '納入先名
            txtNounyuNm2.Text = ""          '納入先名２
            txtPostNo.Text = ""             '郵便番号
            txtAdr1.Text = ""               '納入先住所１
            txtAdr2.Text = ""               '納入先住所２
            txtAdr3.Text = ""               '納入先住所３
            txtAdr4.Text = ""               '納入先住所４
            txtTelNo.Text = ""              '電話番号１
            txtFaxNo.Text = ""              'ＦＡＸ番号
            txtNounyuGotantou.Text = ""     '納入先御担当

            '--↑今までの部分はコピー画面項目クリア
            '---------------------------------------------------------------------------

            '納入先コード
            txtNounyuCd.Text = PI_HdNew.NOUNYU_CD 'マスタからセットされている値をセット
            CType(txtNounyuCd, EditBase).Modified = False

            '納入先名
            txtNounyuNm1.Text = PI_HdNew.NOUNYU_NM1

            '納入先名２
            txtNounyuNm2.Text = PI_HdNew.NOUNYU_NM2

            '納入先郵便番号
            txtPostNo.Text = PI_HdNew.POST_NO

            '納入先住所１
            txtAdr1.Text = PI_HdNew.ADR1

            '納入先住所２
            txtAdr2.Text = PI_HdNew.ADR2

            '納入先電話番号
            txtTelNo.Text = PI_HdNew.TELNO

            '納入先ＦＡＸ番号
            txtFaxNo.Text = PI_HdNew.FAXNO

            ' ADR3, ADR4 and the delivery contact are shown only when the customer's GAIKOKU_FL is
            ' Soto.
            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then       '外国次画面
                txtAdr3.Text = PI_HdNew.ADR3
                txtAdr4.Text = PI_HdNew.ADR4
                txtNounyuGotantou.Text = PI_HdNew.NOUNYU_GOTANTOU
            End If

            '地区コード
            txtTikuCd.Text = PI_HdNew.TIKU_CD
            lblTikuNm.Text = PI_HdNew.TIKU_NM

            '御担当
            txtGotantou.Text = PI_HdNew.GOTANTOU      '見積原価明細Ｈ

            '件名
            txtKenmei.Text = PI_HdNew.KENMEI         '見積原価明細Ｈ

            '納期期限コード
            txtNounyuKigenCd.Text = PI_HdNew.NOUNYUKIGEN_CD
            CType(txtNounyuKigenCd, EditBase).Modified = False
            '納期期限名称
            txtNounyuKigenNm.Text = PI_HdNew.NOUNYUKIGEN_NM

            '取引条件コード
            txtTorihikiCd.Text = PI_HdNew.TORIHIKI_CD
            CType(txtTorihikiCd, EditBase).Modified = False
            '取引条件名称
            txtTorihikiNm.Text = PI_HdNew.TORIHIKI_NM

            '納入場所コード
            txtNounyuBasyoCd.Text = PI_HdNew.NOUNYUBASYO_CD
            CType(txtNounyuBasyoCd, EditBase).Modified = False
            '納入場所名称
            txtNounyuBasyoNm.Text = PI_HdNew.NOUNYUBASYO_NM

            '有効期限コード
            txtYukoKigenCd.Text = PI_HdNew.YUKOKIGEN_CD
            CType(txtYukoKigenCd, EditBase).Modified = False
            '有効期限名称
            txtYukoKigenNm.Text = PI_HdNew.YUKOKIGEN_NM

            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then       '外国次画面
                m_Target.SHIP_VIA = PI_HdNew.SHIP_VIA
                ' m_Target keeps the text with its line breaks. The label replaces each CRLF with
                ' a space so the text fits on one line.
                lblShipVia.Text = PI_HdNew.SHIP_VIA.Replace(vbCrLf, " ")

            Else
                m_Target.SHIP_VIA = ""
                lblShipVia.Text = ""
            End If

            If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then       '外国次画面
                ' The title is compared after spaces are removed and the text is lowercased. For
                ' example, "Tracking Number" becomes "trackingnumber" and selects index 1. Any
                ' other value selects index 0.
                Select Case PI_HdNew.VESSEL_NAME_TITLE.Replace(" ", "").ToLower
                    Case "trackingnumber"
                        cboVesselNameTitle.SelectedIndex = 1
                    Case Else
                        cboVesselNameTitle.SelectedIndex = 0
                End Select

                m_Target.VESSEL_NAME = PI_HdNew.VESSEL_NAME
                lblVessel.Text = PI_HdNew.VESSEL_NAME.Replace(vbCrLf, " ")
            Else
                cboVesselNameTitle.SelectedIndex = 0
                m_Target.VESSEL_NAME = ""
                lblVessel.Text = ""
            End If

            '通貨コード
            cboTuka.SelectedIndex = FK25_GetTukaIdx(m_TukaLst, PI_HdNew.TUKA_CD)
            ' The change handler is called directly with Nothing for both arguments. The rate lock
            ' below reads m_Target.TUKA_CD after this call. The currency box is read-only for
            ' customers whose GAIKOKU_FL is Uti.
            cboTuka_SelectedIndexChanged(Nothing, Nothing)
            CType(cboTuka, EditBase).ReadOnly = (m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti)

            'レート
            txtRate.Value = PI_HdNew.RATE
            ' The rate can be edited only when the currency code is not JPY.
            CType(txtRate, EditBase).ReadOnly = (m_Target.TUKA_CD = "JPY")

            '摘要コード
            txtTekiCd.Text = PI_HdNew.TEKI_CD
            CType(txtTekiCd, EditBase).Modified = False

            '摘要名１
            txtTekiNm1.Text = PI_HdNew.TEKI_NM1

            '摘要名２
            txtTekiNm2.Text = PI_HdNew.TEKI_NM2

            'メモ設定
            m_Target.MEMO = PI_HdNew.MEMO
            ' A memo that is blank after Trim counts as no memo. The label shows the trimmed memo
            ' with each CR and LF replaced by a space.
            If m_Target.MEMO.Trim = "" Then
                btnMemo.Text = "メモ 無"
                btnMemo.BackColor = CtlDef.btnColorMemoOff
            Else
                btnMemo.Text = "メモ 有"
                btnMemo.BackColor = CtlDef.btnColorMemoOn
            End If
            lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            SetHd_FromStruct = 0
        Catch ex As Exception
            Dim st As New StackTrace()
                Dim sf As StackFrame = st.GetFrame(0)
                PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>消費税の内訳を総計行項目に追加（内訳がある場合のみ）</summary>
    ''' <param name="PI_idx"></param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit(ByVal PI_idx As Integer)

        ' Finds the first row in g_TotalByZeirit whose KAZEI_CD and ZEIRIT (converted to Decimal)
        ' match tax line PI_idx, and replaces that row's IKKATUZEI with the stored value. If the
        ' list is empty or no row matches, nothing changes. PI_idx must be a valid index into
        ' m_TaxLineOldData.
        Dim typToksk_Meisai_Total As typTotalByZeirit

        If g_TotalByZeirit.Count > 0 Then

            typToksk_Meisai_Total = New typTotalByZeirit

            For li_Cnt As Integer = 0 To g_TotalByZeirit.Count - 1
                ' The row is copied, changed and written back into the list. This keeps the change
                ' in the list even if typTotalByZeirit is a value type.
                typToksk_Meisai_Total = g_TotalByZeirit(li_Cnt)
                If typToksk_Meisai_Total.KAZEI_CD = m_TaxLineOldData(PI_idx).KAZEI_CD AndAlso
                   typToksk_Meisai_Total.ZEIRIT = CType(m_TaxLineOldData(PI_idx).ZEIRIT, Decimal) Then
                    ' The value is overwritten, not added. For example, a row holding 950 with a
                    ' stored 1000 ends at 1000.
                    typToksk_Meisai_Total.IKKATUZEI = m_TaxLineOldData(PI_idx).IKKATUZEI        '一括税額
                    g_TotalByZeirit(li_Cnt) = typToksk_Meisai_Total
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>消費税の内訳を総計行項目に追加（内訳がある場合のみ）</summary>
    ''' <param name="PI_idx"></param>
    ''' <remarks></remarks>
    Private Sub Uwagaki_TotalByZeirit_Nebiki(ByVal PI_idx As Integer)

        ' Works the same way as Uwagaki_TotalByZeirit but reads discount line PI_idx. It copies
        ' that line's KIN, ZEIOFF and ZEI into the matched row's KIN_Neb, ZEIOFF_Neb and ZEI_Neb.
        ' Only the first matching rate row is updated.
        Dim typToksk_Meisai_Total As typTotalByZeirit

        If g_TotalByZeirit.Count > 0 Then

            typToksk_Meisai_Total = New typTotalByZeirit

            For li_Cnt As Integer = 0 To g_TotalByZeirit.Count - 1
                typToksk_Meisai_Total = g_TotalByZeirit(li_Cnt)
                If typToksk_Meisai_Total.KAZEI_CD = m_NebikiLineOldData(PI_idx).KAZEI_CD AndAlso
                   typToksk_Meisai_Total.ZEIRIT = CType(m_NebikiLineOldData(PI_idx).ZEIRIT, Decimal) Then
                    typToksk_Meisai_Total.KIN_Neb = m_NebikiLineOldData(PI_idx).KIN      '金額
                    typToksk_Meisai_Total.ZEIOFF_Neb = m_NebikiLineOldData(PI_idx).ZEIOFF      '税抜額
                    typToksk_Meisai_Total.ZEI_Neb = m_NebikiLineOldData(PI_idx).ZEI          '消費税額

                    g_TotalByZeirit(li_Cnt) = typToksk_Meisai_Total
                    Exit For
                End If
            Next
        End If

    End Sub


#End Region

#Region " 初期化系 "
    ''' <summary>
    ''' Returns from a second-stage mode to its first stage, based on m_Mode. Add_2 and Edit_2 ask
    ''' for confirmation only while btnF5 is enabled, and answering No leaves the mode unchanged.
    ''' Delete_2 switches without asking. Any other mode only moves focus.
    ''' </summary>
    Private Sub SubModeInit()
        Dim strErrMsg As String = ""
        Dim FocusCtlThis As Control = Nothing      '処理後に強制設定するフォーカスコントロール
        Try
            Select Case m_Mode
                Case MyMode.Add_2
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、得意先指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    Call SubChangeMode(MyMode.Add_1)
                    ' With manual numbering, focus goes to the estimate number. Otherwise it goes
                    ' to the customer code.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        FocusCtlThis = txtMitNo
                    Else
                        FocusCtlThis = txtTokskCd
                    End If

                Case MyMode.Edit_2
                    If btnF5.Enabled Then
                        '登録・削除ボタン押下可能ならメッセージを出す
                        If MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If

                    Call SubChangeMode(MyMode.Edit_1)
                    '伝票指定の見積Noにフォーカスを戻す
                    FocusCtlThis = txtMitNo
                    ' When m_bAutoDenpyoBox is set, an F4 key press on txtMitNo is simulated so
                    ' the slip selection opens again.
                    If m_bAutoDenpyoBox Then
                        'マウスクリックと同等の処理を行う
                        Call txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If

                Case MyMode.Delete_2
                    Call SubChangeMode(MyMode.Delete_1)

                    '見積No指定へフォーカスを戻す
                    FocusCtlThis = txtMitNo
                    If m_bAutoDenpyoBox Then
                        'マウスクリックと同等の処理を行う
                        Call txtMitNo_KeyDown(txtMitNo, New KeyEventArgs(Keys.F4))
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
            sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name

        Finally
            Try
                If FocusCtlThis IsNot Nothing AndAlso FocusCtlThis.Enabled Then
                    FocusCtlThis.Focus()
                Else
                    Call SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                FocusCtlThis = Nothing
            Catch ex As Exception
                'エラーの場合 フォーカスは移動しない
            End Try

            'エラーメッセージがある場合は表示する
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>ヘッダー部のコントロールの変数クリア</summary>
    ''' <remarks></remarks>
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""

        Try
            ' The header panel is enabled again as a whole, and then the individual controls below
            ' are enabled.
            SetChildCtrlEnabled(pnlHd, True)  '全体的に使用可能にする

            '-----------------------------------------------------------------------------------------
            'モード識別用パネル
            ChangeEnabled_Panel(pnlMitState, True)
            txtNebiki.Enabled = True
            txtZeiSum.Enabled = True

            With chkSokuden_Mit
                .Enabled = True
                .Visible = True
            End With

            'クラス
            InitChildCtrlModified(pnlKey, pnlHd, pnlBd_Total)

            '-----------------------------------------------------------------------------------------
            'スプレッド行/列
            m_curRow = -1          '現在の行
            m_curCol = -1          '現在の列

            ' The active cell editor is hidden and released before the grid row count is set to 0.
            ' The current row and column are reset to -1 first.
            If m_curEditor IsNot Nothing Then
                m_curEditor.Hide()
                m_curEditor = Nothing
            End If

            'Spread
            spd1_Main.RowCount = 0

            '-----------------------------------------------------------------------------------------
            '使用不可コントロールに対する処理
            With m_GamenKyoka
                ' The permission flags return to their initial values. The callers then narrow
                ' them based on mode and rights.
                .Initialize()
            End With

            m_MitNew.Initialize()

            ' The stored tax and discount lists must be empty before a new slip is loaded, because
            ' the overlay loops walk each of these lists from index 0 to the end.
            m_TaxLineOldData.Clear()
            m_NebikiLineOldData.Clear()

            '-----------------------------------------------------------------------------------------

            '合計
            m_BdTotal.Initialize()
            ' The per-rate totals are cleared here and filled again after the slip is displayed.
            g_TotalByZeirit.Clear()                     '消費税内訳（画面表示してから取得している）

            '通常モード
            m_bCopyAddExMode = False

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
            sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name
        Finally

            ' An error is shown here and not returned, so the caller continues loading after this
            ' method.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

#End Region

#Region " 入力チェック "
    ''' <summary>登録前のエラーチェック処理（新規モード）</summary>
    ''' <param name="PO_FocusCtl">エラーの場合 フォーカスを設定するコントロール（エラーがない場合 nothingが返る）</param>
    ''' <param name="PO_ErrMsg">エラーの場合 空文字以外が返る</param>
    ''' <returns>0:OK 0以外:中止（エラー）</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Add_1(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 when the new-slip key input is valid. Otherwise it returns -255 and sets
        ' PO_FocusCtl and PO_ErrMsg where a cause is known. When the check passes, it also loads
        ' the customer into m_Toksk and fills m_FK08UriTnkArg.
        Dim iRet As Integer
        Dim SqlWhere As String
        Dim lstMitHd As New List(Of CLS_D01_Mit.gtypMitHd)

        ErrCheck_Add_1 = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '----------------------------------------------------------------------------------------------------
            FK01_GetUnyoInfoComm(PO_ErrMsg)

            '採番方法がマニュアルの場合、必須入力
            If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                ' With manual numbering, an estimate number is required, and it is looked up by
                ' searching with that number as both the lower and upper bound.
                If txtMitNo.Text = "" Then
                    PO_FocusCtl = txtMitNo
                    PO_ErrMsg = "見積Noを入力して下さい。"
                    Exit Function
                Else
                    '見積Ｎｏの存在チェック
                    With m_clsMit.m_Joken
                        .Initialize()
                        .MitNo_Fr = txtMitNo.Text
                        .MitNo_To = txtMitNo.Text
                    End With

                    iRet = m_clsMit.GetDenpyoLst(lstMitHd, PO_ErrMsg, True)
                    ' A return of 15 means the number is unused and the check continues. A return
                    ' of 0 means it exists, and the user must confirm (No is the default button).
                    ' Any other result exits with the message from GetDenpyoLst.
                    If iRet = 15 Then
                        '存在しない見積NoならOK

                    ElseIf iRet = 0 Then
                        '見積Noが存在する場合

                        If MessageBox.Show("入力された見積Noは既に存在していますが、" & vbCrLf &
                                           "この見積Noで新規伝票の作成を続行しますか？",
                                           C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            'OKなら次へ
                        Else
                            ' When the user declines, no error text is set, so focus returns to
                            ' the number with no message shown.
                            PO_FocusCtl = txtMitNo
                            Exit Function
                        End If

                    Else
                        '伝票テーブルでエラー
                        Exit Function
                    End If

                End If

            End If

            If txtTokskCd.Text = "" Then
                PO_FocusCtl = txtTokskCd
                PO_ErrMsg = "得意先コードを入力して下さい。"
                Exit Function
            Else
                'マスタ項目設定
                iRet = GetTokskStruct(txtTokskCd.Text, "",
                                      MstDef.defFindSiyoKbn.SiyoOn)
                ' Only a result of 15 adds the "not found" text. Other nonzero results exit with
                ' whatever text PO_ErrMsg already holds.
                If iRet <> 0 Then
                    PO_FocusCtl = txtTokskCd
                    If iRet = 15 Then PO_ErrMsg = "入力された得意先コードは存在しません。"
                    Exit Function
                End If
                ' The customer code box is replaced with the trimmed code from the master and
                ' flagged as unmodified.
                txtTokskCd.Text = Trim(m_Toksk.CD)       '得意先コード
                CType(txtTokskCd, EditBase).Modified = False

                '使用不可なら、エラー
                If m_Toksk.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                    PO_ErrMsg = "指定されたデータは、得意先の使用区分が「使用する」に設定されていないため、新規伝票を作成できません。" & Constants.vbCrLf _
                                 & "得意先登録で使用区分の設定を変更して下さい。"
                    Exit Function
                End If

                '締切形式が都度請求で、税処理区分が請求時外税の場合はエラー
                If m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso m_Target.TAX_PROC_FL = 0 Then
                    PO_ErrMsg = "指定された得意先は締切形式が都度請求のため、税処理区分を請求時外税にすることはできません。"
                    PO_FocusCtl = cboTaxProcFl
                    Exit Function
                End If


                ' The argument block is filled from the customer just loaded. This only happens
                ' after every check above has passed.
                With m_FK08UriTnkArg
                    '取引先固有情報
                    .TOKSK_CD = m_Toksk.CD
                    .TKA_SYURUI = m_Toksk.TKA_SYURUI
                    .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE

                    '税処理区分
                    '外税・外税（明細単位）は一旦"Nuki"を登録する
                    '内税のみ"Komi"にする（↑コントロールこのままでセットしたら値が違う）
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If


                    '消費税額端数処理コード
                    .TAX_HSU_FL = m_Toksk.TAX_HSU_FL

                    '金額端数処理コード
                    .KNG_HSU_FL = m_Toksk.KNG_HSU_FL

                    '特品品単価区分
                    .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
                End With

            End If

            '----------------------------------------------------------------------------------------------------

            ErrCheck_Add_1 = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & Constants.vbCrLf & Constants.vbCrLf & _
                   sf.GetMethod.ReflectedType.ToString & Constants.vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region


#End Region

End Class
