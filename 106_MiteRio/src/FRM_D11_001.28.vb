' Fills one multi-row record of the sales grid spd1_Main from an order-line input. It maps the
' order's slip category to a sales category and copies item, lot, warehouse, tax and
' other-shipment values. It then computes the quantity, weight, case count, cost and amount that
' remain after shipments recorded on other data. Every cell is addressed through m_SpdInfo.Fld,
' whose Dan is added to the record's first row and whose Retu gives the column. After writing, it
' runs the amount and cost handlers, sets cell states, may append a blank record when this one is
' last, and can refresh totals. Errors are gathered in strErrMsg and shown once in the Finally
' block.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports MiteRio.SQL_Com
Imports MiteRio.FKDef


Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' PI_FirstRow is the first grid row of the record, and each field's row is PI_FirstRow plus
    ''' its Dan offset. The method assigns GenTnk_Standard and GenTnk_ZaikoTnk on PI_MeiJLineNoInput
    ''' before writing them to cells. When PI_RefreshTotal is False, RefreshTotal is not called and
    ''' the totals are left as they were.
    ''' </summary>
    Private Sub SpdInput_On_JLineNo_Input( _
        ByVal PI_FirstRow As Integer, _
        ByVal PI_MeiJLineNoInput As typMeiJLineNoInput, _
        Optional ByVal PI_RefreshTotal As Boolean = True _
    )

        ' Any non-empty text here is shown by the Finally block. This includes the two early Exit
        ' Sub paths, because Finally still runs when Exit Sub leaves the Try block.
        Dim strErrMsg As String = ""
        Dim strDenkuCd As String
        Dim IntBunruiIdx As Integer
        Dim IDKazeiZeiritu As Integer
        Dim decTmpSur As Decimal = 0D
        Dim decTmpTanka As Decimal = 0D
        Dim decTmpGenTnk As Decimal = 0D
        Dim decTmpGenZei As Decimal = 0D
        ' Despite their names, decShiireKin later holds the remaining quantity and decShiireTanka
        ' the remaining weight. Both feed the case-count, cost and amount calculations near the
        ' end.
        Dim decShiireTanka As Decimal = 0D, decShiireKin As Decimal = 0D
        Dim decTmpJur As Decimal = 0D
        Dim decTmpCaseSur As Decimal
        ' The "P" default is replaced by the input's G_TANKA_FL before it is used, on every path
        ' that reaches the cell writes.
        Dim strTanka_Fl As String = "P"

        Try
            With m_SpdInfo
                ' The tax rate comes from the line's tax code and the tax base date. It is written
                ' to fldId.ZEIRIT further down.
                IDKazeiZeiritu = FK14_GetZeirit(m_KazeiAll, _
                                        PI_MeiJLineNoInput.KAZEI_CD, _
                                        m_KjnDate.TaxKjnYmd)

                '--------------------------------------------------------------------------------- 
                ' 伝区
                '--------------------------------------------------------------------------------- 
                Select Case PI_MeiJLineNoInput.DENKU_CD

                    ' Order categories 410 and 420 become sales 520 when m_Target.GENKAKE_FL is
                    ' Cash and 510 otherwise. The 412/422 and 413/423 pairs follow the same
                    ' pattern with final digits 2 and 3, so 422 on a non-cash target gives 512.
                    Case "410", "420"
                        Select Case m_Target.GENKAKE_FL
                            Case genmGenKakeFl.Cash
                                strDenkuCd = "520"
                            Case Else
                                strDenkuCd = "510"
                        End Select

                    Case "412", "422"
                        Select Case m_Target.GENKAKE_FL
                            Case genmGenKakeFl.Cash
                                strDenkuCd = "522"
                            Case Else
                                strDenkuCd = "512"
                        End Select

                    Case "413", "423"
                        Select Case m_Target.GENKAKE_FL
                            Case genmGenKakeFl.Cash
                                strDenkuCd = "523"
                            Case Else
                                strDenkuCd = "513"
                        End Select

                    Case Else
                        ' Any other order category stops the fill before any cell is written. The
                        ' record keeps its previous contents, and the message lists the order
                        ' number, data number, sequence, line number and category.
                        strErrMsg = _
                            "システムエラーです。" & vbCrLf & _
                            "売上対象の受注明細に予期しない伝区が入力されています。" & vbCrLf & _
                            "（受注No＝" & PI_MeiJLineNoInput.Hd_JYU_NO & vbCrLf & _
                            "  受注データNo＝" & PI_MeiJLineNoInput.Hd_JDATA_NO & vbCrLf & _
                            "　受注明細SEQ＝" & PI_MeiJLineNoInput.JMEI_SEQ & vbCrLf & _
                            "　受注行No＝" & PI_MeiJLineNoInput.LINE_NO & vbCrLf & _
                            "　伝区コード＝" & PI_MeiJLineNoInput.DENKU_CD & vbCrLf & _
                            "　伝区略称＝" & PI_MeiJLineNoInput.DENKU_RM & _
                          "）"
                        Exit Sub


                End Select

                '--------------------------------------------------------------------------------- 
                ' 伝区配列添字
                '--------------------------------------------------------------------------------- 
                IntBunruiIdx = FK07_GetDenkuIdx(m_DenkuUriAll, strDenkuCd)
                ' FK07_GetDenkuIdx returns -1 when the mapped code is missing from m_DenkuUriAll.
                ' Stopping here keeps -1 from being used as an index when the short name is read
                ' below.
                If IntBunruiIdx = -1 Then
                    strErrMsg = "システムエラーです。" & vbCrLf & _
                        "伝区マスタに伝区コード＝" & strDenkuCd & "のレコードがありません。"
                    Exit Sub
                End If

                ' The delete check is cleared on every fill. Whether it can be edited is decided
                ' after all cells are written.
                With .Fld(fldId.DelChk) ' SEQ
                    SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With
                ' These identity columns are copied unchanged from the order line so the grid
                ' record names the order line it came from.
                With .Fld(fldId.JDATA_NO) '伝票内連番
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hd_JDATA_NO)
                End With
                With .Fld(fldId.JYU_NO) 'Hd_JYU_NO
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hd_JYU_NO)
                End With
                With .Fld(fldId.JCNTER) 'Hd_CNTER
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hd_CNTER)
                End With
                With .Fld(fldId.JMEI_SEQ) 'JMEI_SEQ
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.JMEI_SEQ)
                End With
                With .Fld(fldId.JLINE_NO) '行No
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.LINE_NO)
                End With

                ' The mapped sales code is stored, not the order's own code, and its short name
                ' comes from the sales category table m_DenkuUriAll.
                With .Fld(fldId.DENKU_CD) '伝区コード
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, strDenkuCd)
                End With
                With .Fld(fldId.DENKU_RM) '伝区略称
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_DenkuUriAll(IntBunruiIdx).DENKU_RM)
                End With

                With .Fld(fldId.HIN_CD) '品目コード
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.HIN_CD)
                End With
                ' 品目区分　常時「標準品目」
                With .Fld(fldId.HIN_SYU_BNR)
                    ' This 1 does not last: the same fldId.HIN_SYU_BNR field is written again
                    ' further down with the input's HIN_SYU_BNR.
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 1)
                End With

                With .Fld(fldId.HIN_NM1) '品名１
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.HIN_NM1)
                End With
                With .Fld(fldId.KIKAKU) '規格
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.KIKAKU)
                End With
                '
                ' 倉庫
                '
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    ' The warehouse cells are written only when gunyUSE_SOUKO is Ari; otherwise
                    ' they are left as they were.
                    With .Fld(fldId.SOUKO_CD) '倉庫コード
                        SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SOUKO_CD)
                    End With
                    With .Fld(fldId.SOUKO_RM) '倉庫略称
                        SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SOUKO_RM)
                    End With
                    With .Fld(fldId.Sou_JIGYOU_CD) '【非表示】倉庫の事業コード
                        SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Sou_JIGYOU_CD)
                    End With
                End If

                With .Fld(fldId.LOT_NO) 'ロットNo
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.LOT_NO)
                End With

                With .Fld(fldId.LOT_RENBAN)		    'ロット連番
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.LOT_RENBAN)
                End With

                With .Fld(fldId.SELL_BY_YMD)		    '使用期限
                    SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SELL_BY_YMD)
                End With

                ' Field 63 is cleared to an empty string on every fill.
                With .Fld(63)
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                End With

                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    ' Inner count and case count are written only when that option is on.
                    ' fldId.CASE_SUR is written again later in all cases.
                    With .Fld(fldId.IRI_SUR) '入数
                        ' The inner count written here is also the divisor for the case count
                        ' computed from the remaining quantity further down.
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.IRI_SUR)
                    End With
                    With .Fld(fldId.CASE_SUR) 'ケース数
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.CASE_SUR)
                    End With
                End If

                'G単価ﾌﾗｸﾞの値を保留変数（strTanka_Fl）に格納しておく。（後で単価計算時に使用する）
                strTanka_Fl = PI_MeiJLineNoInput.G_TANKA_FL

                ' 単価ﾌﾗｸﾞ  スプレッド転送のみ
                With .Fld(fldId.TANKA_FL) '単価ﾌﾗｸﾞ
                    ' The line's TANKA_FL goes to the grid here and is also the flag passed to
                    ' AutoCalc_Kin, while G_TANKA_FL is the one passed to AutoCalc_Genka.
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.TANKA_FL)
                End With

                With .Fld(fldId.JUR) '重量
                    ' The full order weight goes in first. It is replaced by the remaining weight,
                    ' full minus SyukkaJur_Other, further down.
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.JUR)
                End With
                With .Fld(fldId.JUR_TANI_NM) '重量単位名
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_JUR_TANI_NM)
                End With


                ' 数量
                With .Fld(fldId.SUR)
                    ' The full order quantity goes in first. It is replaced by the remaining
                    ' quantity once SyukkaSur_Other is subtracted further down.
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SUR)
                End With

                '受払数　スプレッド転送のみ
                With .Fld(fldId.SyukkaCnt_Other) '他データ除き出荷回数
                    ' SyukkaCnt_Other drives each amount and cost branch below. When it is zero,
                    ' the order's stored amount and cost are reused without recalculation.
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SyukkaCnt_Other)
                End With
                With .Fld(fldId.SyukkaSur_Other) '他データ除き出荷数量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SyukkaSur_Other)
                End With
                With .Fld(fldId.SyukkaJur_Other) '他データ除き出荷重量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SyukkaJur_Other)
                End With
                With .Fld(fldId.SyukkaKin_Other) '他データ除き出荷額
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SyukkaKin_Other)
                End With

                ' These lot totals take the full order line quantity, weight and amount. The
                ' fldId.SUR and fldId.JUR cells get only the remaining part further down.
                With .Fld(fldId.JyuSur) '出荷数量（合計数）
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.SUR)
                End With
                With .Fld(fldId.JyuJur) '出荷重量（合計数）
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.JUR)
                End With
                With .Fld(fldId.JyuKin) '出荷額（合計数）
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.KIN)
                End With


                With .Fld(fldId.TANI_NM) '単位
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.TANI_NM)
                End With

                With .Fld(22) '原単価（小数点以下２桁）
                    ' Field 22 first receives the order's GENTANKA. It is overwritten further down
                    ' with decTmpGenTnk, which depends on the mapped category and the costing
                    ' method.
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.GENTANKA)
                End With
                With .Fld(fldId.GEN_ZEIOFF_MOTO) 'G単価（小数点以下２桁）
                    ' The order's GEN_ZEIOFF fills this cell for now. The cost amount computed
                    ' near the end replaces it.
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.GEN_ZEIOFF)
                End With

                ' For yen, the unit price and amount go straight to fldId.TANKA and fldId.KIN. For
                ' any other currency, the foreign price and amount go to fields 20 and 21 and are
                ' converted with the rate in txtRate.
                If m_Target.TUKA_CD = "JPY" Then
                    '---------------------------------------------------------------------------------
                    decTmpTanka = PI_MeiJLineNoInput.TANKA    ' 単価（小数点以下４桁）
                    With .Fld(fldId.TANKA) '単価（小数点以下４桁）
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpTanka)
                    End With

                    ' With no shipments from other data, the order amount is used unchanged. With
                    ' other shipments and a zero unit price, the amount is what remains after
                    ' them. Otherwise it is recomputed from the full line values. fldId.KIN is
                    ' overwritten near the end of this method.
                    If PI_MeiJLineNoInput.SyukkaCnt_Other = 0 Then
                        ' 出荷額 = 金額
                        decTmpSur = PI_MeiJLineNoInput.KIN
                    Else
                        If decTmpTanka = 0 Then
                            decTmpSur = PI_MeiJLineNoInput.KIN - PI_MeiJLineNoInput.SyukkaKin_Other
                        Else
                            ' The full line weight, case count and quantity are passed here, not
                            ' the remaining ones. decTmpSur, passed last, carries the computed
                            ' amount that is written to fldId.KIN next.
                            Call AutoCalc_Kin(PI_MeiJLineNoInput.JUR, PI_MeiJLineNoInput.TANKA_FL, PI_MeiJLineNoInput.CASE_SUR, _
                                          PI_MeiJLineNoInput.SUR, _
                                          PI_MeiJLineNoInput.TANKA, _
                                          m_Toksk.KNG_HSU_FL, _
                                          decTmpSur)
                        End If
                    End If
                    With .Fld(fldId.KIN)
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpSur)
                    End With

                    ' In yen, the price column Fld(20) receives the same yen unit price as
                    ' fldId.TANKA.
                    decTmpJur = decTmpTanka
                    With .Fld(20)
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpJur)
                    End With
                Else
                    '---------------------------------------------------------------------------------
                    ' 外貨の場合
                    '---------------------------------------------------------------------------------
                    decTmpJur = PI_MeiJLineNoInput.GAI_TANKA
                    Dim decGaiKin As Decimal
                    With .Fld(20)
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpJur)
                    End With
                    ' 出荷額 = 金額
                    If PI_MeiJLineNoInput.SyukkaCnt_Other = 0 Then
                        ' With no shipments on other data, the stored foreign amount GAI_KIN is
                        ' taken as it is.
                        decGaiKin = PI_MeiJLineNoInput.GAI_KIN
                    Else
                        If decTmpTanka = 0 Then
                            decGaiKin = PI_MeiJLineNoInput.KIN - PI_MeiJLineNoInput.SyukkaKin_Other
                        Else
                            Call AutoCalc_Kin(PI_MeiJLineNoInput.JUR, PI_MeiJLineNoInput.TANKA_FL, _
                                                PI_MeiJLineNoInput.CASE_SUR, _
                                                PI_MeiJLineNoInput.SUR, _
                                                PI_MeiJLineNoInput.TANKA, _
                                                m_Toksk.KNG_HSU_FL, _
                                                decTmpSur)
                        End If
                        ' This assignment replaces decGaiKin from either inner branch. The value
                        ' is the remaining quantity times the foreign unit price, rounded to 0
                        ' decimals by the customer's KNG_HSU_FL rule. Example: SUR 10 less 4
                        ' shipped elsewhere, at 12.5, gives 6 × 12.5 = 75.
                        decGaiKin = COM07_RoundDecimal((PI_MeiJLineNoInput.SUR - PI_MeiJLineNoInput.SyukkaSur_Other) * decTmpJur, _
                                                            0, CType(m_Toksk.KNG_HSU_FL, Com07_RoundKbn), True)
                    End If
                    With .Fld(21)
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decGaiKin)
                    End With

                    '---------------------------------------------------------------------------------
                    decTmpTanka = COM07_RoundDecimal(decTmpJur * Me.txtRate.Value.Value, _
                                                     FK01.gKetaTANKA_SYOSU_DISP, _
                                                     CType(m_Toksk.KNG_HSU_FL, Com07_RoundKbn), False)
                    With .Fld(fldId.TANKA) '単価（小数点以下４桁）
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpTanka)
                    End With

                    ' The yen amount is the foreign amount times the rate, rounded to whole units,
                    ' so 75 at 150 gives 11250. fldId.KIN is recomputed again near the end of the
                    ' method.
                    decTmpSur = COM07_RoundDecimal(decGaiKin * Me.txtRate.Value.Value, _
                                                    0, CType(m_Toksk.KNG_HSU_FL, Com07_RoundKbn), False)
                    With .Fld(fldId.KIN) '出荷額
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpSur)
                    End With
                End If

                ' 備考１～
                With .Fld(fldId.BIKOU) '備考１
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.BIKOU)
                End With
                With .Fld(fldId.BIKOU2) '備考２
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.BIKOU2)
                End With
                With .Fld(fldId.CHECK_MK) '出荷済みCHK
                    ' Any nonzero CHECK_MK ticks the shipped check. The posted check below is
                    ' always cleared.
                    SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.CHECK_MK <> 0)
                End With
                With .Fld(fldId.UGSF_FL)    '計上済CHK
                    SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, False)
                End With

                ' 課税区分
                With .Fld(fldId.KAZEI_CD) '課税区分
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.KAZEI_CD)
                End With
                With .Fld(fldId.KAZEI_RM) '課税区分略称
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.KAZEI_RM)
                End With

                With .Fld(fldId.ZEIRIT_KBN) '処理タイプ 0：変化なし、1：発生又は自動変化、2：発生のみ
                    ' The tax-rate change type is always reset to 0 on fill, while the rate itself
                    ' comes from FK14_GetZeirit above.
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                End With
                With .Fld(fldId.ZEIRIT)
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, IDKazeiZeiritu)
                End With

                With .Fld(fldId.ZEIOFF)  '入力消費税額
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.ZEIOFF)
                End With
                With .Fld(fldId.ZEI)        '消費税額
                    ' When m_UriNew.DEN_NO equals 999999999, the tax amount cell gets 0 in place
                    ' of the order's ZEI. The same value also keeps the delete check locked below.
                    If m_UriNew.DEN_NO = 999999999 Then
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D)
                    Else
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.ZEI)
                    End If
                End With
                With .Fld(fldId.HIN_SYU_CD)      '品目種別コード
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.HIN_SYU_CD)
                End With
                With .Fld(fldId.HIN_SYU_BNR)     '品種分類
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.HIN_SYU_BNR)
                End With

                With .Fld(fldId.Hin_JIGYOU_CD)         ' 【非表示】品目の事業コード
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_JIGYOU_CD)
                End With
                With .Fld(fldId.Hin_LOT_FL)           ' 【非表示】品目ロットフラグ
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_LOT_FL)
                End With
                With .Fld(fldId.Hin_TANI_JUR)         ' 【非表示】品目単位重量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_TANI_JUR)
                End With
                With .Fld(fldId.Hin_HIRI_SUR)         ' 【非表示】品目比率数量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_HIRI_SUR)
                End With
                With .Fld(fldId.Hin_ZAIKO_YOUHI)      ' 【非表示】品目在庫要否
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_ZAIKO_YOUHI)
                End With
                With .Fld(fldId.Hin_GENKA_HOU)      ' 【非表示】品目原価計算方法
                    SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.Hin_GENKA_HOU)
                End With

                ' The remaining quantity is the full quantity less what other data already
                ' shipped. For example, 10 − 4 = 6. The weight on the following lines is reduced
                ' the same way.
                decShiireKin = (PI_MeiJLineNoInput.SUR - PI_MeiJLineNoInput.SyukkaSur_Other)
                With .Fld(fldId.SUR) '数量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decShiireKin)
                End With
                decShiireTanka = PI_MeiJLineNoInput.JUR - PI_MeiJLineNoInput.SyukkaJur_Other
                With .Fld(fldId.JUR) '重量
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decShiireTanka)
                End With

                ' The case count is the remaining quantity divided by the inner count, rounded
                ' UpDown to gKetaSUR_SYOSU_CALC decimals, so 6 / 4 = 1.5. A zero inner count gives
                ' 0, which avoids a division by zero. This cell is written whether or not
                ' gunyUSE_IRISU_CASE is on.
                If PI_MeiJLineNoInput.IRI_SUR <> 0 Then
                    decTmpCaseSur = COM07_RoundDecimal(decShiireKin / PI_MeiJLineNoInput.IRI_SUR, _
                                                     gKetaSUR_SYOSU_CALC, _
                                                     Com07_RoundKbn.UpDown, False)
                Else
                    decTmpCaseSur = 0
                End If
                With .Fld(fldId.CASE_SUR) 'ケース数
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpCaseSur)
                End With

                PI_MeiJLineNoInput.GenTnk_Standard = PI_MeiJLineNoInput.Hin_HGEN_TNK_NUKI '返品の戻し

                ' A G_TANKA_FL of "K" takes Hin_ZAIKO_JUR_TNK_NUKI as the stock cost price. Any
                ' other value takes Hin_ZAIKO_TNK_NUKI.
                If PI_MeiJLineNoInput.G_TANKA_FL = "K" Then  'G単価ﾌﾗｸﾞ
                    PI_MeiJLineNoInput.GenTnk_ZaikoTnk = PI_MeiJLineNoInput.Hin_ZAIKO_JUR_TNK_NUKI
                Else
                    PI_MeiJLineNoInput.GenTnk_ZaikoTnk = PI_MeiJLineNoInput.Hin_ZAIKO_TNK_NUKI
                End If

                With .Fld(fldId.GenTnk_Standard) '返品の戻し
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.GenTnk_Standard)
                End With

                With .Fld(fldId.GenTnk_ZaikoTnk) '返品の戻し
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.GenTnk_ZaikoTnk)
                End With

                ' The lot cost cell is written only for items with lot costing. For other items it
                ' is left unchanged.
                If PI_MeiJLineNoInput.Hin_GENKA_HOU = genmGenkaHou.Lot Then
                    With .Fld(fldId.GenTnk_Lot) '返品の戻し
                        SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_MeiJLineNoInput.GENTANKA)
                    End With
                End If

                ' 単価発生元設定（スプレッドのグローバルデータ）
                With .Fld(12) 'G単価ﾌﾗｸﾞ
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, strTanka_Fl)
                End With

                ' Only these sales categories get a cost unit price, and all others get 0. Of the
                ' codes the mapping above can produce, only 510 and 520 match, so 512, 513, 522
                ' and 523 lines get 0.
                If strDenkuCd = "510" _
                 OrElse strDenkuCd = "520" _
                 OrElse strDenkuCd = "511" _
                 OrElse strDenkuCd = "521" Then
                    ' デフォルトデータをセットする
                    If gunyURI_USE_JYUGENKA = genmKyokaKbn.Ari Then
                        decTmpGenTnk = PI_MeiJLineNoInput.GENTANKA
                    Else
                        Select Case PI_MeiJLineNoInput.Hin_GENKA_HOU
                            Case genmGenkaHou.LastSir, genmGenkaHou.SoukoMovingAvg, genmGenkaHou.MonthAvg   ' 最終仕入
                                decTmpGenTnk = PI_MeiJLineNoInput.GenTnk_ZaikoTnk
                            Case Else
                                decTmpGenTnk = PI_MeiJLineNoInput.GenTnk_Standard
                        End Select
                    End If
                Else
                    decTmpGenTnk = 0D
                End If
                With .Fld(22) '原単価
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpGenTnk)
                End With

                ' fldId.TANKA is reset to the order's unit price in both currency branches. In the
                ' foreign branch, this replaces the rate-converted price written earlier.
                decTmpTanka = PI_MeiJLineNoInput.TANKA
                With .Fld(fldId.TANKA) '単価（小数点以下４桁）
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpTanka)
                End With

                ' With no other shipments, the order's GEN_ZEIOFF is the cost amount. Otherwise
                ' AutoCalc_Genka recomputes it into decTmpGenZei from the remaining weight, case
                ' count and quantity and the cost unit price chosen above.
                If PI_MeiJLineNoInput.SyukkaCnt_Other = 0 Then
                    decTmpGenZei = PI_MeiJLineNoInput.GEN_ZEIOFF
                Else
                    Call AutoCalc_Genka(decShiireTanka, PI_MeiJLineNoInput.G_TANKA_FL, _
                                             decTmpCaseSur, _
                                             PI_MeiJLineNoInput.Hin_LOT_FL, _
                                             decShiireKin, decTmpGenTnk, _
                                             PI_MeiJLineNoInput.Hin_GENKA_HOU, _
                                             m_Toksk.KNG_HSU_FL, _
                                             decTmpGenZei)
                End If

                With .Fld(fldId.GEN_ZEIOFF_MOTO)
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpGenZei)
                End With

                ' This is the final amount left in fldId.KIN, based on remaining weight, case count
                ' and quantity. Example with a zero unit price: KIN 10000 less 3000 from other
                ' data gives 7000.
                If PI_MeiJLineNoInput.SyukkaCnt_Other = 0 Then
                    decTmpSur = PI_MeiJLineNoInput.KIN
                Else
                    If decTmpTanka = 0 Then
                        decTmpSur = PI_MeiJLineNoInput.KIN - PI_MeiJLineNoInput.SyukkaKin_Other
                    Else
                        ' This call uses the remaining weight, case count and quantity with the
                        ' order's unit price reset above. It therefore yields the amount for the
                        ' part not yet shipped on other data.
                        Call AutoCalc_Kin(decShiireTanka, PI_MeiJLineNoInput.TANKA_FL, _
                                        decTmpCaseSur, _
                                        decShiireKin, _
                                        decTmpTanka, m_Toksk.KNG_HSU_FL, _
                                        decTmpSur)
                    End If
                End If

                With .Fld(fldId.KIN)
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTmpSur)
                End With
            End With

            ' 新規作成(WES_KOUMOKU)時　または　修正(WES_UPDATE)かつ選択番号=0の時　行の削除を許可する。
            If m_GamenKyoka.RowDel AndAlso m_UriNew.DEN_NO <> 999999999 Then
                With m_SpdInfo
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                End With
            Else
                With m_SpdInfo
                    spd1_Main.Cells(PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False)
                End With
            End If

            ' 文字色を変える
            With m_SpdInfo
                ' The text colour covers every row of the record (DanSuu rows from PI_FirstRow)
                ' across ColCnt_Dsp displayed columns. It tests the incoming order category, not
                ' the mapped sales code.
                If PI_MeiJLineNoInput.DENKU_CD = "591" Then
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, _
                                                    .ColCnt_Dsp - 1).ForeColor = Color.Blue
                Else
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, _
                                                    .ColCnt_Dsp - 1).ForeColor = Color.Black
                End If
            End With

            ' Cell states are set before the amount and cost handlers run and again after them, so
            ' the final states match the values those handlers leave.
            SpdSetCellState_OneLine(PI_FirstRow)
            SpdInput_On_Kin(PI_FirstRow, False)
            SpdInput_On_Genka(PI_FirstRow, False)

            SpdSetCellState_OneLine(PI_FirstRow)

            ' The record is last when its first row equals RowCount minus DanSuu. For example,
            ' with 30 rows and 3 rows per record, the record at row 27 is last. Filling it appends
            ' a blank record and renumbers the in-slip sequence.
            If m_GamenKyoka.RowAdd _
             AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then

                ' 新規作成(WES_KOUMOKU)時　または　修正(WES_UPDATE)かつ選択番号=0の時　行の削除を許可する。
                If Me.m_GamenKyoka.RowDel Then
                    With m_SpdInfo
                        spd1_Main.Cells(PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True)
                    End With
                End If

                ' The new record starts at the current RowCount, that is, directly after the
                ' record just filled.
                Me.SpdAddNewRow(Me.spd1_Main.RowCount)

                '＜伝票内連番の再生成＞
                SpdReNumber()

            End If

            If PI_RefreshTotal Then
                ' Totals are recomputed starting from this record's row.
                Me.RefreshTotal(PI_FirstRow)
            End If


        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this method, so the message adds the class
            ' and method name after the exception text.
            Dim stack As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = stack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                    sf.GetMethod().ReflectedType.ToString() & _
                    vbNewLine & sf.GetMethod().Name

        Finally

            ' エラーメッセージがある場合は表示する
            If strErrMsg <> "" Then
                ' This is the single point where both the category checks and caught exceptions
                ' are shown, titled with C_GAMEN_NAME.
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

End Class
