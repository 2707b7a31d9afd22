' Recalculates the dependent cells of one row in the spd1_Main grid after a quantity, tax
' category, cost price or cost-price kind changes on that row. Each handler reads cells at
' PI_FirstRow plus the m_SpdInfo.Fld(n).Dan offset and the Fld(n).Retu column, and computes new
' values with the AutoCalc_* routines and the FK lookup modules. It writes the results back and
' then chains into SpdInput_On_Genka, SpdInput_On_Kin or SpdInput_On_GaiKin so that later cells
' follow. Shared form state drives the arithmetic: m_Target.TUKA_CD picks the yen or
' foreign-currency path, and m_Toksk.KNG_HSU_FL is passed to every rounding step. PI_RefreshTotal
' decides whether RefreshTotal runs. Exceptions are caught and shown in a message box titled
' C_GAMEN_NAME rather than rethrown, so the caller carries on.
Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001
#Region "定数定義"
    '画面名称
#End Region
#Region "メンバー変数定義"
    'スプレッド情報

    'パラメータ情報

    '得意先情報（D06では基本的に当該画面に表示されている得意先情報を使用する）

    '適用税率一覧

    '電区マスタ一覧配列

    '課税区分マスタ一覧配列(売値)

    '確定対象日配列

    '売値単価引き当て情報

