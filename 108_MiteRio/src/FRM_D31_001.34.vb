' Calculation and save routines for a purchase-entry form whose detail rows live in the spread
' spd1_Main. Each AutoCalc_ method multiplies two inputs or splits out tax, rounds through
' COM07_RoundDecimal or COM07_CalcZeiOff, and range-checks the result. On overflow it returns 0
' and shows a message, and it hands back a value through its ByRef outputs instead of throwing.
' ZeroClearWhenOverFlow writes 0 into a fixed set of numeric cells of one row. SubDataInsert and
' SubDataUpdate run the same read, validate and build chain, gather payment-closing and other
' warnings into one Yes/No prompt, then fill m_BgKousin and start bgwKousin; any exit that does
' not start the worker records an error in m_BgKousin and calls SubAfterKousinBtn.
Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001



    '***********************************************************************************
    '機能      : オーバーフロー時、対象行の数量・金額関連の項目をゼロクリアする
    '
    '引数      : PI_FirstRow - 対象行
    '***********************************************************************************
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        ' Each cell is addressed as the record's first row plus the field's Dan offset, in column
        ' Retu; for example, PI_FirstRow 10 with a Dan of 1 writes row 11.
        With m_SpdInfo
            ' Fields 13 and 14 are cleared only when gunyUSE_IRISU_CASE is Ari; otherwise they
            ' keep their current values.
            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then  'ケース入数を使用する場合

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, CDec(0), False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, CDec(0), False)
            End If

            ' These six fields are cleared whatever the case-count setting is.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, CDec(0), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, CDec(0), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, CDec(0), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, CDec(0), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, CDec(0), False)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, CDec(0), False)

        End With

    End Sub

    '***********************************************************************************
    '機能      : 数量の自動計算
    '
    '大引数    : PI_IriSur - 入数
    '          : PI_CaseSur - ケース数
    '
    '戻り値    : PO_Sur - 数量
    '***********************************************************************************
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, ByVal PI_CaseSur As Decimal, ByRef PO_Sur As Decimal)

        ' sMSG ends up holding at most one message to show. WarningFlg marks an overflow, whether
        ' from the range check or from an OverflowException, and in Finally it takes priority over
        ' any general error text.
        Dim sMSG As String = ""
        Dim WarningFlg As Boolean = False
        Dim wkSur As Decimal

        ' Starts at 0 so that a failure before the assignment below still returns 0.
        wkSur = CDec(0)

        Try

            ' The product is rounded to gKetaSUR_SYOSU_CALC decimal places with the UpDown class.
            ' A Decimal product too large to represent throws OverflowException, which the first
            ' Catch turns into the same overflow handling as the range check.
            wkSur = CDec(COM07_RoundDecimal(PI_IriSur * PI_CaseSur, gKetaSUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))

            ' The accepted range is ±9,999,999. For example, 12 per case × 1,000,000 cases =
            ' 12,000,000 is rejected, so the quantity becomes 0 and the re-entry message appears.
            If wkSur < -9999999 OrElse _
               wkSur > 9999999 Then
                WarningFlg = True
            End If

        Catch ex As OverflowException
            WarningFlg = True

        Catch ex As Exception
            ' GetFrame(0) of a freshly built StackTrace is this method itself, so the message
            ' names this class and method rather than the place the exception was raised.
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMSG = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            ' Overflow replaces any general error text with the fixed re-entry message and forces
            ' the result to 0.
            If WarningFlg = True Then
                wkSur = CDec(0)
                sMSG = "数量の自動計算でオーバーフローしました。" & vbCrLf & _
                       "入数、ケース数を再入力して下さい。"
            End If

            ' The modal message box is shown before the caller receives the result.
            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    Lbl_RtnSur:
        ' Reached on every path, because the two Catch blocks take every exception. The caller
        ' gets the rounded quantity, 0 after overflow, or after any other error whatever wkSur
        ' held, which is 0 when the calculation itself failed.
        PO_Sur = wkSur

    End Sub

    '***********************************************************************************
    '機能      : 金額の自動計算
    '
    '大引数    : PI_Jur - 重量
    '          : PI_GenkaFL - 原価項目（P:数量で計算/それ以外:重量で計算）
    '          : PI_Sur - 数量
    '          : PI_Tanka - 単価
    '          : PI_KngHsuFl - 金額端数区分
    '
    '戻り値    : PO_Kin - 金額
    '***********************************************************************************
    Private Sub AutoCalc_Kin(ByVal PI_Jur As Decimal, ByVal PI_GenkaFL As String, ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, ByVal PI_KngHsuFl As genmKngHsuFl, ByRef PO_Kin As Decimal)

        Dim sMSG As String = ""
        Dim WarningFlg As Boolean = False
        Dim wkKin As Decimal

        '戻り値初期-----------------------------------------------------------
        wkKin = CDec(0)
        '--------------------------------------------------------------------

        Try
            wkKin = CDec(COM07_RoundDecimal(PI_Sur * PI_Tanka, 0I, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)) '端数処理の設定にしたがう

            ' "P" selects quantity × unit price; any other value, including an empty string,
            ' selects weight × unit price. Both round to 0 decimals with the class cast from
            ' PI_KngHsuFl, so genmKngHsuFl values must match Com07_RoundKbn. Example: Sur 3 ×
            ' Tanka 150.5 = 451.5 before rounding, and the class decides between 451 and 452.
            If PI_GenkaFL = "P" Then
                '数量
                wkKin = CDec(COM07_RoundDecimal(PI_Sur * PI_Tanka, 0I, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)) '端数処理の設定にしたがう
            Else
                '重量
                wkKin = CDec(COM07_RoundDecimal(PI_Jur * PI_Tanka, 0I, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True)) '端数処理の設定にしたがう
            End If

            ' The amount limit is ±99,999,999,999 (11 digits), wider than the 7-digit limit used
            ' for quantity and weight.
            If wkKin < -99999999999D OrElse _
               wkKin > 99999999999D Then
                WarningFlg = True
            End If

        Catch ex As OverflowException
            WarningFlg = True

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMSG = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            ' Same outcome as the quantity calculation: the amount is forced to 0 and a fixed
            ' message asks for quantity and price to be re-entered.
            If WarningFlg = True Then
                wkKin = CDec(0)
                sMSG = "金額の自動計算でオーバーフローしました。" & vbCrLf & _
                       "数量、単価を再入力して下さい。"
            End If

            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    Lbl_RtnKin:
        ' Assigned after the Try, so the caller always receives an amount, 0 after overflow.
        PO_Kin = wkKin

    End Sub

    '外貨 START
    '***********************************************************************************
    '機能      : 外貨金額の自動計算
    '
    '大引数    : PI_Jur - 重量
    '          : PI_G_TankaFL - 外貨単価の原価項目（K:重量で計算/それ以外:数量で計算）
    '          : PI_Sur - 数量
    '          : PI_GaiTanka - 外貨単価
    '          : PI_KngHsuFl - 金額端数区分
    '          : PI_DecimalPlace - 外貨の小数点桁数
    '
    '戻り値    : PO_GaiKin - 外貨金額
    '***********************************************************************************
    Private Sub AutoCalc_GaiKin(ByVal PI_Jur As Decimal, ByVal PI_G_TankaFL As String, ByVal PI_Sur As Decimal, ByVal PI_GaiTanka As Decimal, ByVal PI_KngHsuFl As genmKngHsuFl, ByVal PI_DecimalPlace As Integer, ByRef PO_GaiKin As Decimal)

        '戻り値初期-----------------------------------------------------------
        Dim sMSG As String = ""
        Dim WarningFlg As Boolean = False
        ' Starts at 0, so a failure inside the calculation leaves the returned foreign amount at
        ' 0.
        Dim wkGaiKin As Decimal = 0
        '--------------------------------------------------------------------

        Try
            ' 外貨金額の計算
            If PI_G_TankaFL = "K" Then
                ' Here "K" selects weight and any other value selects quantity, the reverse of the
                ' "P" test in AutoCalc_Kin. Rounding keeps PI_DecimalPlace decimals instead of 0.
                ' For example, 3 × 12.345 = 37.035 with 2 places becomes 37.03 or 37.04 depending
                ' on the class from PI_KngHsuFl.
                wkGaiKin = CDec(COM07_RoundDecimal(PI_Jur * PI_GaiTanka, PI_DecimalPlace, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True))
            Else
                wkGaiKin = CDec(COM07_RoundDecimal(PI_Sur * PI_GaiTanka, PI_DecimalPlace, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True))
            End If

            ' オーバーフローを検出
            If wkGaiKin < -99999999999D OrElse _
               wkGaiKin > 99999999999D Then
                ' The same 11-digit limit as the home-currency amount, checked after rounding.
                WarningFlg = True
            End If

        Catch ex As OverflowException
            WarningFlg = True

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            sMSG = ex.Message & vbCrLf & vbCrLf _
                & stFrame.GetMethod.ReflectedType.ToString & vbCrLf _
                & stFrame.GetMethod.Name

        Finally
            If WarningFlg = True Then
                ' On overflow the foreign amount is cleared and the message names quantity and
                ' foreign unit price for re-entry.
                wkGaiKin = CDec(0)
                sMSG = "外貨金額の自動計算でオーバーフローしました。" & vbCrLf & _
                       "数量、外貨単価を再入力して下さい。"
            End If

            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    Lbl_RtnGaiKin:
        ' Set on every path, since no exception leaves the Try.
        PO_GaiKin = wkGaiKin
    End Sub
    '外貨 END

    '***********************************************************************************
    '機能      : 行別消費税の自動計算
    '
    '大引数    : PI_Kin - 金額
    '          : PI_TaxProcFl - 消費税処理区分
    '          : PI_TaxHsuFl - 消費税端数区分
    '          : PI_Zeirit - 消費税率（掛け率）
    '戻り値    : PO_Zeioff - （切戻しの場合の）税抜額
    '          : PO_Zei - 消費税
    '***********************************************************************************
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As genmTaxProcFl, ByVal PI_TaxHsuFl As genmTaxHsuFl, ByVal PI_Zeirit As Integer, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal)

        '戻り値初期-----------------------------------------------------------
        Dim sMSG As String = ""
        Dim WarningFlg As Boolean = False
        Dim wkZei As Decimal = 0
        ' Both outputs start at 0, so a failure that never reaches an assignment returns 0 for
        ' each.
        Dim wkZeioff As Decimal = 0
        '--------------------------------------------------------------------

        Try

            ' The three outer-tax classes share one call and the inner class uses Uti. Any other
            ' value skips tax: the full amount is passed through as the pre-tax figure with tax 0.
            Select Case PI_TaxProcFl

                Case genmTaxProcFl.DenUti '内税
                    ' The Integer rate is converted to Decimal for COM07_CalcZeiOff, which fills
                    ' wkZeioff and wkZei through its last two arguments, rounding with the class
                    ' cast from PI_TaxHsuFl.
                    COM07_CalcZeiOff(PI_Kin, CDec(PI_Zeirit), Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), wkZeioff, wkZei)

                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto, genmTaxProcFl.SeiqSoto '外税
                    COM07_CalcZeiOff(PI_Kin, CDec(PI_Zeirit), Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), wkZeioff, wkZei)

                Case Else
                    '税計算なし
                    wkZeioff = PI_Kin
                    wkZei = 0

            End Select

            ' Both outputs are checked against the 11-digit limit, and either one out of range
            ' counts as overflow.
            If wkZei < -99999999999D OrElse _
               wkZei > 99999999999D OrElse _
               wkZeioff < -99999999999D OrElse _
               wkZeioff > 99999999999D Then

                WarningFlg = True

            End If

        Catch ex As OverflowException
            WarningFlg = True

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMSG = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            If WarningFlg = True Then
                ' Both are cleared together, so the caller never gets a tax without its matching
                ' pre-tax figure.
                wkZei = CDec(0)
                wkZeioff = CDec(0)
                sMSG = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf & _
                       "数量、単価を再入力して下さい。"
            End If

            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    Lbl_RtnZei:
        ' Both ByRef outputs are assigned after the Try, so they are set on every path.
        PO_Zei = wkZei
        PO_Zeioff = wkZeioff
    End Sub

    '***********************************************************************************
    '機能      : 重量の自動計算
    '
    '大引数    : PI_TaniJur - 単位重量
    '          : PI_Sur - 数量
    '
    '戻り値    : PO_Jur - 重量
    '***********************************************************************************
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, ByVal PI_Sur As Decimal, ByRef PO_Jur As Decimal)

        Dim sMSG As String = ""
        Dim WarningFlg As Boolean = False
        Dim wkJur As Decimal

        wkJur = CDec(0)

        Try

            ' Same pattern as the quantity calculation, rounded to gKetaJUR_SYOSU_CALC places; for
            ' example, unit weight 0.25 × quantity 8 = 2.
            wkJur = CDec(COM07_RoundDecimal(PI_Sur * PI_TaniJur, gKetaJUR_SYOSU_CALC, Com07.Com07_RoundKbn.UpDown, False))

            ' Same 7-digit limit as quantity: unit weight 2.5 × quantity 5,000,000 = 12,500,000 is
            ' rejected.
            If wkJur < -9999999 OrElse _
               wkJur > 9999999 Then
                WarningFlg = True
            End If

        Catch ex As OverflowException
            WarningFlg = True

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMSG = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            ' As in the other calculations, overflow forces the weight to 0 and shows the
            ' overflow message.
            If WarningFlg = True Then
                wkJur = CDec(0)
                sMSG = "重量の自動計算でオーバーフローしました。" & vbCrLf & _
                       "数量、単位重量を再入力して下さい。"
            End If

            If sMSG <> "" Then
                MessageBox.Show(sMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    Lbl_RtnJur:
        ' Assigned after the Try, so the weight is returned on every path, 0 after overflow.
        PO_Jur = wkJur

    End Sub

    '***********************************************************************************
    '機能      : データ追加
    '
    '引数      : nothing
    '
    '機能説明  : 仕入の新規登録処理を行う。
    '
    '戻り値    : nothing
    '   
    '***********************************************************************************
    Private Sub SubDataInsert()

        ' sMsg holds a blocking error that ends up in m_BgKousin.ErrMsg, while sMsg1 collects
        ' warnings that only need a Yes answer to proceed.
        Dim sMsg As String = ""     'エラー内容格納
        Dim sMsg1 As String = ""    '警告内容格納
        ' The focus target after a validation error; the -1 row and column below mean none was
        ' chosen.
        Dim ctlFocus As Control = Nothing '入力エラー時フォーカスセット
        Dim rowFocus As Integer = -1
        Dim colFocus As Integer = -1
        ' Becomes True only after RunWorkerAsync returns. Finally uses it to decide whether this
        ' method must run the after-processing itself.
        Dim bKousin As Boolean = False          '更新処理まで到達したか？

        Try

            '同時打鍵解除
            m_nSokudenType = enmSokudenType.None

            ' Runs before ReadSpdToList, so whatever it applies to the grid is seen by the reads
            ' below.
            CellUpdateFromEditor(btnF5)

            ' The form stays disabled for the rest of the save, and this method never re-enables
            ' it itself.
            Me.Enabled = False

            '操作ログ書込み
            FK01_WriteOpeLog("追加", "仕入先コード: " & txtSirskCd.Text _
                                        & ", 伝票日付: " & txtDenYmd.Text.Trim)

            '画面入力情報をワークにセットする。
            If ReadSpdToList(sMsg) <> 0 Then
                ' Each step returns non-zero on failure with its text in sMsg, and each runs only
                ' if the previous one succeeded. Exit Sub inside Try still runs Finally, which
                ' passes sMsg on.
                Exit Sub
            End If

            '入力チェック
            If ErrCheck_2(ctlFocus, rowFocus, colFocus, sMsg) <> 0 Then
                ' ErrCheck_2 is the only step here that also reports a control, row and column to
                ' focus.
                Exit Sub
            End If

            'ヘッダーコントロールへの入力を構造体にセットする
            If ReadHdControlsToStruct(sMsg) <> 0 Then
                Exit Sub
            End If

            'SPREAD入力情報を構造体にセットする
            If UpdateBdList(sMsg) <> 0 Then
                Exit Sub
            End If

            '予定データをセット
            If SetYoteiData_Tudo(sMsg) <> 0 Then
                Exit Sub
            End If

            '警告チェック
            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                '仕入先締を行っている場合

                Dim strSimeBi As String

                '仕入先マスタ.仕入先締日をシステム日付形式に変換
                strSimeBi = Com06_99toDD(m_Sihsk.SHA_SIM_YMD)

                '締日が仕入先締日以前の場合に警告
                Select Case strSimeBi

                    ' The dates are compared as strings, so their order matches date order only
                    ' while both sides use the same fixed-width format from Com06_99toDD. When the
                    ' supplier's closed date equals the entered closing date, gunySIHAKYOKA_KBN
                    ' decides the result: Ari adds a warning, and any other value blocks with
                    ' sMsg.
                    Case Is = txtSimeYmd.Text  '締日と一致する場合

                        ' SHA_FL 1 and other values lead to the same allow-or-block decision and
                        ' differ only in wording. With 1 the printed case reads as issued,
                        ' otherwise as not issued.
                        If m_Sihsk.SHA_FL = 1 Then
                            '支払済み仕入先締処理確認区分がありの場合、警告とする
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                                End If

                            Else
                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg = txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                           "登録できません。"
                                Else
                                    sMsg = txtSimeYmd.DisplayText & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                           "登録できません。"
                                End If

                                ' Leaves with sMsg set. Finally stores it in m_BgKousin and calls
                                ' SubAfterKousinBtn, so nothing is saved.
                                Exit Sub

                            End If
                        Else
                            '支払済み仕入先締処理確認区分がありの場合、警告とする
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                Else
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                                End If

                            Else
                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg = txtSimeYmd.DisplayText & "の支払締切済みですので登録できません。"
                                Else
                                    sMsg = txtSimeYmd.DisplayText & "の支払締切済みですので登録できません。" & vbCrLf & _
                                           "支払書は未発行です。"
                                End If
                                Exit Sub
                            End If

                        End If

                    ' A supplier closed date later than the entered closing date means the entry
                    ' falls inside an already closed period, so it warns under Ari and otherwise
                    ' blocks. A closed date earlier than the entered one matches no Case and adds
                    ' nothing.
                    Case Is > txtSimeYmd.Text  '締日より仕入先締日が大きい場合

                        '支払済み仕入先締処理確認区分がありの場合、警告とする
                        If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                            If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                         "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf & vbCrLf
                            Else
                                sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                         "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf & vbCrLf
                            End If

                        Else
                            sMsg = txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                   "登録できません。"
                            Exit Sub
                        End If

                End Select

            End If


            ' All warnings appear in one prompt. Button2 (No) is the default, so pressing Enter
            ' cancels; cancelling still runs Finally, which records Result Err with an empty sMsg.
            If sMsg1 <> "" Then

                If MessageBox.Show(sMsg1 & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                                              , MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If


            '仕入トランへの更新はバックグラウンドワーカーに任せる
            With m_BgKousin
                ' Initialize clears the shared job data before the task type and timestamp are
                ' set.
                .Initialize()
                .TaskType = bgKousinType.DataInsert

                '最終更新日時
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '最後に、実更新処理を別スレッドで行う
            m_BgKick_WithWait.Initialize()
            ' RunWorkerAsync returns at once and the save runs on the worker thread. If the worker
            ' is already busy it throws InvalidOperationException, which lands in Catch with
            ' bKousin still False.
            bgwKousin.RunWorkerAsync()

            bKousin = True  '更新処理まで到達した

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            ' Covers every exit before the worker started: a failed step, a blocking closing-date
            ' error, a No answer, or an exception. Initialize first discards anything the
            ' success-path block may have written.
            If bKousin = False Then
                '別スレッドで更新処理が走らない場合は
                'エラー情報を更新用情報に転記し
                '後処理を行う
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert

                    '*** 全てのエラーでステータスバーに表示するような場合
                    '以下の行は不要
                    .Result = bgKousinResult.Err
                    ' The error text and focus target are copied so that SubAfterKousinBtn can
                    ' report them and set the focus.
                    .ErrMsg = sMsg
                    .FocusRow = rowFocus
                    .FocusCol = colFocus
                    .FocusCtl = ctlFocus
                End With

                '後処理
                SubAfterKousinBtn()

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as SubDataInsert for editing an existing slip with the DataUpdate task type. The
    ''' closing-date check looks at both the slip's previous closing date in m_SirOld and the newly
    ''' entered one, and further warnings cover slips already transferred or allocated.
    ''' </summary>
    Private Sub SubDataUpdate()

        Dim sMsg As String = ""     'エラー内容格納
        Dim sMsg1 As String = ""    '警告内容格納
        Dim ctlFocus As Control = Nothing '入力エラー時フォーカスセット
        Dim rowFocus As Integer = -1
        Dim colFocus As Integer = -1
        Dim bKousin As Boolean = False          '更新処理まで到達したか？

        ' strSimeBi is the supplier's closed date, strOldSimeBi2 is the old closing date in the
        ' same format for comparison, and strOldSimeBi3 is that date as slash text for messages.
        Dim strSimeBi As String
        Dim strOldSimeBi2 As String
        Dim strOldSimeBi3 As String

        Try

            '同時打鍵解除
            m_nSokudenType = enmSokudenType.None

            CellUpdateFromEditor(btnF5)

            Me.Enabled = False

            '操作ログ書込み
            FK01_WriteOpeLog("修正", "仕入No: " & txtDenNo.Text _
                                        & ", 仕入先コード: " & txtSirskCd.Text _
                                        & ", 伝票日付: " & txtDenYmd.Text.Trim)

            '画面入力情報をワークにセットする。
            If ReadSpdToList(sMsg) <> 0 Then
                Exit Sub
            End If

            '入力チェック
            If ErrCheck_2(ctlFocus, rowFocus, colFocus, sMsg) <> 0 Then
                Exit Sub
            End If

            'ヘッダーコントロールへの入力を構造体にセットする
            If ReadHdControlsToStruct(sMsg) <> 0 Then
                Exit Sub
            End If

            '仕入伝票Bodyの入力内容を構造体にセットする
            If UpdateBdList(sMsg) <> 0 Then
                Exit Sub
            End If

            '予定データをセット
            If SetYoteiData_Tudo(sMsg) <> 0 Then
                Exit Sub
            End If

            '警告チェック

            '締日警告
            If Trim(m_Sihsk.SHA_SIM_YMD) <> "" Then
                '仕入先締を行っている場合

                '仕入先マスタ.仕入先締日をシステム日付形式に変換
                strSimeBi = Com06_99toDD(m_Sihsk.SHA_SIM_YMD)

                '修正前締日をシステム日付形式に変換
                strOldSimeBi2 = Com06_99toDD(m_SirOld.SIME_YMD)
                '修正前締日を表示形式に変換
                strOldSimeBi3 = Com06.ToYMDFormat(strOldSimeBi2, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                '修正前締日が仕入先締日以前の場合に警告
                Select Case strSimeBi

                    ' Checks against the old closing date can only add warnings. When
                    ' gunySIHAKYOKA_KBN is not Ari, nothing is added or blocked here.
                    Case Is = strOldSimeBi2  '修正前締日と一致する場合

                        If m_Sihsk.SHA_FL = 1 Then
                            '支払済み仕入先締処理確認区分がありの場合、警告とする
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg1 &= strOldSimeBi3 & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sMsg1 &= strOldSimeBi3 & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                End If

                            End If
                        Else
                            '支払済み仕入先締処理確認区分がありの場合、警告とする
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg1 &= strOldSimeBi3 & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sMsg1 &= strOldSimeBi3 & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理を行って下さい。）" & vbCrLf
                                End If

                            End If
                        End If

                    ' A closed date past the old closing date means the slip already sat in a
                    ' closed period; it warns only under Ari.
                    Case Is > strOldSimeBi2  '修正前締日より仕入先締日が大きい場合

                        '支払済み仕入先締処理確認区分がありの場合、警告とする
                        If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                            If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                sMsg1 &= strOldSimeBi3 & "の支払締切済みです。" & vbCrLf & _
                                         "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理を行って下さい。）" & vbCrLf
                            Else
                                sMsg1 &= strOldSimeBi3 & "の支払締切済みです。" & vbCrLf & _
                                         "（[はい]を押下した場合は、再度" & strOldSimeBi3 & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                            End If

                        End If

                End Select

                ' The new date is checked only when it differs from the old one. Unlike the
                ' old-date check, this one can block with sMsg when gunySIHAKYOKA_KBN is not Ari.
                If strOldSimeBi2 <> txtSimeYmd.Text Then
                    Select Case strSimeBi

                        Case Is = txtSimeYmd.Text  '修正後締日と一致する場合

                            If m_Sihsk.SHA_FL = 1 Then
                                '支払済み仕入先締処理確認区分がありの場合、警告とする
                                If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                    If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                        sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                    End If

                                Else
                                    If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                        sMsg = txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                               "修正できません。"
                                    Else
                                        sMsg = txtSimeYmd.DisplayText & "の支払締切済み、支払書発行済みです。" & vbCrLf & _
                                               "修正できません。"
                                    End If

                                    Exit Sub

                                End If
                            Else
                                '支払済み仕入先締処理確認区分がありの場合、警告とする
                                If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                    If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                        sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf
                                    Else
                                        sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済み、支払書未発行です。" & vbCrLf & _
                                                 "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf
                                    End If

                                Else
                                    If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                        sMsg = txtSimeYmd.DisplayText & "の支払締切済みですので修正できません。"
                                    Else
                                        sMsg = txtSimeYmd.DisplayText & "の支払締切済みですので修正できません。" & vbCrLf & _
                                               "支払書は未発行です。"
                                    End If
                                    Exit Sub
                                End If
                            End If

                        Case Is > txtSimeYmd.Text  '修正後締日より仕入先締日が大きい場合

                            '支払済み仕入先締処理確認区分がありの場合、警告とする
                            If gunySIHAKYOKA_KBN = genmKyokaKbn.Ari Then

                                If m_Sihsk.CHU_PRN_FL = genmChuPrnFL.Nasi Then
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理を行って下さい。）" & vbCrLf
                                Else
                                    sMsg1 &= txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                             "（[はい]を押下した場合は、再度" & txtSimeYmd.DisplayText & "の支払締切処理及び支払書発行を行って下さい。）" & vbCrLf
                                End If

                            Else
                                sMsg = txtSimeYmd.DisplayText & "の支払締切済みです。" & vbCrLf & _
                                        "修正できません。"
                                Exit Sub
                            End If

                    End Select

                    If Not sMsg1 = "" Then
                        ' The date-change heading is added when any warning has been gathered so
                        ' far, including those from the old-date check.
                        sMsg1 = "支払締日を" & strOldSimeBi3 & "から" & txtSimeYmd.DisplayText & "へ変更しようとしています。" & vbCrLf & sMsg1
                    End If
                End If
            End If


            ' A blank line separates the closing-date warnings from the transfer and allocation
            ' warnings that follow.
            If Not sMsg1 = "" Then
                sMsg1 = sMsg1 & vbCrLf
            End If
            '仕入伝票転記済フラグ警告

            If m_SirOld.TENSO_FL = genmTensoFl.Sumi Then        '仕入伝票は転記済

                ' Warns when the old slip was already transferred. The added line depends on
                ' gunyAKAKUROTENKI_KBN: Ari says reversing and corrected slips will be issued, and
                ' otherwise the accounting data must be corrected by hand.
                sMsg1 = sMsg1 & "転記済みのデータを更新しようとしています。" & vbCrLf
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    sMsg1 &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbCrLf
                Else
                    sMsg1 &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbCrLf
                End If
                sMsg1 = sMsg1 & vbCrLf
            End If

            '輸入経費配賦済警告

            If m_SirOld.HAIFU_SUMI_FL = 1 Then

                ' A HAIFU_SUMI_FL of 1 adds an allocation warning. This warning does not depend on
                ' closing dates and shares the single prompt below.
                sMsg1 = sMsg1 & "輸入経費配賦済みのデータを更新しようとしています。" & vbCrLf
                sMsg1 = sMsg1 & "（[はい]を選択した場合は必要に応じて再配賦（輸入経費伝票の修正）を行って下さい。）" & vbCrLf
                sMsg1 = sMsg1 & vbCrLf
            End If

            If sMsg1 <> "" Then

                ' As on insert, No is the default button, and declining exits through Finally
                ' without saving.
                If MessageBox.Show(sMsg1 & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question _
                                                              , MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                End If
            End If

            '仕入トランへの更新はバックグラウンドワーカーに任せる
            With m_BgKousin
                .Initialize()
                ' The update task type is set after Initialize clears the shared job data.
                .TaskType = bgKousinType.DataUpdate

                '最終更新日時
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '最後に、実更新処理を別スレッドで行う
            m_BgKick_WithWait.Initialize()
            bgwKousin.RunWorkerAsync()

            bKousin = True  '更新処理まで到達した

        Catch ex As Exception
            Dim stTrace As New System.Diagnostics.StackTrace()
            Dim stFrame As System.Diagnostics.StackFrame = stTrace.GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf _
               & stFrame.GetMethod.ReflectedType.ToString() & vbCrLf _
               & stFrame.GetMethod.Name

        Finally
            ' Same after-processing as on insert, tagged with the DataUpdate task type.
            If bKousin = False Then
                '別スレッドで更新処理が走らない場合は
                'エラー情報を更新用情報に転記し
                '後処理を行う
                With m_BgKousin
                    .Initialize()
                    .TaskType = bgKousinType.DataUpdate

                    '*** 全てのエラーでステータスバーに表示するような場合
                    '以下の行は不要
                    .Result = bgKousinResult.Err
                    .ErrMsg = sMsg
                    .FocusRow = rowFocus
                    .FocusCol = colFocus
                    .FocusCtl = ctlFocus
                End With

                '後処理
                SubAfterKousinBtn()

            End If
        End Try
    End Sub


End Class
