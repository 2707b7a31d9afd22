' Fills in default values for one imported purchase-slip row that the import file did not supply.
' For each column not mapped from the file (checked with IsKoumokuSelected), it copies values from
' the cached supplier, delivery, description and item lists, using the row's *LstIdx columns as
' indexes. Codes taken from masters are registered in the helper lists through the Add* helpers,
' and any index they return is written back to the row. Order matters: GENKAKE_FL is set before
' DENKU_CD reads it, TUKA_CD before RATE, and KAZEI_CD before ZEIRIT. Recoverable problems only
' flag the row, while other helper failures or exceptions end the work early with a non-zero
' result.
Partial Module ImportDataMapper

    ''' <summary>
    ''' Returns 0 when every step ran, otherwise -255. An Add* helper result of 15 clears the
    ''' column, sets PO_blnErrFlg and carries on; any other non-zero result leaves through Exit Try,
    ''' so the remaining columns are not defaulted.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                           ByRef PO_ImpErrLst As List(Of SlipImportHelpers.typImpErr),
                                           PI_Row As Integer,
                                           ByRef PO_blnErrFlg As Boolean,
                                           ByRef PO_ErrMsg As String) _
                                                           As Integer

        ' Stays -255 unless the last statement of the Try is reached, so both Exit Try and the
        ' Catch return -255.
        Dim intRet As Integer = -255
        Dim lngRtn As Long
        ' One shared output index is passed to every Add* helper. It is reset to -1 after each use
        ' so that a later lookup cannot inherit an earlier index.
        Dim wrk_TanLstIdx As Integer = -1 'DEFAULT

        Try
            ' A negative SirskLstIdx means the row has no cached supplier, so every supplier-based
            ' step below checks for a value of 0 or more first.
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                SlipImportHelpers.SetSihaSimeYmd(g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst)
            End If

            ' When the file gives no HAIT_YMD column, the slip date DEN_YMD is used.
            If Not SlipImportHelpers.IsKoumokuSelected("HAIT_YMD") Then
                PO_newRow("HAIT_YMD") = PO_newRow("DEN_YMD")
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("TIKU_CD") Then
                ' The area code is taken only when a supplier exists and its TIKU_CD is not blank;
                ' otherwise the imported or empty value stays.
                If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TIKU_CD.Trim <> "" Then
                    PO_newRow("TIKU_CD") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TIKU_CD.Trim
                    lngRtn = SlipImportHelpers.AddToTikuLst(CStr(PO_newRow("TIKU_CD")), SlipImportHelpers.g_TikuLst, wrk_TanLstIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                    ' For result 15 the code clears TIKU_CD, flags the row and still stores the
                    ' returned index below.
                    If lngRtn = 15 Then
                        PO_newRow("TIKU_CD") = ""
                        PO_blnErrFlg = True
                    ElseIf lngRtn <> 0 Then
                        Exit Try
                    End If
                    PO_newRow("TikuLstIdx") = wrk_TanLstIdx
                    wrk_TanLstIdx = -1
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("SIRSK_NM1") Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("SIRSK_NM1") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.NM1.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("SIRSK_NM2") Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("SIRSK_NM2") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.NM2.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("GOTANTOU") Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.GOTANTOU.Trim
                End If
            End If
            ' GENKAKE_FL and TAX_PROC_FL are always overwritten from the supplier whenever one
            ' exists, even if the file mapped them.
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                PO_newRow("GENKAKE_FL") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.GENKAKE_FL
            End If
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TAX_PROC_FL
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("TAN_CD") Then
                ' In Master mode the person in charge comes from the supplier's EIG_TNT_CD. In any
                ' other mode the values gstrInpMan, gstrInpBuka and gstrInpJigyou are used.
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                        PO_newRow("TAN_CD") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.EIG_TNT_CD
                        lngRtn = SlipImportHelpers.AddToTanLst(PO_newRow("TAN_CD").ToString, SlipImportHelpers.g_TanLst, wrk_TanLstIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                        If lngRtn = 15 Then
                            PO_newRow("TAN_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf lngRtn <> 0 Then
                            Exit Try
                        End If
                    End If
                    ' This is written even when there is no supplier, in which case TanLstIdx
                    ' becomes -1 and BUKA_CD and JIGYOU_CD are left untouched.
                    PO_newRow("TanLstIdx") = wrk_TanLstIdx
                    wrk_TanLstIdx = -1
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    PO_newRow("TAN_CD") = gstrInpMan
                    PO_newRow("BUKA_CD") = gstrInpBuka
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou
                End If
            Else
                ' When TAN_CD came from the file, this relies on TanLstIdx already holding the
                ' index of that person before this method runs.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            If Not SlipImportHelpers.IsKoumokuSelected("SIME_YMD") Then
                '仕入先コード１のみの時
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    Dim wrk_SimeYmd As String = ""
                    ' The closing date is computed from the slip date and the global
                    ' g_SimeYmdChkArgs, not read from the supplier entry directly.
                    lngRtn = FK01.FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString,
                                                 g_SimeYmdChkArgs.SIME_TYPE,
                                                 g_SimeYmdChkArgs.SIME_YMD,
                                                 g_SimeYmdChkArgs.KET_MD,
                                                 wrk_SimeYmd)
                    If lngRtn <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        ' A failure is logged against the row's RowIdxInTxtFile and the row is
                        ' flagged, but processing continues. SIME_YMD then receives whatever
                        ' wrk_SimeYmd holds, which starts as "".
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, CInt(PO_newRow("RowIdxInTxtFile")), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If
                    PO_newRow("SIME_YMD") = wrk_SimeYmd
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("KEIJO_FL") Then
                ' When KEIJO_FL is not mapped, it defaults to 1.
                PO_newRow("KEIJO_FL") = 1
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("CHOKUSO_NM1") Then
                ' The delivery-destination fields are filled only when ChokusoLstIdx points at a
                ' cached entry. Each field is trimmed and follows its own mapping check.
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM1") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM1.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("CHOKUSO_NM2") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM2") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM2.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("POST_NO") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.POST_NO.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("ADR1") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR1.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("ADR2") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR2.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("ADR3") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR3") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR3.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("ADR4") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR4") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.ADR4.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("TELNO") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.TELNO.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("FAXNO") Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("FAXNO") = g_ChokusoLst(CInt(PO_newRow("ChokusoLstIdx"))).ChokusoMst.FAXNO.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("TEKI_NM1") Then
                ' The description texts come from the cached TekiyouLst entry in the same way.
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("TEKI_NM2") Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                ' A domestic supplier forces TUKA_CD to "JPY" even if the file mapped a currency.
                ' A foreign supplier's currency is used only when the file did not map TUKA_CD and
                ' the master value is not blank.
                If g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.GAIKOKU_FL = FK01_GAIKOKU_FL.JYOUNAI Then       '0:国内
                    '0:国内なら//////////////////////////////
                    PO_newRow("TUKA_CD") = "JPY"
                ElseIf Not SlipImportHelpers.IsKoumokuSelected("TUKA_CD") Then
                    If g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TUKA_CD.Trim <> "" Then
                        PO_newRow("TUKA_CD") = g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.TUKA_CD.Trim
                        '通貨マスタが取得できない場合はエラーにする
                        lngRtn = SlipImportHelpers.AddToTukaLst(CStr(PO_newRow("TUKA_CD")), SlipImportHelpers.g_TukaLst, wrk_TanLstIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                        If lngRtn = 15 Then
                            PO_newRow("TUKA_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf lngRtn <> 0 Then
                            Exit Try
                        End If
                        PO_newRow("TukaLstIdx") = wrk_TanLstIdx
                        wrk_TanLstIdx = -1
                    End If
                End If
            End If
            ' This runs with or without a supplier and uses whatever TUKA_CD now holds. "JPY"
            ' gives a rate of 1; any other currency looks up a rate by currency and slip date
            ' unless the file mapped RATE.
            If PO_newRow("TUKA_CD").ToString.Trim = "JPY" Then
                PO_newRow("RATE") = 1
            ElseIf Not SlipImportHelpers.IsKoumokuSelected("RATE") Then
                PO_newRow("RATE") = MDL_FK25.FK25_GetRate(PO_newRow("TUKA_CD").ToString, PO_newRow("DEN_YMD").ToString)
            End If


            ' For domestic suppliers ADR3, ADR4 and SHIP_VIA are cleared, overriding any
            ' delivery-master or imported values set above.
            If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.GAIKOKU_FL = FK01_GAIKOKU_FL.JYOUNAI Then
                '国内なら
                PO_newRow("ADR3") = ""
                PO_newRow("ADR4") = ""
                PO_newRow("SHIP_VIA") = ""
            End If

            If Not SlipImportHelpers.IsKoumokuSelected("DENKU_CD") Then
                ' The slip category comes from GENKAKE_FL. For example, 2 gives "120", 3 gives
                ' "130", and any other value such as 1 gives "110".
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "120"
                ElseIf CInt(PO_newRow("GENKAKE_FL")) = 3 Then
                    PO_newRow("DENKU_CD") = "130"
                Else
                    PO_newRow("DENKU_CD") = "110"
                End If
            End If

            If Not SlipImportHelpers.IsKoumokuSelected("HIN_NM1") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            If Not SlipImportHelpers.IsKoumokuSelected("KIKAKU") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If
            ' For items that are not lot-managed, LOT_NO and SELL_BY_YMD are emptied even if the
            ' file supplied them.
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.LOT_FL <> FKDef.genmLotFl.Lot Then
                    PO_newRow("LOT_NO") = ""
                    PO_newRow("SELL_BY_YMD") = ""
                End If
            End If

            If Not SlipImportHelpers.IsKoumokuSelected("KAZEI_CD") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    ' The item's purchase tax code is used only when it is not blank. Its
                    ' registration follows the same 15-or-abort handling as the other codes.
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim <> "" Then
                        PO_newRow("KAZEI_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim
                        'マスタが取得できない場合は警告
                        lngRtn = SlipImportHelpers.AddToKazeiLst(CStr(PO_newRow("KAZEI_CD")), SlipImportHelpers.g_KazeiLst, wrk_TanLstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                        If lngRtn = 15 Then
                            PO_newRow("KAZEI_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf lngRtn <> 0 Then
                            Exit Try
                        End If
                        PO_newRow("KazeiLstIdx") = wrk_TanLstIdx
                        wrk_TanLstIdx = -1
                    End If
                End If
            End If

            ' ZEIRIT is always recomputed from the tax code and slip date, even if KAZEI_CD was
            ' cleared to "" after a result of 15.
            PO_newRow("ZEIRIT") = MDL_FK14.FK14_GetZeirit(SlipImportHelpers.g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("DEN_YMD")).Trim)

            ' G_TANKA_FL is filled from the item both when the column is unmapped and when the
            ' imported value is "-1".
            If Not SlipImportHelpers.IsKoumokuSelected("G_TANKA_FL") OrElse CStr(PO_newRow("G_TANKA_FL")) = "-1" Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("G_TANKA_FL") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.G_TANKA_FL
                End If
            End If
            If Not SlipImportHelpers.IsKoumokuSelected("CASE_SUR") Then
                ' When CASE_SUR is not mapped, it defaults to 1.
                PO_newRow("CASE_SUR") = 1
            End If

            ' IRI_SUR uses the same rule: the item value is used when the column is unmapped or
            ' the row holds -1.
            If Not SlipImportHelpers.IsKoumokuSelected("IRI_SUR") OrElse CInt(PO_newRow("IRI_SUR")) = -1 Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("IRI_SUR") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIRI_SUR
                End If
            End If


            If Not SlipImportHelpers.IsKoumokuSelected("TANI_NM") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If
            ' JUR is computed by AutoCalc_Jur from the item's TANI_JUR and the row's SUR quantity.
            ' The helper's error message is discarded, so a failed calculation is not reported.
            If Not SlipImportHelpers.IsKoumokuSelected("JUR") Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    Dim wrk_JUR As Decimal = 0
                    Dim wrk_TANI_JUR As Decimal = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_JUR
                    Dim wrk_SUR As Decimal = CDec(PO_newRow("SUR"))
                    Dim wrk_ErrMsg As String = ""
                    SlipImportHelpers.AutoCalc_Jur(wrk_TANI_JUR, wrk_SUR, wrk_JUR, wrk_ErrMsg)
                    PO_newRow("JUR") = wrk_JUR
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                        PO_newRow("JUR") = wrk_JUR
                    End If
                End If
            End If
            ' Reached only when no step exited early.
            intRet = 0
        Catch ex As System.Exception
            ' Frame 0 of a StackTrace created here is this method itself, so the message gets the
            ' exception text followed by the declaring type and method name. The result stays
            ' -255.
            Dim st As New StackTrace()                      '// スタックトレース情報を取得する
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf &
                        st.GetFrame(0).GetMethod().Name
        End Try
        Return intRet
    End Function

End Module
