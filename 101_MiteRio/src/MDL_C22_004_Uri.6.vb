' Builds the sales header and detail structures used to add new sales slips from rows of an
' imported file. SetUriStructForAdd fills the header from one row: it derives the settlement and
' monthly closing dates from the slip date, and it takes rounding flags from the customer entry
' that the row's TokskLstIdx points to in g_TokskLst. SetUriBdStructForAdd fills one detail line
' and reads the header's currency, rate, rounding and tax flags, so the header must be filled
' first. Both methods append row-level problems to the shared m_ImpErrLst, keyed by
' RowIdxInTxtFile, and return -50 when they do. They return 0 on success and -255 when an
' exception is caught. A negative TokskLstIdx, HinLstIdx or TukaLstIdx means there is no master
' entry, and the fields that depend on that entry are then not assigned.
Imports MiteRio.FKDef
Imports MiteRio.Com06
Imports MiteRio.Com07
Imports MiteRio.FK01
Imports MiteRio.MDL_FK14
Imports CLS_D11_Uri

Partial Module MDL_C22_004_Uri

    'インポートエラーチェック用リスト

#Region "フォーマットインポート時に使用するREGION"

    ''' <summary>
    ''' 取込データの内容を売上ヘッダ用構造体へセット
    ''' </summary>
    ''' <param name="PI_ImpData">[I ]取込データ</param>
    ''' <param name="PO_HdStruct">[  O]売上ヘッダ用構造体変数</param>
    ''' <param name="PO_ErrMsg">  [  O]エラーメッセージ</param>
    ''' <returns>0:正常終了  0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetUriStructForAdd(ByVal PI_ImpData As DataRow, _
                                        ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                        ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255 because the Catch block never assigns it, so an exception
        ' reaches the caller as -255.
        SetUriStructForAdd = -255
        Dim r As Integer

        Dim bErrSet As Boolean = False              '引数１（エラーメッセージ）にエラー文設定済みフラグ

        Try
            PO_ErrMsg = ""
            ' The structure is reset before any field is set, so fields skipped below (after a
            ' date error, or when a master index is negative) keep whatever Initialize gives them.
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = gstrKaiCd

            '伝票№（入力方法が"手入力"の場合のみ取込データの伝票№を使用）
            If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then
                ' The imported slip number is used only in manual-entry numbering mode; in every
                ' other mode DEN_NO is 0 at this point.
                PO_HdStruct.DEN_NO = PI_ImpData("DEN_NO")
            Else
                PO_HdStruct.DEN_NO = 0
            End If

            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString
            PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString
            PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
            ' FK01_CalcKessanYmd derives SETL_YMD from DEN_YMD. A result of -100 gets a specific
            ' message about the date predating the oldest registered fiscal period, and any other
            ' nonzero result gets a generic message that includes the date. On either failure none
            ' of the remaining header fields are filled.
            r = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If r <> 0 Then
                If r = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & _
                                "売上日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" & PO_HdStruct.DEN_YMD & ")"
                End If
                ' The message is listed against the row's original text-file line, so the caller
                ' can report it per source line; the -50 return then tells the caller the message
                ' is already listed.
                AddToImpErrLst(m_ImpErrLst, PI_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                bErrSet = True
            Else
                ' The monthly closing date comes from the same DEN_YMD, but the return value of
                ' this call is not checked.
                FK01_CalcMonSimYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.MON_SIMYMD)
                ' The closing date passes through Com06_DDto99 before being stored, while the
                ' other dates are copied as plain text.
                PO_HdStruct.SIME_YMD = Com06_DDto99(PI_ImpData("SIME_YMD").ToString)
                PO_HdStruct.KEIJO_FL = PI_ImpData("KEIJO_FL")
                ' SEQSK_CD comes from the customer master and is set only when the row carries a
                ' valid customer index.
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.SEQSK_CD.Trim
                End If
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString
                PO_HdStruct.GENKAKE_FL = PI_ImpData("GENKAKE_FL")
                PO_HdStruct.TAX_PROC_FL = PI_ImpData("TAX_PROC_FL")
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString
                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim
                PO_HdStruct.NOUNYU_CD = PI_ImpData("NOUNYU_CD").ToString.Trim
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData("NOUNYU_NM1").ToString.Trim
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData("NOUNYU_NM2").ToString.Trim
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
                PO_HdStruct.ADR3 = PI_ImpData("ADR3").ToString.Trim
                PO_HdStruct.ADR4 = PI_ImpData("ADR4").ToString.Trim
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
                PO_HdStruct.FAXNO = PI_ImpData("FAXNO").ToString.Trim
                PO_HdStruct.NOUNYU_GOTANTOU = PI_ImpData("NOUNYU_GOTANTOU").ToString.Trim
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
                PO_HdStruct.TUKA_CD = PI_ImpData("TUKA_CD").ToString.Trim
                PO_HdStruct.RATE = PI_ImpData("RATE")
                PO_HdStruct.SHIP_VIA = PI_ImpData("SHIP_VIA").ToString.Trim
                PO_HdStruct.VESSEL_NAME_TITLE = PI_ImpData("VESSEL_NAME_TITLE").ToString.Trim
                PO_HdStruct.VESSEL_NAME = PI_ImpData("VESSEL_NAME").ToString.Trim
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim

                ' These four values are fixed for every imported header and are not read from the
                ' file.
                PO_HdStruct.CHECK_FL = genmCheckSy_Hen_NoCheck
                PO_HdStruct.DEN_FL = genmDenFl.ms_Kessan_Mi
                PO_HdStruct.IMPORT_FL = genmkariImportFl.Import_N
                PO_HdStruct.INPMAN = gstrInpMan

                ' KNG_HSU_FL and TAX_HSU_FL are taken from the customer master under the same
                ' index guard. SetUriBdStructForAdd later uses them to round yen amounts, cost and
                ' line tax, so with no customer entry those calculations get the initialized
                ' flags.
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.KNG_HSU_FL
                End If

                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(PI_ImpData("TokskLstIdx")).TokskMst.TAX_HSU_FL
                End If

                ' KousinSiji is set to Add, and CNTER_Tok is set to -1 rather than read from the
                ' row.
                PO_HdStruct.CNTER_Tok = -1
                PO_HdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
            End If

            If bErrSet = True Then
                SetUriStructForAdd = -50
            Else
                SetUriStructForAdd = 0
            End If

        Catch ex As Exception
            ' On an exception, the message is combined with the declaring type and method name
            ' from the current stack frame. Nothing is added to m_ImpErrLst here, and the return
            ' value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 取込データの内容を売上明細用構造体へセット
    ''' </summary>
    ''' <param name="PO_ImpData"> [I ]取込データ</param>
    ''' <param name="PO_HdStruct">[  O]売上ヘッダ用構造体変数</param>
    ''' <param name="PO_BdStruct">[  O]売上明細用構造体変数</param>
    ''' <param name="PI_BodySeq"> [I ]明細SEQ</param>
    ''' <param name="PO_ErrMsg">  [  O]エラーメッセージ</param>
    ''' <returns>0:正常終了  0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function SetUriBdStructForAdd(ByRef PO_ImpData As DataRow,
                                          ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd,
                                          ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd,
                                          ByVal PI_BodySeq As Integer,
                                          ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255 for the same reason as in the header method: the Catch block
        ' leaves it unchanged.
        SetUriBdStructForAdd = -255

        Dim bErrSet As Boolean = False              '引数１（エラーメッセージ）にエラー文設定済みフラグ

        Try
            PO_ErrMsg = ""
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            ' Imported lines are never linked to an order, so the order number, order data number
            ' and order line sequence are cleared.
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            ' The warehouse code is taken only when the product master requires stock; otherwise
            ' SOUKO_CD is not assigned, even if the file supplies one.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                If g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_YOUHI = genmZaikoYouhi.Need Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
                End If
            End If
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

            'ロット使用品の場合、売上伝票入力担当ではロット情報を指定として以下があった場合は取り込みたい。
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Lot number, lot serial and sell-by date are imported only for lot-managed
                ' products whose DENKU_CD is 510, 520 or 530. Every other combination, including a
                ' missing product entry, stores 0 and empty strings.
                If g_HinLst(PO_ImpData("HinLstIdx")).HinMst.LOT_FL = genmLotFl.Lot Then
                    If PO_BdStruct.DENKU_CD = "510" OrElse PO_BdStruct.DENKU_CD = "520" OrElse PO_BdStruct.DENKU_CD = "530" Then
                        PO_BdStruct.LOT_RENBAN = PO_ImpData("LOT_RENBAN")
                        PO_BdStruct.LOT_NO = PO_ImpData("LOT_NO").ToString
                        PO_BdStruct.SELL_BY_YMD = PO_ImpData("SELL_BY_YMD").ToString
                    Else
                        PO_BdStruct.LOT_RENBAN = 0
                        PO_BdStruct.LOT_NO = ""
                        PO_BdStruct.SELL_BY_YMD = ""
                    End If
                Else
                    PO_BdStruct.LOT_RENBAN = 0
                    PO_BdStruct.LOT_NO = ""
                    PO_BdStruct.SELL_BY_YMD = ""
                End If
            Else
                PO_BdStruct.LOT_RENBAN = 0
                PO_BdStruct.LOT_NO = ""
                PO_BdStruct.SELL_BY_YMD = ""
            End If

            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")
            PO_BdStruct.TANKA_FL = PO_ImpData("TANKA_FL")
            PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")
            PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' The unit weight comes from the product master rather than from the file, and is
                ' set only when the product index is valid.
                PO_BdStruct.TANI_JUR = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.TANI_JUR
            End If
            PO_BdStruct.SUR = PO_ImpData("SUR")
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.JUR = PO_ImpData("JUR")

            'PO_HdStruct.TUKA_CD が、"JPY"(国内通貨)なら通貨関連は登録しない
            'でなければ、通貨関連を登録
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                ' When the row has no currency entry, the digit count stays 0, so a derived
                ' foreign unit price is rounded to a whole number.
                Dim iTankaKeta As Integer = 0 'TANKA_KETA　単価小数点桁数

                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    iTankaKeta = g_TukaLst(PO_ImpData("TukaLstIdx")).TukaMst.TANKA_KETA
                End If

                '外貨単価
                If IsKoumokuSelected("GAI_TANKA") Then
                    PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")

                ElseIf CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C"
                            If PO_BdStruct.CASE_SUR = 0 Then               'ケース数=0なら外貨単価=0
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.CASE_SUR, iTankaKeta, Com07_RoundKbn.UpDown, False)
                            End If
                        Case "K"
                            If PO_BdStruct.JUR = 0 Then                    '重量=0なら外貨単価=0
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, iTankaKeta, Com07_RoundKbn.UpDown, False)
                            End If
                        Case Else
                            If PO_BdStruct.SUR = 0 Then                    '数量=0なら外貨単価=0
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, iTankaKeta, Com07_RoundKbn.UpDown, False)
                            End If
                    End Select
                Else
                    PO_BdStruct.GAI_TANKA = 0
                End If

                ' GAI_KIN is always taken from the file, whichever way the foreign unit price was
                ' obtained.
                PO_BdStruct.GAI_KIN = PO_ImpData("GAI_KIN")

                '単価
                If PO_HdStruct.RATE = 0 Then
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    PO_BdStruct.TANKA = Com07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    PO_BdStruct.KIN = Com07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                '単価
                If IsKoumokuSelected("TANKA") Then
                    PO_BdStruct.TANKA = PO_ImpData("TANKA")
                ElseIf CDec(PO_ImpData("KIN")) <> 0 Then
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C" : If PO_BdStruct.CASE_SUR = 0 Then     'ケース数=0なら単価=0
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.CASE_SUR, gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                            End If
                        Case "K" : If PO_BdStruct.JUR = 0 Then         '重量=0なら単価=0
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                            End If
                        Case Else : If PO_BdStruct.SUR = 0 Then         '数量=0なら単価=0
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False)
                            End If
                    End Select
                Else
                    PO_BdStruct.TANKA = 0
                End If

                '金額
                PO_BdStruct.KIN = PO_ImpData("KIN")

                '外貨単価、外貨金額
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                ' On domestic lines, GAI_TANKA and GAI_KIN mirror the yen unit price and amount,
                ' so both pairs of fields carry identical values.
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN

            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Standard-cost products are flagged Zaiko and all other cost methods Uriage. With
                ' no product entry, UGSF_FL is not assigned.
                If g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.StandardCost Then
                    PO_BdStruct.UGSF_FL = genmUgsFl.Zaiko
                Else
                    PO_BdStruct.UGSF_FL = genmUgsFl.Uriage
                End If
            End If

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            Dim newSetlYMD As String = PO_HdStruct.DEN_YMD
            ' The tax rate is looked up in g_KazeiAll by KAZEI_CD as of the slip date DEN_YMD.
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, newSetlYMD)

            ' AutoCalc_LineZei fills ZEIOFF and ZEI from the final KIN, the header's tax
            ' processing and rounding flags, and ZEIRIT, so KIN must already be settled by this
            ' point. A failure is listed for the row, but the remaining fields are still filled
            ' and the method returns -50.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                bErrSet = True
            End If

            PO_BdStruct.IKKATUZEI = 0

            '売上伝票入力担当ではアプリケーションで原単価を計算するのではなく、仕入伝票入力で計算した原単価をシステムにインポートする
            '            従ってG_TANKA_FLの値や原単価は仕入伝票入力で算出された値となる
            '仕入時入数と商品入数はグローバル変数から取得する項目のため計算時に影響を及ぼさないため、売上伝票入力の計算は仕入伝票入力の原単価計算方式と合致しない
            If CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.SoukoMovingAvg Then
                '倉庫別移動平均法の場合
                Select Case CStr(PO_ImpData("G_TANKA_FL"))
                    ' For warehouse moving average, the cost unit price is the master's stock
                    ' price per piece for "P" or per weight for "K", chosen by the row's
                    ' G_TANKA_FL. Any other flag value leaves GENTANKA unassigned.
                    Case "P" : PO_BdStruct.GENTANKA = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_TNK_NUKI
                    Case "K" : PO_BdStruct.GENTANKA = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_JUR_TNK_NUKI
                End Select
            ElseIf CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.Lot Then
                'ロット管理の場合
                If g_HinLst(PO_ImpData("HinLstIdx")).HinMst.G_TANKA_FL = "P" OrElse g_HinLst(PO_ImpData("HinLstIdx")).HinMst.G_TANKA_FL = "C" Then
                    ' For lot costing, the choice follows the master's G_TANKA_FL rather than the
                    ' row's: "P" or "C" takes the per-quantity lot cost column from the row, and
                    ' anything else takes the per-weight column.
                    PO_BdStruct.GENTANKA = PO_ImpData("LOT_GENTANKA_SUR")
                Else
                    PO_BdStruct.GENTANKA = PO_ImpData("LOT_GENTANKA_JUR")
                End If
            ElseIf CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                '移動平均、月別移動平均、最終仕入参考＝移動平均なら在庫単価（在庫単価等の項目）を見る
                Dim hiou_tnk_sur As Decimal
                ' For the remaining cost methods, both the master's HGEN price and its stock price
                ' are picked per piece or per weight by the row's G_TANKA_FL. With any other flag
                ' value, both stay at 0.
                Select Case CStr(PO_ImpData("G_TANKA_FL"))
                    Case "P" : hiou_tnk_sur = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.HGEN_TNK_NUKI
                    Case "K" : hiou_tnk_sur = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.HGEN_JUR_TNK_NUKI
                End Select
                Dim znTnk As Decimal
                Select Case CStr(PO_ImpData("G_TANKA_FL"))
                    Case "P" : znTnk = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_TNK_NUKI
                    Case "K" : znTnk = g_HinLst(PO_ImpData("HinLstIdx")).HinMst.ZAIKO_JUR_TNK_NUKI
                End Select
                ' LastSir and MonthAvg use the stock price. Every other method uses an imported
                ' GENTANKA when that column is selected, and otherwise the master's HGEN price.
                Select Case g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU
                    Case genmGenkaHou.LastSir, genmGenkaHou.SoukoMovingAvg, genmGenkaHou.MonthAvg
                        PO_BdStruct.GENTANKA = znTnk
                    Case Else
                        If IsKoumokuSelected("GENTANKA") Then
                            PO_BdStruct.GENTANKA = PO_ImpData("GENTANKA")
                        Else
                            PO_BdStruct.GENTANKA = hiou_tnk_sur
                        End If
                End Select
            End If

            ' For lot, warehouse moving average, monthly average and last purchase costing,
            ' GEN_ZEIOFF is always calculated by AutoCalc_Genka from the cost flag, weight,
            ' quantity, GENTANKA and KNG_HSU_FL, and any imported value is ignored. Any other
            ' case, including a missing product entry, uses an imported GEN_ZEIOFF when that
            ' column is selected and calculates it otherwise.
            If (CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.SoukoMovingAvg) OrElse
                (CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.Lot) OrElse
                (CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.MonthAvg) OrElse
                (CInt(PO_ImpData("HinLstIdx")) >= 0 AndAlso g_HinLst(PO_ImpData("HinLstIdx")).HinMst.GENKA_HOU = genmGenkaHou.LastSir) Then
                'ロット使用品、倉庫別移動平均法、月別移動平均法、最終仕入なら計算する
                If AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GEN_ZEIOFF, PO_ErrMsg) <> 0 Then
                    AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                    bErrSet = True
                End If
            Else
                If IsKoumokuSelected("GEN_ZEIOFF") Then
                    PO_BdStruct.GEN_ZEIOFF = PO_ImpData("GEN_ZEIOFF")
                Else
                    If AutoCalc_Genka(PO_BdStruct.G_TANKA_FL, PO_BdStruct.JUR, PO_BdStruct.SUR, PO_BdStruct.GENTANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GEN_ZEIOFF, PO_ErrMsg) <> 0 Then
                        AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                        bErrSet = True
                    End If
                End If
            End If

            PO_BdStruct.GEN_ZEIOFF_MOTO = PO_BdStruct.GEN_ZEIOFF        '変更前原価は変更後原価に合わせる
            PO_BdStruct.INPMAN = gstrInpMan
            ' The line is marked for insertion, matching the header's Add instruction.
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

            '戻り値
            If bErrSet = True Then
                SetUriBdStructForAdd = -50
            Else
                SetUriBdStructForAdd = 0
            End If

        Catch ex As Exception
            ' As in the header method, an exception only fills PO_ErrMsg with the message, type
            ' and method name, and the return value stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

    End Function

#End Region

End Module
