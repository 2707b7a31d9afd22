' Fills one detail-line structure (gtypHtuBd) from one imported DataRow, in four variants:
' SetHtuBdStructForAdd, _Nebiki, _Keihi and _Tekiyou. The first three copy item and quantity
' columns, derive yen and foreign price and amount from the header currency and RATE, look up the
' tax rate from KAZEI_CD and the header NOUKI_YMD, then compute line tax, in that order.
' Calculation failures are appended to the module's m_ImpErrLst under the row's RowIdxInTxtFile,
' and filling continues. _Tekiyou keeps only text columns and zeroes every figure. All four mark
' the line as Add and return 0, -50 after a logged failure, or -255 after an exception.
Partial Module HtuBodyImport

    '''=========================================================================
    ''' <summary>汎用データからBDデータを取得する（追加用）</summary>
    ''' <param name="PO_ImpData">(INP)一行分の取込対象のデータ</param>
    ''' <param name="PO_HdStruct">(I/O)ヘッダデータ</param>
    ''' <param name="PO_BdStruct">(OUT)一行分の取込対象のデータ</param>
    ''' <param name="PI_BodySeq">(INP)画面行№ = BODY_SEQ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:error</returns>
    '''=========================================================================
    Private Function SetHtuBdStructForAdd(ByRef PO_ImpData As DataRow,
                                          ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                          ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                          ByVal PI_BodySeq As Integer,
                                          ByRef PO_ErrMsg As String) As Integer

        ' -255 survives only if an exception skips the assignments at the end, so callers see it
        ' as the exception result, with PO_ErrMsg holding the message.
        Dim lw_Ret As Integer = -255
        Dim lw_NouKi_YMD As String = ""
        ' Collects failures from the automatic amount and tax calculations, so the method keeps
        ' filling the remaining fields and reports every problem through m_ImpErrLst before
        ' returning -50.
        Dim lw_HasErr As Boolean = False

        Try
            ' Cleared first so that a successful call hands back an empty message; failing
            ' AutoCalc calls below receive this same variable and may write into it.
            PO_ErrMsg = ""

            ' Initialize resets the structure first, so fields this method skips, such as SOUKO_CD
            ' when no item index is present or ZAIKO_YOUHI is not Need, keep their initialized
            ' values rather than leftovers if the caller reuses the structure.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False

            ' HMEI_SEQ and LINE_NO both take the same screen row number passed by the caller;
            ' numbering is decided entirely outside this method.
            PO_BdStruct.HMEI_SEQ = PI_BodySeq                           '明細連番(画面行No)
            PO_BdStruct.LINE_NO = PI_BodySeq                            '行番号　20220228

            '---------------------------------' 伝区コードは、常に同じ値をセット
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString().Trim()     '伝票区分コード

            ' The order-link fields are set to zero or empty here, so an imported line carries no
            ' JDATA_NO, JYU_NO or JMEI_SEQ reference.
            PO_BdStruct.JDATA_NO = 0                                    '受注伝票№
            PO_BdStruct.JYU_NO = ""                                     '受注№
            PO_BdStruct.JMEI_SEQ = 0                                    '受注明細SEQ(HMEI_SEQ)
            PO_BdStruct.NYUUKA_FL = FKDef.genmNyuukaFl.Mi          '入荷フラグ

            '------------------------------------------------------------------------' 在庫用品の場合に、倉庫を反映させる
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' HinLstIdx is the row's index into g_HinLst; the guard above skips the lookup for
                ' a negative value. SOUKO_CD is copied only when the matched item master has
                ' ZAIKO_YOUHI equal to Need, otherwise it stays at its initialized value.
                If (SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString().Trim()    '倉庫コード
                End If
            End If

            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString().Trim()     '品名コード

            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()      '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()        '規格

            '---------------------------------' 品名の品種コードを編集するため、ここではセットしない
            PO_BdStruct.HIN_SYU_CD = ""

            ' Assigned from the raw cell without an explicit conversion; the same flag later
            ' steers both AutoCalc_GaiKin_Sir and AutoCalc_Genka.
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")       '原単価取得区分(１：仕入 / ２：外貨)

            PO_BdStruct.IRI_SUR = CDec(PO_ImpData("IRI_SUR"))       '入数
            PO_BdStruct.CASE_SUR = CDec(PO_ImpData("CASE_SUR"))       'ケース数
            ' TANI_JUR comes from the item master, not from the file; with a negative HinLstIdx it
            ' keeps its initialized value.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.TANI_JUR = SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR    '単位重量
            End If
            ' SUR, JUR, IRI_SUR, CASE_SUR and the price columns go through CDec, so an empty or
            ' non-numeric cell throws, lands in the Catch block and yields -255 rather than -50.
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))       '数量****1
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString().Trim()       '単位名
            PO_BdStruct.JUR = CDec(PO_ImpData("JUR"))       '重量

            '-------------------------------------------------------------------------------' 通貨に日本円以外がセットされているかを判定
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                ' Amount digits of the foreign currency, read from the currency master via
                ' TukaLstIdx; it stays 0 when that index is negative and is passed to
                ' AutoCalc_GaiKin_Sir together with KNG_HSU_FL.
                Dim lc_TukaKinKeta As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    lc_TukaKinKeta = SlipImportHelpers.g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.KIN_KETA
                End If

                PO_BdStruct.GAI_TANKA = CDec(PO_ImpData("GAI_TANKA"))       '外貨単価***3   20220216 ***2 → ***3
                ' When the GAI_KIN column was selected for import, the file's amount is taken as
                ' is; otherwise it is computed from G_TANKA_FL, JUR, SUR and GAI_TANKA, so a
                ' supplied amount is not compared with unit price times quantity here.
                If SlipImportHelpers.IsKoumokuSelected("GAI_KIN") = True Then
                    PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))       '外貨金額
                Else
                    If SlipImportHelpers.AutoCalc_GaiKin_Sir(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA,
                                                        PO_HdStruct.KNG_HSU_FL, lc_TukaKinKeta, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
                        ' A failed calculation is logged against RowIdxInTxtFile and processing
                        ' continues; GAI_KIN keeps whatever value it holds after the call, and
                        ' that value feeds the yen conversion below.
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                ' A zero RATE sets both yen fields to 0 instead of multiplying, so the row still
                ' imports with only its foreign figures filled.
                If PO_HdStruct.RATE = 0 Then        '20220216
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    ' Yen unit price is GAI_TANKA × RATE rounded to FK01.gKetaTANKA_SYOSU_DISP
                    ' decimals, with the header's KNG_HSU_FL cast to the rounding kind; both
                    ' conversions pass False as the last argument.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP,
                                                                                                     CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)   'レート反映後の単価***3  20220216
                    ' Yen amount is rounded to whole units: GAI_KIN 10.05 at RATE 110.5 gives
                    ' 1110.525, which becomes 1110 or 1111 depending on the kind KNG_HSU_FL
                    ' selects. It is converted from GAI_KIN, not from the rounded TANKA, so KIN
                    ' can differ from TANKA × SUR.
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0,
                                                 CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)               'レート反映後の金額
                End If

            Else        '20220216
                ' Yen path: TANKA comes straight from the file, and the foreign fields are later
                ' copied from the yen values.
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))           '単価
                If SlipImportHelpers.IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                Else
                    ' AutoCalc_Genka derives KIN from G_TANKA_FL, JUR, SUR and TANKA using the
                    ' header's KNG_HSU_FL; a non-zero result is logged for this row and sets the
                    ' error flag.
                    If SlipImportHelpers.AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.TANKA,
                          PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                ' The KIN step runs a second time: a selected KIN column is read again, and the
                ' recalculation is attempted only while no error has been flagged, so a failure
                ' above is not logged twice for the row.
                If SlipImportHelpers.IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                Else
                    If Not lw_HasErr AndAlso SlipImportHelpers.AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.TANKA,
                                PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                ' In yen the foreign fields mirror the yen ones, so code reading GAI_TANKA or
                ' GAI_KIN gets the same figures in either currency case.
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA       '外貨単価
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN       '外貨金額
            End If

            ' Only this variant copies the header's delivery date onto the line; _Nebiki and
            ' _Keihi leave NOUKI_YMD empty.
            PO_BdStruct.NOUKI_YMD = PO_HdStruct.NOUKI_YMD       '納期年月日  2020/02/21
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString().Trim()       '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString().Trim()       '備考２
            ' CInt throws on an empty or non-numeric CHECK_MK cell, which also ends in the Catch
            ' block.
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))       'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()        '課税区分

            lw_NouKi_YMD = PO_HdStruct.NOUKI_YMD        '納期年月日
            ' The rate is looked up in g_KazeiAll by the line's KAZEI_CD and the header's
            ' NOUKI_YMD, so the header date must be filled before this call for the intended rate
            ' to be found.
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(SlipImportHelpers.g_KazeiAll, PO_BdStruct.KAZEI_CD, lw_NouKi_YMD)     '税率***4

            ' Line tax is computed from the final yen KIN, so this must follow the currency
            ' branch; the header's TAX_PROC_FL and TAX_HSU_FL are passed in, and ZEIOFF and ZEI
            ' are filled by the call.
            If SlipImportHelpers.AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                lw_HasErr = True
            End If

            PO_BdStruct.IKKATUZEI = 0                           '一括税計算額(使用しない)
            ' INPMAN takes whatever the global FK01.gstrInpMan holds at call time.
            PO_BdStruct.INPMAN = FK01.gstrInpMan          '作業者
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add     '更新指示区分

            ' Any of the three calculation failures gives -50; the structure is still fully
            ' populated, so the caller decides what to do with it.
            If lw_HasErr Then
                lw_Ret = -50
            Else
                lw_Ret = 0
            End If

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message ends with this module's type
            ' name and the method name; lw_Ret stays -255 and fields set before the exception
            ' remain in PO_BdStruct.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lw_Ret)

    End Function

    ''' <summary>
    ''' Same steps as SetHtuBdStructForAdd with two differences: in yen, KIN is obtained in a single
    ''' pass, and the line's NOUKI_YMD is left empty while the tax-rate lookup still uses the header
    ''' date.
    ''' </summary>
    Private Function SetHtuBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow,
                                          ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                          ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                          ByVal PI_BodySeq As Integer,
                                          ByRef PO_ErrMsg As String) As Integer

        Dim lw_Ret As Integer = -255
        Dim lw_NouKi_YMD As String = ""
        Dim lw_HasErr As Boolean = False

        Try
            PO_ErrMsg = ""

            ' As in the first variant, the reset keeps skipped fields at their initialized values
            ' when the structure is reused.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq                           '明細連番(画面行No)
            PO_BdStruct.LINE_NO = PI_BodySeq                            '行番号　20220228

            '---------------------------------' 伝区コードは、常に同じ値をセット
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString().Trim()     '伝票区分コード

            PO_BdStruct.JDATA_NO = 0                                    '受注伝票№
            PO_BdStruct.JYU_NO = ""                                     '受注№
            PO_BdStruct.JMEI_SEQ = 0                                    '受注明細SEQ(HMEI_SEQ)
            PO_BdStruct.NYUUKA_FL = FKDef.genmNyuukaFl.Mi          '入荷フラグ

            '------------------------------------------------------------------------' 在庫用品の場合に、倉庫を反映させる
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Same rule as the first variant: SOUKO_CD is taken from the file only for a
                ' matched item whose ZAIKO_YOUHI is Need.
                If (SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need) Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString().Trim()    '倉庫コード
                End If
            End If

            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString().Trim()     '品名コード

            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()      '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()        '規格

            '---------------------------------' 品名の品種コードを編集するため、ここではセットしない
            PO_BdStruct.HIN_SYU_CD = ""

            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")       '原単価取得区分(１：仕入 / ２：外貨)

            PO_BdStruct.IRI_SUR = CDec(PO_ImpData("IRI_SUR"))       '入数
            PO_BdStruct.CASE_SUR = CDec(PO_ImpData("CASE_SUR"))       'ケース数
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.TANI_JUR = SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR    '単位重量
            End If
            ' CDec failures here end in the Catch block and give -255, not -50.
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))       '数量****1
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString().Trim()       '単位名
            PO_BdStruct.JUR = CDec(PO_ImpData("JUR"))       '重量

            '-------------------------------------------------------------------------------' 通貨に日本円以外がセットされているかを判定
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                Dim lc_TukaKinKeta As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    lc_TukaKinKeta = SlipImportHelpers.g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.KIN_KETA
                End If

                PO_BdStruct.GAI_TANKA = CDec(PO_ImpData("GAI_TANKA"))       '外貨単価***3   20220216 ***2 → ***3
                If SlipImportHelpers.IsKoumokuSelected("GAI_KIN") = True Then
                    PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))       '外貨金額
                Else
                    ' Without a selected GAI_KIN column the foreign amount is calculated with the
                    ' currency's digits in lc_TukaKinKeta; a failure is logged for the row and
                    ' processing continues.
                    If SlipImportHelpers.AutoCalc_GaiKin_Sir(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA,
                                                        PO_HdStruct.KNG_HSU_FL, lc_TukaKinKeta, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                ' Zero RATE leaves both yen figures at 0, exactly as in the first variant.
                If PO_HdStruct.RATE = 0 Then        '20220216
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP,
                                                                                                     CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)   'レート反映後の単価***3  20220216
                    ' Yen amount is converted from GAI_KIN and rounded to 0 decimals with
                    ' KNG_HSU_FL as the rounding kind.
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0,
                                                 CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)               'レート反映後の金額
                End If

            Else        '20220216
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))           '単価
                If SlipImportHelpers.IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                Else
                    ' Single KIN pass: a selected KIN column is read as is, otherwise
                    ' AutoCalc_Genka fills it and a failure is logged and flagged.
                    If SlipImportHelpers.AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.TANKA,
                          PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA       '外貨単価
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN       '外貨金額
            End If

            ' The line's delivery date is cleared here, unlike the first variant, which copies the
            ' header date.
            PO_BdStruct.NOUKI_YMD = ""       '納期年月日  2020/02/21
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString().Trim()       '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString().Trim()       '備考２
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))       'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()        '課税区分

            ' The header NOUKI_YMD is still used for the tax lookup, so the rate follows the
            ' header date even though the line itself carries none.
            lw_NouKi_YMD = PO_HdStruct.NOUKI_YMD        '納期年月日
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(SlipImportHelpers.g_KazeiAll, PO_BdStruct.KAZEI_CD, lw_NouKi_YMD)     '税率***4

            ' Tax is computed from the final yen KIN, after both currency branches have settled
            ' it.
            If SlipImportHelpers.AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                lw_HasErr = True
            End If

            PO_BdStruct.IKKATUZEI = 0                           '一括税計算額(使用しない)
            PO_BdStruct.INPMAN = FK01.gstrInpMan          '作業者
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add     '更新指示区分

            ' -50 after any logged failure, 0 otherwise; the structure is populated either way.
            If lw_HasErr Then
                lw_Ret = -50
            Else
                lw_Ret = 0
            End If

        Catch ex As Exception
            ' The message carries this method's own type and name; lw_Ret stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lw_Ret)

    End Function

    ''' <summary>
    ''' Like _Nebiki (single KIN pass, empty line NOUKI_YMD), but SOUKO_CD is never taken from the
    ''' file, and TANI_JUR is forced to 0 for items whose master SYOKEIHI_FL is 1.
    ''' </summary>
    Private Function SetHtuBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow,
                                          ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                          ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                          ByVal PI_BodySeq As Integer,
                                          ByRef PO_ErrMsg As String) As Integer

        Dim lw_Ret As Integer = -255
        Dim lw_NouKi_YMD As String = ""
        Dim lw_HasErr As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq                           '明細連番(画面行No)
            PO_BdStruct.LINE_NO = PI_BodySeq                            '行番号　20220228

            '---------------------------------' 伝区コードは、常に同じ値をセット
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString().Trim()     '伝票区分コード

            PO_BdStruct.JDATA_NO = 0                                    '受注伝票№
            PO_BdStruct.JYU_NO = ""                                     '受注№
            PO_BdStruct.JMEI_SEQ = 0                                    '受注明細SEQ(HMEI_SEQ)
            PO_BdStruct.NYUUKA_FL = FKDef.genmNyuukaFl.Mi          '入荷フラグ

            ' There is no warehouse step in this variant, so SOUKO_CD keeps its initialized value
            ' whatever the item's ZAIKO_YOUHI is.
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString().Trim()     '品名コード

            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()      '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()        '規格

            '---------------------------------' 品名の品種コードを編集するため、ここではセットしない
            PO_BdStruct.HIN_SYU_CD = ""

            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")       '原単価取得区分(１：仕入 / ２：外貨)

            PO_BdStruct.IRI_SUR = CDec(PO_ImpData("IRI_SUR"))       '入数
            PO_BdStruct.CASE_SUR = CDec(PO_ImpData("CASE_SUR"))       'ケース数
            ' The master is read only for a non-negative HinLstIdx; otherwise TANI_JUR keeps its
            ' initialized value.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.TANI_JUR = SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR    '単位重量
                ' Overrides the master weight just read; only TANI_JUR changes, while SUR and JUR
                ' from the file stay as imported.
                If SlipImportHelpers.g_HinLst(PO_ImpData("HinLstIdx")).HinMst.SYOKEIHI_FL = 1 Then     '食パン品名のときは、単位重量、重量をマイナス設定しない（厚焼玉子が食パンに該当するため） 20220331
                    PO_BdStruct.TANI_JUR = 0
                End If
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))       '数量****1
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString().Trim()       '単位名
            PO_BdStruct.JUR = CDec(PO_ImpData("JUR"))       '重量

            '-------------------------------------------------------------------------------' 通貨に日本円以外がセットされているかを判定
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                Dim lc_TukaKinKeta As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    lc_TukaKinKeta = SlipImportHelpers.g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.KIN_KETA
                End If

                PO_BdStruct.GAI_TANKA = CDec(PO_ImpData("GAI_TANKA"))       '外貨単価***3   20220216 ***2 → ***3
                If SlipImportHelpers.IsKoumokuSelected("GAI_KIN") = True Then
                    PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))       '外貨金額
                Else
                    ' The foreign amount calculation uses the header's KNG_HSU_FL and the currency
                    ' digits; failures are logged and flagged without stopping.
                    If SlipImportHelpers.AutoCalc_GaiKin_Sir(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GAI_TANKA,
                                                        PO_HdStruct.KNG_HSU_FL, lc_TukaKinKeta, PO_BdStruct.GAI_KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                ' Zero RATE again yields yen TANKA and KIN of 0.
                If PO_HdStruct.RATE = 0 Then        '20220216
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP,
                                                                                                     CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)   'レート反映後の単価***3  20220216
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0,
                                                 CType(PO_HdStruct.KNG_HSU_FL, Com07.Com07_RoundKbn), False)               'レート反映後の金額
                End If

            Else        '20220216
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))           '単価
                If SlipImportHelpers.IsKoumokuSelected("KIN") = True Then
                    PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                Else
                    ' Single KIN pass as in _Nebiki: the file's KIN if selected, otherwise
                    ' AutoCalc_Genka, with failures logged for the row.
                    If SlipImportHelpers.AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.TANKA,
                          PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> 0 Then
                        SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        lw_HasErr = True
                    End If
                End If

                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA       '外貨単価
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN       '外貨金額
            End If

            ' Line delivery date is left empty, as in _Nebiki.
            PO_BdStruct.NOUKI_YMD = ""       '納期年月日  2020/02/21
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString().Trim()       '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString().Trim()       '備考２
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))       'チェックマーク
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()        '課税区分

            ' Tax rate still depends on the header's NOUKI_YMD, not on the line's empty date.
            lw_NouKi_YMD = PO_HdStruct.NOUKI_YMD        '納期年月日
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(SlipImportHelpers.g_KazeiAll, PO_BdStruct.KAZEI_CD, lw_NouKi_YMD)     '税率***4

            If SlipImportHelpers.AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL,
                                PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                SlipImportHelpers.AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                lw_HasErr = True
            End If

            PO_BdStruct.IKKATUZEI = 0                           '一括税計算額(使用しない)
            PO_BdStruct.INPMAN = FK01.gstrInpMan          '作業者
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add     '更新指示区分

            ' -50 if any calculation was logged, otherwise 0.
            If lw_HasErr Then
                lw_Ret = -50
            Else
                lw_Ret = 0
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lw_Ret)

    End Function

    '''=========================================================================
    ''' <summary>汎用取込データから摘要データのBDデータをストラクチャにセットする</summary>
    ''' <param name="PO_ImpData">(INP)一行分の取込対象のデータ</param>
    ''' <param name="PO_HdStruct">(INP)ヘッダデータ</param>
    ''' <param name="PO_BdStruct">(OUT)一行分の取込対象のデータ</param>
    ''' <param name="PI_BodySeq">(INP)画面行№ = BODY_SEQ</param>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:error</returns>
    '''=========================================================================
    Private Function SetHtuBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow,
                                                  ByRef PO_HdStruct As CLS_D21_Htu.gtypHtuHd,
                                                  ByRef PO_BdStruct As CLS_D21_Htu.gtypHtuBd,
                                                  ByVal PI_BodySeq As Integer,
                                                  ByRef PO_ErrMsg As String) As Integer

        ' Only 0 or -255 can result: no calculation runs, so the -50 path of the other variants
        ' does not exist here.
        Dim lw_Ret As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The reset is followed by explicit zeroing of each figure below, so the line's values
            ' are fixed regardless of Initialize.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False

            PO_BdStruct.HMEI_SEQ = PI_BodySeq                           '明細連番(画面行No)
            PO_BdStruct.LINE_NO = PI_BodySeq                            '行番号　20220228

            '---------------------------------' 伝区コードは、常に同じ値をセット
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString().Trim()     '伝票区分コード

            PO_BdStruct.JDATA_NO = 0                                    '受注伝票№
            PO_BdStruct.JYU_NO = ""                                     '受注№
            PO_BdStruct.JMEI_SEQ = 0                                    '受注明細SEQ(HMEI_SEQ)
            PO_BdStruct.NYUUKA_FL = FKDef.genmNyuukaFl.Mi          '入荷フラグ
            ' SOUKO_CD and HIN_CD are set empty regardless of the file, so this line carries no
            ' item or warehouse code even if the row holds them.
            PO_BdStruct.SOUKO_CD = ""                                   '倉庫コード
            PO_BdStruct.HIN_CD = ""                                     '品名コード

            ' From the row, only HIN_NM1, KIKAKU, BIKOU, BIKOU2, CHECK_MK, DENKU_CD and G_TANKA_FL
            ' are taken; every quantity and amount is fixed below.
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()      '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()        '規格

            '---------------------------------' 品名の品種コードを編集するため、ここではセットしない
            PO_BdStruct.HIN_SYU_CD = ""

            ' Copied from the row even though no price calculation in this method uses it.
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")       '原単価取得区分(１：仕入 / ２：外貨)

            ' Quantities, weights and units are zeroed or emptied, so the line has no measurable
            ' content.
            PO_BdStruct.IRI_SUR = 0                         '入数
            PO_BdStruct.CASE_SUR = 0                         'ケース数
            PO_BdStruct.TANI_JUR = 0
            PO_BdStruct.SUR = 0                     '数量
            PO_BdStruct.TANI_NM = ""                             '単位名
            PO_BdStruct.JUR = 0                    '重量

            ' Yen and foreign prices and amounts are all 0, so no rate conversion is needed.
            PO_BdStruct.TANKA = 0                                    '単価
            PO_BdStruct.KIN = 0                                     '金額

            PO_BdStruct.GAI_TANKA = 0
            PO_BdStruct.GAI_KIN = 0

            ' KAZEI_CD is empty, and the tax fields are zeroed below without calling
            ' FK14_GetZeirit or AutoCalc_LineZei, so the line contributes no tax.
            PO_BdStruct.KAZEI_CD = ""               '課税区分
            PO_BdStruct.NOUKI_YMD = ""       '納期年月日  2020/02/21

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString().Trim()       '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString().Trim()       '備考２
            ' CInt can still throw on a bad CHECK_MK cell, which is the only common way this
            ' variant returns -255.
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))       'チェックマーク

            PO_BdStruct.ZEIRIT = 0       '税率
            PO_BdStruct.ZEIOFF = 0       '内消費税の対象額
            PO_BdStruct.ZEI = 0          '消費税額

            PO_BdStruct.IKKATUZEI = 0                           '一括税計算額(使用しない)
            PO_BdStruct.INPMAN = FK01.gstrInpMan          '作業者
            PO_BdStruct.KousinSiji = CLS_D21_Htu.enmKouSiji.Add     '更新指示区分

            ' Reached only when no exception occurred; nothing is added to m_ImpErrLst by this
            ' method.
            lw_Ret = 0

        Catch ex As Exception
            ' On an exception PO_ErrMsg gets the message plus this method's type and name, and
            ' lw_Ret stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                        st.GetMethod.ReflectedType.ToString & vbCrLf &
                        st.GetMethod.Name
        End Try

        Return (lw_Ret)

    End Function

End Module
