' Fills one detail row of a spread grid from the product record passed in, after a product code is
' entered on that row. It reads the row's slip kind and quantities through the field layout in
' m_SpdInfo, then writes the product's names, units, supplier, tax class and rate, product-kind
' class and cost basis, and resets the price and amount cells to zero. Slip kind C10 then gets a
' warehouse, a cost price and a selling price, either in yen or in a foreign currency converted by
' the rate box; C12 clears the supplier. Quantity recalculation, cell-state setup, optional row
' appending and total refresh follow, and any exception is shown in a message box instead of
' reaching the caller.
Option Strict Off
Option Explicit On

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '************************* 固定値情報 *************************
    '画面名称

    'スプレッド情報
    '画面項目使用許可区分

    '見積情報
    '得意先情報

    '消費税率（全件）
    '伝区マスタ
    '品種明細を格納する領域
    '課税区分マスタ（売上）
    '基準日付

    '売上単価取得用引数

    Private Sub SpdInput_On_HinCd_Input(ByVal PI_FirstRow As Integer, ByVal PI_HinStruct As FK02.gtypHin_Rec,
                                        Optional ByVal PI_RefreshTotal As Boolean = True)

        'メッセージ
        Dim MsgWk As String = ""

        Dim strDenkuCd As String
        Dim strKazeiCD As String
        Dim intDenkuIdx As Integer
        Dim intZeiritIdx As Integer
        Dim HIN_SYU_BNR_Idx As Integer
        Dim intKazeiIdx As Integer

        ' Quantities default to 0, so when case packing is not allowed the two case values stay 0
        ' and only fields 11 and 12 carry quantity.
        Dim HANBAI_SUR_CASE1 As Decimal = 0
        Dim HANBAI_SUR_CASE2 As Decimal = 0
        Dim HANBAI_JUR As Decimal = 0
        Dim HANBAI_SUR As Decimal = 0
        Dim URI_TNK As Decimal = 0
        Dim GEN_TNK As Decimal = 0
        Dim HGEN_TNK_NUKI As Decimal = 0
        Dim ZAIKO_TNK_NUKI As Decimal = 0

        Try
            Dim TANKA_FL As String
            Dim URI_TNK_GAI As Decimal

            ' Every cell address is PI_FirstRow plus the field's Dan offset, in column Retu, so
            ' one detail record can span several grid rows starting at PI_FirstRow.
            With m_SpdInfo
                With .Fld(31)
                    SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '伝票区分
                With .Fld(32)
                    strDenkuCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' This index into m_DenkuMit supplies the SUR_FUGO and TANKA_FUGO multipliers used
                ' below to force the sign of quantities and unit prices by slip kind.
                intDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuMit, strDenkuCd)

                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '入数ケース使用がありの場合
                    With .Fld(9)
                        ' The row's current case values are read here, before being overwritten,
                        ' so that an already entered case count can be kept further down.
                        HANBAI_SUR_CASE1 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                    With .Fld(10)
                        HANBAI_SUR_CASE2 = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                End If

                With .Fld(12)
                    HANBAI_JUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(11)
                    HANBAI_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                '課税区分
                If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.Nasi Then
                    ' With a tax processing flag of Nasi the product's own tax class is ignored:
                    ' class "A9" and rate 0 are forced for every product.
                    strKazeiCD = "A9"
                    intZeiritIdx = 0
                Else
                    ' Otherwise the product's sales tax class is used and its rate is looked up in
                    ' m_KazeiAll as of the tax reference date in m_KjnDate.
                    strKazeiCD = Trim(PI_HinStruct.KAZEI_URICD)
                    intZeiritIdx = MDL_FK14.FK14_GetZeirit(m_KazeiAll, strKazeiCD, m_KjnDate.TaxKjnYmd)
                End If

                '************** 品名 **************
                With .Fld(5)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM, False)
                End With

                '************** 品名２ **************
                With .Fld(6)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIN_NM2, False)
                End With

                ' Warehouse cells are blanked first so a product change never keeps the previous
                ' product's warehouse; only the C10 branch refills them, and only for products
                ' with ZAIKO_YOUHI = 1.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(27)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    With .Fld(28)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                    With .Fld(33)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                    End With
                End If

                ' The per-case count is always replaced by the product's HIRI_SUR, while an
                ' existing case count is kept.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    '************** 入数 **************
                    HANBAI_SUR_CASE1 = PI_HinStruct.HIRI_SUR
                    With .Fld(9)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HANBAI_SUR_CASE1, False)
                    End With

                    ' An empty case count defaults to one case, signed by the slip kind: with
                    ' SUR_FUGO = -1 the cell becomes -1. A nonzero entered count is left exactly
                    ' as typed.
                    If HANBAI_SUR_CASE2 = 0 Then
                        HANBAI_SUR_CASE2 = 1
                        HANBAI_SUR_CASE2 = Math.Abs(HANBAI_SUR_CASE2) * m_DenkuMit(intDenkuIdx).SUR_FUGO
                        With .Fld(10)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HANBAI_SUR_CASE2, False)
                        End With
                    End If
                End If

                ' Two different flags are used: G_TANKA_FL is kept here for field 7 and for
                ' choosing cost figures, while field 8 gets the product's TANKA_FL.
                TANKA_FL = PI_HinStruct.G_TANKA_FL

                '************** 単価フラグ **************
                With .Fld(8)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANKA_FL, False)
                End With

                ' Taking the absolute value first makes the slip kind alone decide the sign: an
                ' entered -5 with SUR_FUGO 1 becomes 5, and 5 with SUR_FUGO -1 becomes -5.
                HANBAI_JUR = Math.Abs(HANBAI_JUR) * m_DenkuMit(intDenkuIdx).SUR_FUGO
                With .Fld(12)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HANBAI_JUR, False)
                End With
                With .Fld(13)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JUR_TANI_NM), False)
                End With

                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' Field 11 is then written with whatever HANBAI_SUR holds after this call,
                    ' based on the per-case count and case count set above.
                    AutoCalc_Sur(HANBAI_SUR_CASE1, HANBAI_SUR_CASE2, HANBAI_SUR)
                Else
                    ' Without case packing, the entered quantity is kept and only re-signed by the
                    ' slip kind.
                    HANBAI_SUR = Math.Abs(HANBAI_SUR) * m_DenkuMit(intDenkuIdx).SUR_FUGO
                End If

                With .Fld(11)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HANBAI_SUR, False)
                End With
                With .Fld(14)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.TANI_NM), False)
                End With

                '************** 原価単価・金額 **************
                GEN_TNK = 0
                ' Cost, selling and foreign prices and their amounts are reset to 0 so no figure
                ' from the previous product survives; the amount cells stay 0 in every branch of
                ' this method.
                With .Fld(17)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, GEN_TNK, False)
                End With
                With .Fld(18)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '************** 売上単価・金額 **************
                URI_TNK = 0
                With .Fld(19)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK, False)
                End With
                With .Fld(20)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '************** 外貨単価・金額 **************
                URI_TNK_GAI = 0
                With .Fld(15)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK_GAI, False)
                End With
                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '************** 仕入先コード **************
                With .Fld(25)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SIRSK_CD), False)
                End With
                '************** 仕入先名 **************
                With .Fld(26)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SIRSK_RM), False)
                End With

                '************** 課税区分コード **************
                With .Fld(34)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, strKazeiCD, False)
                End With
                ' The tax class index into m_KazeiUri supplies both the class name and the rate
                ' class, so the code written to field 34 (including the forced "A9") must be found
                ' in m_KazeiUri.
                intKazeiIdx = FK07.FK07_GetKazeiIdx(m_KazeiUri, strKazeiCD.Trim)
                '************** 課税区分名称 **************
                With .Fld(24)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(intKazeiIdx).KAZEI_RM, False)
                End With

                '************** 税率 **************
                With .Fld(35)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, intZeiritIdx, False)
                End With
                '************** 税率区分 **************
                With .Fld(36)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(intKazeiIdx).ZEIRIT_KBN, False)
                End With

                '************** 消費税額 **************
                With .Fld(37)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With
                With .Fld(38)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0, False)
                End With

                '************** 品種コード **************
                With .Fld(29)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.HIN_SYU_CD_JYU), False)
                End With

                ' The product-kind code is looked up in m_Hinsyu to write its classification value
                ' into field 30.
                HIN_SYU_BNR_Idx = FK07.FK07_GetHinsyuIdx(m_Hinsyu, Trim(PI_HinStruct.HIN_SYU_CD_JYU))
                '************** 品種分類 **************
                With .Fld(30)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_Hinsyu(HIN_SYU_BNR_Idx).HIN_SYU_BNR, False)
                End With

                '************** 事業場コード **************
                With .Fld(39)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.JIGYOU_CD), False)
                End With

                '************** ロット管理 **************
                With .Fld(40)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.LOT_FL, False)
                End With

                '************** 単位重量 **************
                With .Fld(41)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.TANI_JUR, False)
                End With

                '************** 入数 **************
                With .Fld(42)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.HIRI_SUR, False)
                End With

                '************** 在庫要否区分 **************
                With .Fld(43)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.ZAIKO_YOUHI, False)
                End With

                '************** 原価算定方法 **************
                With .Fld(44)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, PI_HinStruct.GENKA_HOU, False)
                End With

                '単価フラグにより標準原価・在庫単価を決定
                Select Case PI_HinStruct.G_TANKA_FL
                    ' "P" takes the standard cost and stock unit cost as they are; "K" takes their
                    ' JUR variants. Any other flag leaves both at 0, so fields 46 and 47 become 0.
                    Case "P"
                        HGEN_TNK_NUKI = PI_HinStruct.HGEN_TNK_NUKI
                        ZAIKO_TNK_NUKI = PI_HinStruct.ZAIKO_TNK_NUKI
                    Case "K"
                        HGEN_TNK_NUKI = PI_HinStruct.HGEN_JUR_TNK_NUKI
                        ZAIKO_TNK_NUKI = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                End Select

                With .Fld(46)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, HGEN_TNK_NUKI, False)
                End With
                With .Fld(47)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, ZAIKO_TNK_NUKI, False)
                End With

                With .Fld(7)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, TANKA_FL, False)
                End With

                ' Only slip kinds C10 and C12 get extra handling; every other kind keeps zero
                ' prices and the product's supplier.
                Select Case strDenkuCd
                    Case "C10"
                        Dim URI_TNK_WK As Decimal

                        '************** 倉庫 **************
                        If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari AndAlso PI_HinStruct.ZAIKO_YOUHI = 1 Then
                            With .Fld(27)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.SOUKO_CD), False)
                            End With
                            With .Fld(28)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_SOUKO_RM), False)
                            End With
                            With .Fld(33)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, Trim(PI_HinStruct.M50_JIGYOU_CD), False)
                            End With
                        End If

                        '************** 原価単価 **************
                        Select Case PI_HinStruct.GENKA_HOU
                            ' Last-purchase, monthly-average and moving-average methods use the stock unit cost.
                            ' Lot and every other method use the standard cost.
                            Case FKDef.genmGenkaHou.LastSir, FKDef.genmGenkaHou.MonthAvg, FKDef.genmGenkaHou.SoukoMovingAvg
                                GEN_TNK = ZAIKO_TNK_NUKI
                            Case FKDef.genmGenkaHou.Lot
                                GEN_TNK = HGEN_TNK_NUKI
                            Case Else
                                GEN_TNK = HGEN_TNK_NUKI
                        End Select

                        ' Cost price is signed by TANKA_FUGO, not SUR_FUGO, so price and quantity
                        ' signs can differ by slip kind.
                        GEN_TNK = Math.Abs(GEN_TNK) * m_DenkuMit(intDenkuIdx).TANKA_FUGO
                        With .Fld(17)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, GEN_TNK, False)
                        End With

                        '************** 売上単価 **************
                        URI_TNK_WK = 0
                        ' For yen, the price lookup uses the delivery code and the product's rate
                        ' requirement; the returned price is signed and also copied into the
                        ' foreign price field, so both hold the same value.
                        If m_Target.TUKA_CD = "JPY" Then
                            FK08.GetUriTnk(m_FK08UriTnkArg, txtNounyuCd.Text, PI_HinStruct.HIN_CD, PI_HinStruct.TANKA_FL,
                                           HANBAI_SUR, 0, HANBAI_JUR, URI_TNK_WK, FK08.FK08GetUriTnk_SorceTable.None,
                                           PI_HinStruct.KAKERITU_YOUHI)
                            URI_TNK_WK = Math.Abs(URI_TNK_WK) * m_DenkuMit(intDenkuIdx).TANKA_FUGO

                            URI_TNK = URI_TNK_WK
                            With .Fld(19)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK, False)
                            End With

                            URI_TNK_GAI = URI_TNK
                            With .Fld(15)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK_GAI, False)
                            End With
                        Else
                            '外貨の場合
                            FK08.GetUriTnk_Gai(m_FK08UriTnkArg, PI_HinStruct.HIN_CD, PI_HinStruct.TANKA_FL,
                                               m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA,
                                               HANBAI_SUR, 0, HANBAI_JUR, URI_TNK_WK, FK08.FK08GetUriTnk_SorceTable.None,
                                               PI_HinStruct.KAKERITU_YOUHI)
                            ' For a foreign currency, the lookup also takes the currency code and
                            ' its price digits, and the result is signed before it is stored as
                            ' the foreign unit price.
                            URI_TNK_WK = Math.Abs(URI_TNK_WK) * m_DenkuMit(intDenkuIdx).TANKA_FUGO

                            URI_TNK_GAI = URI_TNK_WK
                            With .Fld(15)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK_GAI, False)
                            End With

                            'レートで円換算
                            If txtRate.Value.GetValueOrDefault() = 0 Then
                                ' An empty or zero rate gives a yen price of 0 instead of a
                                ' converted value.
                                URI_TNK = 0
                            Else
                                ' Yen price is foreign price times rate, rounded to
                                ' FK01.gKetaTANKA_SYOSU_DISP decimals by the customer's KNG_HSU_FL
                                ' rule: for example 1.25 at a rate of 150 gives 187.5 before
                                ' rounding.
                                URI_TNK = CDec(Com07.COM07_RoundDecimal(URI_TNK_GAI * txtRate.Value.Value, FK01.gKetaTANKA_SYOSU_DISP,
                                                                        m_Toksk.KNG_HSU_FL, False))
                            End If
                            With .Fld(19)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, URI_TNK, False)
                            End With
                        End If

                    Case "C12"
                        '仕入先をクリア
                        With .Fld(25)
                            ' For C12 the supplier code and name written above from the product
                            ' are blanked again.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                        End With
                        With .Fld(26)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "", False)
                        End With
                End Select
            End With

            ' Quantity handling and cell-state setup run only after every cell above is written,
            ' so they see the new product's values rather than the old row contents.
            SpdInput_On_Sur(PI_FirstRow, False)
            SpdSetCellState_OneLine(PI_FirstRow)

            '最終行の場合は行追加
            If m_GamenKyoka.RowAdd AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                ' A new blank record is appended only when row adding is allowed and this is the
                ' last record block: with DanSuu 2 and RowCount 10, PI_FirstRow 8 qualifies. If
                ' deleting is allowed, field 0 of this row is unlocked first.
                If m_GamenKyoka.RowDel Then
                    With m_SpdInfo.Fld(0)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                    End With
                End If
                SpdAddNewRow(spd1_Main.RowCount)
                SpdReNumber()
            End If

            ' Passing False skips RefreshTotal, leaving the totals as they are after this row
            ' changes.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' The message joins the exception text with the type and name of the method from stack
            ' frame 0; the Finally block shows it only when it is set, so the error stops here and
            ' never reaches the caller.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            MsgWk = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If MsgWk <> "" Then
                MessageBox.Show(MsgWk, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
