' After an item is chosen on a row of the spd1_Main grid, fills that row from the item record
' PI_HinStruct and recomputes what depends on it. The method reads the row's slip code and current
' quantity, price and amount, and settles the tax code and tax-rate class. It then clears or
' resets the dependent cells and writes the item's values, using signs from the m_Denku record for
' that slip code. For some slip codes it also fills warehouse, delivery date, cost price and sale
' price, converting foreign-currency prices at the entered rate. Finally it recalculates the row,
' sets cell states, may append a new row and refreshes totals, showing any exception in a message
' box rather than passing it on.
Option Strict Off
Option Explicit On

Imports MiteRio.S03_VB.COM12_Tokusuu
Imports MiteRio.S03_VB.Com08_CodeComm
Imports FarPoint.Win.Spread

Imports MiteRio.FK02
Imports MiteRio.FKDef
Imports MiteRio.M13
Imports MiteRio.M20

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

#Region "グリッド入力処理"
#Region "マスタ検索表示処理等"
    ''' <summary>
    ''' 商品コード　入力後処理
    ''' </summary>
    ''' <param name="PI_FirstRow">変更のあったセルＹ（行）座標</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As gtypHin_Rec, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block runs, so the Finally block uses emptiness to decide
        ' whether to show a message.
        Dim WW_ErrMsg As String = ""

        ' Every step below writes straight into the grid, so an exception part way through leaves
        ' the row half updated; the error is only reported, never rethrown.
        Try

            Dim DENKU_CD As String   '伝区コード
            Dim KAZEI_URICD As String '課税売上区分
            Dim WK_Idx As Integer
            Dim DenkuIdx As Integer                         '伝区INDEX
            Dim WidHIRI_SUR As Decimal               'ＷＫ低 依頼数量
            Dim WidSUR As Decimal                    'ＷＫ低 数量
            Dim WidTANKA As Decimal                  'ＷＫ低 単価
            Dim WidBAIKA_KIN As Decimal              'ＷＫ低 売上金額
            Dim WidGENKA_TNK As Decimal              'ＷＫ低 単価
            Dim WidURI_TNK As Decimal                'WK-螺 内貨売上単価
            Dim WidURI_TNK_GAI As Decimal            'ＷＫ低 外貨売上単価
            Dim motoTnk As Decimal = 0                      '単価計算用に使用する変数
            Dim motoZaikoTnk As Decimal = 0                 '在庫単価計算用に使用する変数
            Dim WK_ZEIRITU_KBN As Integer     '税率区分

            With m_SpdInfo.Fld(34)
                SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '伝区コード
            With m_SpdInfo.Fld(38)
                ' The slip code read here drives both the m_Denku index used for every sign flip
                ' and the Select Case near the end that decides which extra cells are filled.
                DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            '伝区INDEX
            DenkuIdx = FK07.FK07_GetDenkuIdx(m_Denku, DENKU_CD)

            ' Pack quantities are read only when pack/case entry is enabled; otherwise both
            ' variables keep their Decimal default of 0.
            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(14)    'ＷＫ低 依頼数量
                    WidHIRI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With m_SpdInfo.Fld(15)    'ＷＫ低 数量
                    WidSUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
            End If
            ' The existing price and amount are read before the row is rewritten, so only their
            ' size carries over and their sign is set again from the slip record.
            With m_SpdInfo.Fld(17)        'ＷＫ低 単価
                WidTANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(16)        'ＷＫ低 売上金額
                WidBAIKA_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            'UPD START 2013/05/06 消費税修正
            If m_Target.TAX_PROC_FL = genmTaxProcFl.Nasi Then
                ' When tax processing is off, the item's own tax code is ignored and the fixed
                ' code "A9" with rate class 0 is used instead.
                KAZEI_URICD = "A9"
                WK_ZEIRITU_KBN = 0
            Else
                ' The item's tax code is trimmed before use, and the rate class is looked up for
                ' that code as of m_KjnDate.TaxKjnYmd.
                KAZEI_URICD = Trim(PI_HinStruct.KAZEI_URICD)

                '消費税率区分取得
                WK_ZEIRITU_KBN = MDL_FK14.FK14_GetZeirit(m_KazeiAll, KAZEI_URICD, m_KjnDate.TaxKjnYmd)
            End If
            'UPD END   2013/05/06

            With m_SpdInfo.Fld(4)
                ' Each field is addressed as row PI_FirstRow + .Dan and column .Retu, so one
                ' logical entry may span several sheet rows.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM)
            End With
            With m_SpdInfo.Fld(5)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM2)
            End With

            ' Warehouse cells are cleared only when warehouses are in use. They are filled again
            ' further down only for the first slip-code group and only when the item has
            ' ZAIKO_YOUHI = 1.
            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(6)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                End With
                With m_SpdInfo.Fld(7)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                End With

                'ADD START 2013/05/29
                With m_SpdInfo.Fld(39)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                End With
                'ADD END   2013/05/29

            End If

            ' These cells are blanked so values from the previously chosen item cannot survive.
            ' The delivery date in Fld(10) is set again only for the first slip-code group.
            With m_SpdInfo.Fld(8)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
            End With
            With m_SpdInfo.Fld(9)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            '売上成績分類
            With m_SpdInfo.Fld(11)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
            End With
            'ADD START 2013/05/01 データベースに移行
            With m_SpdInfo.Fld(57) '見積課税区分
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
            End With
            'ADD END   2013/05/01
            With m_SpdInfo.Fld(10)
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
            End With

            'UPD START 2013/04/12
            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then

                ' The item's HIRI_SUR replaces whatever pack quantity the row held before.
                WidHIRI_SUR = PI_HinStruct.HIRI_SUR
                With m_SpdInfo.Fld(14)           'ＷＫ低 依頼数量
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidHIRI_SUR)
                End With

                ' A zero quantity defaults to 1 and then takes the slip's SUR_FUGO sign. With
                ' SUR_FUGO of -1, 0 becomes 1 and then -1; a quantity that is already non-zero is
                ' left as it is.
                If WidSUR = 0 Then                            'WK-螺 数量
                    WidSUR = 1
                    WidSUR = Math.Abs(WidSUR) * m_Denku(DenkuIdx).SUR_FUGO  '伝票区分マスタに戻す(DENKU_MST.SUR_FUGO)
                    With m_SpdInfo.Fld(15)        'ＷＫ低 数量
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidSUR)
                    End With
                End If

            End If
            Dim WK_TANKA_FL As String
            ' G_TANKA_FL is kept here and written to Fld(12) further down, while Fld(13) receives
            ' TANKA_FL; the two flags go to different cells.
            WK_TANKA_FL = PI_HinStruct.G_TANKA_FL
            With m_SpdInfo.Fld(13)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANKA_FL)
            End With

            ' Math.Abs followed by the sign multiplier makes the sign depend only on the slip
            ' category. With SUR_FUGO of -1, a price of 250 or -250 both become -250.
            WidTANKA = Math.Abs(WidTANKA) * m_Denku(DenkuIdx).SUR_FUGO          '伝票区分マスタに戻す(DENKU_MST.SUR_FUGO)


            With m_SpdInfo.Fld(17)           'ＷＫ低 単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidTANKA)
            End With

            With m_SpdInfo.Fld(18)           'ＷＫ低 単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JUR_TANI_NM))
            End With

            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                ' In pack mode the amount goes to AutoCalc_Sur together with both quantities and
                ' is not re-signed here. In the other branch only its sign is reset from SUR_FUGO.
                AutoCalc_Sur(WidHIRI_SUR _
                    , WidSUR _
                    , WidBAIKA_KIN _
                    )
            Else
                WidBAIKA_KIN = Math.Abs(WidBAIKA_KIN) * m_Denku(DenkuIdx).SUR_FUGO  '伝票区分マスタに戻す(DENKU_MST.SUR_FUGO)
            End If

            With m_SpdInfo.Fld(16)   'ＷＫ低 売上金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidBAIKA_KIN)
            End With

            'UPD END 2013/04/12

            With m_SpdInfo.Fld(19)     'WK-螺 単位
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.TANI_NM))
            End With
            ' Cost price, internal sale price and foreign sale price, with their amounts, all
            ' start at zero. Only the first slip-code group below fills them again, so every other
            ' slip code leaves them at zero.
            WidGENKA_TNK = 0
            With m_SpdInfo.Fld(22)   'ＷＫ低 単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidGENKA_TNK)
            End With
            With m_SpdInfo.Fld(23)   'ＷＫ低 売上金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            WidURI_TNK = 0
            With m_SpdInfo.Fld(24)     'ＷＫ低 単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK)
            End With
            With m_SpdInfo.Fld(25)     'ＷＫ低 売上金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            WidURI_TNK_GAI = 0
            With m_SpdInfo.Fld(20)     'ＷＫ低 外貨単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK_GAI)
            End With
            With m_SpdInfo.Fld(21)     'ＷＫ低 外貨売上金額
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            ' These two cells are filled from the item for every slip code, but the second
            ' slip-code group below clears them again.
            With m_SpdInfo.Fld(28)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SIRSK_CD))
            End With
            With m_SpdInfo.Fld(29)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SIRSK_RM))
            End With

            'UPD START 2013/05/06 消費税表示修正
            '課税区分
            With m_SpdInfo.Fld(40)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, KAZEI_URICD)
            End With
            'UPD END   2013/05/06

            '販売分析見出し
            WK_Idx = FK07.FK07_GetKazeiIdx(m_KazeiUri, KAZEI_URICD.Trim())
            ' If the tax-code lookup fails to give a valid index into m_KazeiUri, the exception
            ' goes to the Catch block and the row stays partly updated.
            With m_SpdInfo.Fld(31)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(WK_Idx).KAZEI_RM)
            End With
            With m_SpdInfo.Fld(41)
                ' Fld(41) takes the rate class found by date (or 0 when tax processing is off),
                ' while Fld(42) takes ZEIRIT_KBN from the m_KazeiUri record, so the two cells come
                ' from different sources.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, WK_ZEIRITU_KBN)
            End With
            '税率区分
            With m_SpdInfo.Fld(42)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(WK_Idx).ZEIRIT_KBN)
            End With
            '消費税額
            With m_SpdInfo.Fld(43)
                ' Both tax amounts are reset to zero here and are not computed anywhere in this
                ' method.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            '内訳消費税額
            With m_SpdInfo.Fld(44)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With

            With m_SpdInfo.Fld(32)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.HIN_SYU_CD_URI))
            End With
            '商品種分類
            WK_Idx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_URI))
            ' The index comes from the trimmed HIN_SYU_CD_URI, the same value written to Fld(32)
            ' just above.
            With m_SpdInfo.Fld(33)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_Hinsyu(WK_Idx).HIN_SYU_BNR)
            End With
            '事業コード
            With m_SpdInfo.Fld(47)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JIGYOU_CD))
            End With
            '売上ロット
            With m_SpdInfo.Fld(48)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.LOT_FL)
            End With
            '売上単位重量
            With m_SpdInfo.Fld(49)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANI_JUR)
            End With

            '販売数量
            With m_SpdInfo.Fld(50)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIRI_SUR)
            End With
            '在庫要否
            With m_SpdInfo.Fld(51)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.ZAIKO_YOUHI)
            End With
            '原価方法
            With m_SpdInfo.Fld(52)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.GENKA_HOU)
            End With
            '積算単価
            Select Case PI_HinStruct.G_TANKA_FL
                ' The base price depends on G_TANKA_FL: "P" takes HGEN_TNK_NUKI and "K" takes
                ' HGEN_JUR_TNK_NUKI. Any other flag leaves motoTnk at 0, which is then written to
                ' Fld(53).
                Case "P"
                    motoTnk = PI_HinStruct.HGEN_TNK_NUKI
                Case "K"
                    motoTnk = PI_HinStruct.HGEN_JUR_TNK_NUKI
            End Select
            With m_SpdInfo.Fld(53)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, motoTnk)
            End With
            'ADD START 2013/04/23
            '在庫単価（抜き）のセット
            Select Case PI_HinStruct.G_TANKA_FL
                ' The stock price follows the same flag rule. It is the value the LastSir,
                ' SoukoMovingAvg and MonthAvg costing methods use below.
                Case "P"
                    motoZaikoTnk = PI_HinStruct.ZAIKO_TNK_NUKI
                Case "K"
                    motoZaikoTnk = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
            End Select
            With m_SpdInfo.Fld(54)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, motoZaikoTnk)
            End With
            'ADD END   2013/04/23
            '見積書出
            With m_SpdInfo.Fld(55)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
            End With
            With m_SpdInfo.Fld(12)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, WK_TANKA_FL)
            End With


            ' The slip code read at the start picks which extra cells are filled. Codes outside
            ' the listed groups get none of this and keep the blanks and zeros set above.
            Select Case DENKU_CD

                Case "410", "420", "430"      '数量（重量）差あり

                    'UPD START 2013/05/09 変更前B-3未対応
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then

                        '倉庫コード
                        With m_SpdInfo.Fld(6)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SOUKO_CD))
                        End With
                        '倉庫名
                        With m_SpdInfo.Fld(7)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_SOUKO_RM))
                        End With
                        '事業コード
                        With m_SpdInfo.Fld(39)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_JIGYOU_CD))
                        End With

                    End If
                    'UPD END   2013/05/09

                    '納期
                    With m_SpdInfo.Fld(10)
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(txtNoukiYmd.Text))
                    End With
                    ' LastSir, SoukoMovingAvg and MonthAvg take the stock price. Every other costing method takes
                    ' the estimate price.
                    Select Case PI_HinStruct.GENKA_HOU
                        Case genmGenkaHou.LastSir, genmGenkaHou.SoukoMovingAvg, genmGenkaHou.MonthAvg
                            WidGENKA_TNK = motoZaikoTnk
                        Case genmGenkaHou.Lot
                            WidGENKA_TNK = motoTnk
                        Case Else
                            WidGENKA_TNK = motoTnk
                    End Select
                    ' Cost prices are signed with TANKA_FUGO, not with the SUR_FUGO used for
                    ' quantity, price and amount above.
                    WidGENKA_TNK = Math.Abs(WidGENKA_TNK) * m_Denku(DenkuIdx).TANKA_FUGO  '伝票区分マスタに戻す(DENKU_MST.TANKA_FUGO)
                    With m_SpdInfo.Fld(22)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidGENKA_TNK)
                    End With

                    ''売上単価の計算

                    Dim outTnk As Decimal = 0
                    ' The source-table output starts as None and is passed to whichever price
                    ' lookup runs, together with outTnk.
                    Dim outSourceTable As FK08.FK08GetUriTnk_SorceTable = FK08.FK08GetUriTnk_SorceTable.None
                    ' Only the currency code "JPY" takes the domestic lookup, which uses the
                    ' delivery code; any other currency takes the foreign lookup, which uses the
                    ' currency code and GAI_TANKA_KETA.
                    If m_Target.TUKA_CD = "JPY" Then
                        '国内のみ

                        GetUriTnk(m_FK08UriTnkArg _
                                  , txtNounyuCd.Text _
                                  , PI_HinStruct.HIN_CD _
                                  , PI_HinStruct.TANKA_FL _
                                  , WidBAIKA_KIN _
                                  , 0 _
                                  , WidTANKA _
                                  , outTnk _
                                  , outSourceTable, CType(PI_HinStruct.KAKERITU_YOUHI, genmKakerituYouhi))

                        ' The looked-up price is re-signed with TANKA_FUGO, so its own sign does
                        ' not matter.
                        outTnk = Math.Abs(outTnk) * m_Denku(DenkuIdx).TANKA_FUGO  '伝票区分マスタに戻す(DENKU_MST.TANKA_FUGO)

                        WidURI_TNK = outTnk

                        With m_SpdInfo.Fld(24)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK)
                        End With

                        ' In the domestic case the foreign-price cell receives the same value as
                        ' the internal price.
                        WidURI_TNK_GAI = WidURI_TNK

                        With m_SpdInfo.Fld(20)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK_GAI)
                        End With

                    Else
                        GetUriTnk_Gai(m_FK08UriTnkArg _
                                        , PI_HinStruct.HIN_CD _
                                        , PI_HinStruct.TANKA_FL _
                                        , m_Target.TUKA_CD _
                                        , m_Target.GAI_TANKA_KETA _
                                        , WidBAIKA_KIN _
                                        , 0 _
                                        , WidTANKA _
                                        , outTnk _
                                        , outSourceTable, CType(PI_HinStruct.KAKERITU_YOUHI, genmKakerituYouhi))

                        ' The foreign-currency result is signed the same way before it is stored
                        ' as the foreign price and converted.
                        outTnk = Math.Abs(outTnk) * m_Denku(DenkuIdx).TANKA_FUGO  '伝票区分マスタに戻す(DENKU_MST.TANKA_FUGO)

                        WidURI_TNK_GAI = outTnk

                        With m_SpdInfo.Fld(20)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK_GAI)
                        End With

                        '外貨単価をレートで内貨単価に換算
                        If txtRate.Value.GetValueOrDefault() = 0 Then
                            ' GetValueOrDefault turns an empty rate into 0, so both a blank rate
                            ' and a zero rate give an internal price of 0.
                            WidURI_TNK = 0
                        Else
                            ' The internal price is the foreign price times the rate, rounded to
                            ' gKetaTANKA_SYOSU_DISP decimals using the customer's KNG_HSU_FL
                            ' rounding. For example, 12.5 at a rate of 110 gives 1375 before
                            ' rounding.
                            WidURI_TNK = CDec(Com07.COM07_RoundDecimal(WidURI_TNK_GAI * txtRate.Value.Value, gKetaTANKA_SYOSU_DISP, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                        End If

                        With m_SpdInfo.Fld(24)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WidURI_TNK)
                        End With
                    End If

                Case "412", "422", "432"
                    ' For this group the two cells filled from SIRSK_CD and SIRSK_RM above are
                    ' blanked again, and prices stay at zero.
                    With m_SpdInfo.Fld(28)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With
                    With m_SpdInfo.Fld(29)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                    End With

                ' This group changes nothing further. After the Select Case the row is
                ' recalculated with SpdInput_On_Sur and its cell states are reset, so those steps
                ' see every value written above.
                Case "413", "423", "433"

            End Select

            '再計算
            Call SpdInput_On_Sur(PI_FirstRow, False)

            '画面の制御
            SpdSetCellState_OneLine(PI_FirstRow)

            '入力行数が足りない場合は行を追加する
            If m_GamenKyoka.RowAdd = True AndAlso PI_FirstRow = (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then

                '行削除を許可する場合、変更のあった行の番号セルのロックを解除する
                If m_GamenKyoka.RowDel Then
                    ' A row is added only when the edited entry is the last one, that is when
                    ' PI_FirstRow equals RowCount minus DanSuu. If deleting is allowed, the
                    ' entry's number cell is unlocked before the new row is added and rows are
                    ' renumbered.
                    With m_SpdInfo.Fld(0)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If

                '行追加する
                SpdAddNewRow(spd1_Main.RowCount)

                '行番号を再設定する
                SpdReNumber()

            End If

            '総額表更新
            If PI_RefreshTotal Then
                ' With PI_RefreshTotal set to False, the totals table is not updated for this
                ' change.
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch oExcept As Exception

            ' The StackTrace is created here, so frame 0 is this method: the message names this
            ' class and method, not the place the exception was thrown.
            Dim tmpStackTrace As New System.Diagnostics.StackTrace
            Dim tmpStackFrame As System.Diagnostics.StackFrame = tmpStackTrace.GetFrame(0)

            '例外メッセージあり
            WW_ErrMsg = oExcept.Message & ControlChars.CrLf _
                      & ControlChars.CrLf _
                      & tmpStackFrame.GetMethod.ReflectedType.ToString _
                      & ControlChars.CrLf _
                      & tmpStackFrame.GetMethod.Name

        Finally

            'エラーが成ったらエラー表示
            If Not WW_ErrMsg = "" Then
                ' The user sees the message, and the caller continues without knowing the row
                ' update failed.
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region
#End Region


End Class
