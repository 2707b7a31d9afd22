' Builds one purchase-slip detail structure (CLS_D31_Sir.gtypSirBd) for insertion from one
' imported DataRow, in three variants: discount lines, expense lines and memo lines. The discount
' and expense variants copy quantities from the row and read the item and currency masters through
' the row's HinLstIdx and TukaLstIdx into g_HinLst and g_TukaLst. When no price column was
' imported, they derive the unit price from the amount and convert foreign values to yen by the
' header's RATE. They then get the tax rate and line tax through FK14_GetZeirit and
' AutoCalc_LineZei, so the header structure (TUKA_CD, RATE, DEN_YMD, tax and rounding flags) must
' be filled before they are called. The memo variant copies only text fields and zeroes the
' numbers. Every variant marks the detail for Add.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports EL = MiteRio.SlipImportHelpers

Partial Module ImportDataMapper

#Region "作成関数"


    '================================================================================
    '  機能      : 仕入ＤＡＴＡ更新 - 値引 - 明細データ作成・設定 - INSERT用データセット
    '
    '  返り値    : 0             - 正常
    '              それ以外    - エラー
    '================================================================================
    Private Function SetSirBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow,
                                            ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd,
                                            ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd,
                                            ByVal PI_BodySeq As Integer,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Builds a discount detail line. PI_BodySeq becomes both MEI_SEQ and LINE_NO. The tax rate
        ' is the one FK14_GetZeirit returns for the line's KAZEI_CD on the header's DEN_YMD. -255
        ' stays the result only if an exception escapes, which lets a caller tell a crash apart
        ' from -50, a logged tax failure that still leaves a filled structure.
        Dim FNCRtn As Integer = -255

        ' Taken from the header, so every line of one slip is taxed at the rate for the same slip
        ' date.
        Dim strDenYmd As String = ""                            '伝票年月日
        ' Set when AutoCalc_LineZei fails. Filling then continues, so the structure stays complete
        ' and only the return code changes.
        Dim errFlag As Boolean = False      'エラーフラグ

        Try
            ' Cleared first so that success leaves an empty message. AutoCalc_LineZei or the Catch
            ' block overwrites it on failure.
            PO_ErrMsg = ""

            '構造体初期化
            PO_BdStruct.Initialize()

            ' Initialize is called before any assignment. Fields assigned below overwrite what it
            ' set, and fields left unassigned keep its values.
            PO_BdStruct.DelChk = False

            '明細通番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            '行番号
            PO_BdStruct.LINE_NO = PI_BodySeq

            '伝票区分
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            '受注データ№
            PO_BdStruct.JDATA_NO = 0
            '受注番号
            PO_BdStruct.JYU_NO = ""
            '受注明細通番
            PO_BdStruct.JMEI_SEQ = 0

            '発注データ№
            PO_BdStruct.HDATA_NO = 0
            '発注番号
            PO_BdStruct.HTU_NO = ""
            '発注明細通番
            PO_BdStruct.HMEI_SEQ = 0

            '売上データ№
            PO_BdStruct.UDATA_NO = 0
            '売上明細通番
            PO_BdStruct.UMEI_SEQ = 0

            '倉庫コード
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' A negative HinLstIdx skips the master lookup. The warehouse code is copied only
                ' for items whose master ZAIKO_YOUHI is Need; otherwise SOUKO_CD keeps its
                ' initialized value.
                If g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
                End If
            End If
            '品番
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim

            '品名１
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            '規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

            'ロット連番
            PO_BdStruct.LOT_RENBAN = 0
            'ロットNo.
            PO_BdStruct.LOT_NO = ""
            '賞味期限
            PO_BdStruct.SELL_BY_YMD = ""
            '品種コード
            PO_BdStruct.HIN_SYU_CD = ""

            '外貨入力用単価フラグ
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")
            '入数
            PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")
            'ケース数
            PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")
            '単位重量
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Unit weight comes from the item master, not from the import row. With a negative
                ' index it keeps its initialized value.
                PO_BdStruct.TANI_JUR = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.TANI_JUR
            End If
            '数量
            PO_BdStruct.SUR = PO_ImpData("SUR")
            '単位名
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '重量
            PO_BdStruct.JUR = PO_ImpData("JUR")

            '単価・金額
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                ' Foreign-currency branch. iKetaTanka is the currency's unit-price decimal count
                ' from g_TukaLst, and it stays 0 when TukaLstIdx is negative.
                Dim iKetaTanka As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    iKetaTanka = g_TukaLst(CInt(PO_ImpData("TukaLstIdx"))).TukaMst.TANKA_KETA
                End If

                ' An imported GAI_TANKA column takes precedence; otherwise the foreign unit price
                ' is derived from GAI_KIN.
                If SlipImportHelpers.IsKoumokuSelected("GAI_TANKA") = True Then
                    PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")
                Else
                    ' A zero amount gives a zero price without any division.
                    If CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                        '外貨単価入力区分 "K" → 数量ではなく重量による単価
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            ' With G_TANKA_FL "K" the divisor is the weight JUR. A zero weight
                            ' gives a price of 0 instead of a division error.
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, iKetaTanka, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                ' Example: GAI_KIN 1000, SUR 3 and iKetaTanka 2 give 1000 / 3 =
                                ' 333.333..., which is rounded in UpDown mode to 2 decimals.
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, iKetaTanka, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.GAI_TANKA = 0
                    End If
                End If
                ' The amount is always taken from the row as imported and is never recomputed from
                ' the price.
                PO_BdStruct.GAI_KIN = PO_ImpData("GAI_KIN")

                ' A zero header RATE zeroes the yen price and amount instead of converting them.
                If PO_HdStruct.RATE = 0 Then
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    ' The yen price keeps gKetaTANKA_SYOSU_DISP decimals and the yen amount keeps
                    ' 0 decimals, both rounded with the header's KNG_HSU_FL. Example: GAI_TANKA
                    ' 12.5, GAI_KIN 125 and RATE 150 give TANKA 1875 and KIN 18750.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                ' The JPY branch repeats the foreign one on TANKA and KIN, rounding to
                ' gKetaTANKA_SYOSU_DISP decimals. The "K" flag still selects weight as the divisor
                ' here.
                If SlipImportHelpers.IsKoumokuSelected("TANKA") = True Then
                    PO_BdStruct.TANKA = PO_ImpData("TANKA")
                Else
                    If CDec(PO_ImpData("KIN")) <> 0 Then
                        '外貨単価入力区分 "K" → 数量ではなく重量による単価
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.TANKA = 0
                    End If
                End If
                ' The foreign fields mirror the yen values, so on JPY slips GAI_TANKA equals TANKA
                ' and GAI_KIN equals KIN.
                PO_BdStruct.KIN = PO_ImpData("KIN")
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN

            End If

            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            '伝票日付から、消費税率を求める
            strDenYmd = PO_HdStruct.DEN_YMD

            '消費税率の取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strDenYmd)

            '消費税関連の計算
            If AutoCalc_LineZei(PO_BdStruct.KIN,                         'I  :税込金額
                                     PO_HdStruct.TAX_PROC_FL,               'I  :税処理方式
                                     PO_HdStruct.TAX_HSU_FL,                'I  :税端数区分
                                     PO_BdStruct.ZEIRIT,                    'I  :消費税率
                                     PO_BdStruct.ZEIOFF,                    'O  :税抜金額
                                     PO_BdStruct.ZEI,                       'O  :消費税額
                                     PO_ErrMsg) <> 0 Then                   'O  :エラーメッセージ
                ' The message AutoCalc_LineZei put in PO_ErrMsg is logged against the row's
                ' RowIdxInTxtFile, which ties it to the source text line.
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                errFlag = True
            End If

            '配賦金額
            PO_BdStruct.HAIFU_KIN = 0
            '単価（税抜）の計算
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                ' Under DenUti tax processing the unit price is treated as tax-inclusive and the
                ' tax is stripped. Example: TANKA 1100 with ZEIRIT 10 gives 1100 * 100 / 110 =
                ' 1000, then rounded to gKetaTANKA_SYOSU_CALC decimals with the header's
                ' TAX_HSU_FL. Other modes use TANKA unchanged.
                PO_BdStruct.TANKA_ZEIOFF = (PO_BdStruct.TANKA * 100) / (100 + PO_BdStruct.ZEIRIT)
                PO_BdStruct.TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
            Else
                PO_BdStruct.TANKA_ZEIOFF = PO_BdStruct.TANKA
            End If

            '配賦単価
            PO_BdStruct.HAIFU_TANKA = PO_BdStruct.TANKA_ZEIOFF

            '備考
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            ' BIKOU and BIKOU2 are trimmed. HIN_NM1 and KIKAKU were copied with their spacing
            ' intact.
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            '更新制御フラグ
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

            '入力担当者
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            ' -50 means the tax error is already in m_ImpErrLst, while the structure was still
            ' filled.
            If errFlag = True Then
                FNCRtn = -50
            Else
                FNCRtn = 0
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and name. FNCRtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
        Return FNCRtn
    End Function

    '================================================================================
    '  機能      : 仕入ＤＡＴＡ更新 - 経費 - 明細データ作成・設定 - INSERT用データセット
    '
    '  返り値    : 0             - 正常
    '              それ以外    - エラー
    '================================================================================
    Private Function SetSirBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow,
                                            ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd,
                                            ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd,
                                            ByVal PI_BodySeq As Integer,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Builds an expense detail line with the same price, conversion and tax steps as the
        ' discount variant. It differs in two ways: no warehouse code is assigned, and the unit
        ' weight is forced to 0 for items whose master SYOKEIHI_FL is 1. Return codes are the
        ' same: 0, -50 after a logged tax failure, and -255 after a caught exception.
        Dim FNCRtn As Integer = -255

        Dim strDenYmd As String = ""                            '伝票年月日
        Dim errFlag As Boolean = False      'エラーフラグ

        Try
            ' Cleared first so that success leaves an empty message.
            PO_ErrMsg = ""

            '構造体初期化
            PO_BdStruct.Initialize()

            ' Initialize is called before any assignment, so SOUKO_CD and every other unassigned
            ' field keep the values it set.
            PO_BdStruct.DelChk = False

            '明細通番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            '行番号
            PO_BdStruct.LINE_NO = PI_BodySeq

            '伝票区分
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            '受注データ№
            PO_BdStruct.JDATA_NO = 0
            '受注番号
            PO_BdStruct.JYU_NO = ""
            '受注明細通番
            PO_BdStruct.JMEI_SEQ = 0

            '発注データ№
            PO_BdStruct.HDATA_NO = 0
            '発注番号
            PO_BdStruct.HTU_NO = ""
            '発注明細通番
            PO_BdStruct.HMEI_SEQ = 0

            '売上データ№
            PO_BdStruct.UDATA_NO = 0
            '売上明細通番
            PO_BdStruct.UMEI_SEQ = 0

            '品番
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim

            '品名１
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            '規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

            'ロット連番
            PO_BdStruct.LOT_RENBAN = 0
            'ロットNo.
            PO_BdStruct.LOT_NO = ""
            '賞味期限
            PO_BdStruct.SELL_BY_YMD = ""
            '品種コード
            PO_BdStruct.HIN_SYU_CD = ""

            '外貨入力用単価フラグ
            PO_BdStruct.G_TANKA_FL = PO_ImpData("G_TANKA_FL")
            '入数
            PO_BdStruct.IRI_SUR = PO_ImpData("IRI_SUR")
            'ケース数
            PO_BdStruct.CASE_SUR = PO_ImpData("CASE_SUR")
            '単位重量
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' The master's unit weight is copied first and then overridden by the SYOKEIHI_FL
                ' check. A negative HinLstIdx leaves TANI_JUR at its initialized value.
                PO_BdStruct.TANI_JUR = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.TANI_JUR
                If g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                    PO_BdStruct.TANI_JUR = 0
                End If
            End If
            '数量
            PO_BdStruct.SUR = PO_ImpData("SUR")
            '単位名
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '重量
            PO_BdStruct.JUR = PO_ImpData("JUR")

            '単価・金額
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                ' iKetaTanka is the currency's unit-price decimal count, and it is 0 when the row
                ' has a negative TukaLstIdx.
                Dim iKetaTanka As Integer = 0
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    iKetaTanka = g_TukaLst(CInt(PO_ImpData("TukaLstIdx"))).TukaMst.TANKA_KETA
                End If

                ' An imported GAI_TANKA column takes precedence over deriving the price from
                ' GAI_KIN.
                If SlipImportHelpers.IsKoumokuSelected("GAI_TANKA") = True Then
                    PO_BdStruct.GAI_TANKA = PO_ImpData("GAI_TANKA")
                Else
                    If CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                        '外貨単価入力区分 "K" → 数量ではなく重量による単価
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            ' Example with G_TANKA_FL "K": GAI_KIN 500 and JUR 2.5 give a foreign
                            ' unit price of 200 before rounding. A zero weight gives 0.
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, iKetaTanka, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            ' Without "K" the divisor is SUR, and a zero quantity gives a price of
                            ' 0.
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, iKetaTanka, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.GAI_TANKA = 0
                    End If
                End If
                ' The imported amount is kept as is, whichever way the price was obtained.
                PO_BdStruct.GAI_KIN = PO_ImpData("GAI_KIN")

                ' A zero RATE zeroes the yen values. Otherwise the price is rounded to display
                ' decimals and the amount to whole yen, both with KNG_HSU_FL.
                If PO_HdStruct.RATE = 0 Then
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                ' The yen path uses TANKA and KIN in the same way as the foreign path uses
                ' GAI_TANKA and GAI_KIN.
                If SlipImportHelpers.IsKoumokuSelected("TANKA") = True Then
                    PO_BdStruct.TANKA = PO_ImpData("TANKA")
                Else
                    If CDec(PO_ImpData("KIN")) <> 0 Then
                        '外貨単価入力区分 "K" → 数量ではなく重量による単価
                        If PO_BdStruct.G_TANKA_FL = "K" Then
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        End If
                    Else
                        PO_BdStruct.TANKA = 0
                    End If
                End If
                ' The foreign fields are mirrored from the yen values for JPY slips.
                PO_BdStruct.KIN = PO_ImpData("KIN")
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN

            End If

            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            '伝票日付から、消費税率を求める
            strDenYmd = PO_HdStruct.DEN_YMD

            '消費税率の取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, strDenYmd)

            '消費税関連の計算
            If AutoCalc_LineZei(PO_BdStruct.KIN,                         'I  :税込金額
                                     PO_HdStruct.TAX_PROC_FL,               'I  :税処理方式
                                     PO_HdStruct.TAX_HSU_FL,                'I  :税端数区分
                                     PO_BdStruct.ZEIRIT,                    'I  :消費税率
                                     PO_BdStruct.ZEIOFF,                    'O  :税抜金額
                                     PO_BdStruct.ZEI,                       'O  :消費税額
                                     PO_ErrMsg) <> 0 Then                   'O  :エラーメッセージ
                ' The error is logged against the source line, and filling continues.
                AddToImpErrLst(m_ImpErrLst, PO_ImpData("RowIdxInTxtFile"), PO_ErrMsg)
                errFlag = True
            End If

            '配賦金額
            PO_BdStruct.HAIFU_KIN = 0
            '単価（税抜）の計算
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                ' DenUti strips the tax from the unit price by multiplying by 100 / (100 +
                ' ZEIRIT), then rounds to gKetaTANKA_SYOSU_CALC decimals.
                PO_BdStruct.TANKA_ZEIOFF = (PO_BdStruct.TANKA * 100) / (100 + PO_BdStruct.ZEIRIT)
                PO_BdStruct.TANKA_ZEIOFF = Com07.COM07_RoundDecimal(PO_BdStruct.TANKA_ZEIOFF, FK01.gKetaTANKA_SYOSU_CALC, PO_HdStruct.TAX_HSU_FL, False)
            Else
                PO_BdStruct.TANKA_ZEIOFF = PO_BdStruct.TANKA
            End If

            '配賦単価
            PO_BdStruct.HAIFU_TANKA = PO_BdStruct.TANKA_ZEIOFF

            '備考
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            '更新制御フラグ
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

            '入力担当者
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            ' A non-zero result here still comes with a complete structure.
            If errFlag = True Then
                FNCRtn = -50
            Else
                FNCRtn = 0
            End If

        Catch ex As Exception
            ' The message names this method; FNCRtn stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
        Return FNCRtn
    End Function

    '================================================================================
    '  機能      : 仕入ＤＡＴＡ更新 - 摘要 - 明細データ作成・設定 - INSERT用データセット
    '
    '  返り値    : 0             - 正常
    '              それ以外    - エラー
    '================================================================================
    Private Function SetSirBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow,
                                            ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd,
                                            ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd,
                                            ByVal PI_BodySeq As Integer,
                                            ByRef PO_ErrMsg As String) As Integer

        ' Builds a memo line. Only DENKU_CD, HIN_NM1, KIKAKU, BIKOU, BIKOU2 and CHECK_MK come from
        ' the row, and item, quantity, price and tax fields are set to empty or zero. It does no
        ' master lookup or tax calculation and never reads the header, so its only non-zero result
        ' is -255 from a caught exception. IKKATUZEI and MIHA_IKKATUZEI copy ZEI after ZEI is set
        ' to 0, so both are 0.
        Dim FNCRtn As Integer = -255

        Try
            ' Cleared first, so the message is filled only by the Catch block.
            PO_ErrMsg = ""

            '構造体初期化
            PO_BdStruct.Initialize()

            ' Initialize is called before any assignment, so fields not set below, such as the lot
            ' fields, keep the values it set.
            PO_BdStruct.DelChk = False

            '明細通番
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            '行番号
            PO_BdStruct.LINE_NO = PI_BodySeq

            '伝票区分
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            '受注データ№
            PO_BdStruct.JDATA_NO = 0
            '受注番号
            PO_BdStruct.JYU_NO = ""
            '受注明細通番
            PO_BdStruct.JMEI_SEQ = 0

            '発注データ№
            PO_BdStruct.HDATA_NO = 0
            '発注番号
            PO_BdStruct.HTU_NO = ""
            '発注明細通番
            PO_BdStruct.HMEI_SEQ = 0

            '売上データ№
            PO_BdStruct.UDATA_NO = 0
            '売上明細通番
            PO_BdStruct.UMEI_SEQ = 0

            '倉庫コード
            PO_BdStruct.SOUKO_CD = ""
            '品番
            PO_BdStruct.HIN_CD = ""

            '品名１
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            '規格
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString

            '品種コード
            PO_BdStruct.HIN_SYU_CD = ""
            '入数
            PO_BdStruct.IRI_SUR = 0
            'ケース数
            PO_BdStruct.CASE_SUR = 0
            '単位重量
            PO_BdStruct.TANI_JUR = 0
            '数量
            PO_BdStruct.SUR = 0
            '単位名
            PO_BdStruct.TANI_NM = ""
            '重量
            PO_BdStruct.JUR = 0

            '単価
            PO_BdStruct.TANKA = 0
            '金額
            PO_BdStruct.KIN = 0
            '課税区分
            PO_BdStruct.KAZEI_CD = ""
            '消費税率
            PO_BdStruct.ZEIRIT = 0
            '税抜金額
            PO_BdStruct.ZEIOFF = 0
            '消費税額
            PO_BdStruct.ZEI = 0

            '一括消費税額
            PO_BdStruct.IKKATUZEI = PO_BdStruct.ZEI
            '買掛一括消費税額
            PO_BdStruct.KAIK_IKKATUZEI = 0
            '未払一括消費税額
            PO_BdStruct.MIHA_IKKATUZEI = PO_BdStruct.ZEI


            '配賦金額
            PO_BdStruct.HAIFU_KIN = 0

            '単価（税抜）
            PO_BdStruct.TANKA_ZEIOFF = 0

            '配賦単価
            PO_BdStruct.HAIFU_TANKA = 0

            '備考
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            ' Only BIKOU and BIKOU2 are trimmed; HIN_NM1 and KIKAKU keep their spacing.
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            '請求№
            PO_BdStruct.SEI_DATA_NO = 0


            '更新制御フラグ
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")

            '入力担当者
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            ' No step before this can fail except by throwing, so reaching here means success.
            FNCRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its declaring type and name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try
        ' Returns 0 after a full run, or -255 if an exception was caught.
        Return FNCRtn
    End Function


#End Region


End Module
