' Reacts to a new category code (DENKU_CD) on one line of the entry grid spd1_Main. It re-signs
' the line's quantities and prices, clears dependent cells, recomputes the amount and refreshes
' the line's display. Each cell is addressed as PI_FirstRow plus the field's Dan offset, in the
' field's Retu column, both from m_SpdInfo, so one logical line can span DanSuu grid rows. The
' category's entry in m_DenkuSir supplies the sign factors, the slip currency in m_Target chooses
' the yen or foreign amount path, and the line may then get a new blank line after it and be
' counted into the totals. Failures are caught inside and reported in a message box, not raised to
' the caller.
Option Strict On
Option Explicit On

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "スプレッド関連"

    ''' <summary>
    ''' PI_FirstRow is the first grid row of the changed line. PI_RefreshTotal defaults to True;
    ''' passing False skips the RefreshTotal call at the end, so a caller working through several
    ''' lines can refresh the totals just once.
    ''' </summary>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Stays empty unless the Catch block fills it. The Finally block shows a message only when
        ' it is non-empty, so a run that finishes normally shows nothing.
        Dim WW_ErrMsg As String = ""

        ' Receive the amount from AutoCalc_Kin or AutoCalc_GaiKin. Only the one matching the slip
        ' currency is filled and written to the grid.
        Dim WW_Kin As Decimal
        Dim WW_GaiKin As Decimal
        Dim WW_Row As Integer

        Dim WW_DenkuKbn As String
        Dim WW_SirsyuKbn As String

        ' Position of the current category in m_DenkuSir. Every sign factor applied below is read
        ' through this index.
        Dim vI As Integer
        Dim WW_Su As Decimal
        Dim WW_CaseQty As Decimal
        Dim WW_Tanka As Decimal
        Dim WW_Kin_Deter As String
        Dim WW_TankaGengen As Decimal
        ' Hold the integer cell values cast to their enums. CType performs no check that the
        ' integer is a defined member.
        Dim WW_LotFl As genmLotFl
        Dim WW_Lot As Decimal
        Dim WW_ZaikoYouhi As genmZaikoYouhi
        Dim WW_Irisu As Decimal
        WW_Irisu = 0
        WW_Kin_Deter = ""
        WW_TankaGengen = 0

        Try
            With m_SpdInfo.Fld(fldId.HDATA_NO)
                ' A line whose HDATA_NO cell reads 0 is the only kind that reaches the clearing
                ' step further down.
                WW_Row = CInt(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu))
            End With
            With m_SpdInfo.Fld(fldId.DENKU_CD)
                WW_DenkuKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            ' Finds the entry in m_DenkuSir for the code just read. SUR_FUGO and TANKA_FUGO are
            ' taken from that entry for the rest of the method.
            vI = FK07.FK07_GetDenkuIdx(m_DenkuSir, WW_DenkuKbn)

            With m_SpdInfo.Fld(fldId.HIN_CD)
                ' The item code is only tested for being empty. An empty code clears the name and
                ' spec cells; a non-empty one clears lot or warehouse cells, depending on the
                ' category group.
                WW_SirsyuKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            ' IRI_SUR is read only when the case feature is enabled. Otherwise WW_Irisu keeps its
            ' initial 0.
            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                With m_SpdInfo.Fld(fldId.IRI_SUR)
                    WW_Irisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
            End If
            ' JUR and SUR are both re-signed with SUR_FUGO and both feed the amount calculation.
            ' SUR is carried in WW_CaseQty.
            With m_SpdInfo.Fld(fldId.JUR)
                WW_Su = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.SUR)
                WW_CaseQty = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.TANKA)
                WW_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.GAI_TANKA)
                WW_TankaGengen = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            ' The lot flag, lot quantity and stock flag are read here, but they change only on a
            ' full clear, where they become Normal, 0 and NotNeed.
            With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                WW_LotFl = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), genmLotFl)
            End With
            With m_SpdInfo.Fld(fldId.Hin_TANI_JUR)
                WW_Lot = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            With m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
                WW_ZaikoYouhi = CType(SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu), genmZaikoYouhi)
            End With
            ' G_TANKA_FL is read as text and passed on to the amount calculation without being
            ' inspected here.
            With m_SpdInfo.Fld(fldId.G_TANKA_FL)
                WW_Kin_Deter = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                ' Math.Abs drops any sign the cell already had before the category factor is
                ' applied, so switching categories back and forth never compounds signs. For
                ' example, -4 with a factor of 1 becomes 4, and 4 with a factor of -1 becomes -4.
                WW_Irisu = Math.Abs(WW_Irisu) * m_DenkuSir(vI).SUR_FUGO
                With m_SpdInfo.Fld(fldId.IRI_SUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Irisu)
                End With
            End If

            ' JUR gets the same treatment: its stored value becomes the absolute value times
            ' SUR_FUGO. It is written back at once, so the grid shows the re-signed quantity.
            WW_Su = Math.Abs(WW_Su) * m_DenkuSir(vI).SUR_FUGO
            With m_SpdInfo.Fld(fldId.JUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Su)
            End With

            ' SUR also uses the quantity factor rather than TANKA_FUGO, so JUR and SUR always
            ' share one sign.
            WW_CaseQty = Math.Abs(WW_CaseQty) * m_DenkuSir(vI).SUR_FUGO
            With m_SpdInfo.Fld(fldId.SUR)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_CaseQty)
            End With

            ' Unit prices use TANKA_FUGO, which is separate from the quantity factor. The sign of
            ' the computed amount therefore follows both factors. TANKA and GAI_TANKA below get
            ' the same factor so the yen and foreign prices stay consistent.
            WW_Tanka = Math.Abs(WW_Tanka) * m_DenkuSir(vI).TANKA_FUGO
            With m_SpdInfo.Fld(fldId.TANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Tanka)
            End With

            ' GAI_TANKA is re-signed even on JPY slips, although only the foreign amount path
            ' below reads it.
            WW_TankaGengen = Math.Abs(WW_TankaGengen) * m_DenkuSir(vI).TANKA_FUGO
            With m_SpdInfo.Fld(fldId.GAI_TANKA)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_TankaGengen)
            End With

            ' Cells are cleared only when HDATA_NO is 0. With a nonzero value, the steps after
            ' this block still run, but the item, lot and warehouse cells keep their contents.
            If WW_Row = 0 Then
                ' Categories are matched as literal code strings. A code that no Case lists falls
                ' to Case Else and clears the whole line.
                Select Case WW_DenkuKbn
                    ' In this group a non-empty item code leaves every cell unchanged. Only an
                    ' empty code clears the name and spec.
                    Case "110", "120", "130"
                        Select Case WW_SirsyuKbn
                            Case ""
                                ' 初期表示
                                With m_SpdInfo.Fld(fldId.HIN_NM1)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                        End Select

                    ' Unlike the first group, a non-empty item code here clears the lot number,
                    ' lot sequence and sell-by date.
                    Case "111", "121", "131"
                        Select Case WW_SirsyuKbn
                            Case ""
                                ' 初期表示
                                With m_SpdInfo.Fld(fldId.HIN_NM1)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                            Case Else
                                'クリア
                                With m_SpdInfo.Fld(fldId.LOT_NO)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                                    ' SELL_BY_YMD is a date cell, so it is cleared through
                                    ' SetCellValue_Date, given an empty string.
                                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                        End Select

                    ' Clears the same cells as the previous group in both cases.
                    Case "112", "122", "132"
                        Select Case WW_SirsyuKbn
                            Case ""
                                ' 初期表示
                                With m_SpdInfo.Fld(fldId.HIN_NM1)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                            Case Else
                                'クリア
                                With m_SpdInfo.Fld(fldId.LOT_NO)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                        End Select

                    ' Besides the lot cells, this group also clears SOUKO_CD, SOUKO_RM and
                    ' Sou_JIGYOU_CD when the item code is non-empty and gunyUSE_SOUKO is Ari.
                    Case "113", "123", "133", "114"
                        Select Case WW_SirsyuKbn
                            Case ""
                                ' 初期表示
                                With m_SpdInfo.Fld(fldId.HIN_NM1)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.KIKAKU)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                            Case Else
                                'クリア
                                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                    With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                    End With
                                    With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                    End With
                                    With m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD)
                                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                    End With
                                End If
                                With m_SpdInfo.Fld(fldId.LOT_NO)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                                With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                                End With
                        End Select

                    ' Full reset. The item, quantity, unit, price, amount and related code and
                    ' flag cells of the line are set to empty or zero, and the matching locals are
                    ' zeroed too, so the amount step below works from zero quantities and prices.
                    Case Else
                        ' 上記以外はすべてクリア
                        With m_SpdInfo.Fld(fldId.HIN_CD)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.HIN_NM1)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.KIKAKU)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        ' As in the lot-clearing groups, the warehouse cells are cleared only when
                        ' gunyUSE_SOUKO is Ari.
                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            With m_SpdInfo.Fld(fldId.SOUKO_CD)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                            End With
                            With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                            End With
                            With m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                            End With
                        End If
                        With m_SpdInfo.Fld(fldId.LOT_NO)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.LOT_RENBAN)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With

                        ' Case quantity and IRI_SUR are cleared only when the case feature is
                        ' enabled, matching the conditional read above.
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            ' CASE_SUR is zeroed directly, with no local, because this method
                            ' never reads it.
                            With m_SpdInfo.Fld(fldId.CASE_SUR)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                            End With
                            WW_Irisu = 0
                            With m_SpdInfo.Fld(fldId.IRI_SUR)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Irisu)
                            End With
                        End If
                        ' Each zeroed local is written back and kept, so the amount step receives
                        ' 0 rather than the values read at the top.
                        WW_Su = 0
                        With m_SpdInfo.Fld(fldId.JUR)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Su)
                        End With
                        With m_SpdInfo.Fld(fldId.JUR_TANI_NM)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        WW_CaseQty = 0
                        With m_SpdInfo.Fld(fldId.SUR)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_CaseQty)
                        End With
                        With m_SpdInfo.Fld(fldId.TANI_NM)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        WW_Tanka = 0
                        With m_SpdInfo.Fld(fldId.TANKA)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Tanka)
                        End With
                        ' Both KIN and GAI_KIN are zeroed here. Only the one matching the slip
                        ' currency is recomputed afterwards, so the other stays 0.
                        With m_SpdInfo.Fld(fldId.KIN)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        WW_TankaGengen = 0
                        With m_SpdInfo.Fld(fldId.GAI_TANKA)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_TankaGengen)
                        End With
                        With m_SpdInfo.Fld(fldId.GAI_KIN)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HIN_NM1)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.KIKAKU)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.ZEIRIT)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.KAZEI_CD)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.Hin_SYOKEIHI_FL)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HIN_SYU_BNR)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HTU_NO)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.KAZEI_RM)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.HLINE_NO)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HtuSur)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HtuKin)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.HIN_SYU_CD)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.HMEI_SEQ)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        With m_SpdInfo.Fld(fldId.JYU_NO)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu, "")
                        End With
                        With m_SpdInfo.Fld(fldId.JLINE_NO)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With

                        ' CInt stores the enum's integer value in the flag cell, the same form in
                        ' which it is read at the top.
                        WW_LotFl = genmLotFl.Normal
                        With m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, CInt(WW_LotFl))
                        End With
                        WW_Lot = 0
                        With m_SpdInfo.Fld(fldId.Hin_TANI_JUR)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Lot)
                        End With
                        With m_SpdInfo.Fld(fldId.Hin_HIRI_SUR)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, 0)
                        End With
                        WW_ZaikoYouhi = genmZaikoYouhi.NotNeed
                        With m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, CInt(WW_ZaikoYouhi))
                        End With
                End Select
            End If

            '金額計算
            With m_SpdInfo
                ' Only JPY slips use TANKA and write KIN. Every other currency
                ' uses GAI_TANKA, rounds to GAI_KIN_KETA digits and writes GAI_KIN. The
                ' locals passed in already carry the category sign, or are zero after a full
                ' clear.
                If m_Target.TUKA_CD = "JPY" Then
                    ' JPY path: the amount is computed from JUR, SUR, TANKA, the G_TANKA_FL text
                    ' and m_Sirsk.KNG_HSU_FL, and the result is written to KIN.
                    AutoCalc_Kin(WW_Su, WW_Kin_Deter, WW_CaseQty,
                                 WW_Tanka, m_Sirsk.KNG_HSU_FL, WW_Kin)
                    With .Fld(fldId.KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_Kin)
                    End With
                    ' Runs the follow-up for the new KIN value with False as its second argument.
                    ' This method refreshes the totals itself at the end when PI_RefreshTotal is
                    ' True.
                    SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    ' Foreign path: GAI_TANKA takes the place of TANKA, and m_Target.GAI_KIN_KETA
                    ' is passed as the digit count, so rounding depends on the slip's currency
                    ' settings.
                    AutoCalc_GaiKin(WW_Su, WW_Kin_Deter, WW_CaseQty,
                                        WW_TankaGengen, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WW_GaiKin)
                    With .Fld(fldId.GAI_KIN)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, WW_GaiKin)
                    End With
                    ' Makes the same follow-up call for GAI_KIN that the JPY path makes for KIN,
                    ' with the same False argument.
                    SpdInput_On_GaiKin(PI_FirstRow, False)
                End If
            End With

            With m_SpdInfo
                ' Category 191 paints the whole line blue and any other code paints it black, so a
                ' line changed away from 191 loses its blue. The range runs from PI_FirstRow to
                ' PI_FirstRow + DanSuu - 1 and from column 0 to ColCnt_Dsp - 1. With DanSuu 2 and
                ' 20 displayed columns, that is two rows across columns 0 to 19.
                If WW_DenkuKbn = "191" Then
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                Else
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                End If
            End With

            ' Runs after every value, clear and color for this change has been written to the
            ' line.
            SpdSetCellState_OneLine(PI_FirstRow)

            ' A new line can be appended only when the screen permits row addition.
            If m_GamenKyoka.RowAdd Then
                ' True only for the last logical line. With RowCount 12 and DanSuu 2, the line at
                ' row 10 qualifies and the line at row 8 does not.
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    ' 最終行
                    If WW_DenkuKbn = "190" OrElse WW_DenkuKbn = "191" Then
                        ' Reached only for code 190 or 191 on the last line. The new blank line is
                        ' appended at index RowCount whether or not row deletion is allowed; the
                        ' DelChk change happens first.
                        If m_GamenKyoka.RowDel Then
                            ' 直前行追加不可(行削除ボタン有りの場合)は、選択削除可能に変更
                            With m_SpdInfo.Fld(fldId.DelChk)
                                Me.spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With
                        End If

                        ' 最終行に行を追加する
                        SpdAddNewRow(spd1_Main.RowCount, "")

                        ' 突然行追加された場合の救済対応としてここにも置く
                        SpdReNumber()

                    End If
                End If
            End If

            ' When PI_RefreshTotal is False, the totals are left as they were.
            If PI_RefreshTotal Then
                ' 一覧の合計情報を更新
                RefreshTotal(PI_FirstRow)
            End If

            ' Exit Sub still runs the Finally block, but WW_ErrMsg is empty on this path, so no
            ' message appears.
            Exit Sub

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method. The exception is not rethrown: the caller sees a normal return, and cells
            ' written before the failure keep their new values.
            Dim WW_Frame As StackFrame = (New StackTrace()).GetFrame(0)
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & WW_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & WW_Frame.GetMethod().Name
            Exit Sub
        Finally
            ' Shows the error built in Catch under the C_GAMEN_NAME title. MessageBox.Show is
            ' modal, so the method returns only after the user closes the dialog.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
