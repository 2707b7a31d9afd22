' Recalculates the derived cells of one multi-row record in the spd1_Main grid after a price,
' amount, cost or tax-category cell changes, for both yen and foreign-currency documents. Each
' handler finds a cell at the record's first row plus a field's Dan offset, in that field's Retu
' column, both taken from m_SpdInfo. The handlers chain into each other: a yen price leads to the
' yen amount and then its tax, while a foreign price leads to the foreign amount, then the yen
' amount, then tax. A tax-category change resets the rate and then re-runs the cost and amount
' handlers. Callers pass PI_RefreshTotal as False to put off the grid total refresh, and every
' handler shows its own errors in a message box instead of rethrowing.
Option Strict On
Option Explicit On

Imports System.Windows.Forms
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "定義"

#End Region

#Region "計算処理"
    ''' <summary>単価変更時金額計算処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_Tanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Yen-price handler: it gathers quantity, unit code, case count and yen price from the
        ' row, and AutoCalc_Kin turns them into the yen amount using the KNG_HSU_FL rounding kind.
        Dim strMsg As String = ""
        Dim blnChanged As Boolean = False
        Dim decSuryo, decCaseSu, decTanka, decKin As Decimal
        Dim strTaniKbn As String = "P"
        ' decIrisu stays 0 unless FK01.gunyUSE_IRISU_CASE is Ari, so AutoCalc_Kin receives 0 for
        ' it otherwise.
        Dim decIrisu As Decimal = 0

        Try
            ' Only yen documents take this path; foreign ones start from Fld(15) in
            ' SpdInput_On_GaiTanka.
            If m_Target.TUKA_CD <> "JPY" Then
                Exit Sub
            End If

            With m_SpdInfo
                With .Fld(12)
                    decSuryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(10)
                        decIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                End If
                With .Fld(8)
                    strTaniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(11)
                    decCaseSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(19)
                    decTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                AutoCalc_Kin(decSuryo, strTaniKbn, decIrisu, decCaseSu, decTanka, m_Toksk.KNG_HSU_FL, decKin)

                With .Fld(15)
                    ' For yen documents the foreign price column Fld(15) is kept equal to the yen
                    ' price.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTanka, False)
                End With
                With .Fld(20)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKin, blnChanged)
                End With
            End With

            ' Tax is always recomputed from the new amount, and SpdInput_On_Kin also refreshes
            ' totals when PI_RefreshTotal is True, so this method does not call RefreshTotal
            ' itself.
            SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)

        Catch ex As Exception
            ' GetFrame(0) of a trace built here is the current method, so the message names this
            ' class and method; an Exit Sub inside Try still runs Finally, but with strMsg empty
            ' no box appears.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                ' The error is shown, not rethrown, so a handler that called this one carries on
                ' after the box closes.
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>外貨単価変更時金額計算処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_GaiTanka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim strMsg As String = ""
        Dim blnChanged As Boolean = False
        Dim decCaseSu, decGaiTanka, decGaiKin, decTanka, decSuryo As Decimal
        Dim strTaniKbn As String = "P"
        Dim decIrisu As Decimal = 0

        Try
            ' This is the reverse of the check in SpdInput_On_Tanka: yen documents never use the
            ' foreign-price path.
            If m_Target.TUKA_CD = "JPY" Then
                Exit Sub
            End If

            With m_SpdInfo
                With .Fld(12)
                    decSuryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    With .Fld(10)
                        decIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                    End With
                End If
                With .Fld(8)
                    strTaniKbn = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(11)
                    decCaseSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(15)
                    decGaiTanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' A zero or missing rate gives a zero yen price instead of converting.
                If txtRate.Value.GetValueOrDefault() = 0 Then
                    decTanka = 0
                Else
                    ' The yen price is the foreign price times the rate, rounded to
                    ' gKetaTANKA_SYOSU_DISP decimals by the KNG_HSU_FL kind; e.g. 1.25 × 150.30 =
                    ' 187.875 becomes 187.87 or 187.88 at two decimals, depending on that kind.
                    decTanka = CDec(Com07.COM07_RoundDecimal(decGaiTanka * txtRate.Value.Value, FK01.gKetaTANKA_SYOSU_DISP, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                End If

                ' The foreign amount comes from the foreign price, not the converted yen price,
                ' and is rounded to GAI_KIN_KETA digits; the yen amount is later derived from this
                ' foreign amount in SpdInput_On_GaiKin.
                AutoCalc_GaiKin(decSuryo, strTaniKbn, decIrisu, decCaseSu, decGaiTanka, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, decGaiKin)

                With .Fld(19)
                    ' The yen price column receives the converted value and is not used to compute
                    ' the yen amount.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decTanka, False)
                End With
                With .Fld(16)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decGaiKin, blnChanged)
                End With
            End With

            ' This always continues to the foreign-amount handler, which converts to yen, redoes
            ' tax and refreshes totals as PI_RefreshTotal asks.
            SpdInput_On_GaiKin(PI_FirstRow, PI_RefreshTotal)

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>原価変更時計算処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_Genka(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim strMsg As String = ""

        Try
            With m_SpdInfo
                Dim decGenka As Decimal
                Dim intZeirit As Integer
                With .Fld(18)
                    decGenka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(35)
                    intZeirit = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
            End With

            ' Totals are refreshed here only when PI_RefreshTotal is True; SpdInput_On_Kazei
            ' forwards its own flag to this handler.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>金額変更時消費税計算処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_Kin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Tax handler: it is driven by the yen amount in Fld(20) and the integer rate in Fld(35),
        ' so it is reached after either of them changes.
        Dim strMsg As String = ""
        Dim decKin, decZei, decZeiKomi As Decimal

        Try
            Dim intZeirit As Integer
            With m_SpdInfo
                With .Fld(20)
                    decKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                With .Fld(35)
                    intZeirit = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' AutoCalc_LineZei derives the line tax and the tax-inclusive amount from the
                ' amount, the rate, m_Target.TAX_PROC_FL and the m_Toksk.TAX_HSU_FL rounding
                ' setting.
                AutoCalc_LineZei(decKin, m_Target.TAX_PROC_FL, m_Toksk.TAX_HSU_FL, intZeirit, decZei, decZeiKomi)

                With .Fld(37)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decZei, False)
                End With
                With .Fld(38)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decZeiKomi, False)
                End With

                ' For yen documents the foreign amount Fld(16) mirrors the yen amount, as Fld(15)
                ' does in SpdInput_On_Tanka; for other currencies Fld(16) keeps its value, since
                ' SpdInput_On_GaiKin reads it as the source of the yen amount.
                If m_Target.TUKA_CD = "JPY" Then
                    With .Fld(16)
                        SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKin, False)
                    End With
                End If
            End With

            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>外貨金額変更時金額計算処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_GaiKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim strMsg As String = ""
        Dim blnChanged As Boolean = False

        Try
            ' A yen document has no conversion to make, so this handler exits at once.
            If m_Target.TUKA_CD = "JPY" Then
                Exit Sub
            End If

            With m_SpdInfo
                Dim decKin, decGaiKin As Decimal
                With .Fld(16)
                    decGaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With

                ' A zero or missing rate sets the yen amount to 0 instead of converting.
                If txtRate.Value.GetValueOrDefault() = 0 Then
                    decKin = 0
                Else
                    ' The yen amount is rounded to whole units; e.g. 10.01 × 150.5 = 1506.505
                    ' becomes 1506 or 1507, depending on the KNG_HSU_FL kind.
                    decKin = CDec(Com07.COM07_RoundDecimal(decGaiKin * txtRate.Value.Value, 0, CType(m_Toksk.KNG_HSU_FL, Com07.Com07_RoundKbn), False))
                End If

                With .Fld(20)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, decKin, blnChanged)
                End With
            End With

            ' Tax is redone only when blnChanged, passed to the write, marks the amount as
            ' changed; it is given False so that the totals are refreshed once, below.
            If blnChanged Then
                SpdInput_On_Kin(PI_FirstRow, False)
            End If

            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>課税区分変更時税率設定処理</summary>
    ''' <param name="PI_FirstRow">対象行の先頭行位置</param>
    ''' <param name="PI_RefreshTotal">合計更新処理要/否</param>
    Private Sub SpdInput_On_Kazei(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Tax-category handler: it turns the category code into a rate class and a rate, then
        ' redoes the dependent calculations.
        Dim strMsg As String = ""
        Dim strKazeiKbn As String
        Dim intZeirit As Integer
        Dim blnChanged As Boolean = False

        Try
            With m_SpdInfo
                Dim intIdx As Integer
                With .Fld(34)
                    ' The code is trimmed before the lookup, so padding in the cell does not
                    ' affect the match.
                    strKazeiKbn = Trim(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Dan, .Retu))
                End With

                ' The index into m_KazeiUri supplies the ZEIRIT_KBN for Fld(36), while the rate
                ' itself comes from m_KazeiAll as of m_KjnDate.TaxKjnYmd, so the same category can
                ' give a different rate by date.
                intIdx = FK07.FK07_GetKazeiIdx(m_KazeiUri, strKazeiKbn)
                With .Fld(36)
                    SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Dan, .Retu, m_KazeiUri(intIdx).ZEIRIT_KBN, False)
                End With

                intZeirit = MDL_FK14.FK14_GetZeirit(m_KazeiAll, strKazeiKbn, m_KjnDate.TaxKjnYmd)
                With .Fld(35)
                    ' The integer rate goes through the decimal setter, and blnChanged decides
                    ' whether the dependent handlers run.
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Dan, .Retu, intZeirit, blnChanged)
                End With
            End With

            ' Both handlers get PI_RefreshTotal, so when it is True the totals are refreshed
            ' inside them as well as below.
            If blnChanged Then
                SpdInput_On_Genka(PI_FirstRow, PI_RefreshTotal)
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

End Class
