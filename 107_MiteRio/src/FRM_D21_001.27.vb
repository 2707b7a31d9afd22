' Recalculates the dependent cells of one input line in the spd1_Main grid when its unit price,
' amount or tax category changes, cascading from price to amount to tax to the screen totals. Each
' cell is addressed as PI_FirstRow plus a field's Dan offset, with Retu as the column, so one
' record spans several sheet rows. JPY orders work from TANKA and KIN, while other currencies work
' from GAI_TANKA and GAI_KIN and convert through the rate in txtRate. Every routine catches its
' own exceptions and shows them in a dialog instead of rethrowing.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' JPY-only entry point: it derives the line amount from quantity (JUR), unit price (TANKA),
    ''' the price flag and SUR, then hands off to SpdInput_On_Kin for tax and totals.
    ''' </summary>
    Private Sub SpdInput_On_Tanka(
        ByVal PI_FirstRow As Integer,
        Optional ByVal PI_RefreshTotal As Boolean = True
    )
        Const C_ROUTINE_NAME = "SpdInput_On_Tanka"
        ' An empty message means success; the Finally block shows a dialog only when it is
        ' non-empty, so the early Return below exits silently.
        Dim W_ErrMsg As String = ""
        Dim W_UpdFL As Boolean = False

        Dim W_Kingk As Decimal
        Dim W_Suryo As Decimal
        Dim W_Tanka As Decimal
        Dim W_UTanka As String
        Dim W_HstaniSu As Decimal

        Try
            ' Foreign-currency lines are driven from GAI_TANKA by SpdInput_On_GaiTanka instead.
            If m_Target.TUKA_CD <> "JPY" Then
                Return
            End If

            ' Dan is the field's row offset within the record and Retu its column.
            W_UTanka = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
            W_HstaniSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            W_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu)
            W_Suryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)

            ' Rounding of the amount follows the supplier flag KNG_HSU_FL.
            AutoCalc_Kin(W_Suryo, W_UTanka, W_HstaniSu, W_Tanka, m_Sirsk.KNG_HSU_FL, W_Kingk)
            ' For JPY the foreign unit price column simply mirrors the domestic unit price.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu, W_Tanka)
            ' KIN must be written before calling SpdInput_On_Kin, which reads the amount
            ' back from this cell rather than taking it as an argument.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, W_Kingk, W_UpdFL)

            '金額を再計算する。
            SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)

        Catch ex As Exception
            ' Frame 0 of a trace created here is this routine, so the dialog names this class and
            ' method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                ' The exception has already been absorbed, so the caller carries on after the
                ' dialog closes.
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates a foreign-currency line from its foreign unit price in GAI_TANKA. JPY orders return
    ''' at once and are handled by SpdInput_On_Tanka.
    ''' </summary>
    Private Sub SpdInput_On_GaiTanka(
        ByVal PI_FirstRow As Integer,
        Optional ByVal PI_RefreshTotal As Boolean = True
    )
        Const C_ROUTINE_NAME = "SpdInput_On_GaiTanka"
        Dim W_ErrMsg As String = ""
        Dim W_UpdFL As Boolean = False

        Dim W_Kingk, W_Suryo, W_Tanka, W_GaiTanka As Decimal
        Dim W_UTanka As String = "P"
        Dim W_HstaniSu As Decimal

        Try
            If m_Target.TUKA_CD = "JPY" Then
                Return
            End If

            W_Suryo = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.JUR).Dan, m_SpdInfo.Fld(fldId.JUR).Retu)
            W_UTanka = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.G_TANKA_FL).Dan, m_SpdInfo.Fld(fldId.G_TANKA_FL).Retu)
            W_HstaniSu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.SUR).Dan, m_SpdInfo.Fld(fldId.SUR).Retu)
            ' Here W_Tanka holds the foreign unit price.
            W_Tanka = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_TANKA).Dan, m_SpdInfo.Fld(fldId.GAI_TANKA).Retu)

            ' Domestic unit price is the foreign price times the rate, rounded to
            ' gKetaTANKA_SYOSU_DISP decimals by KNG_HSU_FL; a zero rate yields 0 rather than a
            ' product. With 2 decimals, 2.5 × 150.25 = 375.625 becomes 375.62 or 375.63 depending
            ' on the flag.
            W_GaiTanka = If(txtRate.Value = 0, 0, CDec(Com07.COM07_RoundDecimal(W_Tanka * txtRate.Value, FK01.gKetaTANKA_SYOSU_DISP, m_Sirsk.KNG_HSU_FL, False)))

            ' The foreign amount uses the foreign price, with its precision taken from
            ' m_Target.GAI_KIN_KETA.
            AutoCalc_GaiKin(W_Suryo, W_UTanka, W_HstaniSu, W_Tanka, m_Sirsk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, W_Kingk)
            ' Despite its name, W_GaiTanka holds the converted domestic price, so it goes into
            ' TANKA.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.TANKA).Dan, m_SpdInfo.Fld(fldId.TANKA).Retu, W_GaiTanka)
            ' GAI_KIN is written first because SpdInput_On_GaiKin reads the foreign amount back
            ' from this cell.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan, m_SpdInfo.Fld(fldId.GAI_KIN).Retu, W_Kingk, W_UpdFL)

            '金額を再計算する。
            SpdInput_On_GaiKin(PI_FirstRow, PI_RefreshTotal)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Computes the tax-inclusive and tax-exclusive amounts from the domestic amount and the rate
    ''' already in ZEIRIT. This runs for every currency.
    ''' </summary>
    Private Sub SpdInput_On_Kin(
        ByVal PI_FirstRow As Integer,
        Optional ByVal PI_RefreshTotal As Boolean = True
    )
        Const C_ROUTINE_NAME = "SpdInput_On_Kin"
        Dim W_ErrMsg As String = ""

        Dim W_Kingk As Decimal
        Dim W_Zeikom, W_Zeinuki, W_Zei As Decimal
        Dim W_ZeiRt As Integer

        Try
            ' KIN is read back from the grid, so whatever the caller last wrote there is what gets
            ' taxed.
            W_Kingk = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu)
            ' ZEIRIT is filled by SpdInput_On_Kazei, so a changed tax category affects tax only
            ' after that routine has run.
            W_ZeiRt = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, m_SpdInfo.Fld(fldId.ZEIRIT).Retu)

            '消費税計算
            AutoCalc_LineZei(W_Kingk, m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, W_ZeiRt, W_Zeikom, W_Zeinuki)
            ' The first output of AutoCalc_LineZei goes to ZEIOFF and the second to ZEI; both
            ' depend on the order's TAX_PROC_FL and the supplier's TAX_HSU_FL.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIOFF).Dan, m_SpdInfo.Fld(fldId.ZEIOFF).Retu, W_Zeikom)
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEI).Dan, m_SpdInfo.Fld(fldId.ZEI).Retu, W_Zeinuki)

            '内貨の場合、金額と本貨金額は、同じ金額となる。
            If m_Target.TUKA_CD = "JPY" Then
                ' SpdInput_On_GaiKin returns early for JPY, so this write does not convert back
                ' into KIN.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan, m_SpdInfo.Fld(fldId.GAI_KIN).Retu, W_Kingk)
            End If

            '画面集計を呼び出す
            If PI_RefreshTotal Then
                ' Callers running inside a chain pass False here so the totals are recomputed only
                ' once.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts the foreign amount in GAI_KIN to the domestic amount in KIN and, only when KIN
    ''' actually changes, reruns the tax calculation.
    ''' </summary>
    Private Sub SpdInput_On_GaiKin(
        ByVal PI_FirstRow As Integer,
        Optional ByVal PI_RefreshTotal As Boolean = True
    )
        Const C_ROUTINE_NAME = "SpdInput_On_GaiKin"
        Dim W_ErrMsg As String = ""
        Dim W_UpdFL As Boolean = False

        Dim W_GaiKin As Decimal
        Dim W_HoneaKin As Decimal

        Try
            If m_Target.TUKA_CD = "JPY" Then
                Return
            End If

            W_GaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.GAI_KIN).Dan, m_SpdInfo.Fld(fldId.GAI_KIN).Retu)

            '本貨金額を計算する
            W_HoneaKin = If(txtRate.Value = 0, 0, CDec(Com07.COM07_RoundDecimal(W_GaiKin * txtRate.Value, 0, m_Sirsk.KNG_HSU_FL, False)))
            ' KIN is rounded to whole units; for example, 10.25 × 145.5 = 1491.375 becomes 1491 or
            ' 1492 by KNG_HSU_FL. W_UpdFL comes back from the write and reports whether the cell
            ' value changed.
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KIN).Dan, m_SpdInfo.Fld(fldId.KIN).Retu, W_HoneaKin, W_UpdFL)

            '本貨金額変更→金額変更→消費税計算
            If W_UpdFL = True Then
                ' False stops SpdInput_On_Kin from refreshing, because this routine refreshes
                ' below; if KIN did not change, the tax cells are left as they were.
                SpdInput_On_Kin(PI_FirstRow, False)
            End If

            '画面集計を呼び出す
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the tax rate for the line's tax category and stores it in ZEIRIT, which
    ''' SpdInput_On_Kin reads, then recalculates tax when the rate differs.
    ''' </summary>
    Private Sub SpdInput_On_Kazei(
        ByVal PI_FirstRow As Integer,
        Optional ByVal PI_RefreshTotal As Boolean = True
    )
        Const C_ROUTINE_NAME = "SpdInput_On_Kazei"
        Dim W_ErrMsg As String = ""

        Dim W_ZeiKbn As String
        Dim W_ZeiRt As Integer
        Dim W_UpdFL As Boolean = False

        Try
            W_ZeiKbn = Trim(SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.KAZEI_CD).Dan, m_SpdInfo.Fld(fldId.KAZEI_CD).Retu))
            ' The rate comes from m_KazeiAll by trimmed category code and the tax base date
            ' m_KjnDate.TaxKjnYmd, so the same code can give a different rate for a different base
            ' date.
            W_ZeiRt = MDL_FK14.FK14_GetZeirit(m_KazeiAll, W_ZeiKbn, m_KjnDate.TaxKjnYmd)

            'In→Out
            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(fldId.ZEIRIT).Dan, m_SpdInfo.Fld(fldId.ZEIRIT).Retu, W_ZeiRt, W_UpdFL)

            '消費税区分が変更された場合、消費税を再計算
            If W_UpdFL = True Then
                ' This runs only when the stored rate actually changed.
                SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal)
            End If

            '画面集計を呼び出す
            If PI_RefreshTotal Then
                ' This runs whether or not the rate changed, so totals are refreshed whenever the
                ' caller requests it.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                                   & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                                   & sf.GetMethod().Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
