' Fills the defaults of one imported slip row from the supplier, staff, direct-delivery, summary,
' currency, tax-category and item master lists that the row's *LstIdx columns point into. Fields
' are filled only where the user did not map an import column to them. The order of steps matters:
' supplier fields come first, then currency and rate, then the domestic-trade clearing, slip
' category, item fields, tax rate and weight. Option Strict Off lets the row's object values index
' the global lists directly.
Option Strict Off
Option Explicit On

Partial Module HtuBodyImport

    ''' <summary>
    ''' Returns 0 when every step ran, and -255 when a lookup helper returned a code other than 0 or
    ''' 15 or when an exception was caught. A helper code of 15 blanks that field and sets
    ''' PO_blnErrFlg, but filling continues. PO_ImpErrLst, PI_Row and PO_ErrMsg are passed through
    ''' to the AddTo* helpers together with a source label.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As DataRow, ByRef PO_ImpErrLst As List(Of SlipImportHelpers.typImpErr), PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the end of the Try block is reached, so any Exit Try or exception
        ' yields -255.
        Dim intRet As Integer = -255
        ' intRtn holds each helper's return code. intTmpIdx holds the list index left after each
        ' AddTo* call.
        Dim intRtn As Integer = 0, intTmpIdx As Integer = -1

        Try
            'マスタからの退避項目
            '単位コード
            If IsKoumokuSelected("TIKU_CD") = False Then
                ' AndAlso keeps a negative SirskLstIdx (no supplier found) from being used as a
                ' list index. A blank master value leaves the row's TIKU_CD untouched.
                If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.TIKU_CD.Trim <> "" Then
                    'マスタに登録されている場合のみ
                    PO_newRow("TIKU_CD") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.TIKU_CD.Trim
                    ' Code 0 keeps the value, 15 clears it and flags the row, and anything else
                    ' abandons the row with -255.
                    intRtn = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, intTmpIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                    If intRtn = 0 Then
                    ElseIf intRtn = 15 Then 'マスタ未登録の場合続行
                        PO_newRow("TIKU_CD") = ""
                        PO_blnErrFlg = True
                    Else
                        Exit Try
                    End If
                    ' The index is copied to the row and reset to -1, so the next lookup does not
                    ' inherit this one's result.
                    PO_newRow("TikuLstIdx") = intTmpIdx
                    intTmpIdx = -1
                End If
            End If

            '仕入先名称１
            If IsKoumokuSelected("SIRSK_NM1") = False Then
                ' Each supplier-derived field is filled only when the row resolved to a supplier,
                ' so a row without one keeps its imported or empty value.
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("SIRSK_NM1") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.NM1.Trim
                End If
            End If

            '仕入先名称２
            If IsKoumokuSelected("SIRSK_NM2") = False Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("SIRSK_NM2") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.NM2.Trim
                End If
            End If

            '御担当コード
            If IsKoumokuSelected("GOTANTOU") = False Then
                If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                    PO_newRow("GOTANTOU") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.GOTANTOU.Trim
                End If
            End If

            '現掛区分
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                ' GENKAKE_FL and TAX_PROC_FL are taken from the supplier even if the user mapped
                ' them. GENKAKE_FL later selects DENKU_CD.
                PO_newRow("GENKAKE_FL") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.GENKAKE_FL
            End If

            '課税区分
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                PO_newRow("TAX_PROC_FL") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.TAX_PROC_FL
            End If

            '担当コード
            If IsKoumokuSelected("TAN_CD") = False Then
                ' When gunyINP_TAN_KBN is 0, the staff code comes from the supplier's EIG_TNT_CD.
                ' Otherwise the input user's own staff, department and office globals are used.
                If CInt(gunyINP_TAN_KBN) = 0 Then
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                        PO_newRow("TAN_CD") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.EIG_TNT_CD
                        intRtn = AddToTanLst(PO_newRow("TAN_CD").ToString(), g_TanLst, intTmpIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                        If intRtn = 0 Then
                        ElseIf intRtn = 15 Then 'マスタ未登録の場合続行
                            PO_newRow("TAN_CD") = ""
                            PO_blnErrFlg = True
                        Else
                            Exit Try
                        End If
                    End If
                    ' This runs even when no supplier was found, in which case TanLstIdx becomes
                    ' -1 and BUKA_CD/JIGYOU_CD are not filled.
                    PO_newRow("TanLstIdx") = intTmpIdx
                    intTmpIdx = -1

                    If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                        PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim   '部門コード
                        PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim   '事業所コード
                    End If
                Else
                    PO_newRow("TAN_CD") = gstrInpMan
                    PO_newRow("BUKA_CD") = gstrInpBuka  '部門コード
                    PO_newRow("JIGYOU_CD") = gstrInpJigyou   '事業所コード
                End If
            Else
                ' When the user mapped TAN_CD, the department and office come from the staff entry
                ' already resolved into TanLstIdx.
                If CInt(PO_newRow("TanLstIdx")) >= 0 Then
                    PO_newRow("BUKA_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.BUKA_CD.Trim   '部門コード
                    PO_newRow("JIGYOU_CD") = g_TanLst(PO_newRow("TanLstIdx")).TanMst.JIGYOU_CD.Trim   '事業所コード
                End If
            End If

            '直送名称１
            If IsKoumokuSelected("CHOKUSO_NM1") = False Then
                ' The direct-delivery name, address and phone fields all follow ChokusoLstIdx in
                ' the same way. They are filled only when that index is 0 or more.
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM1") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.CHOKUSO_NM1.Trim
                End If
            End If

            '直送名称２
            If IsKoumokuSelected("CHOKUSO_NM2") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("CHOKUSO_NM2") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.CHOKUSO_NM2.Trim
                End If
            End If

            '郵便番号
            If IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("POST_NO") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.POST_NO.Trim
                End If
            End If

            '住所１
            If IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR1") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.ADR1.Trim
                End If
            End If

            '住所２
            If IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR2") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.ADR2.Trim
                End If
            End If

            '住所３
            If IsKoumokuSelected("ADR3") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR3") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.ADR3.Trim
                End If
            End If

            '住所４
            If IsKoumokuSelected("ADR4") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("ADR4") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.ADR4.Trim
                End If
            End If

            '電話番号
            If IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("TELNO") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.TELNO.Trim
                End If
            End If

            'ＦＡＸ番号
            If IsKoumokuSelected("FAXNO") = False Then
                If CInt(PO_newRow("ChokusoLstIdx")) >= 0 Then
                    PO_newRow("FAXNO") = g_ChokusoLst(PO_newRow("ChokusoLstIdx")).ChokusoMst.FAXNO.Trim
                End If
            End If

            '摘要名称１
            If IsKoumokuSelected("TEKI_NM1") = False Then
                ' The summary names follow TekiyouLstIdx.
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM1") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM1.Trim
                End If
            End If

            '摘要名称２
            If IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow("TekiyouLstIdx")) >= 0 Then
                    PO_newRow("TEKI_NM2") = g_TekiyouLst(PO_newRow("TekiyouLstIdx")).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            '国内取引区分
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                ' A GAIKOKU_FL of 0 forces TUKA_CD to "JPY" even when the user mapped a currency.
                ' For any other flag, the supplier's currency is used only when TUKA_CD is
                ' unmapped and the master value is non-blank.
                If CInt(g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.GAIKOKU_FL) = 0 Then
                    PO_newRow("TUKA_CD") = "JPY"
                Else
                    '通貨コード
                    If IsKoumokuSelected("TUKA_CD") = False Then
                        If g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.TUKA_CD.Trim <> "" Then
                            'マスタに登録されている場合のみ
                            PO_newRow("TUKA_CD") = g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.TUKA_CD.Trim
                            ' This is validated the same way as TIKU_CD, and the resolved index is
                            ' stored in TukaLstIdx.
                            intRtn = AddToTukaLst(PO_newRow("TUKA_CD"), g_TukaLst, intTmpIdx, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                            If intRtn = 0 Then
                            ElseIf intRtn = 15 Then 'マスタ未登録の場合続行
                                PO_newRow("TUKA_CD") = ""
                                PO_blnErrFlg = True
                            Else
                                Exit Try
                            End If
                            PO_newRow("TukaLstIdx") = intTmpIdx
                            intTmpIdx = -1
                        End If
                    End If
                End If
            End If

            'レート
            If PO_newRow("TUKA_CD").ToString.Trim = "JPY" Then
                PO_newRow("RATE") = 1
            Else
                If IsKoumokuSelected("RATE") = False Then
                    PO_newRow("RATE") = FK25_GetRate(PO_newRow("TUKA_CD").ToString, PO_newRow("DEN_YMD").ToString)
                End If
            End If

            '国内取引の場合
            If CInt(PO_newRow("SirskLstIdx")) >= 0 Then
                ' This runs after the direct-delivery copy above, so for a domestic supplier ADR3,
                ' ADR4 and SHIP_VIA end up blank even when the master or the import had values.
                If CInt(g_SirskLst(PO_newRow("SirskLstIdx")).SirskMst.GAIKOKU_FL) = 0 Then
                    '住所に空白を設定
                    PO_newRow("ADR3") = ""
                    PO_newRow("ADR4") = ""
                    'ｼｯﾌﾟﾊﾞｲ
                    PO_newRow("SHIP_VIA") = ""
                End If
            End If

            '伝区コード
            If IsKoumokuSelected("DENKU_CD") = False Then
                ' For example, GENKAKE_FL 2 gives "020", 3 gives "030", and any other value,
                ' including a row left without a supplier, gives "010".
                If CInt(PO_newRow("GENKAKE_FL")) = 2 Then
                    PO_newRow("DENKU_CD") = "020"
                Else
                    If CInt(PO_newRow("GENKAKE_FL")) = 3 Then
                        PO_newRow("DENKU_CD") = "030"
                    Else
                        PO_newRow("DENKU_CD") = "010"
                    End If
                End If
            End If

            '品名１
            If IsKoumokuSelected("HIN_NM1") = False Then
                ' The item fields below are filled only when HinLstIdx is 0 or more.
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("HIN_NM1") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM1.Trim  '品名１
                End If
            End If

            '規格
            If IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("KIKAKU") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.NM2.Trim  '規格
                End If
            End If

            '課税区分
            If IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    ' A blank KAZEI_SIRCD leaves KAZEI_CD as imported. Otherwise it is validated
                    ' against the tax-category list, with "商品マスタの" as the source label.
                    If g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_SIRCD.Trim <> "" Then
                        PO_newRow("KAZEI_CD") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.KAZEI_SIRCD.Trim   '課税仕入区分
                        intRtn = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intTmpIdx, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                        If intRtn = 0 Then
                        ElseIf intRtn = 15 Then 'マスタ未登録の場合続行
                            PO_newRow("KAZEI_CD") = ""
                            PO_blnErrFlg = True
                        Else
                            Exit Try
                        End If
                        PO_newRow("KazeiLstIdx") = intTmpIdx
                        intTmpIdx = -1
                    End If
                End If
            End If

            '消費税率
            PO_newRow("ZEIRIT") = FK14_GetZeirit(g_KazeiAll, CStr(PO_newRow("KAZEI_CD")).Trim, CStr(PO_newRow("NOUKI_YMD")).Trim)

            '原単価入力区分
            If IsKoumokuSelected("G_TANKA_FL") = False OrElse CStr(PO_newRow("G_TANKA_FL")) = "-1" Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("G_TANKA_FL") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.G_TANKA_FL
                End If
            End If

            'ケース数
            If IsKoumokuSelected("CASE_SUR") = False Then
                ' An unmapped case count defaults to 1.
                PO_newRow("CASE_SUR") = 1
            End If

            '入数
            If IsKoumokuSelected("IRI_SUR") = False OrElse CInt(PO_newRow("IRI_SUR")) = -1 Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("IRI_SUR") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.HIRI_SUR
                End If
            End If

            '単位名
            If IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    PO_newRow("TANI_NM") = g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_NM.Trim  '単位名
                End If
            End If

            '重量
            If IsKoumokuSelected("JUR") = False Then
                If CInt(PO_newRow("HinLstIdx")) >= 0 Then
                    Dim ldec_ZenkaiSur As Decimal = 0
                    ' ldec_ZenkaiSur starts at 0 and is passed to AutoCalc_Jur with the item's
                    ' TANI_JUR and the row's SUR. Its value after the call becomes JUR.
                    AutoCalc_Jur(g_HinLst(PO_newRow("HinLstIdx")).HinMst.TANI_JUR, PO_newRow("SUR"), ldec_ZenkaiSur, "")
                    PO_newRow("JUR") = ldec_ZenkaiSur

                    If g_HinLst(PO_newRow("HinLstIdx")).HinMst.SYOKEIHI_FL = 1 Then
                        PO_newRow("JUR") = ldec_ZenkaiSur
                    End If
                End If
            End If

            ' This is reached only when no step exited early.
            intRet = 0

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message names this
            ' module's type and this method.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)

            ' The message is the exception text, a blank line, the declaring type, and the method
            ' name. intRet stays -255.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        Return intRet

    End Function

End Module
