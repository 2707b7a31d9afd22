' When a product code is entered on a detail row of the grid, fills that row from the product
' record passed in: names, units, tax class and rate, product-type data and cost fields, and
' resets the warehouse, price and flag cells. The row's slip-type code is read first, because its
' m_Denku entry supplies the signs applied to quantity, amount and prices. For some slip codes it
' then fills the warehouse, may open a lot-selection dialog, picks a cost source and looks up a
' selling price in yen or a foreign currency. Afterwards it reruns quantity handling and cell
' states for the row, appends a blank record when the last record was edited, and can refresh
' totals. Any exception is caught and shown in a message box rather than passed to the caller.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors
Imports FarPoint.Win

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "入力系処理"

    ''' <summary>
    ''' 品名コードの入力チェック
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <param name="PI_HinStruct"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' ２０２２/０２/２２　消費税率対応工事
    ''' </history>
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, _
                                        ByVal PI_HinStruct As FK02.gtypHin_Rec, _
                                        Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Doubles as the error flag: it stays empty unless the Catch fills it, and the Finally
        ' shows a message box only when it is non-empty.
        Dim L_MSG As String = ""
        Dim L_DENKU_CD As String                            '伝票区分コード
        Dim L_SURYO As Decimal                              '数量(入数計算なし)
        Dim L_SURYO_IRISU As Decimal                        '入数
        Dim L_KAZEI_URICD As String                         '課税区分コード
        Dim L_ZEI_RITU As Integer                           '消費税率(入力分)
        Dim L_KAZEI_GUN_IDX As Integer                      '課税区分読込Index
        Dim L_DENKU_IDX As Integer                          '伝票区分Index
        Dim L_SUURYOU As Decimal                            '合計数量
        Dim L_HONTAI_KIN As Decimal                         '本体金額
        Dim L_INP_TNK As Decimal                            '入力単価
        Dim L_HINSYU_IDX As Integer                         '品種Index
        Dim L_ZAI_GEN_TNK_NUKI As Decimal                   '在庫原単価抜き
        Dim L_LOT_ZAIKO_GENKA As Decimal                    'LOT在庫原価
        Dim L_FIT_ALL_TNK As Decimal = 0                    '確定単価
        Dim L_CALC_FIT_TANKA As Decimal                     '計算確定単価
        Dim L_TUKA_TANKA As Decimal                         '通貨単価
        Dim L_HIN_GEN_TNK_NUKI As Decimal                   '品原単価抜き
        ' The "P" default is always overwritten from PI_HinStruct.G_TANKA_FL before it is written
        ' to Fld(12).
        Dim L_G_TANKA_FL As String = "P"                    '原単価取得方法
        Dim L_TKNG_FL As FKDef.genmLotFl                    '単価管理区分

        Try
            With m_SpdInfo

                '伝票区分コード取得
                With .Fld(39)
                    ' Each field is addressed as the record's first grid row plus the field's Dan
                    ' offset, in the field's Retu column, because one record spans
                    ' m_SpdInfo.DanSuu grid rows.
                    L_DENKU_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                '伝票区分Index取得
                L_DENKU_IDX = FK07.FK07_GetDenkuIdx(m_Denku, L_DENKU_CD)
                ' Base quantity and pieces-per are read only when the pieces-per setting is on.
                ' Otherwise both stay at the VB default of zero and are never used.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then    '入数考慮する
                    '入数取得
                    With .Fld(14)
                        L_SURYO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                    With .Fld(15)
                        L_SURYO_IRISU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                End If

                ' The current amount and total quantity are read before anything is overwritten,
                ' so their magnitudes survive the product change and only their signs are
                ' reapplied later.
                With .Fld(17)
                    L_HONTAI_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(16)
                    L_SUURYOU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                ' When the target's tax processing flag is Nasi, class "A9" and rate 0 are forced
                ' whatever the product says. Otherwise the rate for the product's sales tax class
                ' is looked up in m_KazeiAll as of m_KjnDate.TaxKjnYmd.
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                    L_KAZEI_URICD = "A9"
                    L_ZEI_RITU = 0
                Else
                    '品名マスタから取得した課税区分コードに対する消費税率を取得する
                    L_KAZEI_URICD = Trim(PI_HinStruct.KAZEI_URICD)
                    L_ZEI_RITU = MDL_FK14.FK14_GetZeirit(m_KazeiAll, L_KAZEI_URICD, m_KjnDate.TaxKjnYmd)
                End If

                '品名
                With .Fld(5)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM, False)
                End With
                '品名２
                With .Fld(6)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM2, False)
                End With

                ' The warehouse code, name and office code are cleared only when the warehouse
                ' setting is on. They may be refilled further down for the 510-series slip codes.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    '倉庫コード
                    With .Fld(7)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    '倉庫名称
                    With .Fld(8)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    '事業所コード
                    With .Fld(40)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                End If

                ' Fields 9, 10, 11 and 63 are blanked or zeroed so that nothing left from the
                ' previously entered product carries over to the new one.
                With .Fld(9)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With .Fld(10)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(11)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With
                With m_SpdInfo.Fld(63)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                End With

                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '計算基準数量 入数考慮する
                    L_SURYO = PI_HinStruct.HIRI_SUR
                    With .Fld(14)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_SURYO, False)
                    End With
                    '入数
                    If L_SURYO_IRISU = 0 Then
                        L_SURYO_IRISU = 1
                        L_SURYO_IRISU = Math.Abs(L_SURYO_IRISU) * m_Denku(L_DENKU_IDX).SUR_FUGO
                        With .Fld(15)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_SURYO_IRISU, False)
                        End With
                    End If
                End If

                '原単価取得方法
                L_G_TANKA_FL = PI_HinStruct.G_TANKA_FL

                '単価
                With .Fld(13)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANKA_FL, False)
                End With
                '本体金額
                L_HONTAI_KIN = Math.Abs(L_HONTAI_KIN) * m_Denku(L_DENKU_IDX).SUR_FUGO
                With .Fld(17)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_HONTAI_KIN, False)
                End With

                '単位
                With .Fld(18)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JUR_TANI_NM), False)
                End With
                ' With pieces-per on, AutoCalc_Sur receives base quantity, pieces-per and total,
                ' and L_SUURYOU is then written to Fld(16). Otherwise the total is only re-signed:
                ' 12 with SUR_FUGO = -1 becomes -12.
                Select Case FK01.gunyUSE_IRISU_CASE
                    Case FKDef.genmKyokaKbn.Ari   '入数考慮する
                        '自動計算処理
                        Call AutoCalc_Sur(L_SURYO, L_SURYO_IRISU, L_SUURYOU)
                    Case Else
                        L_SUURYOU = Math.Abs(L_SUURYOU) * m_Denku(L_DENKU_IDX).SUR_FUGO
                End Select
                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_SUURYOU, False)
                End With

                '単位
                With .Fld(19)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.TANI_NM), False)
                End With

                '通貨単価
                L_TUKA_TANKA = 0
                With .Fld(22)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_TUKA_TANKA, False)
                End With
                With .Fld(23)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D, False)
                End With

                '本体単価
                L_INP_TNK = 0
                With .Fld(24)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_INP_TNK, False)
                End With
                With .Fld(25)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D, False)
                End With

                '確定単価
                L_FIT_ALL_TNK = 0
                With .Fld(20)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_FIT_ALL_TNK, False)
                End With
                With .Fld(21)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D, False)
                End With
                With .Fld(28)
                    SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu, False, False)
                End With

                '課税区分
                With .Fld(41)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, L_KAZEI_URICD, False)
                End With
                ' The index into m_KazeiUri supplies the displayed tax-class name and rate class.
                ' The rate itself in Fld(42) comes from L_ZEI_RITU, computed above from m_KazeiAll
                ' or forced to 0.
                L_KAZEI_GUN_IDX = FK07.FK07_GetKazeiIdx(m_KazeiUri, L_KAZEI_URICD.Trim)
                '課税区分名称
                With .Fld(30)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(L_KAZEI_GUN_IDX).KAZEI_RM, False)
                End With
                '消費税率
                With .Fld(42)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, L_ZEI_RITU, False)
                End With
                '消費税率区分
                With .Fld(43)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(L_KAZEI_GUN_IDX).ZEIRIT_KBN, False)
                End With
                With .Fld(44)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D, False)
                End With
                With .Fld(45)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0D, False)
                End With

                '品種区分
                With .Fld(33)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.HIN_SYU_CD_URI), False)
                End With
                '品種区分Index取得
                L_HINSYU_IDX = FK07.FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_URI))
                '品種分類
                With .Fld(34)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_Hinsyu(L_HINSYU_IDX).HIN_SYU_BNR, False)
                End With

                '事業所コード
                With .Fld(54)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JIGYOU_CD), False)
                End With

                '単価管理区分
                With .Fld(55)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.LOT_FL, False)
                End With
                L_TKNG_FL = PI_HinStruct.LOT_FL
                '単位数
                With .Fld(56)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANI_JUR, False)
                End With
                '計算基準数
                With .Fld(57)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIRI_SUR, False)
                End With
                '在庫管理有無
                With .Fld(58)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.ZAIKO_YOUHI, False)
                End With
                '原価方法
                With .Fld(59)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.GENKA_HOU, False)
                End With

                ' 品原単価抜き
                Select Case PI_HinStruct.G_TANKA_FL
                    Case "P"
                        L_HIN_GEN_TNK_NUKI = PI_HinStruct.HGEN_TNK_NUKI
                    Case "K"
                        L_HIN_GEN_TNK_NUKI = PI_HinStruct.HGEN_JUR_TNK_NUKI
                End Select
                With .Fld(60)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_HIN_GEN_TNK_NUKI, False)
                End With
                ' 在庫原単価抜き
                Select Case PI_HinStruct.G_TANKA_FL
                    Case "P"
                        L_ZAI_GEN_TNK_NUKI = PI_HinStruct.ZAIKO_TNK_NUKI
                    Case "K"
                        L_ZAI_GEN_TNK_NUKI = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                End Select
                With .Fld(61)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_ZAI_GEN_TNK_NUKI, False)
                End With
                With m_SpdInfo.Fld(62)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                '原単価取得方法
                With m_SpdInfo.Fld(12)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, L_G_TANKA_FL, False)
                End With

                '伝票区分で分岐
                Select Case L_DENKU_CD
                    Case "510", "520", "530", "511", "521", "531"
                        ' The warehouse is taken from the product only when the warehouse setting
                        ' is on and the product's ZAIKO_YOUHI is 1.
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            '在庫区分が有なら
                            '倉庫コード
                            With .Fld(7)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SOUKO_CD), False)
                            End With
                            '倉庫名称
                            With .Fld(8)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_SOUKO_RM), False)
                            End With
                            '事業所コード
                            With .Fld(40)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_JIGYOU_CD), False)
                            End With
                        End If

                        ' The lot dialog is offered only for 510, 520 and 530, and only when the
                        ' product's LOT_FL is Lot. A return of 0 from ShowLotZaikoBox accepts the
                        ' choice: it is stored in m_MeisaiInput_LotNo and applied by
                        ' SpdInput_On_LotNo, and then Fld(22) is read back as the lot cost. If the
                        ' dialog is not accepted, L_LOT_ZAIKO_GENKA stays 0.
                        If L_DENKU_CD = "510" OrElse L_DENKU_CD = "520" OrElse L_DENKU_CD = "530" Then
                            '単価管理区分=ロットの場合
                            If L_TKNG_FL = FKDef.genmLotFl.Lot Then
                                'LOT選択画面を表示する
                                Dim L_LOTArg As New FK13Lot.gtypFK13SelLot
                                If ShowLotZaikoBox(PI_FirstRow, False, L_LOTArg, False, False) = 0 Then
                                    m_MeisaiInput_LotNo = L_LOTArg
                                    Call SpdInput_On_LotNo(PI_FirstRow, L_DENKU_CD, L_G_TANKA_FL, m_MeisaiInput_LotNo.LOT_NO, False, False)

                                    'LOT在庫原価はそのまま保持しておく
                                    With m_SpdInfo.Fld(22)
                                        L_LOT_ZAIKO_GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                                    End With
                                End If
                            End If
                        End If

                        ' The product's cost method picks the cost source. LastSir, SoukoMovingAvg
                        ' and MonthAvg use the inventory cost, Lot uses the lot cost just read
                        ' back, and any other method uses the product cost.
                        Select Case PI_HinStruct.GENKA_HOU
                            Case FKDef.genmGenkaHou.LastSir, FKDef.genmGenkaHou.SoukoMovingAvg, FKDef.genmGenkaHou.MonthAvg
                                L_TUKA_TANKA = L_ZAI_GEN_TNK_NUKI

                            Case FKDef.genmGenkaHou.Lot
                                L_TUKA_TANKA = L_LOT_ZAIKO_GENKA

                            Case Else
                                L_TUKA_TANKA = L_HIN_GEN_TNK_NUKI

                        End Select

                        ' The cost takes the slip's price sign. For example, 250 with TANKA_FUGO =
                        ' -1 becomes -250. Writing it to Fld(22) replaces whatever
                        ' SpdInput_On_LotNo had placed there.
                        L_TUKA_TANKA = Math.Abs(L_TUKA_TANKA) * m_Denku(L_DENKU_IDX).TANKA_FUGO
                        With .Fld(22)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_TUKA_TANKA, False)
                        End With

                        ' Zeroed before the price lookup. The value read back afterwards is
                        ' re-signed with TANKA_FUGO in either currency branch.
                        L_CALC_FIT_TANKA = 0
                        ' For "JPY", the looked-up price becomes both the body price (24) and the
                        ' fixed price (20). For other currencies, Fld(20) holds the price in that
                        ' currency, and Fld(24) holds it converted by txtRate.
                        If m_Target.TUKA_CD = "JPY" Then
                            '日本円の場合
                            Call FK08.GetUriTnk(m_FK08UriTnkArg _
                                              , Me.txtNounyuCd.Text _
                                              , PI_HinStruct.HIN_CD _
                                              , PI_HinStruct.TANKA_FL _
                                              , L_SUURYOU _
                                              , 0 _
                                              , L_HONTAI_KIN _
                                              , L_CALC_FIT_TANKA _
                                              , FK08.FK08GetUriTnk_SorceTable.None _
                                              , PI_HinStruct.KAKERITU_YOUHI)

                            L_CALC_FIT_TANKA = Math.Abs(L_CALC_FIT_TANKA) * m_Denku(L_DENKU_IDX).TANKA_FUGO
                            L_INP_TNK = L_CALC_FIT_TANKA
                            With .Fld(24)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_INP_TNK, False)
                            End With
                            '本体単価（確定単価）
                            L_FIT_ALL_TNK = L_INP_TNK
                            With .Fld(20)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_FIT_ALL_TNK, False)
                            End With
                        Else
                            '外貨の場合
                            Call FK08.GetUriTnk_Gai(m_FK08UriTnkArg _
                                                  , PI_HinStruct.HIN_CD _
                                                  , PI_HinStruct.TANKA_FL _
                                                  , m_Target.TUKA_CD _
                                                  , m_Target.GAI_TANKA_KETA _
                                                  , L_SUURYOU _
                                                  , 0 _
                                                  , L_HONTAI_KIN _
                                                  , L_CALC_FIT_TANKA _
                                                  , FK08.FK08GetUriTnk_SorceTable.None _
                                                  , PI_HinStruct.KAKERITU_YOUHI)

                            L_CALC_FIT_TANKA = Math.Abs(L_CALC_FIT_TANKA) * m_Denku(L_DENKU_IDX).TANKA_FUGO
                            L_FIT_ALL_TNK = L_CALC_FIT_TANKA
                            '通貨確定単価
                            With .Fld(20)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_FIT_ALL_TNK, False)
                            End With

                            'レート算出確定単価を算出
                            If txtRate.Value.GetValueOrDefault() = 0 Then
                                L_INP_TNK = 0
                            Else
                                L_INP_TNK = Com07.COM07_RoundDecimal(L_FIT_ALL_TNK * txtRate.Value, FK01.gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL, False)
                            End If
                            '本体単価（レート計算後）
                            With .Fld(24)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, L_INP_TNK, False)
                            End With
                        End If

                    ' These codes, like any code not listed, leave warehouse and price fields
                    ' exactly as set earlier in this method.
                    Case "512", "522", "532", "513", "523", "533"

                    Case Else

                End Select

            End With

            ' Once all fields are filled, quantity handling and per-record cell states are
            ' reapplied to this record.
            Call SpdInput_On_Sur(PI_FirstRow, False)
            Call SpdSetCellState_OneLine(PI_FirstRow)

            ' When row adding is allowed and the edited record is the last one (its first row
            ' equals RowCount minus DanSuu), a new record is appended and rows are renumbered, so
            ' a blank record stays at the bottom. Field 0 of the edited record is first unlocked
            ' when row deletion is also allowed.
            If m_GamenKyoka.RowAdd = True Then
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    If m_GamenKyoka.RowDel = True Then
                        With m_SpdInfo.Fld(0)
                            spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                        End With
                    End If
                    Call SpdAddNewRow(spd1_Main.RowCount)
                    Call SpdReNumber()
                End If
            End If

            ' Passing False for PI_RefreshTotal skips the totals refresh for this row.
            If PI_RefreshTotal = True Then Call RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message adds its declaring type
            ' and name after the exception text.
            Dim L_StackFrame As StackFrame = (New StackTrace).GetFrame(0)
            L_MSG = ex.Message & vbCrLf & vbCrLf & L_StackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & L_StackFrame.GetMethod().Name
        Finally
            If L_MSG <> "" Then
                MessageBox.Show(L_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region
End Class
