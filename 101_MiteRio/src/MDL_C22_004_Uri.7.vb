' Builds one sales-slip body structure from one imported data row, in three forms: discount lines,
' expense lines and text-only description lines. Each builder fills a CLS_D11_Uri.gtypUriBd from
' the DataRow and from a header structure that must already be filled. The discount and expense
' builders follow the same path. They copy codes and quantities, and read product and currency
' masters through the row's list indexes into g_HinLst and g_TukaLst. They then derive unit price
' and amount in foreign currency or yen, fetch the tax rate for the slip date and compute the line
' tax. The header's currency, rate, rounding flags, tax flags and slip date drive every number, so
' the header has to be set before any of these builders is called.
Option Strict Off
Option Explicit On

Partial Module MDL_C22_004_Uri

    'エラーメッセージ格納バッファー

    Private Function SetUriBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow, _
                                                 ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                                 ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                                 ByVal PI_BodySeq As Integer, _
                                                 ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and is only overwritten at the end of the Try, so any exception caught
        ' below leaves -255 as the result.
        Dim w_RtnSts As Integer = -255
        Dim w_DenYMD As String = ""    '伝票日付
        ' Set when the line tax calculation reports failure; the row is still fully built, but the
        ' function then returns -50 instead of 0 so the caller can tell a logged tax problem apart
        ' from success.
        Dim IsTmErr As Boolean = False

        Try
            ' Cleared first so a caller sees an empty message on success; only the tax step or the
            ' exception handler fills it.
            PO_ErrMsg = ""
            ' Initialize runs before any field is set, so fields this builder does not touch, such
            ' as SOUKO_CD for a product that needs no stock, keep the values Initialize gives
            ' them.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.MEI_SEQ = PI_BodySeq            'SQLはMEI_SEQで並べて書く
            ' Both the sequence and the line number take the caller's body sequence, so for
            ' imported lines the two always match.
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim    '伝票区分コード

            ' Imported lines are not tied to an order line, so the order reference fields are set
            ' to zero and empty.
            PO_BdStruct.JDATA_NO = 0                    '受入時NULL
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            ' A negative HinLstIdx means the row did not match an entry in g_HinLst; the list is
            ' only indexed when the value is zero or more.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then  '商品マスタに存在し
                If g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need Then
                    '在庫要否＝要の場合は倉庫コードをセット
                    PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim    '倉庫コード
                Else
                    '在庫要否＝否の場合は倉庫コードをセットしない
                End If
            End If

            ' Codes are trimmed, while the name and spec below keep any surrounding spaces from
            ' the import.
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         '品名コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString            '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()            '規格

            '運賃・値引自動データ取込データには下記項目は対象外
            PO_BdStruct.LOT_RENBAN = 0                               'LOT連番
            PO_BdStruct.LOT_NO = ""
            PO_BdStruct.SELL_BY_YMD = ""
            PO_BdStruct.HIN_SYU_CD = ""
            ' These flags and numbers are read straight from the DataRow; CStr, CDec and CInt
            ' throw on DBNull or non-numeric text, which ends in the catch block with -255.
            PO_BdStruct.G_TANKA_FL = CStr(PO_ImpData("G_TANKA_FL"))         '外貨単価フラグ
            PO_BdStruct.TANKA_FL = CStr(PO_ImpData("TANKA_FL"))             '単価フラグ
            PO_BdStruct.IRI_SUR = CDec(PO_ImpData("IRI_SUR"))               '入数

            PO_BdStruct.CASE_SUR = CDec(PO_ImpData("CASE_SUR"))             'ケース数
            '数量単位重量(単位重量)
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Unit weight comes from the product master, not from the import; when the row has
                ' no product match it stays as Initialize left it.
                PO_BdStruct.TANI_JUR = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.TANI_JUR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))                       '数量

            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim       '単位・名称

            '重量
            PO_BdStruct.JUR = CDec(PO_ImpData("JUR"))

            ' Any currency other than JPY takes the foreign path: price and amount are settled in
            ' the foreign currency first and then converted with the header RATE. The JPY path
            ' works in yen and copies its results into the foreign fields.
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                ' Decimal places for the foreign unit price. When the row has no currency match
                ' this stays 0, so a derived foreign unit price is rounded to a whole number.
                Dim wTANKA_KETA As Integer = 0
                '単価桁数をセット HACCP対応の為追加 20140529
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    Dim w_Tuka As CurrencyEntry = g_TukaLst(CInt(PO_ImpData("TukaLstIdx")))
                    wTANKA_KETA = g_TukaLst(CInt(PO_ImpData("TukaLstIdx"))).TukaMst.TANKA_KETA
                End If

                '外貨単価
                If IsKoumokuSelected("GAI_TANKA") = True Then
                    PO_BdStruct.GAI_TANKA = CDec(PO_ImpData("GAI_TANKA"))
                ElseIf CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                    ' TANKA_FL picks the divisor: "C" divides the amount by the case count, "K" by
                    ' the weight, and any other value by the quantity. Example: GAI_KIN 1000 with
                    ' flag "C" and CASE_SUR 3 gives 333.333…, which is then rounded to wTANKA_KETA
                    ' places with the UpDown kind.
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C"
                            ' A zero divisor yields a zero price instead of a Decimal division by
                            ' zero, which would throw and fail the whole row with -255.
                            If PO_BdStruct.CASE_SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.CASE_SUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Case "K"
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Case Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                    End Select
                Else
                    PO_BdStruct.GAI_TANKA = 0
                End If

                '外貨金額
                PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))
                '単価
                If PO_HdStruct.RATE = 0 Then
                    ' With no exchange rate both the yen price and the yen amount are zero, while
                    ' the foreign price and amount set above are kept.
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    ' Yen values are the foreign ones times RATE, rounded with the header's
                    ' KNG_HSU_FL; the price keeps FK01.gKetaTANKA_SYOSU_DISP decimals and the
                    ' amount is rounded to whole yen. Example: GAI_TANKA 2.5 and GAI_KIN 100 at
                    ' RATE 150 give TANKA 375 and KIN 15000.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    '金額
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                ' Same choice as on the foreign path, but a derived price is always rounded to
                ' FK01.gKetaTANKA_SYOSU_DISP decimals. Example: KIN 1000 with flag "K" and JUR 8
                ' gives 125.
                If IsKoumokuSelected("TANKA") = True Then
                    PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))                   '単価
                ElseIf CDec(PO_ImpData("KIN")) <> 0 Then
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C"
                            If PO_BdStruct.CASE_SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.CASE_SUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                        Case "K"
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                        Case Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                    End Select
                Else
                    PO_BdStruct.TANKA = 0
                End If

                ' The amount is taken from the import in every case; the unit price worked out
                ' above never feeds back into it.
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                ' For a JPY slip the foreign pair simply mirrors the yen pair, so both hold the
                ' same numbers.
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA           '単価
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN               '金額
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim            '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim          '備考２ '2014/09/18 HACCP対応
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))              'チェックマーク
            PO_BdStruct.UGSF_FL = 0   '受入残処理フラグ
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            ' The tax rate is looked up by tax code as of the header's slip date, so DEN_YMD must
            ' already be set on the header.
            w_DenYMD = PO_HdStruct.DEN_YMD
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, w_DenYMD)
            ' Line tax is computed from the final yen amount KIN, so this call has to come after
            ' the price branch. The call receives the header's tax processing and rounding flags,
            ' the looked-up rate, and ZEIOFF and ZEI.
            If AutoCalc_LineZei(PO_BdStruct.KIN, _
                                PO_HdStruct.TAX_PROC_FL, _
                                PO_HdStruct.TAX_HSU_FL, _
                                PO_BdStruct.ZEIRIT, _
                                PO_BdStruct.ZEIOFF, _
                                PO_BdStruct.ZEI, _
                                PO_ErrMsg) <> 0 Then
                ' The failure is recorded in m_ImpErrLst against the row's position in the source
                ' text file, and PO_ErrMsg keeps the message; the row is not abandoned.
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsTmErr = True
            End If

            PO_BdStruct.IKKATUZEI = 0

            '入力者設定
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示データ設定
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add


            ' Reached only when no exception occurred; -50 marks a row built with a logged tax
            ' error, and 0 marks a row built without error.
            If IsTmErr = True Then
                w_RtnSts = -50
            Else
                w_RtnSts = 0
            End If

        Catch ex As Exception
            ' A stack trace taken here has this function as frame 0. The message therefore gives
            ' the exception text followed by this module's type and this function's name, not the
            ' place where the exception was raised.
            Dim w_Err As New System.Diagnostics.StackTrace()
            Dim w_Msg As String
            w_Msg = ex.Message
            w_Msg = w_Msg & vbCrLf & vbCrLf & w_Err.GetFrame(0).GetMethod.ReflectedType.ToString
            w_Msg = w_Msg & vbCrLf & w_Err.GetFrame(0).GetMethod.Name
            PO_ErrMsg = w_Msg
        End Try
        ' Returns -255 when the catch ran, because the status was never updated in that case.
        Return w_RtnSts
    End Function

    ''' <summary>
    ''' Follows the discount builder step for step, except that it never sets a warehouse code;
    ''' SOUKO_CD stays as Initialize leaves it for every expense line, whatever the product's stock
    ''' setting.
    ''' </summary>
    Private Function SetUriBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow, _
                                                ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                                ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                                ByVal PI_BodySeq As Integer, _
                                                ByRef PO_ErrMsg As String) As Integer
        Dim w_RtnSts As Integer = -255
        Dim w_DenYMD As String = ""    '伝票日付
        Dim IsTmErr As Boolean = False

        Try
            PO_ErrMsg = ""
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.MEI_SEQ = PI_BodySeq            'SQLはMEI_SEQで並べて書く
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim    '伝票区分コード

            PO_BdStruct.JDATA_NO = 0                    '受入時NULL
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            ' No product-master check happens before these copies; the master is consulted only
            ' for unit weight below.
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim         '品名コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString            '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()            '規格
            '運賃・値引自動データ取込データには下記項目は対象外
            PO_BdStruct.LOT_RENBAN = 0                               'LOT連番
            PO_BdStruct.LOT_NO = ""
            PO_BdStruct.SELL_BY_YMD = ""
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.G_TANKA_FL = CStr(PO_ImpData("G_TANKA_FL"))         '外貨単価フラグ
            PO_BdStruct.TANKA_FL = CStr(PO_ImpData("TANKA_FL"))             '単価フラグ
            PO_BdStruct.IRI_SUR = CDec(PO_ImpData("IRI_SUR"))               '入数

            PO_BdStruct.CASE_SUR = CDec(PO_ImpData("CASE_SUR"))             'ケース数
            '数量単位重量
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                ' Unit weight is copied only for a matched product, as for discount lines.
                PO_BdStruct.TANI_JUR = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.TANI_JUR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))                       '数量

            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim       '単位・名称

            '重量
            PO_BdStruct.JUR = CDec(PO_ImpData("JUR"))

            ' The foreign-currency handling here is identical to the discount builder, including
            ' the fall back to zero decimals when the currency index is negative.
            If PO_HdStruct.TUKA_CD <> "JPY" Then
                Dim wTANKA_KETA As Integer = 0
                '単価桁数をセット HACCP対応の為追加 20140529
                If CInt(PO_ImpData("TukaLstIdx")) >= 0 Then
                    Dim w_Tuka As CurrencyEntry = g_TukaLst(CInt(PO_ImpData("TukaLstIdx")))
                    wTANKA_KETA = g_TukaLst(CInt(PO_ImpData("TukaLstIdx"))).TukaMst.TANKA_KETA
                End If

                '外貨単価
                If IsKoumokuSelected("GAI_TANKA") = True Then
                    PO_BdStruct.GAI_TANKA = CDec(PO_ImpData("GAI_TANKA"))
                ElseIf CDec(PO_ImpData("GAI_KIN")) <> 0 Then
                    ' Example for any flag other than "C" or "K": GAI_KIN 90 with SUR 4 gives 22.5
                    ' before rounding, and with wTANKA_KETA 0 it is rounded to a whole number by
                    ' the UpDown kind.
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C"
                            ' Each divisor is checked for zero before dividing, so a row with no
                            ' cases, no weight or no quantity still builds with a zero price.
                            If PO_BdStruct.CASE_SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.CASE_SUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Case "K"
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.JUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                        Case Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.GAI_TANKA = 0
                            Else
                                PO_BdStruct.GAI_TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("GAI_KIN")) / PO_BdStruct.SUR, wTANKA_KETA, Com07.Com07_RoundKbn.UpDown, False)
                            End If
                    End Select
                Else
                    PO_BdStruct.GAI_TANKA = 0
                End If

                '外貨金額
                PO_BdStruct.GAI_KIN = CDec(PO_ImpData("GAI_KIN"))
                '単価
                If PO_HdStruct.RATE = 0 Then
                    ' A zero RATE leaves the foreign values intact but zeroes both yen values, so
                    ' the tax below is computed on zero.
                    PO_BdStruct.TANKA = 0
                    PO_BdStruct.KIN = 0
                Else
                    ' Example: GAI_TANKA 1.2 at RATE 110 gives TANKA 132 before rounding to
                    ' FK01.gKetaTANKA_SYOSU_DISP decimals with KNG_HSU_FL.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_TANKA * PO_HdStruct.RATE, FK01.gKetaTANKA_SYOSU_DISP, PO_HdStruct.KNG_HSU_FL, False)
                    '金額
                    PO_BdStruct.KIN = Com07.COM07_RoundDecimal(PO_BdStruct.GAI_KIN * PO_HdStruct.RATE, 0, PO_HdStruct.KNG_HSU_FL, False)
                End If
            Else
                ' Example on the yen path: KIN 500 with SUR 0 and no imported price gives TANKA 0
                ' while KIN stays 500.
                If IsKoumokuSelected("TANKA") = True Then
                    PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))                   '単価
                ElseIf CDec(PO_ImpData("KIN")) <> 0 Then
                    Select Case PO_BdStruct.TANKA_FL
                        Case "C"
                            If PO_BdStruct.CASE_SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.CASE_SUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                        Case "K"
                            If PO_BdStruct.JUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.JUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                        Case Else
                            If PO_BdStruct.SUR = 0 Then
                                PO_BdStruct.TANKA = 0
                            Else
                                PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, _
                                                                               FK01.gKetaTANKA_SYOSU_DISP, _
                                                                               Com07.Com07_RoundKbn.UpDown, _
                                                                               False)
                            End If
                    End Select
                Else
                    PO_BdStruct.TANKA = 0
                End If

                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))           '金額
                PO_BdStruct.GAI_TANKA = PO_BdStruct.TANKA           '単価
                PO_BdStruct.GAI_KIN = PO_BdStruct.KIN               '金額
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim            '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim          '備考２ '2014/09/18 HACCP対応
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))              'チェックマーク
            PO_BdStruct.UGSF_FL = 0   '受入残処理フラグ
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            w_DenYMD = PO_HdStruct.DEN_YMD
            ' KAZEI_CD is passed untrimmed, exactly as read from the row.
            PO_BdStruct.ZEIRIT = MDL_FK14.FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, w_DenYMD)
            If AutoCalc_LineZei(PO_BdStruct.KIN, _
                                PO_HdStruct.TAX_PROC_FL, _
                                PO_HdStruct.TAX_HSU_FL, _
                                PO_BdStruct.ZEIRIT, _
                                PO_BdStruct.ZEIOFF, _
                                PO_BdStruct.ZEI, _
                                PO_ErrMsg) <> 0 Then
                ' As for discount lines, the error is logged by text-file row index and the build
                ' carries on to return -50.
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                IsTmErr = True
            End If

            PO_BdStruct.IKKATUZEI = 0

            '入力者設定
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示データ設定
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add


            If IsTmErr = True Then
                w_RtnSts = -50
            Else
                w_RtnSts = 0
            End If

        Catch ex As Exception
            ' The same handler as the discount builder: the message names this function through
            ' frame 0 of a trace taken here.
            Dim w_Err As New System.Diagnostics.StackTrace()
            Dim w_Msg As String
            w_Msg = ex.Message
            w_Msg = w_Msg & vbCrLf & vbCrLf & w_Err.GetFrame(0).GetMethod.ReflectedType.ToString
            w_Msg = w_Msg & vbCrLf & w_Err.GetFrame(0).GetMethod.Name
            PO_ErrMsg = w_Msg
        End Try
        Return w_RtnSts
    End Function
    ''' <summary>
    ''' Builds a text-only line. It keeps the name, spec, notes and check mark from the row and sets
    ''' every code, quantity, price, amount and tax field to zero or empty, with no master lookup
    ''' and no tax calculation.
    ''' </summary>
    Private Function SetUriBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow, _
                                                  ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                                  ByRef PO_BdStruct As CLS_D11_Uri.gtypUriBd, _
                                                  ByVal PI_BodySeq As Integer, _
                                                  ByRef PO_ErrMsg As String) As Integer
        ' With no tax step there is no -50 case; the result is 0 unless an exception is caught.
        Dim w_RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.MEI_SEQ = PI_BodySeq            'SQLはMEI_SEQで並べて書く
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim    '伝票区分コード

            PO_BdStruct.JDATA_NO = 0                    '受入時NULL
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0

            ' Codes are cleared explicitly rather than read, so any product or warehouse code in
            ' the row is ignored.
            PO_BdStruct.SOUKO_CD = ""                   '倉庫コード
            PO_BdStruct.HIN_CD = ""                     '品名コード
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString            '品名１
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()            '規格
            '運賃・値引自動データ取込データには下記項目は対象外
            PO_BdStruct.LOT_RENBAN = 0                               'LOT連番
            PO_BdStruct.LOT_NO = ""
            PO_BdStruct.SELL_BY_YMD = ""
            PO_BdStruct.HIN_SYU_CD = ""
            ' Quantities are fixed at zero instead of read, so empty or non-numeric quantity
            ' columns cannot fail this row.
            PO_BdStruct.IRI_SUR = 0              '入数

            PO_BdStruct.CASE_SUR = 0             'ケース数
            '数量単位重量
            PO_BdStruct.TANI_JUR = 0
            PO_BdStruct.SUR = 0                  '数量
            PO_BdStruct.TANI_NM = ""       '単位・名称
            '改行用の行の為、以下はセットしない
            '重量
            PO_BdStruct.JUR = 0
            ' All money fields are zeroed, so the line carries no price or amount in yen or in
            ' foreign currency.
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            PO_BdStruct.GAI_TANKA = 0
            PO_BdStruct.GAI_KIN = 0

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim            '備考
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim          '備考２ '2014/09/18 HACCP対応
            ' CHECK_MK is the only number read from the row here; a DBNull or non-numeric value
            ' throws and the result is -255.
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))              'チェックマーク
            PO_BdStruct.UGSF_FL = 0   '受入残処理フラグ
            '改行用の行の為、以下はセットしない
            PO_BdStruct.KAZEI_CD = ""                   '課税コード
            ' Tax and cost fields are zeroed directly, because with no tax code and no amount
            ' there is nothing to compute them from.
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.GENTANKA = 0
            PO_BdStruct.GEN_ZEIOFF = 0
            PO_BdStruct.GEN_ZEIOFF_MOTO = 0

            '入力者設定
            PO_BdStruct.INPMAN = FK01.gstrInpMan

            '更新指示データ設定
            PO_BdStruct.KousinSiji = CLS_D11_Uri.enmKouSiji.Add


            ' Only reached when every assignment above succeeded.
            w_RtnSts = 0

        Catch ex As Exception
            Dim w_Err As New System.Diagnostics.StackTrace()
            Dim w_Msg As String
            w_Msg = ex.Message
            w_Msg = w_Msg & vbCrLf & vbCrLf & w_Err.GetFrame(0).GetMethod.ReflectedType.ToString
            w_Msg = w_Msg & vbCrLf & w_Err.GetFrame(0).GetMethod.Name
            PO_ErrMsg = w_Msg
        End Try
        Return w_RtnSts
    End Function

End Module
