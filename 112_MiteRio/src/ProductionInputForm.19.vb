' Handles three edits on one detail of the production input grid spd1_Main: entering a product
' code, clearing it, and entering a warehouse. A detail starts at PI_FirstRow and spans
' m_SpdInfo.DanSuu rows. Every cell is addressed as PI_FirstRow plus a field's Dan offset, in that
' field's Retu column. Product entry fills the detail from the product record, works out quantity
' and weight from txtSur, and picks a unit price from the cost method; lot-managed items open a
' lot stock picker that passes its choice to SpdInput_On_LotNo through the shared
' m_MeisaiInput_LotNo. Each method catches its own exceptions and shows them in a message box
' instead of rethrowing, so the caller carries on after a failure.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports MiteRio.FK02
Imports MiteRio.FK07
Imports FK13Lot
Imports MiteRio.FKDef
Imports SpdComm2

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    '****************************************
    '*品名コード入力時の明細セット処理
    '****************************************
    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As gtypHin_Rec, _
                                        Optional ByVal PI_RefreshTotal As Boolean = True)

        ' ErrMsg works as the error flag: only Catch fills it, and Finally shows a message box
        ' only when it is non-empty.
        Dim ErrMsg As String = ""
        Dim wk_DenSyuCd As String
        Dim wk_DenIdx As Integer
        Dim wk_HinSyuIdx As Integer
        Dim wk_SuuIrisu As Decimal
        Dim wk_SurNO As Decimal
        Dim wk_TniJur As Decimal
        Dim wk_Jur As Decimal
        Dim wk_TankaNuki As Decimal
        Dim wk_SireLotZankaTnk2 As Decimal
        ' Starts as "P" so the value is defined before the product record's G_TANKA_FL replaces it
        ' below.
        Dim wk_G_TANKA_FL As String = "P"
        Dim wk_LotFl As FKDef.genmLotFl
        Try
            'データ区分・電区・電区名のセット
            Call SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu)
            ' The transaction type code is used twice: to look up the Denku entry whose TANKA_FUGO
            ' sets the price sign, and to choose the "A11" branch that gives a warehouse and a
            ' price.
            wk_DenSyuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
            wk_DenIdx = FK07_GetDenkuIdx(m_Denku, wk_DenSyuCd)
            '数量入数・数量数・単位重量・重量
            wk_SuuIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu)
            ' wk_SurNO starts as the row's current quantity and is then handed to AutoCalc_Sur;
            ' whatever it holds afterwards is written back to field 12.
            wk_SurNO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)
            wk_TniJur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu)
            wk_Jur = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)

            '品名・品名２のセット
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, PI_HinStruct.HIN_NM)
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, PI_HinStruct.HIN_NM2)

            '倉庫情報のセット
            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                ' Clears the warehouse code and name so the previous product's warehouse cannot
                ' remain; they are refilled only in the "A11" branch for stock items.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
            End If
            'LOT番号
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, "")
            '個数
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, 0)
            '有効期限
            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, "")

            ' The product's cost unit flag goes to field 10 and is also passed to
            ' SpdInput_On_LotNo, so the lot lookup uses the same unit as the row.
            wk_G_TANKA_FL = PI_HinStruct.G_TANKA_FL

            '原価方法符号
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, "")

            ' An empty or zero pack count becomes 1, so field 11 never holds 0 after a product is
            ' entered.
            If wk_SuuIrisu = 0 Then
                wk_SuuIrisu = 1
            End If

            '入数
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, wk_SuuIrisu)

            '数量（小数点設定を反映）
            Call AutoCalc_Sur(txtSur.Value, wk_SuuIrisu, wk_SurNO)
            ' The quantity comes from the header quantity txtSur and the pack count, not from the
            ' quantity the row held before.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, wk_SurNO)
            '単位
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, Trim(PI_HinStruct.TANI_NM))
            '単位重量
            wk_TniJur = PI_HinStruct.TANI_JUR
            ' Unit weight always comes from the product record, replacing the value read from the
            ' cell above; the same value is copied into field 26.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, wk_TniJur)

            '重量
            Call AutoCalc_Jur(txtSur.Value, wk_TniJur, wk_Jur)
            ' Weight is worked out from txtSur and the product's unit weight in the same way as
            ' quantity.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, wk_Jur)

            '単価・金額
            wk_TankaNuki = 0
            ' Price and amount are reset to 0 here; only the "A11" branch writes a price again, so
            ' other transaction types keep price 0.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, wk_TankaNuki)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, 0)
            '品種種別
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, Trim(PI_HinStruct.HIN_SYU_CD_JYU))
            '品種区分
            wk_HinSyuIdx = FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_JYU))
            ' HIN_SYU_BNR comes from the m_Hinsyu entry found by the trimmed product type code.
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, m_Hinsyu(wk_HinSyuIdx).HIN_SYU_BNR)

            'ロットフラグ
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, PI_HinStruct.LOT_FL)
            ' Keeps the lot flag to decide below whether the lot stock picker opens.
            wk_LotFl = PI_HinStruct.LOT_FL
            '単位重量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, PI_HinStruct.TANI_JUR)
            '費用数量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, PI_HinStruct.HIRI_SUR)
            '在庫要否
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, PI_HinStruct.ZAIKO_YOUHI)
            '原価方法
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, PI_HinStruct.GENKA_HOU)
            '金額端数区分
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, PI_HinStruct.KNG_HSU_FL)

            '原単価単位
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, wk_G_TANKA_FL)

            ' Only transaction type "A11" gets a default warehouse, a lot choice and a looked-up
            ' unit price.
            If wk_DenSyuCd = "A11" Then
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    ' The product's default warehouse is filled only when ZAIKO_YOUHI is 1;
                    ' otherwise the warehouse cells stay empty from the reset above.
                    If PI_HinStruct.ZAIKO_YOUHI = 1 Then
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, Trim(PI_HinStruct.SOUKO_CD))
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, Trim(PI_HinStruct.M50_SOUKO_RM))
                    End If

                End If
                ' For lot-managed products the picker opens. A return of 0 means a lot was chosen.
                ' The chosen record is stored in m_MeisaiInput_LotNo, and SpdInput_On_LotNo fills
                ' the lot cells.
                If wk_LotFl = FKDef.genmLotFl.Lot Then
                    Dim wk_SelLot_Rec As gtypFK13SelLot = Nothing
                    ' If no lot is chosen, wk_SireLotZankaTnk2 stays 0, so a product using the Lot
                    ' cost method gets price 0.
                    If ShowLotZaikoBox_for_Bd(PI_FirstRow, False, wk_SelLot_Rec, False) = 0 Then
                        m_MeisaiInput_LotNo = wk_SelLot_Rec
                        SpdInput_On_LotNo(PI_FirstRow, wk_DenSyuCd, wk_G_TANKA_FL, m_MeisaiInput_LotNo.LOT_NO, False, False)
                        ' Reads back the price that SpdInput_On_LotNo wrote to field 16, for use
                        ' by the Lot cost method below.
                        wk_SireLotZankaTnk2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu)
                    End If
                End If
                ' LastSir and the values 12 and 13 take the stock price, Lot takes the chosen
                ' lot's price, and every other method takes the HGEN price. In each case
                ' G_TANKA_FL "K" selects the _JUR_ variant of the field.
                Select Case PI_HinStruct.GENKA_HOU
                    Case genmGenkaHou.LastSir, 12, 13
                        If PI_HinStruct.G_TANKA_FL = "K" Then
                            wk_TankaNuki = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                        Else
                            wk_TankaNuki = PI_HinStruct.ZAIKO_TNK_NUKI
                        End If


                    Case genmGenkaHou.Lot   'LOT管理の場合
                        wk_TankaNuki = wk_SireLotZankaTnk2

                    Case Else
                        If PI_HinStruct.G_TANKA_FL = "K" Then
                            wk_TankaNuki = PI_HinStruct.HGEN_JUR_TNK_NUKI
                        Else
                            wk_TankaNuki = PI_HinStruct.HGEN_TNK_NUKI
                        End If
                End Select

                ' The sign comes only from the transaction type. For example, a price of -120 with
                ' TANKA_FUGO 1 becomes 120, and a price of 120 with TANKA_FUGO -1 becomes -120.
                wk_TankaNuki = Math.Abs(wk_TankaNuki) * CDec(m_Denku(wk_DenIdx).TANKA_FUGO)

                '単価
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, wk_TankaNuki)
            End If

            '各列をロック設定
            Call SpdInput_On_Sur(PI_FirstRow, False)

            ' Updates cell states for this detail after SpdInput_On_Sur has set the
            ' quantity-related locks.
            SpdSetCellState_OneLine(PI_FirstRow)

            '最終行で、行追加可能な場合、行を追加する。
            If m_GamenKyoka.RowAdd = True Then
                ' The row is the last detail when its first row equals RowCount minus DanSuu. For
                ' example, with RowCount 30 and DanSuu 3, the detail starting at row 27 is last.
                ' Filling it appends a fresh empty detail so the user always has one to type into.
                If PI_FirstRow = (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    If m_GamenKyoka.RowDel = True Then
                        '先頭項目を編集可能にする
                        spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(0).Dan, m_SpdInfo.Fld(0).Retu, True)
                    End If
                    ' The new detail starts at the current RowCount, directly after the last one;
                    ' SpdReNumber then renumbers all details to include it.
                    SpdAddNewRow(spd1_Main.RowCount)
                    Call SpdReNumber()
                End If
            End If

            ' Callers that fill several details in a row can pass False and refresh the totals
            ' once at the end.
            If PI_RefreshTotal = True Then
                RefreshTotal(PI_FirstRow)
            End If


        Catch ex As Exception

            ' Frame 0 is this method, so the message names the class and method where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************
    '*品名コードクリア時の明細クリア処理
    '****************************************
    Private Sub SpdInput_On_HinCd_Clear(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Resets every cell that product entry sets, using product-free defaults: "P" for the cost
        ' unit flag, 0 for numbers and empty strings for text. Unlike product entry, it neither
        ' calls SpdInput_On_Sur nor appends a detail.
        Dim ErrMsg As String = ""
        Try

            '品名・品名２をクリア
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, "")
            ' The warehouse cells are touched only when warehouse use is enabled, the same
            ' condition product entry uses.
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")

            '倉庫情報のクリア
            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
            End If
            'LOT番号
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, "")
            '個数
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, 0)
            '有効期限
            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, "")

            '原単価単位
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, "P")

            '原価方法符号
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(31).Dan, m_SpdInfo.Fld(31).Retu, "")

            '入数
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, 0)

            '数量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, 0)
            '単位
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, "")
            '単位重量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, 0)

            '重量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, 0)
            '単価・金額
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, 0)
            ' Price and amount are both zeroed, so RefreshTotal below no longer counts this
            ' detail's amount.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, 0)
            '品種種別
            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu, "")
            '品種区分
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, 0)
            'ロットフラグ
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, 0)
            '単位重量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, 0)
            '費用数量
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, 0)
            '在庫要否
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, 0)
            '原価方法
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, 0)
            '金額端数区分
            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, 0)

            '各列をロック設定

            SpdSetCellState_OneLine(PI_FirstRow)

            ' As with product entry, passing False skips the total refresh so a caller can do it
            ' once.
            If PI_RefreshTotal = True Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************
    '*倉庫エンター
    '****************************************
    Private Sub SpdInput_On_Souko(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Like the other two methods, ErrMsg signals a failure to the Finally block.
        Dim ErrMsg As String = ""
        Dim wk_DenSyuCd As String
        Dim wk_SoukoCd As String
        Dim wk_HinCode As String
        Dim wk_DenIdx As Integer
        Dim wk_GenkaHou As Integer
        Dim wk_G_TANKA_FL As String = "P"

        ' Reads the transaction type, the cost unit flag and the lot flag from the detail that
        ' product entry filled, so a product must already be set for these values to mean
        ' anything.
        Try
            'データ区分・電区・電区名のセット
            wk_DenSyuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu)
            wk_DenIdx = FK07_GetDenkuIdx(m_Denku, wk_DenSyuCd)
            wk_SoukoCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)
            wk_HinCode = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu)

            '原価方法を取得
            wk_GenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu)

            '原単価単位
            wk_G_TANKA_FL = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu)

            'Lot管理状態の場合
            If SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu) = 1 Then
                '在庫選択リストを表示
                Dim wk_SelLot_Rec As gtypFK13SelLot = Nothing
                ' On a changed warehouse, a lot-managed row (lot flag 1) reopens the lot stock
                ' picker and stores the choice in the same m_MeisaiInput_LotNo that product entry
                ' uses. Unlike product entry, it does not read the resulting price back or refresh
                ' totals here.
                If ShowLotZaikoBox_for_Bd(PI_FirstRow, False, wk_SelLot_Rec, False) = 0 Then
                    m_MeisaiInput_LotNo = wk_SelLot_Rec
                    SpdInput_On_LotNo(PI_FirstRow, wk_DenSyuCd, wk_G_TANKA_FL, m_MeisaiInput_LotNo.LOT_NO, False, False)
                End If
            End If

        Catch ex As Exception

            ' Frame 0 names this method in the message shown by Finally.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
