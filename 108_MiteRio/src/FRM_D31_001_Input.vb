' Recalculates the money columns of one input-grid record after its unit price, amount or tax code
' changes, for yen slips and for foreign-currency slips. Each field's cell is found by adding its
' Dan offset to PI_FirstRow and using its Retu column. Calls cascade: SpdInput_On_GTankaFl feeds
' SpdInput_On_Tanka (yen) or SpdInput_On_GaiTanka (foreign). These lead through SpdInput_On_GaiKin
' to SpdInput_On_Kin, which derives tax, the tax-exclusive amount and a per-unit figure.
' m_Target.TUKA_CD picks the branch, and txtRate converts foreign values to yen. Each method
' catches its own exceptions and shows them in a message box, so a failing step does not stop its
' caller.
Imports FarPoint.Win.Spread
Imports CMOSLib

Partial Public Class FRM_D31_001
    Inherits MiteRio.FRM_COM01_001


#Region "金額系処理"
    ''' <summary>
    ''' Entry point of the price cascade for the record starting at PI_FirstRow; PI_GetTanka chooses
    ''' whether to look up a fresh price, and PI_RefreshTotal is handed down so the grand total is
    ''' refreshed once at the end of the chain.
    ''' </summary>
    Private Sub SpdInput_On_GTankaFl(PI_FirstRow As Integer, _
                                     Optional PI_GetTanka As Boolean = True, _
                                     Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Try
            '－－－ 変数宣言
            Dim WK_SirCd As String
            Dim WK_DataKbn As String
            Dim WK_ZeiKbn As String
            Dim WK_Idx As Integer
            Dim WK_Suryo1 As Decimal
            Dim WK_Suryo2 As Decimal
            Dim WK_Tanka As Decimal
            Dim WK_GaiTanka As Decimal

            '－－－ 伝区ｺｰﾄﾞ
            WK_SirCd = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(38).Dan + PI_FirstRow, m_SpdInfo.Fld(38).Retu)
            ' WK_Idx selects the m_DenkuSir entry whose TANKA_FUGO fixes the sign of a looked-up
            ' price below.
            WK_Idx = FK07.FK07_GetDenkuIdx(m_DenkuSir, WK_SirCd)

            '－－－ﾃﾞｰﾀ区分
            WK_DataKbn = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(4).Dan + PI_FirstRow, m_SpdInfo.Fld(4).Retu)

            WK_Suryo1 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(15).Dan + PI_FirstRow, m_SpdInfo.Fld(15).Retu)
            WK_Suryo2 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(16).Dan + PI_FirstRow, m_SpdInfo.Fld(16).Retu)

            '－－－税区分取得
            WK_ZeiKbn = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(12).Dan + PI_FirstRow, m_SpdInfo.Fld(12).Retu)

            '－－－単価取得
            WK_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(22).Dan + PI_FirstRow, m_SpdInfo.Fld(22).Retu)
            WK_GaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(19).Dan + PI_FirstRow, m_SpdInfo.Fld(19).Retu)

            ' With PI_GetTanka False no lookup happens, and the prices already in the cells are
            ' written back unchanged just to rerun the recalculation that follows.
            If PI_GetTanka = True Then
                '－－－単価取得
                If m_Target.TUKA_CD = "JPY" Then
                    Call FK08.GetSirTnk(m_FK08SirTnkArg, WK_DataKbn, WK_ZeiKbn, WK_Tanka, FKDef.genmKakerituYouhi.NotNeed)

                    ' The sign comes from the m_DenkuSir entry, not from the looked-up value: with
                    ' TANKA_FUGO = -1 a price of 120 or -120 both become -120.
                    WK_Tanka = CDec(System.Math.Abs(WK_Tanka) * m_DenkuSir(WK_Idx).TANKA_FUGO)

                Else
                    ' Foreign slips use the currency code and its price digit count from m_Target,
                    ' and work on the foreign price column instead of the yen one.
                    Call FK08.GetSirTnk_Gai(m_FK08SirTnkArg, WK_DataKbn, WK_ZeiKbn, m_Target.TUKA_CD, m_Target.GAI_TANKA_KETA, WK_GaiTanka, FKDef.genmKakerituYouhi.NotNeed)

                    WK_GaiTanka = CDec(System.Math.Abs(WK_GaiTanka) * m_DenkuSir(WK_Idx).TANKA_FUGO)
                End If

            End If

            ' Only the price column of the slip's own currency is written; the matching handler
            ' then derives the other currency's price and the amounts.
            If m_Target.TUKA_CD = "JPY" Then
                Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(22).Dan + PI_FirstRow, m_SpdInfo.Fld(22).Retu, WK_Tanka, False)

                SpdInput_On_Tanka(PI_FirstRow, PI_RefreshTotal)

            Else
                Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(19).Dan + PI_FirstRow, m_SpdInfo.Fld(19).Retu, WK_GaiTanka, False)

                SpdInput_On_GaiTanka(PI_FirstRow, PI_RefreshTotal)

            End If

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is the method running this Catch, so the message
            ' names this method and its class.
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            ' The message is shown in Finally, and the exception is not rethrown, so the caller
            ' continues after the box is closed.
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Yen-only step: turns the row's price and quantities into the yen amount, then passes on to
    ''' SpdInput_On_Kin; foreign slips leave at once.
    ''' </summary>
    Private Sub SpdInput_On_Tanka(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Dim ROUND_KIN_FL As Boolean = False
        Try
            '－－－ 変数宣言
            Dim WK_ZeiKbn As String

            Dim WK_Suryo1 As Decimal
            Dim WK_Suryo2 As Decimal
            Dim WK_Tanka As Decimal
            Dim WK_Kin As Decimal
            Dim WK_KazeiFl As Integer


            If m_Target.TUKA_CD <> "JPY" Then Exit Sub

            WK_Suryo1 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(15).Dan + PI_FirstRow, m_SpdInfo.Fld(15).Retu)

            '－－－単価取得
            WK_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(22).Dan + PI_FirstRow, m_SpdInfo.Fld(22).Retu)

            WK_Suryo2 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(16).Dan + PI_FirstRow, m_SpdInfo.Fld(16).Retu)

            '－－－税区分取得
            WK_ZeiKbn = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(12).Dan + PI_FirstRow, m_SpdInfo.Fld(12).Retu)

            '－－－課税フラグ
            WK_KazeiFl = SpdComm.GetCellValue_Integer(spd1_Main, m_SpdInfo.Fld(48).Dan + PI_FirstRow, m_SpdInfo.Fld(48).Retu)

            ' AutoCalc_Kin gets both quantities, the tax kind and the supplier's rounding kind
            ' KNG_HSU_FL, and returns the amount in WK_Kin.
            Call AutoCalc_Kin(WK_Suryo2, WK_ZeiKbn, WK_Suryo1, WK_Tanka, m_Sirsk.KNG_HSU_FL, WK_Kin)

            ' For yen slips the foreign price column mirrors the yen price, so both price columns
            ' hold the same value.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(19).Dan + PI_FirstRow, m_SpdInfo.Fld(19).Retu, WK_Tanka, False)

            ' The amount must be in its cell before SpdInput_On_Kin runs, because that method
            ' reads the amount back from the grid.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(23).Dan + PI_FirstRow, m_SpdInfo.Fld(23).Retu, WK_Kin, ROUND_KIN_FL)


            '－－－金額処理
            SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Foreign-currency step: converts the foreign price to a yen price at txtRate, computes the
    ''' foreign amount, then continues in SpdInput_On_GaiKin.
    ''' </summary>
    Private Sub SpdInput_On_GaiTanka(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Dim ROUND_KIN_FL As Boolean = False
        Try
            '－－－ 変数宣言
            Dim WK_ZeiKbn As String = "P"
            Dim WK_Suryo1 As Decimal
            Dim WK_Suryo2 As Decimal
            Dim WK_Tanka As Decimal
            Dim WK_GaiTanka As Decimal
            Dim WK_GaiKin As Decimal


            ' Yen slips are handled by SpdInput_On_Tanka instead, so this step does nothing for
            ' them.
            If m_Target.TUKA_CD = "JPY" Then Exit Sub

            WK_Suryo2 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(16).Dan + PI_FirstRow, m_SpdInfo.Fld(16).Retu)

            '－－－税区分取得
            WK_ZeiKbn = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(12).Dan + PI_FirstRow, m_SpdInfo.Fld(12).Retu)

            WK_Suryo1 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(15).Dan + PI_FirstRow, m_SpdInfo.Fld(15).Retu)

            '－－－単価取得
            WK_GaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(19).Dan + PI_FirstRow, m_SpdInfo.Fld(19).Retu)

            ' An empty rate counts as zero through GetValueOrDefault, and either case gives a yen
            ' price of 0 instead of a conversion.
            If txtRate.Value.GetValueOrDefault() = 0 Then
                WK_Tanka = 0

            Else
                ' Foreign price times rate, rounded to the display price digits with the
                ' supplier's rounding kind; e.g. 1.25 at a rate of 150 gives 187.5 before
                ' rounding.
                WK_Tanka = CDec(Com07.COM07_RoundDecimal(WK_GaiTanka * txtRate.Value, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
            End If

            ' The foreign amount is rounded to GAI_KIN_KETA, the currency's amount digit count,
            ' not to whole yen.
            Call AutoCalc_GaiKin(WK_Suryo2, WK_ZeiKbn, WK_Suryo1, WK_GaiTanka, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, WK_GaiKin)


            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(22).Dan + PI_FirstRow, m_SpdInfo.Fld(22).Retu, WK_Tanka, False)

            ' SpdInput_On_GaiKin reads this foreign amount back from the cell, so it has to be
            ' written first.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(20).Dan + PI_FirstRow, m_SpdInfo.Fld(20).Retu, WK_GaiKin, ROUND_KIN_FL)


            '－－－金額処理
            SpdInput_On_GaiKin(PI_FirstRow, PI_RefreshTotal)


        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Shared final step for both currencies: takes the yen amount and the row's tax rate and
    ''' writes tax, the tax-exclusive amount, a per-unit figure and a summed value.
    ''' </summary>
    Private Sub SpdInput_On_Kin(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Try
            '－－－ 変数宣言
            Dim WK_Zei As Decimal
            Dim WK_ZeinukiKin As Decimal
            Dim WK_Zeiritsu As Integer
            Dim WK_Kin As Decimal
            Dim WK_ZeiKbn As String
            Dim WK_Tanka As Decimal
            Dim WK_Suryo1 As Decimal
            Dim WK_Suryo2 As Decimal

            Dim WK_TanKin As Decimal

            '－－－金額取得
            WK_Kin = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(23).Dan + PI_FirstRow, m_SpdInfo.Fld(23).Retu)

            '－－－税率取得
            WK_Zeiritsu = SpdComm.GetCellValue_Integer(spd1_Main, m_SpdInfo.Fld(41).Dan + PI_FirstRow, m_SpdInfo.Fld(41).Retu)

            WK_Suryo2 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(16).Dan + PI_FirstRow, m_SpdInfo.Fld(16).Retu)

            '－－－税区分取得
            WK_ZeiKbn = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(12).Dan + PI_FirstRow, m_SpdInfo.Fld(12).Retu)

            WK_Suryo1 = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(15).Dan + PI_FirstRow, m_SpdInfo.Fld(15).Retu)

            ' Field 31 is added to the tax to give the value that is written to field 30 and
            ' divided into the per-unit figure below.
            WK_TanKin = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(31).Dan + PI_FirstRow, m_SpdInfo.Fld(31).Retu)

            '－－－金額処理
            '消費税取得
            Call AutoCalc_LineZei(WK_Kin, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, WK_Zeiritsu, WK_Zei, WK_ZeinukiKin)
            ' AutoCalc_LineZei splits the amount into tax and tax-exclusive parts using the slip's
            ' tax processing flag and the supplier's tax rounding kind.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(42).Dan + PI_FirstRow, m_SpdInfo.Fld(42).Retu, WK_Zei, False)
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(43).Dan + PI_FirstRow, m_SpdInfo.Fld(43).Retu, WK_ZeinukiKin, False)

            ' In yen, the foreign amount column simply mirrors the yen amount; for foreign slips
            ' it keeps the value computed from the foreign price.
            If m_Target.TUKA_CD = "JPY" Then
                Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(20).Dan + PI_FirstRow, m_SpdInfo.Fld(20).Retu, WK_Kin, False)
            End If

            '－－－単価設定
            If WK_ZeiKbn = "P" Then
                ' Tax kind "P" divides by the first quantity, any other kind by the second; a zero
                ' divisor gives 0 instead of a division error. E.g. tax 80 plus 1000 over a
                ' quantity of 4 gives 270.
                If WK_Suryo1 <> 0 Then
                    WK_Tanka = CDec(Com07.COM07_RoundDecimal((WK_Zei + WK_TanKin) / WK_Suryo1, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                Else
                    WK_Tanka = 0
                End If

            Else
                If WK_Suryo2 <> 0 Then
                    WK_Tanka = CDec(Com07.COM07_RoundDecimal((WK_Zei + WK_TanKin) / WK_Suryo2, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                Else
                    WK_Tanka = 0
                End If
            End If

            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(21).Dan + PI_FirstRow, m_SpdInfo.Fld(21).Retu, WK_Tanka, False)

            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(30).Dan + PI_FirstRow, m_SpdInfo.Fld(30).Retu, WK_Zei + WK_TanKin, False)

            ' PI_RefreshTotal is False when a caller will refresh the total itself, which avoids
            ' refreshing it twice.
            If PI_RefreshTotal = True Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts the foreign amount to whole yen at txtRate, then hands the yen amount to
    ''' SpdInput_On_Kin for tax and per-unit values.
    ''' </summary>
    Private Sub SpdInput_On_GaiKin(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Dim ROUND_KIN_FL As Boolean = False
        Try
            '－－－ 変数宣言
            Dim WK_Kin As Decimal
            Dim WK_GaiKin As Decimal

            If m_Target.TUKA_CD = "JPY" Then Exit Sub

            '－－－金額取得
            WK_GaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(20).Dan + PI_FirstRow, m_SpdInfo.Fld(20).Retu)

            If txtRate.Value.GetValueOrDefault() = 0 Then
                WK_Kin = 0
            Else
                ' Rounded to 0 decimals with the supplier's rounding kind, e.g. 12.34 at a rate of
                ' 150 is 1851.0, written as 1851.
                WK_Kin = CDec(Com07.COM07_RoundDecimal(WK_GaiKin * txtRate.Value, 0, CType(m_Sirsk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
            End If

            ' SpdInput_On_Kin is called next with False so that the total is refreshed only once,
            ' by the check below.
            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(23).Dan + PI_FirstRow, m_SpdInfo.Fld(23).Retu, WK_Kin, ROUND_KIN_FL)

            '－－－金額処理
            SpdInput_On_Kin(PI_FirstRow, False)

            If PI_RefreshTotal = True Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "課税処理"
    ''' <summary>
    ''' Looks up the tax rate for the row's tax code as of the slip's tax base date and stores it in
    ''' field 41, where SpdInput_On_Kin reads it.
    ''' </summary>
    Private Sub SpdInput_On_Kazei(PI_FirstRow As Integer, Optional PI_RefreshTotal As Boolean = True)
        Dim WK_ERR As String = ""
        Try
            '－－－ 変数宣言
            Dim WK_SirCd As String
            Dim FORCE_SET_FL As Boolean = False

            '－－－伝区ｺｰﾄﾞ
            WK_SirCd = SpdComm.GetCellValue_String(spd1_Main, m_SpdInfo.Fld(40).Dan + PI_FirstRow, m_SpdInfo.Fld(40).Retu)

            ' The code is trimmed first, so padded cell text still matches an entry in m_KazeiAll.
            WK_SirCd = Trim(WK_SirCd)

            Dim WK_Zeiritsu As Integer = MDL_FK14.FK14_GetZeirit(m_KazeiAll, WK_SirCd, m_KjnDate.TaxKjnYmd)


            Call SpdComm.SetCellValue_Decimal(spd1_Main, m_SpdInfo.Fld(41).Dan + PI_FirstRow, m_SpdInfo.Fld(41).Retu, WK_Zeiritsu, FORCE_SET_FL)

            ' The amount and tax are recalculated here only when FORCE_SET_FL is True after the
            ' rate is written; otherwise the new rate takes effect the next time SpdInput_On_Kin
            ' runs.
            If FORCE_SET_FL = True Then
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

            ' The total is refreshed even when no amount was recalculated, as long as the caller
            ' asks for it.
            If PI_RefreshTotal = True Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim objTrace As New StackTrace()
            Dim objFrame As StackFrame = objTrace.GetFrame(0)
            WK_ERR = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod().ReflectedType.ToString & vbCrLf & objFrame.GetMethod().Name
        Finally
            If WK_ERR <> "" Then
                Call MessageBox.Show(WK_ERR, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