#End Region
#Region "Spreadセル操作"
    ''' <summary>
    ''' Recalculates one row after a quantity-related input changes. It may first replace the unit
    ''' prices with a customer-specific price, then recomputes JUR, the cost unit price and the
    ''' sales amount in that order, because the cost and amount steps both take the JUR value that
    ''' AutoCalc_Jur produces. The chained handlers are called with False, and RefreshTotal is
    ''' called here only when PI_RefreshTotal is True.
    ''' </summary>
    Private Sub SpdInput_On_Sur(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim WW_MSG As String = ""
        Dim WW_Retsuban_Hin As String
        Dim WW_GENKA_HOU_Hin As String
        Dim WW_GENKA_TANKA_Hin As Decimal      '原価単価
        Dim WW_SUR_Hin As Decimal              '数量
        Dim WW_TANKA_Hin As Decimal            '単価
        Dim WW_KIN_Hin As Decimal              '金額
        Dim WW_GEN_TNK_Hin As Decimal
        Dim WW_KOTEI_TANKA_Hin As Decimal
        Dim WW_TNK_KBN_HIN As String = "P"     '単価区分
        Dim WW_GENKA_KBN_HIN As String = "P"   '原価区分
        Dim WW_GENKA_KIN_Hin As Decimal = 0    '原価金額（全体）
        Dim WW_LOT_FL As FKDef.genmLotFl
        Dim WW_Genka_Hou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim WW_URI_TANKA_Hin As Decimal
        Dim WW_GAI_KIN_Hin As Decimal
        Dim WW_GAI_KIN2_Hin As Decimal
        Try
            WW_Retsuban_Hin = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
            ' The HIN_CD value is also the key passed to both price lookups below.
            WW_GENKA_HOU_Hin = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)

            ' WW_URI_TANKA_Hin holds the fldId.JUR cell, the line weight. It is passed to the
            ' price lookups, recalculated by AutoCalc_Jur and written back to the same cell.
            WW_URI_TANKA_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)
            ' WW_GENKA_KIN_Hin is the fldId.CASE_SUR cell. It goes to the cost and amount calculations
            ' as read.
            WW_GENKA_KIN_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu)
            WW_GENKA_TANKA_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            ' The Fld(49) value is the first argument to AutoCalc_Jur, the input the new JUR value
            ' is calculated from together with the SUR cell.
            WW_SUR_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(49).Dan, m_SpdInfo.Fld(49).Retu)
            WW_KOTEI_TANKA_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
            WW_TANKA_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)
            WW_GAI_KIN_Hin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu)

            ' G_TANKA_FL feeds only AutoCalc_Genka. TANKA_FL feeds the price lookups and the
            ' amount calculation.
            WW_GENKA_KBN_HIN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
            WW_TNK_KBN_HIN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA_FL).Dan, m_SpdInfo.Fld(fldId.TANKA_FL).Retu)

            ' CType converts the stored integer to the enum without checking that a matching
            ' member exists.
            WW_LOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu), _
                                   FKDef.genmLotFl)
            WW_Genka_Hou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu), _
                                   FKDef.genmGenkaHou)
            '--------------------------
            '-- 得意先個別単価対応
            '--------------------------
            Dim WW_Uri_Tnk As Decimal

            Dim WW_SOURCE_TABLE As FK08.FK08GetUriTnk_SorceTable
            ' The customer-specific price is looked up only when gunyTOKHIN_TANKA_KBN is 2 or
            ' more, the Fld(38) code is 410, 420 or 430, and the fldId.HIN_CD cell is not empty.
            ' Otherwise the prices already in the grid are kept.
            If gunyTOKHIN_TANKA_KBN >= 2 Then
                '2014/10/28 得意先個別売上単価対応　準備　追加開始 ↓↓↓
                If WW_Retsuban_Hin = "410" OrElse WW_Retsuban_Hin = "420" OrElse WW_Retsuban_Hin = "430" Then

                    If WW_GENKA_HOU_Hin <> "" Then


                        ' Both outputs are reset before each lookup, so a call that leaves them
                        ' unset yields 0 and None, and None is never applied.
                        WW_Uri_Tnk = 0 '売り単価
                        WW_SOURCE_TABLE = FK08.FK08GetUriTnk_SorceTable.None
                        'FK08GetUriTnk()関数をコール
                        If m_Target.TUKA_CD = "JPY" Then
                            ' The yen lookup also receives the delivery code from txtNounyuCd.
                            ' Only a return value of 0 is acted on.
                            If FK08.GetUriTnk(m_FK08UriTnkArg, _
                                              txtNounyuCd.Text, _
                                              WW_GENKA_HOU_Hin, _
                                              WW_TNK_KBN_HIN, _
                                              WW_GENKA_TANKA_Hin, 0, WW_URI_TANKA_Hin, WW_Uri_Tnk, WW_SOURCE_TABLE, FKDef.genmKakerituYouhi.Need) = 0 Then


                                ' Only a price from the SurTnk table is applied. A price from any
                                ' other source leaves the grid prices as they are. The same value
                                ' then goes to both the unit price cell and the GAI_TANKA
                                ' cell.
                                If WW_SOURCE_TABLE = FK08.FK08GetUriTnk_SorceTable.SurTnk Then
                                    If WW_Uri_Tnk <> WW_TANKA_Hin Then

                                        ' Example: TANKA 120 and a SurTnk price of 100 set both
                                        ' TANKA and GAI_TANKA to 100. An equal price writes
                                        ' nothing, even when GAI_TANKA differs from TANKA.
                                        WW_TANKA_Hin = WW_Uri_Tnk
                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, WW_TANKA_Hin)
                                        WW_GAI_KIN_Hin = WW_TANKA_Hin

                                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, WW_GAI_KIN_Hin)

                                    End If
                                End If
                            End If
                        Else
                            ' The foreign-currency lookup accepts any source except None and
                            ' compares the result with GAI_TANKA rather than TANKA. It also
                            ' receives the currency code and m_Target.GAI_TANKA_KETA.
                            If FK08.GetUriTnk_Gai(m_FK08UriTnkArg, WW_GENKA_HOU_Hin, WW_TNK_KBN_HIN, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, WW_GENKA_TANKA_Hin, 0, WW_URI_TANKA_Hin, WW_Uri_Tnk, WW_SOURCE_TABLE, FKDef.genmKakerituYouhi.Need) = 0 _
                               AndAlso WW_SOURCE_TABLE <> FK08.FK08GetUriTnk_SorceTable.None AndAlso WW_Uri_Tnk <> WW_GAI_KIN_Hin Then
                                WW_GAI_KIN_Hin = WW_Uri_Tnk

                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, WW_GAI_KIN_Hin)
                                ' GetValueOrDefault turns an empty rate into 0, so a missing rate
                                ' sets the yen unit price to 0 instead of throwing.
                                If txtRate.Value.GetValueOrDefault() = 0 Then
                                    WW_TANKA_Hin = 0
                                Else
                                    ' Example: GAI_TANKA 2.5 at rate 150 gives 375, rounded to
                                    ' gKetaTANKA_SYOSU_DISP decimals with the fraction handling
                                    ' chosen by m_Toksk.KNG_HSU_FL.
                                    WW_TANKA_Hin = COM07_RoundDecimal(WW_GAI_KIN_Hin * txtRate.Value, gKetaTANKA_SYOSU_DISP, m_Toksk.KNG_HSU_FL)
                                End If

                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, WW_TANKA_Hin)

                            End If
                        End If

                    End If
                End If
                '2014/10/28 得意先個別売上単価対応　準備　追加終了 ↑↑↑
            End If

            '売上数量/原価単価の関数値を再計算し数量の設定先スプレッドセルへ設定
            AutoCalc_Jur(WW_SUR_Hin, WW_GENKA_TANKA_Hin, WW_URI_TANKA_Hin)
            ' JUR is written back before the cost and amount steps, so the chained handlers read
            ' the new value from the grid.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu, WW_URI_TANKA_Hin)

            '原価単価を算出し設定
            AutoCalc_Genka(WW_URI_TANKA_Hin, WW_GENKA_KBN_HIN, WW_GENKA_KIN_Hin, _
                           WW_LOT_FL, WW_GENKA_TANKA_Hin, WW_KOTEI_TANKA_Hin, WW_Genka_Hou, m_Toksk.KNG_HSU_FL, WW_GEN_TNK_Hin)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Retu, WW_GEN_TNK_Hin)

            ' False keeps the cost handler from refreshing totals. That is done once at the end of
            ' this sub.
            Call SpdInput_On_Genka(PI_FirstRow, False)

            ' The path choice is an exact string match on m_Target.TUKA_CD. Any other code,
            ' including empty, takes the foreign-currency path.
            If m_Target.TUKA_CD = "JPY" Then

                '単価/数量より売上金額を求める
                AutoCalc_Kin(WW_URI_TANKA_Hin, WW_TNK_KBN_HIN, WW_GENKA_KIN_Hin, WW_GENKA_TANKA_Hin, WW_TANKA_Hin, m_Toksk.KNG_HSU_FL _
                             , WW_KIN_Hin)
                ' On the yen path the amount comes from TANKA. On the foreign path it comes from
                ' GAI_TANKA with m_Target.GAI_KIN_KETA, and the yen TANKA cell is not used.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, WW_KIN_Hin)

                Call SpdInput_On_Kin(PI_FirstRow, False)

            Else
                '単価/数量より売上金額を求める
                AutoCalc_GaiKin(WW_URI_TANKA_Hin, WW_TNK_KBN_HIN, WW_GENKA_KIN_Hin, WW_GENKA_TANKA_Hin, _
                                WW_GAI_KIN_Hin, m_Toksk.KNG_HSU_FL _
                                , m_Target.GAI_KIN_KETA, WW_GAI_KIN2_Hin)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan, _
                                             m_SpdInfo.Fld(fldId.GAI_KIN).Retu, WW_GAI_KIN2_Hin)

                Call SpdInput_On_GaiKin(PI_FirstRow, False)


            End If

            ' With False the caller is expected to refresh totals itself, for example after
            ' updating many rows.
            If PI_RefreshTotal = True Then
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' A StackTrace built inside the Catch has this method as frame 0, so the message names
            ' this class and method.
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Because the message box is shown in Finally and nothing is rethrown, a failure part
            ' way through leaves the cells already written in place.
            If WW_MSG <> "" Then
                MessageBox.Show(WW_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Applies a tax category change to one row. It writes the ZEIRIT_KBN of the matching
    ''' m_KazeiUri entry and the rate valid on m_KjnDate.TaxKjnYmd, then recalculates cost and
    ''' amount only when the rate write reports a change through WW_FLG.
    ''' </summary>
    Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim WW_MSG As String = ""
        Dim WW_KAZEI_KBN As String
        Dim WW_KAZEI_IDX As Integer
        Dim WW_ZEI_RITSU As Integer
        Dim WW_FLG As Boolean = False

        Try

            '課税区分をDB値にする
            WW_KAZEI_KBN = Trim(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu))

            '課税区分インデックス取得
            WW_KAZEI_IDX = FK07.FK07_GetKazeiIdx(m_KazeiUri, WW_KAZEI_KBN)

            '課税区分区分（内税）を画面にセットする
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT_KBN).Dan, _
                                         m_SpdInfo.Fld(fldId.ZEIRIT_KBN).Retu, m_KazeiUri(WW_KAZEI_IDX).ZEIRIT_KBN)

            '指定課税区分の有効日付（税率）を取得する
            WW_ZEI_RITSU = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WW_KAZEI_KBN, m_KjnDate.TaxKjnYmd)
            ' WW_ZEI_RITSU is an Integer, so the rate is written as a whole number.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, _
                                         m_SpdInfo.Fld(fldId.ZEIRIT).Retu, WW_ZEI_RITSU, WW_FLG)
            ' An unchanged rate skips the cost and amount recalculation. The same PI_RefreshTotal
            ' is passed on to both handlers.
            If WW_FLG = True Then
                Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                Call SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

            If PI_RefreshTotal = True Then
                Call RefreshTotal(PI_FirstRow)
            End If


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WW_MSG <> "" Then
                MessageBox.Show(WW_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates the cost unit price from the grid cells and rewrites fldId.GEN_ZEIOFF. This sub
    ''' never calls RefreshTotal itself. Totals change only through SpdInput_On_Genka, and only when
    ''' WW_FLG comes back True.
    ''' </summary>
    Private Sub SpdInput_On_GenTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim WW_MSG As String = ""
        Dim WW_NUM As Decimal                 '数量
        Dim WW_GENKA_TANKA As Decimal         '原価単価
        Dim WW_LOT_GENKA_KBN As String = "P"  '原価区分
        Dim WW_LOT_GEN_KIN As Decimal = 0     '原価金額（全体）
        Dim WW_Genka_Hou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim WW_Lot As FKDef.genmLotFl
        Dim WW_FLG As Boolean = False
        Dim WW_ZAIKO_TANKA_NUKI As Decimal    '在庫単価
        Dim WW_KOTEI_TANKA As Decimal         '固定単価

        Dim WW_MOVING_TANKA As Decimal
        Try
            ' JUR is the quantity argument to AutoCalc_Genka, as in SpdInput_On_Sur.
            WW_NUM = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)
            ' fldId.CASE_SUR is used only when gunyUSE_IRISU_CASE is Ari. Otherwise 0 is passed.
            If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                WW_LOT_GEN_KIN = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu)
            End If
            WW_LOT_GENKA_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
            WW_Lot = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu), _
                                      FKDef.genmLotFl)
            ' The SUR cell and the Fld(22) value fill the same AutoCalc_Genka positions that
            ' SpdInput_On_Sur uses.
            WW_ZAIKO_TANKA_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            WW_KOTEI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
            WW_Genka_Hou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu), _
                                      FKDef.genmGenkaHou)
            WW_MOVING_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan, m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu)


            AutoCalc_Genka(WW_NUM, WW_LOT_GENKA_KBN, WW_LOT_GEN_KIN, WW_Lot, WW_ZAIKO_TANKA_NUKI, _
                           WW_KOTEI_TANKA, WW_Genka_Hou, m_Toksk.KNG_HSU_FL, WW_GENKA_TANKA)

            ' WW_FLG is read back from the write, and only a True value triggers the cost handler.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Retu, WW_GENKA_TANKA, WW_FLG)

            If WW_FLG = True Then
                Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WW_MSG <> "" Then
                MessageBox.Show(WW_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the cost-price basis of a row when its cost-price kind changes. It picks a per-unit
    ''' cost from PI_HinStruct or from the lot stock list, according to the row's Hin_LOT_FL and the
    ''' item's GENKA_HOU, writes it to the matching cost cell and to Fld(22), and then recalculates
    ''' GEN_ZEIOFF.
    ''' </summary>
    Private Sub SpdInput_On_GTankaFl(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim WW_MSG As String = ""

        Dim WW_GenTanka As Decimal

        Dim WW_FLG As Boolean = False
        Dim WW_Retsuban As String
        Dim WW_Denku As String
        Dim WW_Hin_Cd As String
        Dim WW_Idx_Denku As Integer
        Dim WW_Lot_Renban As Integer
        Dim WW_LOT_GENKA As Decimal

        Dim WW_GENKA_TANKA As Decimal
        Dim WW_Genka_Hou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot
        Dim WW_TNK_KBN_Hin As String = "P"   '単価区分

        Dim WW_ZAIKO_TNK_NUKI As Decimal

        Dim WW_KOTEI_TANKA As Decimal         '固定単価
        Dim WW_NUM As Decimal                 '数量
        Dim WW_GENKA_TANKA_NUKI As Decimal    '原価単価
        Dim WW_ZAIKO_TANKA_NUKI As Decimal    '在庫単価
        Dim WW_MOVING_TANKA As Decimal
        Dim WW_LOT_FL As FKDef.genmLotFl
        Try
            WW_Retsuban = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu)
            WW_Idx_Denku = FK07.FK07_GetDenkuIdx(m_Denku, WW_Retsuban)

            WW_Denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.HIN_CD).Dan, m_SpdInfo.Fld(fldId.HIN_CD).Retu)
            WW_Hin_Cd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu)


            ' A zero in Fld(9) takes the cost from the item record. Any other value is looked up
            ' as LOT_RENBAN in the lot stock list.
            WW_Lot_Renban = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu)

            WW_KOTEI_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu)
            WW_GENKA_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.CASE_SUR).Dan, m_SpdInfo.Fld(fldId.CASE_SUR).Retu)
            WW_ZAIKO_TANKA_NUKI = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            WW_NUM = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)
            ' WW_TNK_KBN_Hin comes from the fldId.G_TANKA_FL cell. Below, "P" takes the item fields
            ' without JUR and "K" takes the JUR fields.
            WW_TNK_KBN_Hin = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
            ' This read is the fallback. When none of the three branches below matches, for
            ' example a Normal row whose item GENKA_HOU is not listed, Fld(22) keeps this value
            ' and no cost cell is rewritten.
            WW_MOVING_TANKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)

            WW_Genka_Hou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu), _
                       FKDef.genmGenkaHou)

            WW_LOT_FL = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_LOT_FL).Dan, m_SpdInfo.Fld(fldId.Hin_LOT_FL).Retu), _
                                      FKDef.genmLotFl)
            '以下解紐の場合⇒
            If WW_LOT_FL = FKDef.genmLotFl.Normal And PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.StandardCost Then

                ' A code other than "P" or "K" matches no Case, so the local stays at its default
                ' of 0 and 0 is written to GenTnk_Standard.
                Select Case WW_TNK_KBN_Hin
                    Case "P"
                        WW_GENKA_TANKA_NUKI = PI_HinStruct.HGEN_TNK_NUKI '計画

                    Case "K" '個別
                        WW_GENKA_TANKA_NUKI = PI_HinStruct.HGEN_JUR_TNK_NUKI '受注

                End Select

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Standard).Dan, m_SpdInfo.Fld(fldId.GenTnk_Standard).Retu, WW_GENKA_TANKA_NUKI)

                ' The chosen price becomes WW_MOVING_TANKA, which later goes to AutoCalc_Genka and
                ' to Fld(22).
                WW_MOVING_TANKA = WW_GENKA_TANKA_NUKI '据却


            ElseIf WW_LOT_FL = FKDef.genmLotFl.Normal And (PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.LastSir Or PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.SoukoMovingAvg Or PI_HinStruct.GENKA_HOU = FKDef.genmGenkaHou.MonthAvg) Then

                Select Case WW_TNK_KBN_Hin
                    Case "P"
                        WW_ZAIKO_TNK_NUKI = PI_HinStruct.ZAIKO_TNK_NUKI '計画
                    Case "K" '個別
                        WW_ZAIKO_TNK_NUKI = PI_HinStruct.ZAIKO_JUR_TNK_NUKI '受注
                End Select

                ' The stock unit price goes to its own cell, GenTnk_ZaikoTnk, rather than the
                ' standard or lot cell.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_ZaikoTnk).Dan, m_SpdInfo.Fld(fldId.GenTnk_ZaikoTnk).Retu, WW_ZAIKO_TNK_NUKI)
                WW_MOVING_TANKA = WW_ZAIKO_TNK_NUKI '据却

            ElseIf WW_LOT_FL = FKDef.genmLotFl.Lot Then
                '以下ロットの場合⇒
                If WW_Lot_Renban = 0 Then
                    ' As in the branches above, a code other than "P" or "K" leaves WW_LOT_GENKA
                    ' at 0.
                    Select Case WW_TNK_KBN_Hin
                        Case "P"
                            WW_LOT_GENKA = PI_HinStruct.HGEN_TNK_NUKI '計画
                        Case "K" '個別
                            WW_LOT_GENKA = PI_HinStruct.HGEN_JUR_TNK_NUKI '受注
                    End Select
                Else
                    Dim WW_LotArg As FK13Lot.gtypFK13LotZaikoArg = Nothing
                    Dim WW_Idx_Lot As Integer

                    WW_LotArg.Initialize()
                    ' WW_MSG is passed in. If the call leaves text in it, Finally shows that text
                    ' even without an exception, and the search below still runs on whatever list
                    ' was returned.
                    FK13Lot.GetAllLotZaiko(WW_Hin_Cd, WW_Denku, WW_LotArg.LotLst, WW_MSG)

                    WW_Idx_Lot = -1
                    ' The linear search stops at the first entry whose LOT_RENBAN matches. An
                    ' empty list leaves WW_Idx_Lot at -1.
                    For WW_I As Integer = 0 To WW_LotArg.LotLst.Count - 1
                        If WW_LotArg.LotLst(WW_I).LOT_RENBAN = WW_Lot_Renban Then
                            WW_Idx_Lot = WW_I
                            Exit For
                        End If
                    Next

                    ' On the lot path, only "K" takes LOT_GENTANKA_JYU. Every other code takes
                    ' LOT_GENTANKA. A lot no longer in the list keeps the lot cost in the grid.
                    If WW_Idx_Lot = -1 Then
                        WW_LOT_GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan, m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu)
                    ElseIf WW_TNK_KBN_Hin = "K" Then
                        WW_LOT_GENKA = WW_LotArg.LotLst(WW_Idx_Lot).LOT_GENTANKA_JYU
                    Else
                        WW_LOT_GENKA = WW_LotArg.LotLst(WW_Idx_Lot).LOT_GENTANKA
                    End If


                End If


                ' Every lot-path case writes GenTnk_Lot, including a lot not found, which writes
                ' back the value just read from the same cell.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan, m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu, WW_LOT_GENKA)
                WW_MOVING_TANKA = WW_LOT_GENKA '据却


            End If



            ' Hin_GENKA_HOU and GenTnk_Lot are read again after the branches. On the lot path
            ' GenTnk_Lot now holds the value written above.
            WW_Genka_Hou = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Dan, m_SpdInfo.Fld(fldId.Hin_GENKA_HOU).Retu), _
                                       FKDef.genmGenkaHou)

            WW_LOT_GENKA = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GenTnk_Lot).Dan, m_SpdInfo.Fld(fldId.GenTnk_Lot).Retu)

            ' The price chosen above goes in as WW_MOVING_TANKA. WW_GENKA_TANKA here is the
            ' fldId.CASE_SUR cell.
            AutoCalc_Genka(WW_NUM, WW_TNK_KBN_Hin, WW_GENKA_TANKA, WW_LOT_FL, WW_ZAIKO_TANKA_NUKI, _
                 WW_MOVING_TANKA, WW_Genka_Hou, m_Toksk.KNG_HSU_FL, WW_GenTanka)


            ' WW_FLG is passed to both writes, and SpdInput_On_Genka runs only if it is True after
            ' the GEN_ZEIOFF write.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, WW_MOVING_TANKA, WW_FLG)

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Dan, m_SpdInfo.Fld(fldId.GEN_ZEIOFF).Retu, WW_GenTanka, WW_FLG)

            If WW_FLG = True Then
                Call SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WW_MSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If WW_MSG <> "" Then
                MessageBox.Show(WW_MSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
