' Holds the automatic calculation helpers and the insert handler for this form. Each AutoCalc_
' routine multiplies its inputs, rounds through Com07.COM07_RoundDecimal, range-checks the result,
' and on overflow shows a warning and returns 0 through its ByRef output, so the caller never has
' to handle an exception. ZeroClearWhenOverFlow writes 0 into a fixed set of cells in one row
' block of spd1_Main. SubDataInsert runs a chain of read and check steps, prepares
' collection-schedule and billing-closure handling on m_UriNew and m_Seqsk, asks for confirmation,
' then fills m_BgKousin and starts bgwKousin. If any step fails before the worker starts, it
' instead fills m_BgKousin with an error and calls SubAfterKousinBtn.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

Partial Public Class FRM_D11_001

    Inherits FRM_COM01_001

#Region "定数定義"

#End Region

#Region "宣言"

#Region "型定義"

    '---------------------------------------------------------------------------
    '各種対象情報を収容する型
    '---------------------------------------------------------------------------

#End Region

#End Region

#Region "コントロール"
#End Region

#Region "共通固定関数"

#Region "金額計算関連関数  "

    ''' <summary>
    ''' Writes 0 into several cells of the row block that starts at PI_FirstRow. Each field
    ''' descriptor in m_SpdInfo.Fld supplies a row offset (.Dan) and a column (.Retu). For example,
    ''' with PI_FirstRow 10 and a field whose .Dan is 1, the cell written is on row 11 at that
    ''' field's .Retu column.
    ''' </summary>
    Private Sub ZeroClearWhenOverFlow(ByVal PI_FirstRow As Integer)

        With m_SpdInfo

            ' The two cells below are cleared only when gunyUSE_IRISU_CASE equals Ari. Otherwise
            ' they keep their current values.
            If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                '入数
                With .Fld(14)
                    ' The target row is the block's first row plus this field's own offset, so the
                    ' fields of one record can lie on different rows.
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                      .Retu, _
                                                      0, False)
                End With

                'ケース数
                With .Fld(15)
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                      .Retu, _
                                                      0, False)
                End With
            End If

            ' These eight fields (17, 16, 22, 23, 24, 25, 20 and 21) are cleared whatever the
            ' setting is. Each write is independent, so their order does not matter.
            With .Fld(17)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(16)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(22)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(23)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(24)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(25)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(20)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With
            With .Fld(21)
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, _
                                                  .Retu, _
                                                  0, False)
            End With

        End With

    End Sub

    '---------------------------------------------------------------------------
    '処理概要    : ケース入数、数量の自動計算を行う
    '               処理中にオーバーフローすれば、0をセットする
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_Sur(ByVal PI_IriSur As Decimal, _
                               ByVal PI_CaseSur As Decimal, _
                               ByRef PO_Sur As Decimal)

        ' strMsg stays empty unless something fails; the Finally block uses it to decide whether
        ' to show a warning.
        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        ' Starts at 0, so an exception thrown during the rounding call also leaves 0 as the
        ' returned quantity.
        Dim tmpSur As Decimal = 0

        ' The quantity is the product of the two inputs, rounded to gKetaSUR_SYOSU_CALC decimal
        ' places in UpDown mode. For example, 12 × 2.5 = 30 is returned unchanged.
        Try

            '数量を求める
            tmpSur = Com07.COM07_RoundDecimal(PI_IriSur * PI_CaseSur, _
                        gKetaSUR_SYOSU_CALC, _
                        Com07.Com07_RoundKbn.UpDown, _
                        False)

            ' The limit is ±9,999,999 and applies to the rounded value. For example, 5000 × 2500 =
            ' 12,500,000 exceeds it and is treated like an arithmetic overflow.
            If tmpSur < -9999999 OrElse 9999999 < tmpSur Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            errOverFlow = True
        Catch ex As Exception
            ' Other failures build a message from the exception text plus the reflected type and
            ' method name of the current stack frame. The quantity stays at 0 because the
            ' assignment never completed.
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' On overflow the fixed overflow text replaces any other message, and the result is
            ' forced to 0.
            If errOverFlow = True Then
                tmpSur = 0
                strMsg = "数量の自動計算でオーバーフローしました。" & vbCrLf _
                            & "入数、ケース数を再入力して下さい。"
            End If
            ' The warning is shown whenever a message exists, so both overflow and unexpected
            ' errors reach the user from this one place.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Assigned after the Try block, so the caller always receives either the computed quantity
        ' or 0.
        PO_Sur = tmpSur

    End Sub
    '---------------------------------------------------------------------------
    '処理概要    : 原価計算を行う
    '               処理中にオーバーフローすれば、0をセットする
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_Genka(ByVal PI_Jur As Decimal, _
                               ByVal PI_GTankaFl As String, _
                               ByVal PI_CaseSur As Decimal, _
                               ByVal PI_LotKbn As FKDef.genmLotFl, _
                               ByVal PI_Sur As Decimal, _
                               ByVal PI_GenTanka As Decimal, _
                               ByVal PI_HinGenkaHou As FKDef.genmGenkaHou, _
                               ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, _
                               ByRef PO_Genka As Decimal)

        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        Dim tmpGenka As Decimal = 0 ' 原価

        ' The base for cost depends on the cost-price flag. "P" multiplies quantity, "C"
        ' multiplies case count, and any other value, including an empty string, multiplies
        ' weight.
        Try

            '原価単価金額 = 数量 × 原単価
            If PI_GTankaFl = "P" Then

                ' 原単価Flが 「P（バラ）」  'バラ単価
                tmpGenka = Com07.COM07_RoundDecimal(PI_Sur * PI_GenTanka, _
                             0, _
                             Com07.Com07_RoundKbn.UpDown, _
                             False)

            ElseIf PI_GTankaFl = "C" Then
                ' 原単価Flが 「C（ケース）」 'ケース単価
                tmpGenka = Com07.COM07_RoundDecimal(PI_CaseSur * PI_GenTanka, _
                             0, _
                             Com07.Com07_RoundKbn.UpDown, _
                             False)

            Else
                ' 原単価Flが 「K（空白）」
                tmpGenka = Com07.COM07_RoundDecimal(PI_Jur * PI_GenTanka, _
                             0, _
                             Com07.Com07_RoundKbn.UpDown, _
                             False)

            End If

            ' The cost limit is ±99,999,999,999 (eleven digits), which is wider than the quantity
            ' and weight limit of seven digits.
            If tmpGenka < -99999999999D OrElse 99999999999D < tmpGenka Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            ' Decimal overflow from the multiplication joins the same path as an out-of-range
            ' result.
            errOverFlow = True
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' Overflow forces cost to 0 and tells the user to re-enter quantity and cost price.
            If errOverFlow = True Then
                tmpGenka = 0
                strMsg = "原価の自動計算でオーバーフローしました。" & vbCrLf _
                            & "数量、原単価を再入力して下さい。"
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The caller gets the rounded cost, or 0 after any failure.
        PO_Genka = tmpGenka

    End Sub

    '---------------------------------------------------------------------------
    '処理概要    : 金額計算を行う
    '               処理中にオーバーフローすれば、0をセットする
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_Kin(ByVal PI_Jur As Decimal, _
                               ByVal PI_TankaKbn As String, _
                               ByVal PI_CaseSur As Decimal, _
                               ByVal PI_Sur As Decimal, _
                               ByVal PI_Tanka As Decimal, _
                               ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, _
                               ByRef PO_Kin As Decimal)

        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        Dim tmpKin As Decimal = 0

        ' Only the codes "P", "C" and "K" produce an amount. Any other price code leaves tmpKin at
        ' 0 with no warning, unlike the cost routine, whose Else branch falls back to weight.
        Try

            '金額 = 数量 × 単価
            If PI_TankaKbn = "P" Then
                ' The rounding mode comes from PI_KngHsuFl cast by numeric value to
                ' Com07_RoundKbn. The rounding therefore depends on both enums giving the same
                ' number to each mode.
                tmpKin = Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, _
                             0, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            ElseIf PI_TankaKbn = "C" Then
                tmpKin = Com07.COM07_RoundDecimal(PI_CaseSur * PI_Tanka, _
                             0, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            ElseIf PI_TankaKbn = "K" Then
                tmpKin = Com07.COM07_RoundDecimal(PI_Jur * PI_Tanka, _
                             0, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            End If
            ' This uses the same eleven-digit limit as cost. Either an out-of-range result or a
            ' Decimal overflow zeroes the amount.
            If tmpKin < -99999999999D OrElse 99999999999D < tmpKin Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            errOverFlow = True
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' Overflow forces the amount to 0 and asks for quantity and unit price to be
            ' re-entered.
            If errOverFlow = True Then
                tmpKin = 0
                strMsg = "金額の自動計算でオーバーフローしました。" & vbCrLf _
                            & "数量、単価を再入力して下さい。"
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The caller gets the rounded amount, or 0 after overflow, after another error, or for an
        ' unknown price code.
        PO_Kin = tmpKin

    End Sub
    '---------------------------------------------------------------------------
    '処理概要    : 外貨金額計算を行う
    '               処理中にオーバーフローすれば、0をセットする
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_GaiKin(ByVal PI_Jur As Decimal, _
                               ByVal PI_TankaKbn As String, _
                               ByVal PI_CaseSur As Decimal, _
                               ByVal PI_Sur As Decimal, _
                               ByVal PI_GaiTanka As Decimal, _
                               ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, _
                               ByVal PI_DecimalPlace As Integer, _
                               ByRef PO_GaiKin As Decimal)

        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        Dim tmpKin As Decimal = 0

        ' This follows the same branching as AutoCalc_Kin, but rounds to PI_DecimalPlace digits
        ' instead of whole units. For example, with 2 places, 7 × 1.235 = 8.645 is rounded to two
        ' decimals in the mode given by PI_KngHsuFl.
        Try

            '外貨金額 = 数量 × 外貨単価
            If PI_TankaKbn = "P" Then
                tmpKin = Com07.COM07_RoundDecimal(PI_Sur * PI_GaiTanka, _
                             PI_DecimalPlace, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            ElseIf PI_TankaKbn = "C" Then
                tmpKin = Com07.COM07_RoundDecimal(PI_CaseSur * PI_GaiTanka, _
                             PI_DecimalPlace, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            ElseIf PI_TankaKbn = "K" Then
                tmpKin = Com07.COM07_RoundDecimal(PI_Jur * PI_GaiTanka, _
                             PI_DecimalPlace, _
                             CType(PI_KngHsuFl, Com07.Com07_RoundKbn), _
                             True)
            End If
            ' The limit is checked on the already rounded foreign amount, using the same
            ' eleven-digit bound as the domestic amount.
            If tmpKin < -99999999999D OrElse 99999999999D < tmpKin Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            errOverFlow = True
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' Overflow zeroes the foreign amount and asks for quantity and foreign unit price to
            ' be re-entered.
            If errOverFlow = True Then
                tmpKin = 0
                strMsg = "外貨金額の自動計算でオーバーフローしました。" & vbCrLf _
                            & "数量、外貨単価を再入力して下さい。"
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' An unmatched price code also returns 0 here without any message.
        PO_GaiKin = tmpKin

    End Sub



    '---------------------------------------------------------------------------
    '処理概要    : 行別消費税、行単位消費税の計算を行う
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal, _
                                   ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, _
                                   ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl, _
                                   ByVal PI_Zeirit As Integer, _
                                   ByRef PO_Zeioff As Decimal, _
                                   ByRef PO_Zei As Decimal)

        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        ' tmpZei holds the tax and tmpZeioff the amount without tax. Both start at 0, so any
        ' failure returns zeros.
        Dim tmpZei As Decimal = 0
        Dim tmpZeioff As Decimal = 0   '本体金額    
        Try

            ' Tax-inclusive lines split PI_Kin into net and tax with the Uti mode. Three separate
            ' outside-tax flags share the Soto mode. The rate is an integer, and rounding comes
            ' from PI_TaxHsuFl cast by value to Com07_RoundKbn.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti
                    ' 内税
                    Com07.COM07_CalcZeiOff(PI_Kin, _
                                      PI_Zeirit, _
                                      Com07.Com07_Zeikbn.Uti, _
                                      CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), _
                                      tmpZeioff, _
                                      tmpZei)
                Case FKDef.genmTaxProcFl.SeiqSoto, _
                        FKDef.genmTaxProcFl.DenSoto, _
                        FKDef.genmTaxProcFl.DenMeisaiSoto
                    ' 外税
                    Com07.COM07_CalcZeiOff(PI_Kin, _
                                        PI_Zeirit, _
                                        Com07.Com07_Zeikbn.Soto, _
                                        CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), _
                                        tmpZeioff, _
                                        tmpZei)
                ' Every other processing flag is treated as non-taxable: the net amount equals the
                ' input amount and tax is 0.
                Case Else
                    ' 非課税
                    tmpZeioff = PI_Kin
                    tmpZei = 0
            End Select



            ' Both outputs are checked against the eleven-digit limit. If either is out of range,
            ' the whole line is treated as overflow.
            If tmpZei < -99999999999D OrElse 99999999999D < tmpZei _
                OrElse tmpZeioff < -99999999999D OrElse 99999999999D < tmpZeioff Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            errOverFlow = True
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' Both values are zeroed together, so the caller never gets a zero tax paired with a
            ' non-zero net amount from an overflow.
            If errOverFlow = True Then
                tmpZei = 0
                tmpZeioff = 0
                strMsg = "行別消費税の自動計算でオーバーフローしました。" & vbCrLf _
                            & "数量、単価を再入力して下さい。"
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' Both outputs are set after the Try block, from the same calculation.
        PO_Zei = tmpZei
        PO_Zeioff = tmpZeioff

    End Sub

    '---------------------------------------------------------------------------
    '処理概要    : 重量の自動計算を行う
    '               処理中にオーバーフローすれば、0をセットする
    '---------------------------------------------------------------------------
    Private Sub AutoCalc_Jur(ByVal PI_TaniJur As Decimal, _
                               ByVal PI_Sur As Decimal, _
                               ByRef PO_Jur As Decimal)

        Dim strMsg As String = ""
        Dim errOverFlow As Boolean = False
        Dim tmpJur As Decimal = 0

        ' Weight is quantity times unit weight, rounded to gKetaJUR_SYOSU_CALC places in UpDown
        ' mode, with the same ±9,999,999 limit as quantity. For example, 4 × 2.5 = 10 passes
        ' unchanged.
        Try

            '重量を求める
            tmpJur = Com07.COM07_RoundDecimal(PI_Sur * PI_TaniJur, _
                        gKetaJUR_SYOSU_CALC, _
                        Com07.Com07_RoundKbn.UpDown, _
                        False)

            If tmpJur < -9999999 OrElse 9999999 < tmpJur Then
                errOverFlow = True
            End If

        Catch Excep As System.OverflowException
            errOverFlow = True
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace).GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With
        Finally
            ' Overflow zeroes the weight and asks for quantity and unit weight to be re-entered.
            If errOverFlow = True Then
                tmpJur = 0
                strMsg = "重量の自動計算でオーバーフローしました。" & vbCrLf & _
                         "数量、単位重量を再入力して下さい。"
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        ' The caller gets the rounded weight, or 0 after any failure.
        PO_Jur = tmpJur

    End Sub

