' Builds a purchase slip from an order slip, for the purchase-slip form that this partial class
' extends. The header is copied from the order, with settlement, tax-processing and currency
' settings taken from the shared m_Target and supplier (m_Sirsk) state. Each eligible order line
' is mapped to a purchase slip-type code. Its tax code, unit price, amount, tax and allocation
' price are then derived from the in-memory master lists, and the line is added to the
' per-tax-rate totals. m_Target, m_Sirsk and the master lists must be loaded before the call. The
' method also writes the currency digit counts back into m_Target for the rest of the form to use.
Imports System.Reflection
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "メンバー変数"
    '// 対象データ

#End Region


#Region "仕入伝票作成処理"
    '/*******************************************************************************
    '*　機能：受注データの内容を使って仕入データを作成する
    '*　引数：In ：PI_JyuData            ：受注データ
    '*　引数：Out：PO_SirData            ：仕入データ
    '*      Out：PO_ErrMsg            ：エラーのときのメッセージ
    '*　戻値：-255：キャンセル・エラー
    '*      0 ：正常終了
    '*      15：仕入対象の明細なし
    '****************************************(new 2014/01/26)-MDL_FK03********************/
    Private Function MakeSirData_From_JyuData(ByRef PI_JyuData As CLS_D06_Jyu.gtypJyuHd,
                                                  ByRef PO_SirData As CLS_D31_Sir.gtypSirHd,
                                                  ByRef PO_ErrMsg As String) As Integer

        ' The default is -255, so every early GoTo FuncExit and the Catch block return it unless a
        ' later line overwrites the result.
        MakeSirData_From_JyuData = -255
        Dim JyuBdData As Boolean = False      '// 受注データ存在有無
        Dim SirBdData As New CLS_D31_Sir.gtypSirBd
        Dim LineNo As Integer = 0
        Dim i As Integer
        Dim D_Idx As Integer
        Dim K_Idx As Integer
        Dim DataExist As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Clears any previous header and detail lines so the output holds only what this call
            ' builds.
            PO_SirData.Initialize()

            '-------------------------------------------------------------------------------------
            ' ヘッダ情報のセット
            '-------------------------------------------------------------------------------------

            PO_SirData.KAISYA_CD = PI_JyuData.KAISYA_CD
            ' The cash/credit setting comes from the form's current target, not the order, and
            ' later selects the purchase slip-type code for each line.
            PO_SirData.GENKAKE_FL = m_Target.GENKAKE_FL
            PO_SirData.TAX_PROC_FL = m_Target.TAX_PROC_FL
            PO_SirData.JDATA_NO = PI_JyuData.JDATA_NO
            PO_SirData.JYU_NO = PI_JyuData.JYU_NO
            PO_SirData.KENMEI = PI_JyuData.KENMEI
            PO_SirData.CHOKUSO_NM1 = PI_JyuData.NOUNYU_NM1
            PO_SirData.CHOKUSO_NM2 = PI_JyuData.NOUNYU_NM2
            PO_SirData.POST_NO = PI_JyuData.POST_NO
            PO_SirData.ADR1 = PI_JyuData.ADR1
            PO_SirData.ADR2 = PI_JyuData.ADR2
            PO_SirData.ADR3 = PI_JyuData.ADR3
            PO_SirData.ADR4 = PI_JyuData.ADR4
            PO_SirData.TELNO = PI_JyuData.TELNO
            PO_SirData.FAXNO = PI_JyuData.FAXNO
            PO_SirData.TEKI_CD = PI_JyuData.TEKI_CD
            PO_SirData.TEKI_NM1 = PI_JyuData.TEKI_NM1
            PO_SirData.TEKI_NM2 = PI_JyuData.TEKI_NM2

            PO_SirData.TUKA_CD = m_Sirsk.TUKA_CD.Trim
            ' The currency code is written back into m_Target because the price branch below tests
            ' m_Target.TUKA_CD rather than the header field.
            m_Target.TUKA_CD = PO_SirData.TUKA_CD
            ' The currency index is looked up twice, once per digit count. These counts set the
            ' rounding of foreign unit prices and amounts in GetSirTnk_Gai and AutoCalc_GaiKin
            ' below.
            m_Target.GAI_TANKA_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PO_SirData.TUKA_CD)).TANKA_KETA   '// 外貨単価桁数
            m_Target.GAI_KIN_KETA = m_TukaLst(MDL_FK25.FK25_GetTukaIdx(m_TukaLst, PO_SirData.TUKA_CD)).KIN_KETA       '// 外貨金額桁数
            ' One rate per slip, looked up for the currency and the header date. Every
            ' foreign-currency line below is multiplied by it to get its yen price and amount.
            PO_SirData.RATE = MDL_FK25.FK25_GetRate(PO_SirData.TUKA_CD, PO_SirData.DEN_YMD)             '// 現在のレート（←受注ヘッダに持っていた方が良い？）

            PO_SirData.SHIP_VIA = PI_JyuData.SHIP_VIA
            PO_SirData.MEMO = PI_JyuData.MEMO

            ' Both the order's counter and the supplier's counter are kept on the purchase header.
            PO_SirData.CNTER_Jyu = PI_JyuData.CNTER

            '-------------------------------------------------------------------------------------
            ' 仕入先マスタの内容をセット
            '-------------------------------------------------------------------------------------
            PO_SirData.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL
            PO_SirData.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL
            PO_SirData.CNTER_Sir = m_Sirsk.CNTER


            '-------------------------------------------------------------------------------------
            ' ボデー情報のセット
            '-------------------------------------------------------------------------------------
            For i = 0 To PI_JyuData.Bd.Count - 1

                ' A line qualifies only when its line number is below gunyTAX_LAST_LINE_NO, its
                ' slip type is not 412, 422 or 432, and it has no relay shipment or relay purchase
                ' lines. Any other line is skipped and uses no line number.
                DataExist = False   '// 受注データ存在
                With PI_JyuData.Bd(i)
                    '// ユーザーの伝区が、規則伝区ではなく、中継明細のない場合（※消し行や、付属伝区は除く）
                    If .LINE_NO < gunyTAX_LAST_LINE_NO AndAlso
                       .DENKU_CD <> "412" AndAlso .DENKU_CD <> "422" AndAlso .DENKU_CD <> "432" AndAlso
                       .RelayHtuMeiCnt = 0 AndAlso .RelaySirMeiCnt = 0 Then
                        DataExist = True
                    End If
                End With

                If DataExist = True Then    '// データあるなら

                    LineNo += 1

                    ' One buffer is reused for every line, so Initialize must run first to keep
                    ' values from the previous line out of this one.
                    SirBdData.Initialize()

                    SirBdData.LINE_NO = LineNo

                    ' Maps the order slip type to a purchase slip type. Goods and alpha-bulk codes
                    ' also depend on cash/credit. For example, order "420" becomes "130" when
                    ' GENKAKE_FL is Mae, and "110" for any other value that is not Cash.
                    Select Case PI_JyuData.Bd(i).DENKU_CD
                        Case "410", "420", "430"             '// 受注伝区が「商品」の場合
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    SirBdData.DENKU_CD = "120"
                                Case FKDef.genmGenKakeFl.Mae
                                    SirBdData.DENKU_CD = "130"
                                Case Else
                                    SirBdData.DENKU_CD = "110"
                            End Select
                        Case "413", "423", "433"             '// 受注伝区が「アルファ一括」の場合
                            Select Case m_Target.GENKAKE_FL
                                Case FKDef.genmGenKakeFl.Cash
                                    SirBdData.DENKU_CD = "123"
                                Case FKDef.genmGenKakeFl.Mae
                                    SirBdData.DENKU_CD = "133"
                                Case Else
                                    SirBdData.DENKU_CD = "113"
                            End Select
                        Case "490"                           '// 受注伝区が「値引（商品）」の場合
                            SirBdData.DENKU_CD = "190"
                        Case "491"                           '// 受注伝区が「値引（アルファ一括）」の場合
                            SirBdData.DENKU_CD = "191"
                        ' Any other slip type ends the whole conversion with -255. The message
                        ' identifies the order, line and slip type so the bad line can be found.
                        Case Else
                            PO_ErrMsg = "システムエラーです。" + vbCrLf _
                                        + "仕入対象の受注明細に予期しない伝区が入力されています。" + vbCrLf _
                                        + "（受注No＝" + PI_JyuData.JYU_NO + vbCrLf _
                                        + "  受注データNo＝" + CStr(PI_JyuData.JDATA_NO) + vbCrLf _
                                        + "　受注明細SEQ＝" + CStr(PI_JyuData.Bd(i).JMEI_SEQ) + vbCrLf _
                                        + "　受注行No＝" + CStr(PI_JyuData.Bd(i).LINE_NO) + vbCrLf _
                                        + "　伝区コード＝" + PI_JyuData.Bd(i).DENKU_CD + vbCrLf _
                                        + "　伝区略称＝" + PI_JyuData.Bd(i).DENKU_RM + "）"
                            GoTo FuncExit

                    End Select

                    ' The purchase slip type must exist in the supplier slip-type master. Its
                    ' short name and price-update flag are copied onto the line.
                    D_Idx = FK07.FK07_GetDenkuIdx(m_DenkuSir, SirBdData.DENKU_CD)
                    If D_Idx = -1 Then
                        PO_ErrMsg = "システムエラーです。" + vbCrLf _
                                    + "伝区マスタに伝区コード＝" + SirBdData.DENKU_CD + "のレコードがありません。"
                        GoTo FuncExit

                    Else
                        SirBdData.DENKU_RM = m_DenkuSir(D_Idx).DENKU_RM
                        SirBdData.TANKA_UPD_FL = m_DenkuSir(D_Idx).TANKA_UPD_FL
                        ' Discount lines (190 and 191) carry only text and the check mark. They
                        ' get no item, warehouse, quantity or amount fields set here, and they do
                        ' not count as real order lines for the result code.
                        If SirBdData.DENKU_CD = "190" OrElse SirBdData.DENKU_CD = "191" Then
                            SirBdData.HIN_NM1 = PI_JyuData.Bd(i).HIN_NM1
                            SirBdData.KIKAKU = PI_JyuData.Bd(i).KIKAKU
                            SirBdData.BIKOU = PI_JyuData.Bd(i).BIKOU
                            SirBdData.BIKOU2 = PI_JyuData.Bd(i).BIKOU2
                            SirBdData.CHECK_MK = PI_JyuData.Bd(i).CHECK_MK
                        Else
                            ' Marks that at least one goods line was converted. If the loop ends
                            ' without one, the method returns 15 even when discount lines were
                            ' added.
                            JyuBdData = True
                            SirBdData.JDATA_NO = PI_JyuData.JDATA_NO
                            SirBdData.JYU_NO = PI_JyuData.JYU_NO
                            SirBdData.JMEI_SEQ = PI_JyuData.Bd(i).JMEI_SEQ
                            SirBdData.JLINE_NO = PI_JyuData.Bd(i).LINE_NO
                            SirBdData.SOUKO_CD = PI_JyuData.Bd(i).SOUKO_CD
                            SirBdData.SOUKO_RM = PI_JyuData.Bd(i).SOUKO_RM

                            SirBdData.Sou_JIGYOU_CD = PI_JyuData.Bd(i).Sou_JIGYOU_CD

                            SirBdData.HIN_CD = PI_JyuData.Bd(i).HIN_CD
                            SirBdData.HIN_NM1 = PI_JyuData.Bd(i).HIN_NM1
                            SirBdData.KIKAKU = PI_JyuData.Bd(i).KIKAKU

                            SirBdData.Hin_JIGYOU_CD = PI_JyuData.Bd(i).Hin_JIGYOU_CD
                            SirBdData.Hin_SYOKEIHI_FL = 0                               '// こっちに持っていった方が、プログラム的にスマート
                            SirBdData.Hin_LOT_FL = PI_JyuData.Bd(i).Hin_LOT_FL
                            SirBdData.Hin_KAZEI_SIRCD = PI_JyuData.Bd(i).Hin_KAZEI_SIRCD
                            SirBdData.Hin_TANI_JUR = PI_JyuData.Bd(i).Hin_TANI_JUR
                            SirBdData.Hin_JUR_TANI_NM = PI_JyuData.Bd(i).Hin_JUR_TANI_NM
                            SirBdData.Hin_HIRI_SUR = PI_JyuData.Bd(i).Hin_HIRI_SUR
                            SirBdData.Hin_ZAIKO_YOUHI = PI_JyuData.Bd(i).Hin_ZAIKO_YOUHI

                            SirBdData.HIN_SYU_CD = PI_JyuData.Bd(i).HIN_SYU_CD
                            SirBdData.HIN_SYU_RM = PI_JyuData.Bd(i).HIN_SYU_RM
                            SirBdData.HIN_SYU_BNR = PI_JyuData.Bd(i).HIN_SYU_BNR

                            SirBdData.IRI_SUR = PI_JyuData.Bd(i).IRI_SUR        '// 明細単位
                            SirBdData.CASE_SUR = PI_JyuData.Bd(i).CASE_SUR      '// ※単位がケースの場合必要
                            SirBdData.SUR = PI_JyuData.Bd(i).SUR                '// 数量
                            SirBdData.TANI_JUR = PI_JyuData.Bd(i).Hin_TANI_JUR  '// 単位重量
                            SirBdData.TANI_NM = PI_JyuData.Bd(i).TANI_NM        '// 数量単位
                            SirBdData.Hin_JUR_TANI_NM = PI_JyuData.Bd(i).Hin_JUR_TANI_NM  '// 重量単位
                            SirBdData.BIKOU = PI_JyuData.Bd(i).BIKOU            '// 備考1
                            SirBdData.BIKOU2 = PI_JyuData.Bd(i).BIKOU2          '// 備考2
                            SirBdData.CHECK_MK = PI_JyuData.Bd(i).CHECK_MK      '// レ点

                            '------------------------------------------------------------------------------------------
                            ' ※内税（A2,A3,A9）の場合は仕入用の課税区分に置き換える
                            '------------------------------------------------------------------------------------------
                            If PI_JyuData.Bd(i).KAZEI_CD = "A9" Then
                                ' Tax-inclusive order codes are swapped for their purchase
                                ' counterparts, for example A3 becomes Q3. Any other order code is
                                ' ignored, and the item's purchase tax code is used instead.
                                SirBdData.KAZEI_CD = "Q9"
                            ElseIf PI_JyuData.Bd(i).KAZEI_CD = "A3" Then
                                SirBdData.KAZEI_CD = "Q3"
                            ElseIf PI_JyuData.Bd(i).KAZEI_CD = "A2" Then
                                SirBdData.KAZEI_CD = "Q2"
                            Else
                                SirBdData.KAZEI_CD = PI_JyuData.Bd(i).Hin_KAZEI_SIRCD
                            End If
                            ' The tax code's short name comes from the purchase tax master. The
                            ' rate comes from the full tax list as of the tax reference date in
                            ' m_KjnDate.
                            K_Idx = FK07.FK07_GetKazeiIdx(m_KazeiSir, SirBdData.KAZEI_CD)
                            SirBdData.KAZEI_RM = m_KazeiSir(K_Idx).KAZEI_RM

                            SirBdData.ZEIRIT = MDL_FK14.FK14_GetZeirit(m_KazeiAll, SirBdData.KAZEI_CD, m_KjnDate.TaxKjnYmd)

                            SirBdData.G_TANKA_FL = PI_JyuData.Bd(i).G_TANKA_FL

                            '------------------------------------------------------------------------------------------
                            ' 金額の再計算
                            '------------------------------------------------------------------------------------------
                            SirBdData.JUR = PI_JyuData.Bd(i).JUR               '// 重量
                            ' Yen slips price the line directly. Other currencies price in foreign
                            ' currency first and convert with the header rate.
                            If m_Target.TUKA_CD = "JPY" Then

                                ' A system-wide switch makes the order line's cost price the
                                ' purchase unit price, which bypasses the purchase price lookup.
                                If FK01.gunyUSE_GENKA_TO_TANKA = FKDef.genmKyokaKbn.Ari Then        '// 原価を単価とする場合 22/02/14
                                    SirBdData.TANKA = PI_JyuData.Bd(i).GENTANKA                            '// 単価は受注明細の原単価から取得 22/02/14
                                Else
                                    Select Case SirBdData.DENKU_CD      '// 20171202：原価伝区でも単価を取得するように追加
                                        Case "110", "120", "130",
                                             "111", "121", "131"            '// 20171202：原価伝区でも単価を取得するように追加
                                            ' GetSirTnk fills TANKA through its argument, using
                                            ' the item and its price-basis flag. Codes 111, 121
                                            ' and 131 are looked up too, and any other slip type
                                            ' gets 0.
                                            FK08.GetSirTnk(m_FK08SirTnkArg, SirBdData.HIN_CD, SirBdData.G_TANKA_FL, SirBdData.TANKA, FKDef.genmKakerituYouhi.NotNeed)
                                        Case Else
                                            SirBdData.TANKA = 0
                                    End Select
                                End If

                                ' The amount is computed from weight, price-basis flag, quantity
                                ' and unit price, using the supplier's amount rounding. In yen the
                                ' foreign-currency fields simply mirror the yen values.
                                AutoCalc_Kin(SirBdData.JUR, SirBdData.G_TANKA_FL, SirBdData.SUR, SirBdData.TANKA, m_Sirsk.KNG_HSU_FL, SirBdData.KIN)
                                SirBdData.GAI_TANKA = SirBdData.TANKA
                                SirBdData.GAI_KIN = SirBdData.KIN

                            Else

                                ' Only codes 110, 120 and 130 get a foreign price lookup here.
                                ' Every other slip type, alpha-bulk included, starts from a
                                ' foreign price of 0.
                                Select Case SirBdData.DENKU_CD
                                    Case "110", "120", "130"
                                        FK08.GetSirTnk_Gai(m_FK08SirTnkArg, SirBdData.HIN_CD, SirBdData.G_TANKA_FL, m_Target.TUKA_CD, _
                                                           m_Target.GAI_TANKA_KETA, SirBdData.GAI_TANKA, FKDef.genmKakerituYouhi.NotNeed)
                                    Case Else
                                        SirBdData.GAI_TANKA = 0
                                End Select

                                ' The foreign amount is rounded to the currency's amount digits
                                ' before conversion, so the yen amount is derived from the rounded
                                ' foreign figure.
                                AutoCalc_GaiKin(SirBdData.JUR, SirBdData.G_TANKA_FL, SirBdData.SUR, SirBdData.GAI_TANKA, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, SirBdData.GAI_KIN)
                                ' Yen unit price is the foreign price times the rate, rounded to
                                ' the displayed unit-price decimals with the supplier's rounding
                                ' rule.
                                SirBdData.TANKA = CDec(COM07_RoundDecimal(SirBdData.GAI_TANKA * PO_SirData.RATE,
                                                                     gKetaTANKA_SYOSU_DISP,
                                                                     m_Sirsk.KNG_HSU_FL, False))
                                ' Yen amount is rounded to whole yen. For example, a foreign
                                ' amount of 12.34 at a rate of 150 gives 1851.
                                SirBdData.KIN = CDec(COM07_RoundDecimal(SirBdData.GAI_KIN * PO_SirData.RATE,
                                                                    0,
                                                                    m_Sirsk.KNG_HSU_FL, False))

                            End If

                            ' Per-line tax is used here, so the bulk-tax field is zeroed before
                            ' the line tax is computed.
                            SirBdData.IKKATUZEI = 0            '// 一括税

                            ' AutoCalc_LineZei splits the amount into a tax-exclusive part and
                            ' tax, using the target's tax-processing flag, the header's tax
                            ' rounding flag and the line's rate.
                            AutoCalc_LineZei(SirBdData.KIN, m_Target.TAX_PROC_FL, PO_SirData.TAX_HSU_FL, SirBdData.ZEIRIT, SirBdData.ZEIOFF, SirBdData.ZEI)

                            '// 0除算よけ　2022.02.07
                            If SirBdData.G_TANKA_FL = "P" Then       '// 単価入力可ならば　2007.4.4
                                ' ※負の数の場合Round関数で-1されてしまう 2022.11.21
                                If SirBdData.SUR <> 0 Then
                                    ' With price flag "P" the allocation price is per unit of
                                    ' quantity. For example, ZEIOFF 1000 over SUR 3 gives about
                                    ' 333.33, rounded to the displayed decimals. A zero quantity
                                    ' gives 0 instead of dividing.
                                    SirBdData.HAIFU_TANKA = CDec(COM07_RoundDecimal(SirBdData.ZEIOFF / SirBdData.SUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False))
                                Else
                                    SirBdData.HAIFU_TANKA = 0
                                End If

                            ElseIf SirBdData.JUR <> 0 Then              '// 20171130 0除算よけ
                                ' ※負の数の場合Round関数で-1されてしまう 2022.11.21
                                SirBdData.JUR_HAIFU_TANKA = CDec(COM07_RoundDecimal(SirBdData.ZEIOFF / SirBdData.JUR, gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False))
                            Else
                                ' Any other price flag allocates per weight, and a zero weight
                                ' likewise gives 0 rather than dividing.
                                SirBdData.JUR_HAIFU_TANKA = 0
                            End If
                        End If

                        ' Every added line, discount lines included, is accumulated into the
                        ' per-tax-rate totals keyed by its slip type and tax code. These totals
                        ' are built up across the loop.
                        AddToTotalByZeirit(SirBdData.DENKU_CD, SirBdData.KAZEI_CD, SirBdData.KAZEI_RM, SirBdData.ZEIRIT, SirBdData.KIN, SirBdData.ZEIOFF, SirBdData.ZEI)

                        ' The line is appended only after all its fields and totals are set, so an
                        ' error exit never leaves a half-filled line in the list.
                        PO_SirData.Bd.Add(SirBdData)

                    End If
                End If

            Next

            ' 15 means no goods line was found. Slip-level tax is not recomputed in that case, and
            ' the caller gets the header with whatever discount lines were built.
            If JyuBdData = False Then
                MakeSirData_From_JyuData = 15
                GoTo FuncExit
            Else
                ' Runs once after the loop so slip-level tax figures reflect every line that was
                ' added.
                CalcDenpyoZei(False)     '// ※なんとなくこの関数で再計算しなくても良いような感じがしてきた
            End If

            ' 0 is returned only when the loop finished without an error exit and at least one
            ' goods line was converted.
            MakeSirData_From_JyuData = 0

            GoTo FuncExit

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught. The result stays -255.
            Dim thisMethod As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + thisMethod.GetMethod().ReflectedType.ToString + vbCrLf + thisMethod.GetMethod().Name

        End Try

' Shared exit for success, the no-goods result and the error branches. The result code and
' PO_ErrMsg tell them apart.
FuncExit:

    End Function
#End Region


End Class
