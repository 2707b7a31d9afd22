' Fills in default values for one imported order row from cached master lists (customer, staff,
' delivery destination, summary text, product) for each field the import layout left unmapped, as
' IsKoumokuSelected reports. Codes taken from a master go through an AddToXxxLst helper, which
' returns the code's list index and reports validation errors against row PI_Row. Derived values
' follow in a fixed order: the customer before staff and currency, currency before rate, the tax
' code before the tax rate, and the product before the unit flags and weight. The row is expected
' to already hold the *LstIdx columns, with -1 meaning no master record was found.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Module OrderImportModule

    ''' <summary>
    ''' Returns 0 when every step finishes and -255 when a helper returns an unexpected code or an
    ''' exception is thrown. A master code that fails validation (helper result 15) only blanks that
    ''' field and sets PO_blnErrFlg, and processing goes on. PO_newRow is changed in place.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of SlipImportHelpers.typImpErr),
                                          ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        '戻り値
        Dim RTN_INT As Integer = -255

        ' Receives each AddTo helper's list index and is reset to -1 after each use, so one
        ' lookup's index cannot carry over into the next *LstIdx column.
        Dim intLstIdx As Integer = -1

        ' Any runtime failure lands in the Catch below, such as CInt on a DBNull *LstIdx column or
        ' an index outside a g_*Lst list.
        Try

            '*************************
            '(1)得意先チェック
            '*************************

            '地区コード設定
            If IsKoumokuSelected("TIKU_CD") = False Then

                '地区コード設定
                If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso
                        g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim <> "" Then
                    ' Trimmed before registration, so the code stored in the row is the same one
                    ' looked up in g_TikuLst.
                    PO_newRow("TIKU_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TIKU_CD.Trim()
                    ' Result 0 keeps the code. Result 15 means the helper rejected it and has
                    ' already recorded the error, so the field is blanked and the row is flagged.
                    ' Any other result aborts the whole row with -255.
                    Select Case AddToTikuLst(CStr(PO_newRow("TIKU_CD")), g_TikuLst, intLstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                        Case 0

                        Case 15
                            PO_newRow("TIKU_CD") = ""
                            PO_blnErrFlg = True
                        Case Else
                            Return RTN_INT
                    End Select
                    ' The index is stored even after result 15, holding whatever the helper left
                    ' in intLstIdx.
                    PO_newRow("TikuLstIdx") = intLstIdx
                    intLstIdx = -1

                End If

            End If

            '項目未選択の場合、得意先名1を設定
            If IsKoumokuSelected("TOKSK_NM1") = False Then
                ' Name fields are copied only when the customer resolved. An unmapped field with
                ' no matching customer keeps whatever the row already held.
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then

                    PO_newRow("TOKSK_NM1") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM1.Trim

                End If
            End If

            '項目未選択の場合、得意先名2を設定
            If IsKoumokuSelected("TOKSK_NM2") = False Then
                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then

                    PO_newRow("TOKSK_NM2") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.NM2.Trim

                End If
            End If

            '御担当設定
            If IsKoumokuSelected("GOTANTOU") = False Then

                If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GOTANTOU.Trim()
                End If

            End If

            '現掛区分設定
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then

                ' Copied without checking IsKoumokuSelected, so a resolved customer always
                ' overrides an imported value. When DENKU_CD is unmapped, this value picks it
                ' further down: 2 gives "420", 3 gives "430", and anything else gives "410".
                PO_newRow("GENKAKE_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GENKAKE_FL

            End If

            '課税区分設定
            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then

                ' Also unconditional: a resolved customer's master value replaces any imported
                ' value.
                PO_newRow("TAX_PROC_FL") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TAX_PROC_FL

            End If

            '*************************
            '(2)担当者CDチェック
            '*************************

            If IsKoumokuSelected("TAN_CD") = False Then

                ' In code-entry mode the staff member comes from the customer's sales staff code.
                ' Otherwise the row takes the logged-in operator's staff, section and business
                ' codes from FK01.
                If FK01.gunyINP_TAN_KBN = FK01.genuINP_TAN_KBN.CODE Then

                    '得意先マスタの営（官）担当CDを取得する
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso
                g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD.Trim <> "" Then
                        ' Stored untrimmed, unlike the other codes taken from the customer.
                        PO_newRow("TAN_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.EIG_TNT_CD
                        Select Case AddToTanLst(PO_newRow("TAN_CD").ToString(), g_TanLst, intLstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                            Case 0

                            Case 15
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Case Else
                                Return RTN_INT
                        End Select
                    End If

                    ' Runs even when the If above was skipped. In that case intLstIdx is still -1,
                    ' so a customer without a staff code leaves TanLstIdx at -1 and
                    ' BUKA_CD/JIGYOU_CD unset.
                    PO_newRow("TanLstIdx") = intLstIdx
                    intLstIdx = -1

                    ' Section and business codes always follow the resolved staff member, so they
                    ' stay consistent with TAN_CD.
                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then

                        '部課CD、事業CD設定
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim()
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim()
                    End If


                Else

                    ' These are session values, so every row imported in this mode gets the same
                    ' staff member.
                    PO_newRow("TAN_CD") = FK01.gstrInpMan
                    PO_newRow("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow("JIGYOU_CD") = FK01.gstrInpJigyou

                End If

            Else

                'TAN_CDが設定済みの場合（受注データ転送）

                '担当者の部課コードを設定
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then

                    '部課CD、事業CD設定
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim()
                    ' Here TAN_CD was mapped, so TanLstIdx must already have been resolved before
                    ' this method; only section and business codes are derived.
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim()

                End If

            End If


            '*************************
            '(4)納入先
            '*************************

            If IsKoumokuSelected("NOUNYU_NM1") = False Then
                ' Delivery destination fields come from g_NounyuLst by the same rule as the
                ' customer fields: only unmapped fields, and only when NounyuLstIdx resolved.
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("NOUNYU_NM1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM1.Trim

                End If
            End If

            '項目未選択の場合、納入先名2を設定
            If IsKoumokuSelected("NOUNYU_NM2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("NOUNYU_NM2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.NOUNYU_NM2.Trim

                End If
            End If

            '項目未選択の場合、郵便番号を設定
            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("POST_NO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.POST_NO.Trim

                End If
            End If

            '項目未選択の場合、住所1を設定
            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("ADR1") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR1.Trim

                End If
            End If

            '項目未選択の場合、住所2を設定
            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("ADR2") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR2.Trim

                End If
            End If

            '項目未選択の場合、住所3を設定
            If IsKoumokuSelected("ADR3") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("ADR3") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR3.Trim

                End If
            End If

            '項目未選択の場合、住所4を設定
            If IsKoumokuSelected("ADR4") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("ADR4") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.ADR4.Trim

                End If
            End If

            '項目未選択の場合、電話番号を設定
            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("TELNO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.TELNO.Trim

                End If
            End If

            '項目未選択の場合、FAX番号を設定
            If IsKoumokuSelected("FAXNO") = False Then
                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then

                    PO_newRow("FAXNO") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.FAXNO.Trim

                End If
            End If

            '御担当（納入先）設定
            If IsKoumokuSelected("NOUNYU_GOTANTOU") = False Then

                If CInt(PO_newRow("NounyuLstIdx")) >= 0 Then
                    ' May be cleared again below if the customer is domestic.
                    PO_newRow("NOUNYU_GOTANTOU") = g_NounyuLst(PO_newRow("NounyuLstIdx")).NounyuMst.GOTANTOU.Trim()
                End If

            End If


            '*************************
            '(3)摘要
            '*************************

            '摘要1チェック
            If IsKoumokuSelected("TEKI_NM1") = False Then
                ' Both summary lines come from one summary master record found through
                ' TekiyouLstIdx.
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then

                    PO_newRow("TEKI_NM1") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM1.Trim

                End If

            End If

            '摘要2チェック
            If IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then

                    PO_newRow("TEKI_NM2") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM2.Trim

                End If

            End If


            '*************************
            '(5)通貨
            '*************************

            If CInt(PO_newRow("TokskLstIdx")) >= 0 Then
                ' A domestic customer always gets JPY, even when TUKA_CD was mapped. A foreign
                ' customer gets the master currency only when TUKA_CD is unmapped and the master
                ' value is non-blank.
                If g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti Then
                    PO_newRow("TUKA_CD") = "JPY"
                Else
                    If IsKoumokuSelected("TUKA_CD") = False Then
                        If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso
                g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TUKA_CD.Trim <> "" Then
                            PO_newRow("TUKA_CD") = g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.TUKA_CD.Trim()
                            ' Same 0/15/other result handling as the area code, with errors
                            ' attributed to the customer master.
                            Select Case AddToTukaLst(CStr(PO_newRow("TUKA_CD")), g_TukaLst, intLstIdx, PO_ImpErrLst, PI_Row, "得意先マスタの", PO_ErrMsg)
                                Case 0

                                Case 15
                                    PO_newRow("TUKA_CD") = ""
                                    PO_blnErrFlg = True
                                Case Else
                                    Return RTN_INT
                            End Select
                            PO_newRow("TukaLstIdx") = intLstIdx
                            intLstIdx = -1

                        End If

                    End If

                End If
            End If

            ' An unresolved customer leaves TUKA_CD as imported, so the rate rule below then
            ' depends only on that imported value.
            If PO_newRow("TUKA_CD").ToString.Trim = "JPY" Then
                PO_newRow("RATE") = 1
            Else
                '*************************
                '(6)レート
                '*************************

                If IsKoumokuSelected("RATE") = False Then
                    ' The rate is looked up by currency and slip date. For example, a row with
                    ' TUKA_CD "USD" and RATE unmapped gets FK25_GetRate("USD", DEN_YMD).
                    PO_newRow("RATE") = MDL_FK25.FK25_GetRate(PO_newRow("TUKA_CD").ToString(), PO_newRow("DEN_YMD").ToString())
                Else
                    ' A mapped rate that is blank or 0 is treated as missing and replaced by the
                    ' looked-up rate. CDec runs only after the blank check has failed, because
                    ' OrElse short-circuits.
                    If PO_newRow("RATE").ToString.Trim = "" OrElse
                      CDec(PO_newRow("RATE")) = 0 Then
                        PO_newRow("RATE") = MDL_FK25.FK25_GetRate(PO_newRow("TUKA_CD").ToString(), PO_newRow("DEN_YMD").ToString())
                    End If

                End If
            End If

            '*************************
            '(7)住所
            '*************************

            '国内の場合
            If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso g_TokskLst(PO_newRow("TokskLstIdx")).TokskMst.GAIKOKU_FL = FKDef.genmGaikokuFl.Uti Then

                '住所3が設定されている場合はクリア
                PO_newRow("ADR3") = ""

                '住所4が設定されている場合はクリア
                PO_newRow("ADR4") = ""

                '御担当が設定されている場合はクリア
                PO_newRow("NOUNYU_GOTANTOU") = ""

                'SHIP VIA が設定されている場合はクリア
                PO_newRow("SHIP_VIA") = ""

                'VESSEL NAME TITLEが設定されている場合はクリア
                PO_newRow("VESSEL_NAME_TITLE") = ""

                'VESSEL NAME が設定されている場合はクリア
                PO_newRow("VESSEL_NAME") = ""

            Else

                ' This branch also covers rows whose customer did not resolve, because the
                ' domestic test above requires TokskLstIdx >= 0. Only here does the vessel title
                ' default, which the domestic branch clears instead.
                If IsKoumokuSelected("VESSEL_NAME_TITLE") = False Then
                    PO_newRow("VESSEL_NAME_TITLE") = "Vessel Name"
                End If

            End If

            '*************************
            '(9)伝区
            '*************************

            If IsKoumokuSelected("DENKU_CD") = False Then

                '現掛区分のマスタ値
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    '現金
                    PO_newRow("DENKU_CD") = "420"
                ElseIf CInt(PO_newRow("GENKAKE_FL")) = 3 Then
                    'クレカ
                    PO_newRow("DENKU_CD") = "430"
                Else
                    '掛
                    PO_newRow("DENKU_CD") = "410"

                End If

            End If

            '*************************
            '(10)品名
            '*************************

            '品名1チェック
            If IsKoumokuSelected("HIN_NM1") = False Then
                ' Product fields come from g_HinLst through HinLstIdx. The spec field (KIKAKU) is
                ' taken from the master's second name.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then

                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim

                End If

            End If

            '規格チェック
            If IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then

                    PO_newRow("KIKAKU") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM2.Trim

                End If

            End If

            'LOT_NO弄る
            If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                ' Lot numbers are kept only for lot-managed products. Any other resolved product
                ' loses an imported lot number, while an unresolved product keeps it.
                If g_HinLst(PO_newRow("HinLstIdx")).HinMst.LOT_FL <> FKDef.genmLotFl.Lot Then
                    PO_newRow("LOT_NO") = ""
                End If
            End If

            '*************************
            '(12)課税CD
            '*************************


            If IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso
                        g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim <> "" Then

                    PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_URICD.Trim()
                    ' The KAZEI_CD settled here, possibly blank after result 15, is what ZEIRIT is
                    ' looked up by just below together with NOUKI_YMD, so this step has to come
                    ' first.
                    Select Case AddToKazeiLst(CStr(PO_newRow("KAZEI_CD")), g_KazeiLst, intLstIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                        Case 0

                        Case 15
                            PO_newRow("KAZEI_CD") = ""
                            PO_blnErrFlg = True
                        Case Else
                            Return RTN_INT
                    End Select
                    PO_newRow("KazeiLstIdx") = intLstIdx
                    intLstIdx = -1

                End If
            End If

            '*************************
            '(16)単価
            '*************************

            '納期から取得した「消費税率」をアップデート
            PO_newRow("ZEIRIT") = MDL_FK14.FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("NOUKI_YMD")).Trim)

            '単価自動計算フラグ
            If IsKoumokuSelected("G_TANKA_FL") = False OrElse
                CStr(PO_newRow("G_TANKA_FL")) = "-1" Then
                ' "-1" in a mapped column acts as "no value given", so the master value is used as
                ' if the field were unmapped.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("G_TANKA_FL") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.G_TANKA_FL
                End If
            End If

            '単価端数フラグ
            If IsKoumokuSelected("TANKA_FL") = False OrElse
                CStr(PO_newRow("TANKA_FL")) = "-1" Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANKA_FL") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANKA_FL
                End If
            End If

            'C/S数が未選択の場合
            If IsKoumokuSelected("CASE_SUR") = False Then
                ' No master is consulted: an unmapped case count is always 1.
                PO_newRow("CASE_SUR") = 1
            End If

            'IRI_SUR
            If IsKoumokuSelected("IRI_SUR") = False OrElse
                CInt(PO_newRow("IRI_SUR")) = -1 Then

                ' As with the flags above, an imported -1 falls back to the product's HIRI_SUR.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("IRI_SUR") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIRI_SUR
                End If
            End If

            'TANI_NM
            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim()
                End If
            End If

            'JUR
            If IsKoumokuSelected("JUR") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    Dim intJUR As Decimal = 0
                    Dim strMsg As String = ""
                    ' The weight is derived from the product's TANI_JUR and the row's SUR. SUR
                    ' must already be numeric, or CDec throws and the row fails with -255.
                    Call AutoCalc_Jur(g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_JUR,
                                      CDec(PO_newRow("SUR")),
                                      intJUR,
                                      strMsg)
                    PO_newRow("JUR") = intJUR
                End If
            End If

            ' Set only after every step has finished, so any early Return or exception leaves
            ' -255.
            RTN_INT = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this module's
            ' type name and method name.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        ' A caller must check both the return value and PO_blnErrFlg: 0 can still mean that some
        ' fields were blanked by validation.
        Return RTN_INT

    End Function

End Module
