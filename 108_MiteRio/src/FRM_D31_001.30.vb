' Fills one record of the entry grid spd1_Main from a product master record that has just been
' chosen, and is the only procedure here. It reads the record's current cells first (slip type
' code, pack quantity, case count, quantity, weight, check mark). It then overwrites names, units,
' tax and product-class cells, zeroes the price and amount cells, and applies the slip type's sign
' to quantities and prices. It looks up a purchase price for some slip types, copies key cells
' from the record above, and refreshes the row's cell state. Last, it may append a blank record
' and recompute totals. Each record spans m_SpdInfo.DanSuu sheet rows: PI_FirstRow is its first
' row, and Fld(x).Dan/.Retu give a field's row offset and column inside that block.
Option Strict On
Option Explicit On
Option Infer Off
Imports MiteRio.FK07


Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001                                                      ' 共通画面ＩＦを継承

    '*****************************************************************************************
    ' 定　　数　定　義
    '*****************************************************************************************

    '*****************************************************************************************
    ' フィールド定義
    '*****************************************************************************************

#Region "データグリッド"

    '********************************************************************************
    '　機能：数量、単位～エンドユーザ名迄を表示（品名より）
    '
    '  　引数：PI_FirstRow(I)   :先頭行 
    '          PI_HinStruct(I)  ：品名マスタ１レコード情報
    '          PI_RefreshTotal  : TRUE:合計再計算する
    '                           : FALSE:合計再計算をしない
    '    戻値：なし
    '
    '********************************************************************************
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, _
                       ByVal PI_HinStruct As FK02.gtypHin_Rec, Optional ByVal PI_RefreshTotal As Boolean = True) ' 20190817 メソッドの結果スプレッドに戻す
        '**************************************************
        ' get local var. for value of row & field & formula
        '**************************************************
        Dim ERR_MSG As String = ""                                              'エラーメッセージ

        ' Slip type code read from the row; it selects the sign factors and which price branch of
        ' the Select Case at the end runs.
        Dim WK_DENKU As String
        ' Pack quantity is read and rewritten only when pack/case entry is enabled; otherwise it
        ' stays 0 and is passed nowhere.
        Dim WK_IRISU As Decimal                                                 'Ｈ２９－伝区テーブル－追加対応
        Dim WK_SANSUU As Decimal                                                'Ｈ２９－伝区テーブル－追加対応
        Dim WK_SUR As Decimal
        Dim WK_JUR As Decimal
        Dim WK_TANI As Decimal
        Dim WK_GATanka As Decimal
        Dim WK_KAZEI_cd As String
        ' Index into m_DenkuSir for this slip type; its SUR_FUGO and TANKA_FUGO entries supply the
        ' signs applied to quantities and prices.
        Dim WK_DenkuIdx As Integer
        ' Tax result from FK14_GetZeirit, or 0 when the target does not process tax; it is written
        ' to the ZEIRIT cell.
        Dim WK_KouzeiIdx As Integer
        Dim WK_HinsyuIdx As Integer
        Dim WK_KazeiIdx As Integer
        Dim WK_KazeiKbn As Integer
        '****************************
        '　値更新
        '****************************
        Try
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            '   同一商品の取消フラグ（貸借区分）判定用  20191127
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Dim WK_G_TANKA_FL As String = ""
            ' The product's G_TANKA_FL is passed to both price lookups further down.
            WK_G_TANKA_FL = PI_HinStruct.G_TANKA_FL

            ' Base price written to GAI_TANKA: 0 unless a price branch below sets it; in the
            ' foreign-currency branch it is the foreign price before the rate is applied.
            Dim WK_KIHON_TANKA As Decimal
            ' The slip type must be read before any sign is applied, because WK_DenkuIdx below
            ' depends on it.
            WK_DENKU = SpdComm.GetCellValue_String( _
               spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.DENKU_CD).Dan, _
               m_SpdInfo.Fld(fldId.DENKU_CD).Retu)
            ' Every later sign change indexes m_DenkuSir with this value.
            WK_DenkuIdx = FK07_GetDenkuIdx(m_DenkuSir, WK_DENKU)

            ' Case count is read here, before the cells are overwritten, so a count already
            ' entered by the user survives; only a zero count is replaced below.
            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                '(0010) 品名TEXTに関連デｰﾀを表示 20190219
                '入数
                WK_IRISU = SpdComm.GetCellValue_Decimal(spd1_Main, _
                             PI_FirstRow + m_SpdInfo.Fld(fldId.IRI_SUR).Dan, _
                             m_SpdInfo.Fld(fldId.IRI_SUR).Retu)
                '算数
                WK_SANSUU = SpdComm.GetCellValue_Decimal(spd1_Main, _
                            PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, _
                            m_SpdInfo.Fld(fldId.CASE_SUR).Retu)
            End If

            '数量
            WK_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, _
                        PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, _
                        m_SpdInfo.Fld(fldId.SUR).Retu)
            '重量
            WK_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, _
                        PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, _
                        m_SpdInfo.Fld(fldId.JUR).Retu)

            '完登区分
            Dim WK_KanryouKbn As Integer = SpdComm.GetCellValue_Integer(spd1_Main, _
                                 PI_FirstRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, _
                                 m_SpdInfo.Fld(fldId.CHECK_MK).Retu)
            ' When the target does not process tax, the fixed code "Q9" and index 0 are used
            ' instead of the product's own tax code.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                WK_KAZEI_cd = "Q9"
                WK_KouzeiIdx = 0
            Else
                WK_KAZEI_cd = Trim(PI_HinStruct.KAZEI_SIRCD)
                ' The tax lookup uses the tax base date in m_KjnDate, so the same code can give
                ' different results for different dates.
                WK_KouzeiIdx = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WK_KAZEI_cd, m_KjnDate.TaxKjnYmd)
            End If

            ' 品名１
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_NM1).Dan, _
                                             m_SpdInfo.Fld(fldId.HIN_NM1).Retu, PI_HinStruct.HIN_NM)
            ' 品名２
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIKAKU).Dan, _
                                             m_SpdInfo.Fld(fldId.KIKAKU).Retu, PI_HinStruct.HIN_NM2)

            ' 倉庫・エンドユーザ（クリア）
            If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                ' Warehouse cells are cleared first and refilled further down only for stocked
                ' products on certain slip types; other cases leave them blank.
                With m_SpdInfo
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_CD).Dan, _
                                                     .Fld(fldId.SOUKO_CD).Retu, "")

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.SOUKO_RM).Dan, _
                                                     .Fld(fldId.SOUKO_RM).Retu, "")

                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(fldId.Sou_JIGYOU_CD).Dan, _
                                                     .Fld(fldId.Sou_JIGYOU_CD).Retu, "")
                End With
            End If

            ' 搬入店コード
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_NO).Dan, _
                                             m_SpdInfo.Fld(fldId.LOT_NO).Retu, "")
            ' 搬入店名
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.LOT_RENBAN).Dan, _
                                             m_SpdInfo.Fld(fldId.LOT_RENBAN).Retu, "")
            ' 仕入日
            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SELL_BY_YMD).Dan, _
                                           m_SpdInfo.Fld(fldId.SELL_BY_YMD).Retu, "")

            '********************************************************************
            '   品名マスタより
            '
            '********************************************************************
            '（0010） 品名ＴＥＸＴに関連するﾃﾞｰﾀを項目に表示 20190218
            '----------------------------------------
            '   数量
            '----------------------------------------
            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                '入数入力使用有の場合現在数量、伝区マスタで切りかえ
                WK_IRISU = PI_HinStruct.HIRI_SUR
                '入数
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                    PI_FirstRow + m_SpdInfo.Fld(fldId.IRI_SUR).Dan, m_SpdInfo.Fld(fldId.IRI_SUR).Retu, WK_IRISU)

                ' A zero case count becomes 1 and then takes the slip type's sign, e.g. SUR_FUGO =
                ' -1 gives -1; a count the user already entered is kept as is.
                If WK_SANSUU = 0 Then '20181219 算数が未入力の場合

                    '２．０／合計数量計算時算数に値を代入する 20181204
                    WK_SANSUU = 1
                    '20140922
                    WK_SANSUU = (Math.Abs(WK_SANSUU) * m_DenkuSir(WK_DenkuIdx).SUR_FUGO)

                    ' The signed default is written back, so the cell and WK_SANSUU agree before
                    ' the weight calculation.
                    SpdComm.SetCellValue_Decimal(spd1_Main, _
                        PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu, WK_SANSUU)

                End If
            End If
            '20140922
            WK_SUR = (Math.Abs(WK_SUR) * m_DenkuSir(WK_DenkuIdx).SUR_FUGO)

            ' 数量
            SpdComm.SetCellValue_Decimal(spd1_Main, _
                    PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu, WK_SUR)

            ' 数量単位名称
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR_TANI_NM).Dan, _
                                    m_SpdInfo.Fld(fldId.JUR_TANI_NM).Retu, Trim(PI_HinStruct.JUR_TANI_NM))
            '----------------------------------------
            '   重量（計算欄：単位数）
            '----------------------------------------

            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                '入数入力使用有の場合入数、算数で切りかえ

                '重量の算出
                AutoCalc_Sur(WK_IRISU, WK_SANSUU, WK_JUR)
            Else

                '20190603 hyoji
                WK_JUR = (Math.Abs(WK_JUR) * m_DenkuSir(WK_DenkuIdx).SUR_FUGO)

            End If

            ' WK_JUR is written as it stands after the branch above: from AutoCalc_Sur when
            ' pack/case entry is on, otherwise the read weight with the slip type's sign applied
            ' (e.g. 3 with SUR_FUGO -1 gives -3).
            SpdComm.SetCellValue_Decimal(spd1_Main, _
                   PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, WK_JUR)
            '----------------------------------------
            '   単位数－単位名称
            '----------------------------------------
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANI_NM).Dan, _
                                        m_SpdInfo.Fld(fldId.TANI_NM).Retu, Trim(PI_HinStruct.TANI_NM))

            ' 原単価
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, _
                                           m_SpdInfo.Fld(fldId.TANKA).Retu, 0)
            ' 原価金額
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, _
                                           m_SpdInfo.Fld(fldId.KIN).Retu, 0)
            ' 単価
            WK_KIHON_TANKA = 0
            ' WK_KIHON_TANKA is 0 here; a price branch below may overwrite this cell, and slip
            ' types without a price branch keep 0.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, _
                                           m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, WK_KIHON_TANKA)
            '０クリア処理を追加
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan, _
                                           m_SpdInfo.Fld(fldId.GAI_KIN).Retu, 0)

            '完登区分＝通常入力処理開始
            '******************************************************************
            '   表示件数が零（零件）、２行目以降の場合
            '******************************************************************
            Dim WK_MaeRow, WK_MaeGyouSiireCd, WK_MaeGyouDenpNo, WK_MaeGyouKanryouKbn As Integer
            ' Holds the previous record's JYU_NO text; the other three carried values are
            ' integers.
            Dim WK_MaeGyouKikaku As String

            ' Carry-over applies only when the check mark read earlier is 0 and the record is not
            ' the first one (PI_FirstRow > 0), so that a previous block exists to read.
            If WK_KanryouKbn = 0 _
               AndAlso _
               PI_FirstRow > 0 Then
                '１行前の仕入先等をワーク変数に入れ込む
                WK_MaeRow = PI_FirstRow - m_SpdInfo.DanSuu
                ' The previous record starts one block earlier, e.g. DanSuu = 2 and PI_FirstRow =
                ' 4 gives WK_MaeRow = 2; each field is read at that row plus its own offset.
                WK_MaeGyouSiireCd = SpdComm.GetCellValue_Integer(spd1_Main, WK_MaeRow + m_SpdInfo.Fld(fldId.JLINE_NO).Dan, _
                                                           m_SpdInfo.Fld(fldId.JLINE_NO).Retu)
                WK_MaeGyouKikaku = SpdComm.GetCellValue_String(spd1_Main, WK_MaeRow + m_SpdInfo.Fld(fldId.JYU_NO).Dan, _
                                                           m_SpdInfo.Fld(fldId.JYU_NO).Retu)
                ' The previous record's check mark replaces this one, so a non-zero mark carries
                ' down to each following row entered this way.
                WK_MaeGyouKanryouKbn = SpdComm.GetCellValue_Integer(spd1_Main, WK_MaeRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, _
                                                           m_SpdInfo.Fld(fldId.CHECK_MK).Retu)
                WK_MaeGyouDenpNo = SpdComm.GetCellValue_Integer(spd1_Main, WK_MaeRow + m_SpdInfo.Fld(fldId.JDATA_NO).Dan, _
                                                           m_SpdInfo.Fld(fldId.JDATA_NO).Retu)

                '仕入先をセットする
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JLINE_NO).Dan, _
                                                      m_SpdInfo.Fld(fldId.JLINE_NO).Retu, WK_MaeGyouSiireCd)
                '規格をセット
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JYU_NO).Dan, _
                                                      m_SpdInfo.Fld(fldId.JYU_NO).Retu, WK_MaeGyouKikaku)
                '完登区分をセットする
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CHECK_MK).Dan, _
                                                      m_SpdInfo.Fld(fldId.CHECK_MK).Retu, WK_MaeGyouKanryouKbn)
                '伝票番号をセットする
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JDATA_NO).Dan, _
                                                      m_SpdInfo.Fld(fldId.JDATA_NO).Retu, WK_MaeGyouDenpNo)
            End If
            '****************************
            '***  消費税関連の追加  ***
            '****************************
            '消費税区分
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, _
                 m_SpdInfo.Fld(fldId.KAZEI_CD).Retu, WK_KAZEI_cd)
            '消費税率RM
            WK_KazeiIdx = FK07_GetKazeiIdx(m_KazeiSir, WK_KAZEI_cd.Trim)

            ' KAZEI_RM comes from m_KazeiSir at the index found for the code just written, so the
            ' code cell and the text cell stay in step.
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_RM).Dan, _
                 m_SpdInfo.Fld(fldId.KAZEI_RM).Retu, m_KazeiSir(WK_KazeiIdx).KAZEI_RM)
            ' 消費税区分CD
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, _
                 m_SpdInfo.Fld(fldId.ZEIRIT).Retu, WK_KouzeiIdx)
            ' 消費税相当額
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIOFF).Dan, _
                 m_SpdInfo.Fld(fldId.ZEIOFF).Retu, 0)
            ' 消費税計
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEI).Dan, _
                 m_SpdInfo.Fld(fldId.ZEI).Retu, 0)

            '20品種コード
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_CD).Dan, _
                 m_SpdInfo.Fld(fldId.HIN_SYU_CD).Retu, Trim(PI_HinStruct.HIN_SYU_CD_SIR))
            ' The trimmed product class code is looked up in m_Hinsyu, and its HIN_SYU_BNR is
            ' written next to the code.
            WK_HinsyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_SIR))

            '21品種区分
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Dan, _
                 m_SpdInfo.Fld(fldId.HIN_SYU_BNR).Retu, m_Hinsyu(WK_HinsyuIdx).HIN_SYU_BNR)
            '22事業所コード
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_JIGYOU_CD).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_JIGYOU_CD).Retu, Trim(PI_HinStruct.JIGYOU_CD))
            '23消費型区分
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_SYOKEIHI_FL).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_SYOKEIHI_FL).Retu, PI_HinStruct.SYOKEIHI_FL)
            '４・５
            '********************************************
            '商品マスタより（４・５）
            '********************************************
            'lotフラグ20170517
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu, PI_HinStruct.LOT_FL)
            '単位重量(0)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_TANI_JUR).Retu, PI_HinStruct.TANI_JUR)
            '24日商数量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_HIRI_SUR).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_HIRI_SUR).Retu, PI_HinStruct.HIRI_SUR)
            '25在庫用法
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Dan, _
                 m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI).Retu, PI_HinStruct.ZAIKO_YOUHI)
            '元単価表示区分（画面）
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, _
                m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu, PI_HinStruct.G_TANKA_FL)

            '******************************************************
            '　在庫用法によるセル制御（在庫用法が零）
            '******************************************************
            Select Case WK_DENKU
                ' For these slip types the warehouse is filled for stocked products and a purchase
                ' price is looked up; "112", "122" and "132" only fill the warehouse, and every
                ' other code leaves prices at 0.
                Case "110", "120", "130", "111", "121", "131"
                    '在庫用法による控え
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                        ' Only when warehouse use is enabled and ZAIKO_YOUHI = 1 do the cells
                        ' cleared earlier get the product's warehouse code, name and office code.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, _
                                                         m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, Trim(PI_HinStruct.SOUKO_CD))
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, _
                                                         m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, Trim(PI_HinStruct.M50_SOUKO_RM))

                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan, _
                                                         m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, Trim(PI_HinStruct.M50_JIGYOU_CD))
                    End If
                    '******************************************************
                    '　単価取得（得意先別）
                    '******************************************************
                    Dim WK_TanTanka As Decimal
                    ' Yen targets use the domestic price lookup and show one price in both TANKA
                    ' and GAI_TANKA; any other currency code uses the foreign lookup plus the
                    ' rate.
                    If m_Target.TUKA_CD = "JPY" Then
                        ' Reset before the call, so WK_TanTanka starts at 0 when the lookup runs.
                        WK_TanTanka = 0
                        FK08.GetSirTnk(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, WK_G_TANKA_FL, _
                                             WK_TanTanka, CType(PI_HinStruct.KAKERITU_YOUHI, FKDef.genmKakerituYouhi))
                        ' Only the price's magnitude is kept and the slip type's price sign
                        ' applied, e.g. 250 with TANKA_FUGO -1 gives -250.
                        WK_TanTanka = (Math.Abs(WK_TanTanka) * m_DenkuSir(WK_DenkuIdx).TANKA_FUGO)

                        WK_GATanka = WK_TanTanka

                        SpdComm.SetCellValue_Decimal( _
                             spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, _
                             m_SpdInfo.Fld(fldId.TANKA).Retu, WK_GATanka)

                        ' In yen the base price and the unit price are the same value.
                        WK_KIHON_TANKA = WK_TanTanka
                        SpdComm.SetCellValue_Decimal( _
                            spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, _
                            m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, WK_KIHON_TANKA)
                    Else
                        Dim WK_GaTanTanka As Decimal
                        WK_GaTanTanka = 0
                        ' The foreign lookup also takes the target's currency code and its price
                        ' digit setting GAI_TANKA_KETA.
                        FK08.GetSirTnk_Gai(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, WK_G_TANKA_FL, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, _
                                             WK_GaTanTanka, CType(PI_HinStruct.KAKERITU_YOUHI, FKDef.genmKakerituYouhi))
                        ' Same sign rule as the yen branch, applied to the foreign price.
                        WK_GaTanTanka = (Math.Abs(WK_GaTanTanka) * m_DenkuSir(WK_DenkuIdx).TANKA_FUGO)

                        WK_KIHON_TANKA = WK_GaTanTanka
                        'spd
                        SpdComm.SetCellValue_Decimal( _
                            spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, _
                            m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, WK_KIHON_TANKA)
                        ' An empty or zero rate gives a yen price of 0 rather than a product with
                        ' a missing rate.
                        If txtRate.Value.GetValueOrDefault() = 0 Then
                            WK_GATanka = 0
                        Else
                            ' Yen price = foreign price × rate, rounded to
                            ' FK01.gKetaTANKA_SYOSU_DISP places using the rounding kind in
                            ' m_Sirsk.KNG_HSU_FL, e.g. 12.5 × 150 = 1875.
                            WK_GATanka = CDec(COM07_RoundDecimal((WK_KIHON_TANKA * CDec(txtRate.Value)), FK01.gKetaTANKA_SYOSU_DISP, _
                                        CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn)))
                        End If

                        SpdComm.SetCellValue_Decimal( _
                             spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, _
                             m_SpdInfo.Fld(fldId.TANKA).Retu, WK_GATanka)
                    End If
                    '在庫用法による控え
                Case "112", "122", "132"
                    ' This group only restores the warehouse cells; its price cells keep the zeros
                    ' written above.
                    If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_CD).Dan, _
                                                         m_SpdInfo.Fld(fldId.SOUKO_CD).Retu, Trim(PI_HinStruct.SOUKO_CD))
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SOUKO_RM).Dan, _
                                                         m_SpdInfo.Fld(fldId.SOUKO_RM).Retu, Trim(PI_HinStruct.M50_SOUKO_RM))

                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Dan, _
                                                         m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD).Retu, Trim(PI_HinStruct.M50_JIGYOU_CD))
                    End If
                ' These slip types change nothing further; their prices stay 0 and their warehouse
                ' cells stay as cleared above.
                Case "113", "123", "133", "114"

            End Select

            '   数量、単位表示制御＆伝票番号、枝番制御

            SpdInput_On_Sur(PI_FirstRow, False) 'パラメータの在庫処理に伴いセル制御

            '   入力行に主キーをセット、変更不可の制御(行)
            SpdSetCellState_OneLine(PI_FirstRow)

            '   追加許可ありで、引数行をの表示行数が表示件数と同じ場合に削除許可ありでレコードあるなし関係なく削除可能にする
            If m_GamenKyoka.RowAdd AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' Only when the row is the last record block (PI_FirstRow = RowCount - DanSuu) and
                ' adding is allowed; the delete cell is opened only if deleting is also allowed.
                If m_GamenKyoka.RowDel Then
                    '   データグリッドビューに明細行が存在する場合、一番上の明細行の
                    '   １列目の削除セルを入力可能にする
                    With m_SpdInfo.Fld(fldId.DelChk)
                        ' This runs after SpdSetCellState_OneLine, so within this method it has
                        ' the last word on this cell's lock and editable state.
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
                ' A blank record is appended at the current RowCount, so a new entry line follows
                ' the last filled row, and the rows are then renumbered.
                SpdAddNewRow(spd1_Main.RowCount, "")
                '   引数行をの表示行数が表示件数と同じ場合
                SpdReNumber()
            End If

            '   合計再計算する場合、合計を再計算する
            If PI_RefreshTotal = True Then
                ' Callers that fill many rows in one pass can pass False and refresh the total
                ' once themselves.
                RefreshTotal(PI_FirstRow)
            End If

            ' Leaving here still runs Finally, but ERR_MSG is empty there, so no message appears.
            Exit Sub
        Catch ex As Exception
            Dim stTrace As New StackTrace()
            ' Frame 0 of a trace taken inside this method is this method itself, so the message
            ' names this class and this procedure.
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            ERR_MSG = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & _
            vbCrLf & stFrame.GetMethod.Name
            Exit Sub
        Finally
            '   エラーメッセージ表示
            If ERR_MSG <> "" Then
                ' The message box is shown from Finally, so it appears only when the Catch filled
                ' ERR_MSG; the exception is not rethrown.
                MessageBox.Show(ERR_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
