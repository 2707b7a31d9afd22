' Keeps the slip-entry form's header and spread detail rows consistent when the document's
' tax-processing setting changes, and handles input on the delivery-destination code, currency,
' exchange-rate and summary-code controls. The tax routine hides the cell editor and adjusts the
' cash/credit choice. It then walks every detail record of spd1_Main, rewriting document-class
' codes, tax rate, unit price, amount, line tax and foreign-currency values, and finally refreshes
' the footer and totals and restores the editor at m_curRow/m_curCol. The lookup handlers call
' FK02 search routines, which leave the chosen record in shared FK02 structures that the handlers
' copy into text boxes. Currency and rate changes push the new rate through
' ResetGaiTankaAndGaiKin_AllLine.
Imports MiteRio.FKDef
Imports MiteRio.SpdComm2
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '-----< 現在の入力位置保持 >--------------------
    '------------------------------------------------

    '----------------------------------------------------------------
    '-----< 税処理が変わった時の画面内・スプレッド項目の再セット >-----
    '----------------------------------------------------------------
#Region "税処理が変わった時の画面内・スプレッド項目の再セット"
    ''' <summary>
    ''' Returns 0 on success. If any Exit Function fires or an exception is caught, it returns -255
    ''' with the reason in PO_ErrMsg. PI_TaxProcFl_Old is the setting before the change, and
    ''' m_Target.TAX_PROC_FL already holds the new one.
    ''' </summary>
    Private Function RefreshHdAndBd_on_TaxProcFlChanged(ByVal PI_TaxProcFl_Old As FKDef.genmTaxProcFl, ByRef PO_ErrMsg As String) As Integer

        ' The failure value is set first, so every early Exit Function reports failure without
        ' assigning it again.
        RefreshHdAndBd_on_TaxProcFlChanged = -255

        Dim wkZeiOff, wkZeiOn As Decimal
        Dim needsInitDenku As Boolean = False
        Dim targetDenkuCd As String
        Dim wkKazeiCd As String
        Dim wkKazeiRitu As Integer
        ' The rate is read once, before the loop, and every row's foreign-currency conversion uses
        ' this same value.
        Dim wkRate As Decimal = txtRate.Value.Value
        Dim wkKosu, wkTanka, wkKin, wkSuryou, wkIrisu As Decimal
        Dim wkTanni As String
        Dim wkGaiTanka, wkGaiKin As Decimal
        Try
            PO_ErrMsg = ""
            ' The form stays disabled while cells are rewritten, and the Finally block re-enables
            ' it even when an error or exception ends the routine early.
            Me.Enabled = False

            ' The in-cell editor is hidden before cells are written directly, and the ShowEditor
            ' call at the end puts it back at the saved position.
            HideEditor(False)

            SetSelectedIndex_CboTaxProcFl(m_Target.TAX_PROC_FL)

            ' When the new value is 0, the cash option is hidden and disabled. Any other value
            ' makes it visible and usable again.
            If m_Target.TAX_PROC_FL = 0 Then

                If m_Target.GENKAKE_FL = genmGenKakeFl.Cash Then '現金の場合は掛けに変更・画面にセット・初期伝区を再設定（もう今は現金伝区が消されたから）

                    m_Target.GENKAKE_FL = genmGenKakeFl.Kake
                    SetRadGenkakeFl(m_Target.GENKAKE_FL)

                    ' This flag makes the row loop move each row's document-class code into the
                    ' family that matches the new cash/credit flag.
                    needsInitDenku = True

                    ' The document-class list is reloaded so it holds only entries whose flag is
                    ' the current one or 0. A negative result ends the routine with -255.
                    If FK07.FK07_SetDenkuLst("5", m_Denku, cboEditor_Denku, PO_ErrMsg, 1, "(C06.GENKAKE_FL IN (" & m_Target.GENKAKE_FL & ", " & 0 & "))", False) < 0 Then
                        Exit Function
                    End If

                    ' GENKAKE_FL was set to Kake just above, so this selects the initial index of
                    ' "510".
                    Select Case m_Target.GENKAKE_FL
                        Case genmGenKakeFl.Cash
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "520")
                        Case genmGenKakeFl.Mae
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "530")
                        Case Else
                            m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, "510")
                    End Select

                End If

                With radGenkakeFl_Cash
                    .Enabled = False
                    .Visible = False
                End With

            Else

                With radGenkakeFl_Cash
                    .Enabled = True
                    .Visible = True
                End With

            End If

            With m_SpdInfo
                ' Each record spans DanSuu physical rows, so lngRow steps through the first row of
                ' each record, and a field sits at row lngRow + Fld(n).Dan, column Fld(n).Retu.
                ' Example: RowCount 12 and DanSuu 3 give lngRow 0, 3, 6, 9.
                For lngRow As Integer = 0 To spd1_Main.RowCount - 1 - .DanSuu + 1 Step .DanSuu

                    targetDenkuCd = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(39).Dan, .Fld(39).Retu)
                    SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(4).Dan, .Fld(4).Retu)
                    SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(7).Dan, .Fld(7).Retu)
                    wkTanni = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(13).Dan, .Fld(13).Retu)
                    wkIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(15).Dan, .Fld(15).Retu)
                    wkSuryou = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(17).Dan, .Fld(17).Retu)
                    wkKosu = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(16).Dan, .Fld(16).Retu)
                    SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(14).Dan, .Fld(14).Retu)
                    wkTanka = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(24).Dan, .Fld(24).Retu)
                    wkKin = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(25).Dan, .Fld(25).Retu)
                    wkGaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(20).Dan, .Fld(20).Retu)
                    wkGaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, lngRow + .Fld(21).Dan, .Fld(21).Retu)
                    wkKazeiCd = SpdComm.GetCellValue_String(spd1_Main, lngRow + .Fld(41).Dan, .Fld(41).Retu)
                    wkKazeiRitu = SpdComm.GetCellValue_Integer(spd1_Main, lngRow + .Fld(42).Dan, .Fld(42).Retu)

                    ' Within each group the last digit is kept, and the tens digit is chosen from
                    ' the flag: 1 for Kake and any other value, 2 for Cash, 3 for Mae. For
                    ' example, "521" under Kake becomes "511".
                    If needsInitDenku Then
                        '伝区を現掛区分に合わせて置き換える
                        Select Case targetDenkuCd
                            Case "510", "520", "530" 'それぞれ売掛金、現金、前受金
                                Select Case m_Target.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        targetDenkuCd = "520"
                                    Case genmGenKakeFl.Mae
                                        targetDenkuCd = "530"
                                    Case Else
                                        targetDenkuCd = "510"
                                End Select
                            ' The same mapping applies to the other families: "511/521/531",
                            ' "512/522/532" and "513/523/533".
                            Case "511", "521", "531"
                                Select Case m_Target.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        targetDenkuCd = "521"
                                    Case genmGenKakeFl.Mae
                                        targetDenkuCd = "531"
                                    Case Else
                                        targetDenkuCd = "511"
                                End Select
                            Case "512", "522", "532"
                                Select Case m_Target.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        targetDenkuCd = "522"
                                    Case genmGenKakeFl.Mae
                                        targetDenkuCd = "532"
                                    Case Else
                                        targetDenkuCd = "512"
                                End Select
                            Case "513", "523", "533"
                                Select Case m_Target.GENKAKE_FL
                                    Case genmGenKakeFl.Cash
                                        targetDenkuCd = "523"
                                    Case genmGenKakeFl.Mae
                                        targetDenkuCd = "533"
                                    Case Else
                                        targetDenkuCd = "513"
                                End Select
                            Case "590", "591"
                                '"590", "591"はそのまま
                            Case Else
                                ' An unknown code stops the whole routine. Rows processed before
                                ' this one keep the values already written to them.
                                PO_ErrMsg = "システムエラーです。" & ControlChars.CrLf & "表示中の伝票の明細に予期しない伝区「" & targetDenkuCd & "」が設定されています。"
                                Exit Function
                        End Select

                        Dim targetDenkuIdx As Integer
                        ' A result of -1 means the code is not in the list just reloaded, which
                        ' holds only the current flag's entries and flag 0.
                        targetDenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, targetDenkuCd)
                        If targetDenkuIdx = -1 Then
                            PO_ErrMsg = "システムエラーです。" & ControlChars.CrLf & _
                                "伝区マスタに伝区コード＝" & targetDenkuCd & "のレコードがありません。"
                            Exit Function
                        End If

                        ' Both the code field and its display name in field 3 are updated, so the
                        ' row shows the name that matches its new code.
                        SpdComm.SetCellValue_String(spd1_Main, lngRow + .Fld(39).Dan, .Fld(39).Retu, _
                                                    targetDenkuCd, False)
                        SpdComm.SetCellValue_String(spd1_Main, lngRow + .Fld(3).Dan, .Fld(3).Retu, _
                                                    m_Denku(targetDenkuIdx).DENKU_RM, False)
                    End If

                    '課税区分から税率を取得
                    wkKazeiRitu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, wkKazeiCd, m_KjnDate.TaxKjnYmd)

                    '金額の再計算（伝票_税処理が伝票内税とそれ以外の間で変わったとき）
                    If (PI_TaxProcFl_Old = genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL <> genmTaxProcFl.DenUti) OrElse
                       (PI_TaxProcFl_Old <> genmTaxProcFl.DenUti AndAlso m_Target.TAX_PROC_FL = genmTaxProcFl.DenUti) Then

                        ' Prices change only when the setting moves into or out of DenUti. Leaving
                        ' DenUti, the old price is treated as tax-inclusive and replaced by
                        ' wkZeiOff. Entering DenUti, the old price is treated as tax-exclusive and
                        ' replaced by wkZeiOff + wkZeiOn.
                        If PI_TaxProcFl_Old = genmTaxProcFl.DenUti Then '内→外
                            Com07.COM07_CalcZeiOff(wkTanka, wkKazeiRitu, Com07.Com07_Zeikbn.Uti, m_Toksk.TAX_HSU_FL, wkZeiOff, wkZeiOn)
                            wkTanka = wkZeiOff
                        Else '外→内
                            Com07.COM07_CalcZeiOff(wkTanka, wkKazeiRitu, Com07.Com07_Zeikbn.Soto, m_Toksk.TAX_HSU_FL, wkZeiOff, wkZeiOn)
                            wkTanka = wkZeiOff + wkZeiOn
                        End If

                        'この時点での単価から金額を再計算
                        AutoCalc_Kin(wkSuryou, _
                                     wkTanni, _
                                     wkIrisu, _
                                     wkKosu, _
                                     wkTanka, _
                                     m_Toksk.KNG_HSU_FL, _
                                     wkKin)

                        ' For JPY, the foreign values equal the yen values. A zero rate sets them
                        ' to 0 instead of dividing. Otherwise the price and amount are divided by
                        ' the rate and rounded to the currency's digit counts with the customer's
                        ' rounding flag; for example, 1500 at rate 150 gives 10 before rounding.
                        If m_Target.TUKA_CD = "JPY" Then
                            wkGaiTanka = wkTanka
                            wkGaiKin = wkKin
                        ElseIf wkRate = 0 Then
                            wkGaiTanka = 0
                            wkGaiKin = 0
                        Else
                            '外貨単価・外貨金額を再計算
                            wkGaiTanka = CDec(Com07.COM07_RoundDecimal(wkTanka / wkRate, m_Target.GAI_TANKA_KETA, m_Toksk.KNG_HSU_FL, False))
                            wkGaiKin = CDec(Com07.COM07_RoundDecimal(wkKin / wkRate, m_Target.GAI_KIN_KETA, m_Toksk.KNG_HSU_FL, False))
                        End If
                    End If

                    'この時点での金額を使って伝票の税処理に即した行単位の消税・内消税を計算し、画面変数へセット
                    AutoCalc_LineZei(wkKin, _
                                     m_Target.TAX_PROC_FL, _
                                     m_Toksk.TAX_HSU_FL, _
                                     wkKazeiRitu, _
                                     wkZeiOff, wkZeiOn)

                    ' The wkZeiOff/wkZeiOn values stored in fields 44 and 45 come from
                    ' AutoCalc_LineZei, which runs after the price conversion. When no conversion
                    ' happened, the price, amount and foreign values are written back as they were
                    ' read.
                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(24).Dan, .Fld(24).Retu, wkTanka, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(25).Dan, .Fld(25).Retu, wkKin, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(44).Dan, .Fld(44).Retu, wkZeiOff, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(45).Dan, .Fld(45).Retu, wkZeiOn, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(20).Dan, .Fld(20).Retu, wkGaiTanka, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, lngRow + .Fld(21).Dan, .Fld(21).Retu, wkGaiKin, False)

                    ' The rate written back comes from the tax-category master for the tax base
                    ' date, so every row carries the rate in effect for that date.
                    SpdComm.SetCellValue_Integer(spd1_Main, lngRow + .Fld(42).Dan, .Fld(42).Retu, wkKazeiRitu, False)

                Next
            End With

            ' The footer is recalculated only after every row is rewritten, and a nonzero result
            ' leaves the return value at -255. RefreshTotal(-1) then recomputes the totals.
            If SetFooterPropaties(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            RefreshTotal(-1)

            '入力・選択位置を元に戻す
            ShowEditor(m_curRow, m_curCol, False, False)

            RefreshHdAndBd_on_TaxProcFlChanged = 0

        Catch ex As Exception
            ' The message combines the exception text with the declaring type and name of the
            ' method in the current stack frame. The return value stays -255.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                            .GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                            .GetMethod.Name
            End With
        Finally
            ' Re-enabling here runs on every exit path, including early Exit Function and caught
            ' exceptions.
            Me.Enabled = True
        End Try
    End Function

#End Region
    '---------------------------------------
    'イベント処理
    '---------------------------------------

#Region "納入先CD テキストボックス"
    ''' <summary>
    ''' Enter moves focus, forward without Shift and backward with it. Space or F4 opens a
    ''' prefix-match search seeded with the current text. The selected record fills all the delivery
    ''' fields, and Modified is cleared so that Validating does not search again.
    ''' </summary>
    Private Sub txtNounyuCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuCd.KeyDown
        Dim estNounyuKnskInitJoken As typNounyuKnskInitJoken
        estNounyuKnskInitJoken = Nothing

        ' The typed text is saved before the search because txtNounyuCd.Text is overwritten with
        ' the selected code afterwards.
        Dim strEisiTmp As String = txtNounyuCd.Text

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                'フォーカス移動
                e.Handled = True
                Com09.SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
                Exit Sub
            Case Windows.Forms.Keys.Space, _
                 Windows.Forms.Keys.F4
                '検索ダイアログの表示
                '前方一致させるため、現在の入力テキストで
                '検索ダイアログを指定する
                '
                ' 検索時、表示条件：有効なものとする
                ' 検索時、検索条件：現在のテキストで前方一致検索のものとする

                If txtNounyuCd.ReadOnly Then Exit Sub

                'フォーカス移動 以外は e.Handledをセットする(F4:フォーカス移動)
                If e.KeyCode <> Windows.Forms.Keys.F4 Then
                    e.Handled = True
                End If

                '検索のタイプに応じ検索初期条件を設定
                estNounyuKnskInitJoken.Initialize()

                ' The search is narrowed by the staff member's business unit or by the current
                ' customer code, depending on this system setting. Any other setting leaves both
                ' filters at their initialized values.
                Select Case FK01.gunyKNSK_INIT_URI_NOUNYU
                    Case genmKnskInitUriNounyu.TanJigyou
                        estNounyuKnskInitJoken.JigyouCd = m_Tanto.JIGYOU_CD
                    Case genmKnskInitUriNounyu.Toksk
                        estNounyuKnskInitJoken.TokskCd = txtTokskCd.Text
                End Select

                FK02.gusrFK02_NounyuCdTop = strEisiTmp

                ' A nonzero result ends the handler and leaves every delivery field untouched.
                If FK02.FK02_Search_Nounyusaki(estNounyuKnskInitJoken.TokskCd, txtNounyuCd.Text, True, FK02.FK02Siyokbn.SiyoOn, estNounyuKnskInitJoken.JigyouCd) <> 0 Then
                    Exit Sub '※ｴﾗｰ
                End If

                ' The update button is enabled only when the selected code differs from what was
                ' already in the box.
                If txtNounyuCd.Text <> FK02.gusrFK02_Nounyu.NOUNYU_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                With FK02.gusrFK02_Nounyu
                    txtNounyuCd.Text = .NOUNYU_CD
                    ' Clearing Modified stops Validating from repeating an exact-match lookup on a
                    ' code that came from the dialog.
                    txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    txtFaxNo.Text = .FAXNO
                    ' The third and fourth address lines and the contact name are copied only for
                    ' a foreign-type customer. Otherwise those boxes keep their previous content.
                    If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                        txtAdr3.Text = .ADR3
                        txtAdr4.Text = .ADR4
                        txtNounyuGotantou.Text = .GOTANTOU
                    End If
                End With
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' This runs only when the code was edited. An exact match fills the fields; no match clears
    ''' every field, including the code; a blank code asks before clearing the rest. e.Cancel is
    ''' never set, so focus always leaves.
    ''' </summary>
    Private Sub txtNounyuCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNounyuCd.Validating

        If txtNounyuCd.Modified Then

            '入力されていれば入力チェック
            '入力されていなければ入力内容はクリア
            If txtNounyuCd.Text <> "" Then
                'マスタ検索処理
                'マスタに既に存在するかチェック
                '対象マスタ：納入先マスタ
                '検索条件  ：テキストのコードで完全一致検索を行う

                If FK02.FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then

                    With FK02.gusrFK02_Nounyu
                        txtNounyuCd.Text = .NOUNYU_CD
                        txtNounyuNm1.Text = .NOUNYU_NM1
                        txtNounyuNm2.Text = .NOUNYU_NM2
                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2
                        txtTelNo.Text = .TELNO
                        txtFaxNo.Text = .FAXNO
                        If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                            txtAdr3.Text = .ADR3
                            txtAdr4.Text = .ADR4
                            txtNounyuGotantou.Text = .GOTANTOU
                        End If
                    End With

                Else

                    ' When no match is found, every delivery field is cleared, including the
                    ' foreign-only ones, whatever the customer type.
                    txtNounyuCd.Text = "" : txtNounyuNm1.Text = "" : txtNounyuNm2.Text = "" : txtPostNo.Text = ""
                    txtAdr1.Text = "" : txtAdr2.Text = "" : txtAdr3.Text = "" : txtAdr4.Text = "" : txtTelNo.Text = "" : txtFaxNo.Text = ""
                    txtNounyuGotantou.Text = ""

                End If
            Else
                ' Answering No keeps the other fields as they were. Answering Yes clears them,
                ' while the code box is already empty.
                If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Else
                    txtNounyuNm1.Text = "" : txtNounyuNm2.Text = "" : txtPostNo.Text = ""
                    txtAdr1.Text = "" : txtAdr2.Text = "" : txtAdr3.Text = "" : txtAdr4.Text = "" : txtTelNo.Text = "" : txtFaxNo.Text = ""
                    txtNounyuGotantou.Text = ""
                End If
            End If

            ' Clearing the flag means that leaving the box again without editing it skips
            ' validation.
            txtNounyuCd.Modified = False

        End If

    End Sub


#End Region

#Region "通貨CD コンボボックス"
    ''' <summary>
    ''' Choosing JPY fixes the rate at 1 and makes it read-only. Any other currency takes its rate
    ''' for the rate base date and stays editable. Every line's foreign price and amount are then
    ''' recomputed while the editor is hidden.
    ''' </summary>
    Private Sub cboTuka_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTuka.Validating
        If cboTuka.Modified Then
            If cboTuka.SelectedItem.Text = "JPY" Then
                With txtRate
                    .Value = 1D
                    .Modified = False
                    .ReadOnly = True
                End With
            Else
                With txtRate
                    .Value = MDL_FK25.FK25_GetRate(cboTuka.SelectedItem.Text, m_KjnDate.RateKjnYmd)
                    .Modified = False
                    .ReadOnly = False
                End With
            End If

            HideEditor(False)
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value.Value, True)
            ShowEditor(m_curRow, m_curCol, False, False)

            cboTuka.Modified = False
        End If
    End Sub

    ''' <summary>
    ''' The code and digit counts come from m_TukaLst at the combo's index, so that list must stay
    ''' in the same order as the combo items. A negative index, meaning no selection, changes
    ''' nothing.
    ''' </summary>
    Private Sub cboTuka_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTuka.SelectedIndexChanged
        If cboTuka.SelectedIndex >= 0 Then
            m_Target.TUKA_CD = m_TukaLst(cboTuka.SelectedIndex).TUKA_CD
            m_Target.GAI_TANKA_KETA = m_TukaLst(cboTuka.SelectedIndex).TANKA_KETA
            m_Target.GAI_KIN_KETA = m_TukaLst(cboTuka.SelectedIndex).KIN_KETA
        End If
    End Sub
#End Region

#Region "通貨CD レート"
    ''' <summary>
    ''' A manual rate change recomputes every line's foreign values. EditorUpdateFromCell then
    ''' refreshes the active editor from its cell instead of hiding and reshowing it.
    ''' </summary>
    Private Sub txtRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRate.Validating
        If txtRate.Modified Then
            ResetGaiTankaAndGaiKin_AllLine(txtRate.Value.Value, False)
            EditorUpdateFromCell()
            txtRate.Modified = False
        End If
    End Sub
#End Region

#Region "摘要CD テキストボックス"
    ''' <summary>
    ''' Enter is handled and the handler exits here, so the second Select only ever sees other keys.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True)
                Exit Sub
        End Select

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Space, _
                 Windows.Forms.Keys.F4
                '検索ダイアログの表示
                '前方一致させるため、現在の入力テキストで
                '検索ダイアログを指定する
                '
                ' 検索時、表示条件：有効なものとする
                ' 検索時、検索条件：現在のテキストで前方一致検索のものとする

                If txtTekiCd.ReadOnly Then Exit Sub

                'フォーカス移動 以外は e.Handledをセットする(F4:フォーカス移動)
                If e.KeyCode <> Windows.Forms.Keys.F4 Then
                    e.Handled = True
                End If

                ' A nonzero result means no record was chosen, and the code and names stay as they
                ' were.
                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then
                    Exit Sub
                End If

                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If

                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False  '変更通知無しを無理矢理通知
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
        End Select
    End Sub

    ''' <summary>
    ''' When an edited code has no exact match, the code and both names are cleared. A blank code
    ''' clears nothing, so the names stay as they were.
    ''' </summary>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating

        If txtTekiCd.Modified Then

            '入力されていれば入力チェック
            If txtTekiCd.Text <> "" Then
                'マスタ検索処理
                'マスタに既に存在するかチェック
                '対象マスタ：摘要マスタ
                '検索条件  ：テキストのコードで完全一致検索を行う

                If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then

                    With FK02.gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm1.Text = .TEKI_NM1
                        txtTekiNm2.Text = .TEKI_NM2
                    End With

                Else

                    txtTekiCd.Text = ""
                    txtTekiNm1.Text = ""
                    txtTekiNm2.Text = ""

                End If
            End If

            txtTekiCd.Modified = False

        End If
    End Sub
#End Region

End Class
