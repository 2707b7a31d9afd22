' Recalculates prices, costs, amounts and tax for one line block of the spd1_Main grid, where each
' value sits at PI_FirstRow plus a field's Dan offset, in that field's Retu column. Edits cascade
' through the methods: a price-flag change can look up a sales price and hands off to the yen or
' foreign-currency price handler, which works out the line amount and passes on to the amount or
' foreign-amount handler. A Kazei code change stores the new rate and, when that cell changed,
' reruns the cost and amount steps. The cost handler picks a provisional unit cost from the item
' record or from lot stock, and calls SpdInput_On_GenTanka only when the write reports a change.
' Every method traps its own exceptions and shows them, or any status text, in one message box
' titled C_GAMEN_NAME.
Imports FarPoint.Win.Spread

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '★得意先情報格納変数

    Private Sub SpdInput_On_GTankaFl(PI_FirstRow As Integer, PI_HinStruct As FK02.gtypHin_Rec, _
                                        Optional ByVal PI_RefreshTotal As Boolean = True)
        ' L_Sts is both the error text and the status argument of the lot-stock lookup; whatever
        ' it holds when the Try ends is shown by the Finally block.
        Dim L_Sts As String = ""
        Dim lFlag As Boolean = False
        Dim lGenka As Decimal
        Dim lHGENKA As Decimal
        Dim lZGENKA As Decimal
        Dim lLOTGENKA As Decimal
        Dim lDenku As String
        Dim lHin_Cd As String
        Dim lLotNO As String
        Dim lRen As Integer
        Dim lJurSir_Tanka_Flg As String = "P"

        Try
            With m_SpdInfo
                Dim lLotFl As genmLotFl

                ' Row values come from fixed field slots: 39 the lDenku code, 4 item code, 7 lot
                ' number, 10 lot sequence, 16 and 17 cost cells, 12 the P/K flag.
                lDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)
                FK07_GetDenkuIdx(m_Denku, lDenku)

                lHin_Cd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                lLotNO = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                lRen = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu)

                lHGENKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                lZGENKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                lJurSir_Tanka_Flg = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)

                ' Only lDenku codes 510, 520 and 530 get a provisional cost; for any other code
                ' Exit Try jumps straight to Finally with L_Sts still empty, so no cell is written
                ' and no message appears.
                If lDenku <> "510" _
                AndAlso lDenku <> "520" _
                AndAlso lDenku <> "530" _
                      Then Exit Try

                ' Field 55 holds the lot flag as an integer, cast to genmLotFl; it decides whether
                ' the cost comes from the item record or from one lot entry.
                lLotFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu), genmLotFl)

                ' Flag P takes HGEN_TNK_NUKI and K takes HGEN_JUR_TNK_NUKI; any other flag leaves
                ' lGenka at its Decimal default of 0, and that 0 is still written to field 60.
                If lLotFl = genmLotFl.Normal And PI_HinStruct.GENKA_HOU = genmGenkaHou.StandardCost Then
                    If lJurSir_Tanka_Flg = "P" Then
                        lGenka = PI_HinStruct.HGEN_TNK_NUKI
                    ElseIf lJurSir_Tanka_Flg = "K" Then
                        lGenka = PI_HinStruct.HGEN_JUR_TNK_NUKI
                    End If

                    'マスタから仮原価　納品時
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, lGenka, _
                                      False)

                    '粗利率用の原単価
                    lLOTGENKA = lGenka

                ElseIf lLotFl = genmLotFl.Normal And _
                    (PI_HinStruct.GENKA_HOU = genmGenkaHou.LastSir Or PI_HinStruct.GENKA_HOU = genmGenkaHou.SoukoMovingAvg Or PI_HinStruct.GENKA_HOU = genmGenkaHou.MonthAvg) Then
                    ' For the LastSir, SoukoMovingAvg and MonthAvg methods the ZAIKO_* prices are
                    ' used instead and written to field 61 rather than 60, with the same P/K
                    ' choice and the same 0 for any other flag.
                    If lJurSir_Tanka_Flg = "P" Then
                        lGenka = PI_HinStruct.ZAIKO_TNK_NUKI
                    ElseIf lJurSir_Tanka_Flg = "K" Then
                        lGenka = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                    End If

                    'マスタから仮原価　納品時
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, lGenka, _
                                      False)

                    '粗利率用の原単価
                    lLOTGENKA = lGenka

                ElseIf lLotFl = genmLotFl.Lot Then
                    ' An Integer compared with Nothing is compared with 0, so a zero sequence
                    ' skips the lookup and the line cost falls through as 0.
                    If lRen <> Nothing Then
                        Dim L_LotZaikoArg As FK13Lot.gtypFK13LotZaikoArg = Nothing
                        L_LotZaikoArg.Initialize()
                        ' Loads every lot-stock entry for this lot number and item code into
                        ' LotLst; if the call leaves text in L_Sts, the Finally block shows it.
                        FK13Lot.GetAllLotZaiko(lLotNO, lHin_Cd, L_LotZaikoArg.LotLst, L_Sts)

                        ' Linear search for the first entry whose LOT_RENBAN equals the row's
                        ' sequence, with -1 meaning not found. Example: sequence 3 against entries
                        ' 1, 2, 3 gives RenIdx 2.
                        Dim RenIdx As Integer = -1
                        For Idx As Integer = 0 To L_LotZaikoArg.LotLst.Count - 1
                            If L_LotZaikoArg.LotLst.Item(Idx).LOT_RENBAN = lRen Then
                                RenIdx = Idx
                                Exit For
                            End If
                        Next

                        ' A missing sequence gives cost 0. Only K is tested here, so P and any
                        ' other flag take LOT_GENTANKA, unlike the two item-record branches.
                        If RenIdx < 0 Then
                            lGenka = 0
                        ElseIf lJurSir_Tanka_Flg = "K" Then
                            lGenka = L_LotZaikoArg.LotLst.Item(RenIdx).LOT_GENTANKA_JYU
                        Else
                            lGenka = L_LotZaikoArg.LotLst.Item(RenIdx).LOT_GENTANKA
                        End If

                        'マスタから仮原価　納品時
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, lGenka, _
                                          False)
                    End If

                    ' Runs whether or not the lookup happened, so a lot row with sequence 0 ends
                    ' with cost 0.
                    lLOTGENKA = lGenka

                End If

                ' Field 22 gets the chosen cost, or 0 when no branch matched because lLOTGENKA
                ' keeps its default. lFlag is passed so the call can report a change, and
                ' SpdInput_On_GenTanka runs, with PI_RefreshTotal, only when it comes back True.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, lLOTGENKA, lFlag)
                If lFlag = True Then
                    Call SpdInput_On_GenTanka(PI_FirstRow, PI_RefreshTotal)
                End If
            End With
            Exit Try

        Catch ex As System.Exception
            ' A StackTrace built here has this method as frame 0, so the message names this
            ' method, not the frame where the exception was thrown.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            ' Finally runs on every exit, including Exit Try and Exit Sub, so caught errors and
            ' status text both end in one exclamation box.
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the line's sales unit price. With PI_GetTanka True it looks up a price for txtNounyuCd
    ''' and the row's quantities and applies the sign of the lDenku entry's TANKA_FUGO. It then
    ''' stores the price in the yen or foreign price cell and hands on to the matching amount step.
    ''' With PI_GetTanka False the cell values read below are written back unchanged, which still
    ''' reruns the downstream amount.
    ''' </summary>
    Private Sub SpdInput_On_TankaFl(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, _
                                      Optional ByVal PI_RefreshTotal As Boolean = True, _
                                      Optional ByVal PI_GetTanka As Boolean = True)
        Dim L_Sts As String = ""
        Dim lDenku As String
        Dim lJUMTIRY_HASU As Decimal
        Dim lIRISU As Decimal
        Dim lIRISUU As Decimal
        Dim lTANKA As Decimal
        Dim lIRISU_STU_FL As String
        Dim lDenkuIdx As Integer

        Dim lUriTnk_SrcTbl As FK08.FK08GetUriTnk_SorceTable   '売上単価の参照先テーブルの区分
        Dim lJurSir_Tanka_Flg As String = "P"

        Try
            Dim lTANKA_NUKI As Decimal

            With m_SpdInfo
                lDenku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)    '伝区
                lDenkuIdx = FK07_GetDenkuIdx(m_Denku, lDenku)

                ' Field 4 goes into lIRISU_STU_FL and is passed as the lookups' third argument;
                ' fields 15 to 17 supply lIRISU, lIRISUU and lJUMTIRY_HASU.
                lIRISU_STU_FL = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                lIRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                lIRISUU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                lJUMTIRY_HASU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                lJurSir_Tanka_Flg = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)
                ' The yen price (field 24) and foreign price (field 20) start as the current cell
                ' values, so they survive unchanged when no lookup runs.
                lTANKA_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)
                lTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)

                '売上単価の取得
                If PI_GetTanka = True Then
                    If m_Target.TUKA_CD = "JPY" Then
                        lUriTnk_SrcTbl = FK08.FK08GetUriTnk_SorceTable.None
                        Call FK08.GetUriTnk(m_FK08UriTnkArg, txtNounyuCd.Text, lIRISU_STU_FL, lJurSir_Tanka_Flg, _
                                            lIRISUU, lIRISU, lJUMTIRY_HASU, _
                                            lTANKA_NUKI, lUriTnk_SrcTbl, genmKakerituYouhi.Need)

                        ' The looked-up price is made positive, then multiplied by TANKA_FUGO.
                        ' Example: -1200 with TANKA_FUGO -1 gives -1200, with 1 gives 1200,
                        ' whatever sign the lookup returned.
                        lTANKA_NUKI = Math.Abs(lTANKA_NUKI) * m_Denku(lDenkuIdx).TANKA_FUGO
                    Else
                        lUriTnk_SrcTbl = FK08.FK08GetUriTnk_SorceTable.None

                        ' For other currencies the lookup also takes the currency code and
                        ' GAI_TANKA_KETA, and the price is carried in lTANKA instead of
                        ' lTANKA_NUKI.
                        Call FK08.GetUriTnk_Gai(m_FK08UriTnkArg, lIRISU_STU_FL, lJurSir_Tanka_Flg, m_Target.TUKA_CD, _
                                            m_Target.GAI_TANKA_KETA, lIRISUU, lIRISU, lJUMTIRY_HASU, _
                                            lTANKA, lUriTnk_SrcTbl, genmKakerituYouhi.Need)

                        lTANKA = Math.Abs(lTANKA) * m_Denku(lDenkuIdx).TANKA_FUGO
                    End If
                End If

                ' Currency picks both the target cell and the next step: JPY writes field 24 and
                ' runs SpdInput_On_Tanka, others write field 20 and run SpdInput_On_GaiTanka. True
                ' is passed as their refresh argument, so totals follow even when this call got
                ' False.
                If m_Target.TUKA_CD = "JPY" Then
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, lTANKA_NUKI, False)
                    Call SpdInput_On_Tanka(PI_FirstRow, True)
                Else
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, lTANKA, False)
                    Call SpdInput_On_GaiTanka(PI_FirstRow, True)
                End If
            End With
        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Yen path: computes the line amount from the row's price and quantity cells, copies the yen
    ''' price into field 20 and passes on to SpdInput_On_Kin for tax and totals.
    ''' </summary>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, _
                                          Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim L_Sts As String = ""
        Dim lFlag As Boolean = False
        Dim lTanka As Decimal
        Dim lJUMTIRY_HASU As Decimal

        Dim lJurSir_Tanka_Flg As String = "P"
        Dim lIRISU As Decimal = Nothing
        Dim lIRISUU As Decimal
        Dim lSetTanka As Decimal
        Dim lKIN As Decimal
        Try

            ' Rows in other currencies are left to SpdInput_On_GaiTanka; Exit Try reaches Finally
            ' with no message.
            If m_Target.TUKA_CD <> "JPY" Then Exit Try

            With m_SpdInfo

                lTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                ' lIRISU is read only when gunyUSE_IRISU_CASE is Ari; otherwise it stays 0 when
                ' passed to AutoCalc_Kin.
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    lIRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                End If
                lJurSir_Tanka_Flg = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)
                lIRISUU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)
                ' Field 24 is the yen price written by SpdInput_On_TankaFl; it feeds AutoCalc_Kin
                ' and is also the value copied to field 20.
                lJUMTIRY_HASU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)

                ' lKIN receives the computed amount, with the customer record's KNG_HSU_FL passed
                ' along.
                Call AutoCalc_Kin(lTanka, lJurSir_Tanka_Flg, lIRISU, lIRISUU, lJUMTIRY_HASU, m_Toksk.KNG_HSU_FL, _
                                  lKIN)

                ' For yen rows field 20 just mirrors field 24, so both price cells hold the same
                ' value.
                lSetTanka = lJUMTIRY_HASU
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, lSetTanka, _
                                                  False)

                ' The change flag is not checked here; SpdInput_On_Kin runs after every
                ' recalculation and applies PI_RefreshTotal itself.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, lKIN, _
                                                  lFlag)

                Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal) 'Ⅰ．レスポンス改善

            End With
            Exit Try

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Foreign-currency path: converts the foreign unit price to yen with the rate in txtRate,
    ''' computes the foreign line amount and passes on to SpdInput_On_GaiKin.
    ''' </summary>
    Private Sub SpdInput_On_GaiTanka(ByVal PI_FirstRow As Integer, _
                                         Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim L_Sts As String = ""
        Dim lFlag As Boolean = False
        Dim lTanka As Decimal

        Dim lJurSir_Tanka_Flg As String = "P"
        Dim lIRISU As Decimal = Nothing
        Dim lIRISUU As Decimal
        Dim lTANKA_GAI As Decimal
        Dim lGaiTanka As Decimal
        Dim lGaiKin As Decimal
        Try

            If m_Target.TUKA_CD = "JPY" Then Exit Try

            With m_SpdInfo

                lTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    lIRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                End If
                lJurSir_Tanka_Flg = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)
                lIRISUU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                lTANKA_GAI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)

                ' OrElse stops before the comparison when the rate box is empty; an empty or zero
                ' rate gives a yen price of 0.
                If txtRate.Value Is Nothing OrElse txtRate.Value = 0 Then
                    lGaiTanka = 0
                Else
                    ' Example: foreign price 12.5 at rate 150 gives 1875, rounded to
                    ' gKetaTANKA_SYOSU_DISP decimals with KNG_HSU_FL passed to the rounding.
                    lGaiTanka = CDec(COM07_RoundDecimal(lTANKA_GAI * txtRate.Value,
                                                   gKetaTANKA_SYOSU_DISP,
                                                   m_Toksk.KNG_HSU_FL,
                                                   False))  '④「単価（外貨）」
                End If

                ' The foreign amount is based on the foreign price from field 20, not the
                ' converted yen price, with the currency's GAI_KIN_KETA passed in.
                Call AutoCalc_GaiKin(lTanka,
                                     lJurSir_Tanka_Flg,
                                     lIRISU,
                                     lIRISUU,
                                     lTANKA_GAI,
                                     m_Toksk.KNG_HSU_FL,
                                     m_Target.GAI_KIN_KETA,
                                     lGaiKin)  '⑩「金額（外貨）」

                ' Field 24 gets the converted yen price and field 21 the foreign amount; for yen
                ' rows SpdInput_On_Kin fills field 21 instead.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, lGaiTanka, _
                                                  False)

                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, lGaiKin, _
                                                  lFlag)

                Call SpdInput_On_GaiKin(PI_FirstRow, PI_RefreshTotal) 'Ⅰ．レスポンス改善

            End With
            Exit Try

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the sum of fields 23 and 32 in field 31, then refreshes totals when asked. Example:
    ''' 300 plus 45 gives 345.
    ''' </summary>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, _
                                      Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim L_Sts As String = ""
        Dim lSOu As Decimal
        Dim lZGen As Decimal
        Dim lHGen As Decimal
        Try
            With m_SpdInfo
                lSOu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu)
                Dim IRI_HASU As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu)

                lZGen = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)

                lHGen = lSOu + lZGen

                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, lHGen, False)
                If PI_RefreshTotal Then Call RefreshTotal(PI_FirstRow)

                Exit Sub
            End With

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Splits the line amount in field 25 into the net and tax values of fields 44 and 45, using
    ''' the target's TAX_PROC_FL, the customer's TAX_HSU_FL and the row's rate.
    ''' </summary>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, _
                                Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim L_Sts As String = ""
        Dim lKin As Decimal
        Dim lShi_Gak As Decimal     '正味金額
        Dim lZei As Decimal         '消費税額
        Try
            Dim lZeiRitu As Integer

            With m_SpdInfo
                lKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu)
                ' Field 42 holds the rate written by SpdInput_On_Kazei and is read here as an
                ' Integer.
                lZeiRitu = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu)

                '上記により、計算に使用する税率を求める
                Call AutoCalc_LineZei(lKin, _
                                      m_Target.TAX_PROC_FL, _
                                      m_Toksk.TAX_HSU_FL, _
                                      lZeiRitu, _
                                      lShi_Gak, lZei)

                '品名行の正味金額反映
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, lShi_Gak, _
                                                  False)
                '品名行の消費税額反映
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, lZei, _
                                                  False)

                ' Only yen rows copy the amount to field 21; for other currencies
                ' SpdInput_On_GaiTanka fills it with the foreign amount.
                If m_Target.TUKA_CD = "JPY" Then
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, lKin, _
                                                      False)
                End If

                If PI_RefreshTotal Then Call RefreshTotal(PI_FirstRow)
            End With
            Exit Sub

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Handles a Kazei code change: stores the code's ZEIRIT_KBN and the rate in force on the tax
    ''' reference date, then reruns cost and amount when the rate cell changed.
    ''' </summary>
    Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, _
                                       Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim L_Sts As String = ""
        Dim lKazei_Cd As String
        Dim lZeiRitu As Integer
        Dim lFlg As Boolean = False '消費税率変更フラグ

        Try
            With m_SpdInfo
                Dim lKazei As Integer
                lKazei_Cd = Trim(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu))
                ' The trimmed code from field 41 is looked up in m_KazeiUri, and the returned
                ' index is used directly for ZEIRIT_KBN.
                lKazei = FK07.FK07_GetKazeiIdx(m_KazeiUri, lKazei_Cd)

                '税率区分
                Call SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, m_KazeiUri(lKazei).ZEIRIT_KBN, False)

                ' The rate comes from m_KazeiAll as of m_KjnDate.TaxKjnYmd, so the same code can
                ' give a different rate for a different reference date.
                lZeiRitu = MDL_FK14.FK14_GetZeirit(m_KazeiAll, lKazei_Cd, m_KjnDate.TaxKjnYmd)
                ' lFlg comes back from this write; only when it is True are cost and amount
                ' recomputed, each getting PI_RefreshTotal.
                Call SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, lZeiRitu, lFlg)

                If lFlg Then    '消費税率が変更された時点ですべての金額を計算し直す
                    '原価
                    Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                    '金額
                    Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
                End If

                ' Totals are refreshed here even when the rate stayed the same, so switching to a
                ' code with an equal rate still updates them; when the rate changed, the two calls
                ' above may refresh them as well.
                If PI_RefreshTotal Then
                    Call RefreshTotal(PI_FirstRow)
                End If
            End With

        Catch ex As System.Exception
            Dim st As New System.Diagnostics.StackTrace()

            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            L_Sts = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name

        Finally
            If L_Sts <> "" Then
                Call MessageBox.Show(L_Sts, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
