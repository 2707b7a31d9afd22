' Fills in the default values of one imported slip row (a DataRow) after its own columns are read.
' For each column the import layout did not select (IsKoumokuSelected is False), the value is
' copied from the customer, delivery-destination, summary or item master entry. The entry is found
' through the row's TokskLstIdx, NounyuLstIdx, TekiyouLstIdx and HinLstIdx columns, where a
' negative index means no master entry and the default is skipped. Codes taken from a master are
' passed to the matching AddTo…Lst routine, and the resulting index goes into the row's …LstIdx
' column. The steps must run in this order: TUKA_CD before RATE, GENKAKE_FL before DENKU_CD,
' KAZEI_CD before ZEIRIT, and TanLstIdx before BUKA_CD and JIGYOU_CD.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Module MDL_C22_004_Uri

    ''' <summary>
    ''' Returns 0 when every step finishes and -255 when it stops early. PO_blnErrFlg is only ever
    ''' set to True here, never reset, so a caller can carry it across several steps for the same
    ''' row. PI_Row is passed on to the AddTo…Lst calls with PO_ImpErrLst.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow,
                                   ByRef PO_ImpErrLst As List(Of typImpErr),
                                   ByVal PI_Row As Integer,
                                   ByRef PO_blnErrFlg As Boolean,
                                   ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 on every early exit (GoTo EndSub or the Catch) and becomes 0 only after the
        ' last step.
        Dim FUNCTION_RETURN As Integer = -255

        Dim intRtn As Integer
        ' Holds the index found by the most recent AddTo…Lst call. It is set back to -1 after each
        ' use so the next lookup does not inherit an old index.
        Dim intDTlLstIdxAdd As Integer = -1

        Try

            '=======================================================================
            '得意先コード以外はデフォルト表示用項目を使用
            '=======================================================================
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Called only when a customer entry exists. It runs before the closing-date step
                ' below, which reads g_SimeYmdChkArgs.
                Call SetSeiqSimeYmd(g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst)
            End If

            If Not IsKoumokuSelected("HAIT_YMD") Then
                ' An unselected delivery date defaults to the slip date.
                PO_newRow("HAIT_YMD") = PO_newRow("DEN_YMD")                                '配達日
            End If

            If Not IsKoumokuSelected("TIKU_CD") Then
                '地区コード
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim <> "" Then
                        PO_newRow("TIKU_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TIKU_CD.Trim
                        ' A return of 0 keeps the code. A return of 15 clears TIKU_CD and flags
                        ' the row but goes on, so the index left in intDTlLstIdxAdd is still
                        ' stored. Any other value abandons the row with -255.
                        intRtn = AddToTikuLst(CStr(PO_newRow("TIKU_CD")), g_TikuLst, intDTlLstIdxAdd,
                                                      PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndSub
                            End If
                        End If
                        ' Written only when the customer's area code is non-blank. Otherwise
                        ' TikuLstIdx keeps whatever the row already held.
                        PO_newRow("TikuLstIdx") = intDTlLstIdxAdd
                        intDTlLstIdxAdd = -1
                    End If
                End If
            End If

            If Not IsKoumokuSelected("TOKSK_NM1") Then
                '得意先名１
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM1") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM1.Trim
                End If
            End If

            If Not IsKoumokuSelected("TOKSK_NM2") Then
                '得意先名２
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("TOKSK_NM2") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.NM2.Trim
                End If
            End If

            '御担当
            If Not IsKoumokuSelected("GOTANTOU") Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GOTANTOU.Trim
                End If
            End If

            '原価掛け：得意先マスタ
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Copied unconditionally, even if the import supplied a value, because DENKU_CD
                ' below is chosen from it.
                PO_newRow("GENKAKE_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GENKAKE_FL
            End If

            '課税区分(内税/外税)：得意先マスタ
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' Also copied unconditionally whenever a customer entry exists.
                PO_newRow("TAX_PROC_FL") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TAX_PROC_FL
            End If

            '担当コード
            If Not IsKoumokuSelected("TAN_CD") Then
                '得意先マスタの営業担当を使用
                If gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Master Then
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD.Trim <> "" Then
                            PO_newRow("TAN_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.EIG_TNT_CD
                            ' The return code is handled the same way as for the area code above:
                            ' 15 clears TAN_CD and flags the row, and any other nonzero value ends
                            ' the function with -255.
                            intRtn = AddToTanLst(PO_newRow("TAN_CD").ToString, g_TanLst, intDTlLstIdxAdd,
                                                         PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            If intRtn <> 0 Then
                                If intRtn = 15 Then
                                    PO_newRow("TAN_CD") = ""
                                    PO_blnErrFlg = True
                                Else
                                    GoTo EndSub
                                End If
                            End If
                        End If
                    End If
                    ' This runs even when no customer entry exists or its salesperson code is
                    ' blank. In that case intDTlLstIdxAdd is still -1, so TanLstIdx becomes -1 and
                    ' BUKA_CD and JIGYOU_CD are left alone by the check below.
                    PO_newRow("TanLstIdx") = intDTlLstIdxAdd
                    intDTlLstIdxAdd = -1

                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim                  '部課コード①
                        PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim              '事業コード①
                    End If

                    '伝票入力画面で入力
                Else
                    ' The three screen values are copied as they are, with no list lookup, so
                    ' TanLstIdx is not touched here.
                    PO_newRow("TAN_CD") = gstrInpMan                                                                '担当コード
                    PO_newRow("BUKA_CD") = gstrInpBuka                                                                '部課コード①
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou                                                                '事業コード①
                End If
            Else
                '事業所入力時にコード毎の事業所を取得するため条件分岐
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.BUKA_CD.Trim              '部課コード①
                    PO_newRow("JIGYOU_CD") = g_TanLst(CInt(PO_newRow("TanLstIdx"))).TanMst.JIGYOU_CD.Trim          '事業コード①
                End If
            End If

            '締日
            If Not IsKoumokuSelected("SIME_YMD") Then
                '伝票日付から締日を取得します。
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    Dim strTmpSimeYmd As String = ""
                    Dim intRtn2 As Integer
                    ' The closing date is computed from DEN_YMD using the type, date and KET_MD
                    ' held in g_SimeYmdChkArgs.
                    intRtn2 = FK01_CalcSimeYmd(PO_newRow("DEN_YMD").ToString, g_SimeYmdChkArgs.SIME_TYPE,
                                                   g_SimeYmdChkArgs.SIME_YMD, g_SimeYmdChkArgs.KET_MD,
                                                   strTmpSimeYmd)
                    If intRtn2 <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        ' This error goes into m_ImpErrLst keyed by RowIdxInTxtFile, while the
                        ' AddTo…Lst calls use PO_ImpErrLst and PI_Row. The function still goes on
                        ' and writes whatever strTmpSimeYmd holds.
                        AddToImpErrLst(m_ImpErrLst, CInt(PO_newRow("RowIdxInTxtFile")), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If
                    PO_newRow("SIME_YMD") = strTmpSimeYmd
                End If
            End If
            '計上区分
            '計上区分FLAG 1:ON 0:OFF
            If Not IsKoumokuSelected("KEIJO_FL") Then
                ' Per the flag comment above, 1 means ON.
                PO_newRow("KEIJO_FL") = 1
            End If

            If Not IsKoumokuSelected("NOUNYU_NM1") Then
                '納入先名１
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    ' The delivery-destination defaults from here to NOUNYU_GOTANTOU all depend on
                    ' NounyuLstIdx being zero or more. ADR3, ADR4 and NOUNYU_GOTANTOU may later be
                    ' blanked for domestic customers.
                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM1.Trim  '納入先名１   
                End If
            End If

            If Not IsKoumokuSelected("NOUNYU_NM2") Then
                '納入先名２
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.NOUNYU_NM2.Trim  '納入先名２ 
                End If
            End If

            If Not IsKoumokuSelected("POST_NO") Then
                '郵便番号
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.POST_NO.Trim       '郵便番号
                End If
            End If

            If Not IsKoumokuSelected("ADR1") Then
                '住所１
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR1.Trim       '住所１
                End If
            End If

            If Not IsKoumokuSelected("ADR2") Then
                '住所２
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR2.Trim     '住所２
                End If
            End If

            If Not IsKoumokuSelected("ADR3") Then
                '住所３
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR3") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR3.Trim     '住所３
                End If
            End If

            If Not IsKoumokuSelected("ADR4") Then
                '住所４
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("ADR4") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.ADR4.Trim     '住所４
                End If
            End If

            If Not IsKoumokuSelected("TELNO") Then
                '電話番号
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.TELNO.Trim     '電話番号
                End If
            End If

            If Not IsKoumokuSelected("FAXNO") Then
                'FAX番号
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("FAXNO") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.FAXNO.Trim     'FAX番号
                End If
            End If

            If Not IsKoumokuSelected("NOUNYU_GOTANTOU") Then
                '納入先御担当
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    PO_newRow("NOUNYU_GOTANTOU") = g_NounyuLst(CInt(PO_newRow("NounyuLstIdx"))).NounyuMst.GOTANTOU.Trim     '御担当
                End If
            End If

            If Not IsKoumokuSelected("TEKI_NM1") Then
                '摘要１
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim     '摘要１
                End If
            End If

            If Not IsKoumokuSelected("TEKI_NM2") Then
                '摘要２
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(CInt(PO_newRow("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim     '摘要２
                End If
            End If

            '取得した外貨FLを判定して通貨コードを格納
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' A domestic customer (GAIKOKU_FL = 0) always gets JPY, even if the import
                ' selected TUKA_CD. For foreign customers the master currency is used only when
                ' the column was not selected and the master value is non-blank.
                If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GAIKOKU_FL = 0 Then
                    PO_newRow("TUKA_CD") = "JPY"
                Else
                    If Not IsKoumokuSelected("TUKA_CD") Then
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TUKA_CD.Trim <> "" Then
                            PO_newRow("TUKA_CD") = g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.TUKA_CD.Trim
                            ' A return of 15 clears TUKA_CD, which makes RATE fall into the lookup
                            ' branch below with a blank currency.
                            intRtn = AddToTukaLst(CStr(PO_newRow("TUKA_CD")), g_TukaLst, intDTlLstIdxAdd,
                                                    PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            If intRtn <> 0 Then
                                If intRtn = 15 Then
                                    PO_newRow("TUKA_CD") = ""
                                    PO_blnErrFlg = True
                                Else
                                    GoTo EndSub
                                End If
                            End If
                            PO_newRow("TukaLstIdx") = intDTlLstIdxAdd
                            intDTlLstIdxAdd = -1
                        End If
                    End If
                End If
            End If

            '為替REGから日付:伝票日付、通貨:得意先マスタの通貨コードに一致する為替レートを取得する。
            If PO_newRow("TUKA_CD").ToString.Trim = "JPY" Then
                PO_newRow("RATE") = 1
            Else
                If Not IsKoumokuSelected("RATE") Then
                    ' An imported RATE is kept only for non-JPY currencies. Otherwise the rate is
                    ' looked up by currency code and slip date.
                    PO_newRow("RATE") = FK25_GetRate(PO_newRow("TUKA_CD").ToString, PO_newRow("DEN_YMD").ToString)
                End If

            End If

            '国内の得意先は海外向けの項目を空白にする
            If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso
               g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.GAIKOKU_FL = 0 Then
                PO_newRow("ADR3") = ""
                PO_newRow("ADR4") = ""
                PO_newRow("NOUNYU_GOTANTOU") = ""
                PO_newRow("SHIP_VIA") = ""
                PO_newRow("VESSEL_NAME_TITLE") = ""
                PO_newRow("VESSEL_NAME") = ""
            Else
                ' This branch also runs when no customer entry exists (TokskLstIdx < 0), so such
                ' rows get the "Vessel Name" title.
                PO_newRow("VESSEL_NAME_TITLE") = "Vessel Name"
            End If

            '伝票区分コード
            If Not IsKoumokuSelected("DENKU_CD") Then
                ' GENKAKE_FL was copied from the customer master above, or is the row's own value
                ' when no customer was found. For example, 2 gives 520, 3 gives 530, and any other
                ' value such as 0 or 1 gives 510.
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "520"   '【[PO]返品】
                ElseIf CInt(PO_newRow("GENKAKE_FL")) = 3 Then
                    PO_newRow("DENKU_CD") = "530"   '【[CN]値引】
                Else
                    PO_newRow("DENKU_CD") = "510"   '【[PC]売上】
                End If
            End If

            If Not IsKoumokuSelected("HIN_NM1") Then
                '品名１
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM1.Trim               '品名１
                End If
            End If

            If Not IsKoumokuSelected("KIKAKU") Then
                '規格
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.NM2.Trim                '規格
                End If
            End If

            'LOT_No
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' A lot number is cleared for items not managed by lot, even if it was imported.
                ' The item check runs only when an item entry exists.
                If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.LOT_FL <> FKDef.genmLotFl.Lot Then PO_newRow("LOT_NO") = ""
            End If

            If Not IsKoumokuSelected("KAZEI_CD") Then
                '税区分						
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim <> "" Then
                        PO_newRow("KAZEI_CD") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.KAZEI_URICD.Trim
                        ' The tax code comes from the item master's sales tax code, with the same
                        ' handling of return code 15 as the other codes.
                        intRtn = AddToKazeiLst(CStr(PO_newRow("KAZEI_CD")), g_KazeiLst, intDTlLstIdxAdd,
                                                       PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                GoTo EndSub
                            End If
                        End If
                        PO_newRow("KazeiLstIdx") = intDTlLstIdxAdd
                        intDTlLstIdxAdd = -1
                    End If
                End If
            End If

            '税率:税区分コードと伝票日付から取得
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("DEN_YMD")).Trim)

            ' An imported value of "-1" is treated as not supplied, so the item-master flag
            ' replaces it just as if the column were unselected.
            If Not IsKoumokuSelected("G_TANKA_FL") OrElse
               CStr(PO_newRow("G_TANKA_FL")) = "-1" Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("G_TANKA_FL") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.G_TANKA_FL          'G単価FL
                End If
            End If

            If Not IsKoumokuSelected("TANKA_FL") OrElse
               CStr(PO_newRow("TANKA_FL")) = "-1" Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANKA_FL") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANKA_FL               '単価FL
                End If
            End If

            'ｹｰｽ数
            If Not IsKoumokuSelected("CASE_SUR") Then
                ' An unselected case count defaults to 1.
                PO_newRow("CASE_SUR") = 1
            End If

            ' Here the sentinel is compared as an Integer, so a value such as "-1" in the row
            ' converts to -1 and triggers the item-master quantity per case.
            If Not IsKoumokuSelected("IRI_SUR") OrElse
               CInt(PO_newRow("IRI_SUR")) = -1 Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("IRI_SUR") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.HIRI_SUR               '入数
                End If
            End If

            If Not IsKoumokuSelected("TANI_NM") Then
                '単位名
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_NM.Trim           '単位
                End If
            End If

            '重量=単位重量×数量
            If Not IsKoumokuSelected("JUR") Then
                '重量
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    ' Weight is unit weight × quantity. For example, TANI_JUR 2.5 with SUR 4 gives
                    ' 10, computed by AutoCalc_Jur, whose return value and message are not
                    ' checked.
                    Dim decTmpJur As Decimal = 0
                    Dim decTmpUnitJut As Decimal = g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.TANI_JUR
                    ' CDec on SUR requires the row's quantity to be numeric by this point. If it
                    ' is not, the conversion throws and the Catch returns -255.
                    Dim decTmpSur As Decimal = CDec(PO_newRow("SUR"))
                    Dim strTmpMsg As String = ""
                    Call AutoCalc_Jur(decTmpUnitJut, decTmpSur, decTmpJur, strTmpMsg)
                    PO_newRow("JUR") = decTmpJur
                End If
            End If


            FUNCTION_RETURN = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the module's type name and
            ' "SetImportDataDefault" after the exception text and a blank line.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & _
                        sf.GetMethod.Name
            GoTo EndSub
        End Try

EndSub:
        ' Every exit path goes through this label, returning either 0 or -255.
        SetImportDataDefault = FUNCTION_RETURN
        Exit Function

    End Function

End Module