#End Region

#End Region

#Region "処理モード関連 "
#Region "照会関連 "
    ''' <summary>
    ''' Validates and prepares a new slip, then hands the actual save to bgwKousin. Each step
    ''' returns 0 on success. Any non-zero result, a user cancellation or an exception leaves
    ''' blnReturn False, and the Finally block then reports an error result through m_BgKousin.
    ''' </summary>
    Private Sub SubDataInsert()

        Dim strMsg As String = ""
        Dim nRtn As Integer
        Dim strSokudenMsg As String = ""
        ' Con, intErrRow and intErrCol are passed to ErrCheck_2 and later copied into the error
        ' focus fields. They stay Nothing, -1 and -1 when the failure happens elsewhere.
        Dim Con As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        ' Set True only after the background worker has started. This flag alone decides whether
        ' the Finally block reports an error.
        Dim blnReturn As Boolean = False

        Try

            '拡張ボタン選択状態初期化
            m_nSokudenType = enmSokudenType.None

            'EditorControlの編集中データをCellに反映。
            CellUpdateFromEditor(Me.btnF5)

            ' The form stays disabled through all checks. This method itself does not enable it
            ' again.
            Me.Enabled = False
            ' The operation log records the customer code and slip date before any validation
            ' runs.
            FK01_WriteOpeLog("追加", _
                                "得意先コード: " & txtTokskCd.Text & ", " & _
                                "伝票日付: " & Me.txtDenYmd.Text.Trim)
            'Spreadの値をリストに取り込む
            nRtn = ReadSpdToList(strMsg)
            ' Exit Try jumps straight to the Finally block. The message filled by the failing step
            ' becomes the reported error.
            If nRtn <> 0 Then
                Exit Try
            End If

            '入力チェック2
            ' （エラーの場合、データのある先頭行が選択されている状態にする）
            nRtn = ErrCheck_2(Con, intErrRow, intErrCol, strMsg)
            If nRtn <> 0 Then
                Exit Try
            End If

            '更新処理用構造体に登録対象値格納
            nRtn = ReadHdControlsToStruct(strMsg)
            If nRtn <> 0 Then
                Exit Try
            End If

            'リストの内容を更新用構造体(updateSpd)に纏める。
            nRtn = UpdateBdList(strMsg)
            If nRtn <> 0 Then
                Exit Try
            End If

            ' The collection schedule is rebuilt only for a credit sale to a
            ' per-transaction-closing customer whose slip is already posted.
            If m_UriNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake _
               AndAlso m_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo _
               AndAlso m_UriNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then

                '掛売上
                '都度締切取引先
                '記帳済である
                '　＝＞回収予定データ登録対象

                With m_UriNew
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake

                    ' The target total is the line amount minus discount. For example, an amount
                    ' of 100,000 and a discount of 5,000 give 95,000. With slip-level outside tax
                    ' of 9,500 (the block below), the total becomes 104,500.
                    .GokeiKin_for_KaisyuYoteiData = _
                        m_BdTotal.KIN - m_BdTotal.KIN_Neb

                    '請求区分によってはヘッダに外税を足す
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                        OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                        .GokeiKin_for_KaisyuYoteiData += txtZeiSum.Value.Value

                    End If

                    ' The master record is cleared before the lookup, so data from an earlier
                    ' lookup cannot carry over if this one fails.
                    .KaisyuMstRec.Initialize()
                    ' The lookup uses both the collection method code and the target amount. An
                    ' Inv result replaces the message with guidance on registering a matching
                    ' master row. Any other non-zero result keeps the message returned by the
                    ' call. In both cases the insert stops.
                    nRtn = m_clsKaisyu.GetOneKaisyu(m_sKaisyuCd, .GokeiKin_for_KaisyuYoteiData, .KaisyuMstRec, strMsg)
                    If nRtn <> 0 Then
                        If nRtn = Com01Def.Com01Err.Inv Then
                            strMsg = "" & _
                                "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                "都度締切の回収予定データを作成できません。" & vbCrLf & _
                                "（回収方法コード[" & m_sKaisyuCd & "]　" & _
                                   "対象金額[" & .GokeiKin_for_KaisyuYoteiData & "]）" & vbCrLf
                            strMsg &= vbCrLf & _
                                "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        Exit Try
                    End If
                End With

            Else

                ' In every other case the existing schedule data is only deleted, with a zero
                ' amount and an empty master record.
                With m_UriNew
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                    .GokeiKin_for_KaisyuYoteiData = 0
                    .KaisyuMstRec.Initialize()
                End With

            End If

            '請求確定済み
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim tmpSeiqYmd_kakutei As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim tmpCtlSimeYmd As String = txtSimeYmd.Text
                Dim tmpCtlSimeYmdChr As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                If tmpSeiqYmd_kakutei >= tmpCtlSimeYmd Then
                    '日付を比較して、先に計算された日付と今回処理の日付を比較
                    '確定日が締め日より等しい、又は大きい場合はエラー
                    strMsg &= tmpCtlSimeYmdChr & "の請求確定済みのため、登録できません。"
                    Exit Try
                End If
            End If

            ' An existing closing date on or after the entered one produces only a warning, which
            ' is collected in strSokudenMsg for the confirmation dialog. The wording depends on
            ' whether the dates are equal, on SEIQ_FL, and on SEK_PRN_FL.
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                Dim tmpSeiqYmd_shimeYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim tmpCtlSimeYmd As String = txtSimeYmd.Text
                ' The warning text uses the control's formatted display text, while the comparison
                ' uses its raw Text value.
                Dim tmpCtlSimeYmddd As String = CType(txtSimeYmd, FieldsEditorControl).DisplayText
                Dim tmpCtlSimeYmddd_key As String = tmpSeiqYmd_shimeYmd

                If tmpCtlSimeYmddd_key >= tmpCtlSimeYmd Then
                    If tmpCtlSimeYmddd_key = tmpCtlSimeYmd Then
                        '現在の請求締切日付と処理日付が等しい                              
                        If m_Seqsk.SEIQ_FL = 1 Then
                            'ここで請求済みフラグをチェックする
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                '請求済み、請求書未発行
                                strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf)
                            Else
                                '請求済み、請求書発行済み
                                strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済み、請求書発行済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf)
                            End If
                        Else
                            ' When the billed flag is not 1, a printed-invoice flag still yields
                            ' the "not yet issued" wording and asks only for closing to be redone.
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf)
                            Else
                                strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済み、請求書未発行です。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf)
                            End If
                        End If
                    Else
                        '現在の請求締切日付より過去の日付
                        If m_Seqsk.SEK_PRN_FL = 0 Then
                            ' For an earlier closing date, reissuing the invoice is mentioned only
                            ' when the print flag is non-zero.
                            strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理を行って下さい。）" & vbCrLf & vbCrLf)
                        Else
                            strSokudenMsg &= (tmpCtlSimeYmddd & "の請求締切済みです。" & vbCrLf & "（[はい]を押下した場合は、再度" & tmpCtlSimeYmddd & "の請求締切処理及び請求書発行を行って下さい。）" & vbCrLf & vbCrLf)
                        End If
                    End If
                End If
            End If


            ' The dialog defaults to No. Any answer other than Yes stops with strMsg still empty,
            ' so the error result carries no message.
            If strSokudenMsg <> "" Then

                If MessageBox.Show(strSokudenMsg & _
                                    "この内容で登録しますか？", _
                                    C_GAMEN_NAME, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question, _
                                    MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    ' キャンセルの場合は更新せず終了
                    Exit Try

                End If

            End If

            ' m_nSokudenType stays None unless the box is checked and the user has permission for
            ' the list that matches the customer's currency type.
            If chkSokuden_NhnLst.Checked Then

                '外貨・内貨判定により即伝販売依頼リスト種類が異なる
                If m_Toksk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then

                    If FK01_Kengen_CanUse(m_nKyokaKbn_GaiLstUri) Then
                        '販売依頼リスト（外貨）
                        m_nSokudenType = enmSokudenType.GaiLstUri

                    End If
                Else

                    If FK01_Kengen_CanUse(m_nKyokaKbn_NhnLst) Then
                        '販売依頼リスト（内貨）
                        m_nSokudenType = enmSokudenType.NhnLst

                    End If

                End If

            End If

            '更新用構造体値の登録
            With m_BgKousin
                '一旦初期化
                .Initialize()
                'タスク種別
                .TaskType = bgKousinType.DataInsert
                'メンテナンス年月日
                .MntYmd = gcnnMain.GetSvrTime(False)
            End With

            '入力値が整合であるので、WorkerのBackground処理に移行
            m_BgKick_WithWait.Initialize()
            ' The save continues in the background only after m_BgKousin has been reset, tagged as
            ' an insert and stamped with server time. If the worker is already busy,
            ' RunWorkerAsync throws, and that falls into the error path below.
            bgwKousin.RunWorkerAsync()

            blnReturn = True

            Exit Try

        Catch ex As Exception

            ' The error message combines the exception text with the type and method name of the
            ' current frame.
            With (New System.Diagnostics.StackTrace).GetFrame(0)

                strMsg = ex.Message & vbCrLf & vbCrLf _
                            & .GetMethod.ReflectedType.ToString & vbCrLf _
                            & .GetMethod.Name
            End With

        Finally
            ' On any failure, m_BgKousin is rebuilt as an insert with an error result, the message
            ' and the focus target. SubAfterKousinBtn is then called so the failure is handled
            ' after the button action.
            If blnReturn = False Then

                With m_BgKousin

                    '初期化
                    .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = Con

                    Call SubAfterKousinBtn()
                End With

            End If
        End Try

    End Sub

#End Region

#End Region

End Class
