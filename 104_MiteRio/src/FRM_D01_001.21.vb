' Reacts to a change of the line-type (denku) code on one record of the main spread, where each
' record spans m_SpdInfo.DanSuu sheet rows and every field sits at row PI_FirstRow + Fld(n).Dan,
' column Fld(n).Retu. It reads the record's cells, forces the sign of quantity and price cells
' from the denku master entry, and then either partly clears an item record (C10, C12, C13) or
' resets nearly every field of any other code. For the item codes it recomputes cost and then
' either the yen amount or the foreign-currency amount through the AutoCalc_* helpers, writes each
' result back and calls the matching SpdInput_On_* handler. It then recolours the record,
' refreshes cell states, may append a blank record at the end and may refresh totals. Option
' Strict Off lets the Integer cell values be assigned straight to the FKDef enum variables below.
Option Strict Off
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports System.Math
Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "デンクシートが入力された時の処理"

    ''' <summary>
    ''' デンクシートが入力された時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow">実行対象の1行目</param>
    ''' <param name="PI_RefreshTotal">TRUEで合計を再計算</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer _
                              , Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it, so the Finally block shows a message only
        ' after an exception.
        Dim WW_Msg As String = ""

        '---------------------------------------------------------------------------
        'セル値の編集
        '---------------------------------------------------------------------------
        Dim WW_IdxDenku As Integer
        Dim WW_Denku As String
        Dim WW_TkiKbn As String
        ' Keeps 0 when gunyUSE_IRISU_CASE is not Ari, because the cell is then never read, so the
        ' AutoCalc calls below receive 0 for it.
        Dim WW_CalcIrisu As Decimal = 0
        ' These defaults never reach a calculation, since both values are overwritten from their
        ' cells before use.
        Dim WW_TuKbn As String = "P" '単位区分
        Dim WW_SuryouKbn As String = "P" '数量区分
        ' Replaced by the Integer in field 44 before it is passed to AutoCalc_Genka.
        Dim WW_GenkaHou As FKDef.genmGenkaHou = FKDef.genmGenkaHou.Lot

        Dim WW_CalcGenka As Decimal
        Dim WW_CalcKin As Decimal
        Dim WW_CalcGaiKin As Decimal

        '数量、単価
        Dim WW_Suryou As Decimal
        Dim WW_Tanka As Decimal
        Dim WW_Kin As Decimal

        Dim WW_LotFl As FKDef.genmLotFl
        Dim WW_Irisu As Decimal
        Dim WW_ZaikoYouhi As FKDef.genmZaikoYouhi

        ' Field 12 holds a second quantity, signed and passed to the AutoCalc helpers alongside
        ' field 11.
        Dim WW_CalcIrisu_HSK As Decimal

#If conOPT_NoCatch = 0 Then
        ' With conOPT_NoCatch set to 0 the body runs in a Try; otherwise the exception propagates
        ' to the caller.
        Try
#End If

            '自動計算(原価)
            With m_SpdInfo
                ' Foreign-currency unit price from field 15, used only by AutoCalc_GaiKin.
                Dim WW_GaiTanka As Decimal

                'デンク
                WW_Denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(32).Dan, m_SpdInfo.Fld(32).Retu)
                ' The index is used only to pick the sign factors from m_DenkuMit; the Select Case
                ' below tests the raw code string.
                WW_IdxDenku = FK07.FK07_GetDenkuIdx(m_DenkuMit, WW_Denku)
                ' Field 4 is tested for an empty value in the C10, C12 and C13 branches.
                WW_TkiKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)

                '入数
                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' Read only when the case/irisu option is on, matching the sign step and the
                    ' reset further down.
                    WW_CalcIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu)
                End If

                '数量区分
                WW_SuryouKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu)

                '単位区分
                WW_TuKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu)

                '数量
                WW_CalcIrisu_HSK = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu)
                WW_Suryou = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu)

                '単価
                WW_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu)
                ' Field 19 is signed with the price factor and becomes the value AutoCalc_Kin
                ' works from.
                WW_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu)

                '外貨単価
                WW_GaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu)

                'ロットフラグ
                WW_LotFl = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu)
                'ロット数
                WW_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(41).Dan, m_SpdInfo.Fld(41).Retu)
                '在庫要否区分
                WW_ZaikoYouhi = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(43).Dan, m_SpdInfo.Fld(43).Retu)
                '原価法
                WW_GenkaHou = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(44).Dan, m_SpdInfo.Fld(44).Retu)

                '符号
                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' Abs followed by the master factor makes the sign depend only on the denku,
                    ' never on what was typed: with a factor of -1, an entered 5 or -5 both become
                    ' -5, and with +1 both become 5.
                    WW_CalcIrisu = Abs(WW_CalcIrisu) * m_DenkuMit(WW_IdxDenku).SUR_FUGO
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, WW_CalcIrisu)
                End If

                ' Both quantity cells use SUR_FUGO and are written back at once so the sheet
                ' matches the locals passed to the calculations.
                WW_CalcIrisu_HSK = Abs(WW_CalcIrisu_HSK) * m_DenkuMit(WW_IdxDenku).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WW_CalcIrisu_HSK)
                WW_Suryou = Abs(WW_Suryou) * m_DenkuMit(WW_IdxDenku).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WW_Suryou)

                '単価
                WW_Tanka = Abs(WW_Tanka) * m_DenkuMit(WW_IdxDenku).TANKA_FUGO
                ' Price-side cells (17, 19 and 15) use TANKA_FUGO, a factor separate from the one
                ' used for quantities.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, WW_Tanka)

                WW_Kin = Abs(WW_Kin) * m_DenkuMit(WW_IdxDenku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, WW_Kin)

                '外貨単価
                WW_GaiTanka = Abs(WW_GaiTanka) * m_DenkuMit(WW_IdxDenku).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, WW_GaiTanka)


                '-------------------------------------------------------------------
                'デンク別の編集
                '-------------------------------------------------------------------
                Select Case WW_Denku
                    ' C10 only clears the two fields after field 4 when field 4 is empty; nothing
                    ' else is touched, so the signed values above go into the calculations
                    ' unchanged.
                    Case "C10"

                        If WW_TkiKbn = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
                        End If

                    ' C12 with field 4 filled clears the warehouse fields when used, zeroes the
                    ' unit price and cost, and clears fields 25 and 26.
                    Case "C12"

                        If WW_TkiKbn = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
                        Else

                            ' Fields 27, 28 and 33 are cleared only when gunyUSE_SOUKO is Ari, in
                            ' every branch that clears them.
                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(33).Dan, m_SpdInfo.Fld(33).Retu, "")
                            End If

                            ' The local is zeroed too, not just the cell, so AutoCalc_Genka below
                            ' computes cost from a price of 0.
                            WW_Tanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, WW_Tanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, 0)

                            ' Clearing fields 25 and 26 is the only step where C12 differs from
                            ' C13.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, "")

                        End If

                    ' Same as C12 except that fields 25 and 26 keep their values.
                    Case "C13"

                        If WW_TkiKbn = "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")
                        Else

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, "")
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(33).Dan, m_SpdInfo.Fld(33).Retu, "")
                            End If

                            WW_Tanka = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, WW_Tanka)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, 0)

                        End If

                    ' Every other code, including C91, CA1 to CA4, an empty or unknown code,
                    ' resets the record to a non-item line: check boxes 1 and 3 off and field 4
                    ' emptied.
                    Case Else
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu, False)
                        SpdComm.SetCellValue_Boolean(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, False)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "")

                        ' Field 5 gets a subtotal label for CA1/CA2, a mid-total label for
                        ' CA3/CA4, and an empty string for any other code in this branch.
                        Dim strIK As String = ""
                        Select Case WW_Denku
                            Case "CA1", "CA2"
                                strIK = "小計"
                            Case "CA3", "CA4"
                                strIK = "中計"
                        End Select
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, strIK)

                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "")

                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(27).Dan, m_SpdInfo.Fld(27).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(28).Dan, m_SpdInfo.Fld(28).Retu, "")
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(33).Dan, m_SpdInfo.Fld(33).Retu, "")
                        End If

                        '入数
                        If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            ' Case-count fields 9 and 10 are reset only when the case/irisu option
                            ' is on, matching where they were read.
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(9).Dan, m_SpdInfo.Fld(9).Retu, 0)
                            WW_CalcIrisu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, WW_CalcIrisu)
                        End If

                        '数量区分
                        WW_SuryouKbn = "P"
                        ' Both kind codes go back to "P", the same defaults the locals start with.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(7).Dan, m_SpdInfo.Fld(7).Retu, WW_SuryouKbn)
                        '単位区分
                        WW_TuKbn = "P"
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(8).Dan, m_SpdInfo.Fld(8).Retu, WW_TuKbn)

                        '数量
                        WW_CalcIrisu_HSK = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(12).Dan, m_SpdInfo.Fld(12).Retu, WW_CalcIrisu_HSK)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu, "")

                        WW_Suryou = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(11).Dan, m_SpdInfo.Fld(11).Retu, WW_Suryou)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, "")

                        '単価・金額
                        WW_Tanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(17).Dan, m_SpdInfo.Fld(17).Retu, WW_Tanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(18).Dan, m_SpdInfo.Fld(18).Retu, 0)

                        WW_Kin = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(19).Dan, m_SpdInfo.Fld(19).Retu, WW_Kin)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(20).Dan, m_SpdInfo.Fld(20).Retu, 0)

                        WW_GaiTanka = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, WW_GaiTanka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(16).Dan, m_SpdInfo.Fld(16).Retu, 0)

                        ' The remaining fields are reset by type: strings to "", Integers and
                        ' Decimals to 0.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(22).Dan, m_SpdInfo.Fld(22).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(26).Dan, m_SpdInfo.Fld(26).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(34).Dan, m_SpdInfo.Fld(34).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(24).Dan, m_SpdInfo.Fld(24).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(35).Dan, m_SpdInfo.Fld(35).Retu, 0)
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(36).Dan, m_SpdInfo.Fld(36).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(37).Dan, m_SpdInfo.Fld(37).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(38).Dan, m_SpdInfo.Fld(38).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(29).Dan, m_SpdInfo.Fld(29).Retu, "")
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu, 0)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(39).Dan, m_SpdInfo.Fld(39).Retu, "")

                        'ロットフラグ
                        WW_LotFl = FKDef.genmLotFl.Normal
                        ' Lot flag returns to Normal and lot count to 0, with field 42 cleared
                        ' beside them.
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(40).Dan, m_SpdInfo.Fld(40).Retu, WW_LotFl)
                        'ロット数
                        WW_Irisu = 0
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(41).Dan, m_SpdInfo.Fld(41).Retu, WW_Irisu)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(42).Dan, m_SpdInfo.Fld(42).Retu, 0)
                        '在庫要否区分
                        WW_ZaikoYouhi = FKDef.genmZaikoYouhi.NotNeed
                        ' Stock need is set to NotNeed and cost method to 0, then fields 46 and 47
                        ' are zeroed.
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(43).Dan, m_SpdInfo.Fld(43).Retu, WW_ZaikoYouhi)
                        '原価法
                        SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(44).Dan, m_SpdInfo.Fld(44).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(46).Dan, m_SpdInfo.Fld(46).Retu, 0)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(47).Dan, m_SpdInfo.Fld(47).Retu, 0)

                End Select

                '----------------------------------------------------------------------------------------------------------------------------
                '自動計算(原価・金額)
                '----------------------------------------------------------------------------------------------------------------------------
                If WW_Denku = "C10" OrElse WW_Denku = "C12" OrElse WW_Denku = "C13" Then
                    ' Automatic calculation runs only for the item codes; the reset branch has
                    ' already zeroed every amount for the others.
                    With m_SpdInfo
                        ' Takes the signed locals read above, including a zeroed price for C12/C13
                        ' with field 4 filled, plus the customer's m_Toksk.KNG_HSU_FL; the cost
                        ' ends up in WW_CalcGenka.
                        AutoCalc_Genka(WW_CalcIrisu_HSK, WW_SuryouKbn, WW_CalcIrisu, WW_LotFl, WW_Suryou, WW_Tanka _
                                                , WW_GenkaHou _
                                                , m_Toksk.KNG_HSU_FL, WW_CalcGenka)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, WW_CalcGenka)

                        ' The cost handler gets False as its second argument; this method itself
                        ' calls RefreshTotal once at the end when PI_RefreshTotal is True.
                        Call SpdInput_On_Genka(PI_FirstRow, False)

                        ' m_Target.TUKA_CD decides which amount is computed: "JPY" fills the yen
                        ' amount in field 20, any other value fills the foreign amount in field
                        ' 16.
                        If m_Target.TUKA_CD = "JPY" Then

                            ' The yen amount starts from the signed field 19 value and the unit
                            ' kind code in field 8, not the quantity kind used for cost.
                            AutoCalc_Kin(WW_CalcIrisu_HSK, WW_TuKbn, WW_CalcIrisu, WW_Suryou, WW_Kin, m_Toksk.KNG_HSU_FL, WW_CalcKin)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, WW_CalcKin)

                            Call SpdInput_On_Kin(PI_FirstRow, False)

                        Else
                            ' The foreign amount starts from the signed field 15 price and also
                            ' receives m_Target.GAI_KIN_KETA.
                            AutoCalc_GaiKin(WW_CalcIrisu_HSK, WW_TuKbn, WW_CalcIrisu, WW_Suryou, WW_GaiTanka, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WW_CalcGaiKin)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, WW_CalcGaiKin)

                            Call SpdInput_On_GaiKin(PI_FirstRow, False)

                        End If
                    End With
                End If

                With m_SpdInfo
                    '行色変更
                    If WW_Denku = "C91" Then
                        ' The range covers every sheet row of the record and all displayed
                        ' columns: with DanSuu 2 it colours rows PI_FirstRow and PI_FirstRow + 1,
                        ' from column 0 to ColCnt_Dsp - 1.
                        spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    Else
                        spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If

                    ' Runs after the fields have been cleared or recalculated, so cell states
                    ' follow the new code.
                    Call SpdSetCellState_OneLine(PI_FirstRow)
                    '-----------------------------------------------
                    '一覧１最終行に新規行追加
                    '-----------------------------------------------
                    '最後ならば行追加
                    If m_GamenKyoka.RowAdd AndAlso PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                        ' The record is last when it starts DanSuu rows before the end, e.g.
                        ' RowCount 12 and DanSuu 3 give 9; a new record is appended only when row
                        ' adding is allowed and the last record gets a non-item code.
                        If WW_Denku <> "C10" AndAlso WW_Denku <> "C12" AndAlso WW_Denku <> "C13" Then

                            If m_GamenKyoka.RowDel Then '削除可ならば・・
                                '行１の行削除列を強制的に使用可にする
                                With m_SpdInfo.Fld(0)
                                    ' The delete column of this record is unlocked because, once a
                                    ' new record follows it, the record is no longer last and may
                                    ' be deleted.
                                    spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                                End With
                            End If

                            ' The new record is added at the current RowCount, i.e. after the last
                            ' row, and SpdReNumber is called right after it.
                            Call SpdAddNewRow(spd1_Main.RowCount)
                            Call SpdReNumber()
                        End If
                    End If

                    If PI_RefreshTotal Then

                        ' Callers can pass False to skip this step, for instance when they refresh
                        ' totals themselves.
                        Call RefreshTotal(PI_FirstRow)

                    End If
                End With
            End With

#If conOPT_NoCatch = 0 Then
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method, so the message names its class
            ' and SpdInput_On_Denku after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
#End If
            ' Without the Try (conOPT_NoCatch not 0) this runs only after normal completion, when
            ' WW_Msg is still empty, so nothing is shown.
            If WW_Msg <> "" Then
                MessageBox.Show(WW_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
#If conOPT_NoCatch = 0 Then
        End Try
#End If

    End Sub

#End Region


End Class
