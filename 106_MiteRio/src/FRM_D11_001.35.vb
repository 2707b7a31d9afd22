' Recomputes a detail row's amount cell from its foreign-currency amount times the rate, then
' calls the amount handler and optionally refreshes the totals.
Partial Public Class FRM_D11_001
    Inherits MiteRio.FRM_COM01_001

    '画面NAME

#Region "〔明細スプレッド〕"

    ''' <summary>
    ''' 外貨金額入力状態になる
    ''' </summary>
    Private Sub SpdInput_On_GaiKin(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)
        Dim WW_ERR_MES As String = ""
        Dim WW_KINGAKU As Boolean
        Try
            ' JPY skips the conversion, so the amount cell keeps its value.
            If m_Target.TUKA_CD = "JPY" Then Exit Sub

            Dim WW_GaiKin As Decimal
            Dim WW_Kin As Decimal

            WW_GaiKin = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu)
            ' A missing or zero rate sets the amount to 0.
            If txtRate.Value.GetValueOrDefault() = 0 Then
                WW_Kin = 0
            Else
                ' Rounded to 0 decimals, so 12.5 at a rate of 150 gives 1875.
                WW_Kin = COM07_RoundDecimal(WW_GaiKin * txtRate.Value.Value, 0, m_Toksk.KNG_HSU_FL, False)
            End If

            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(25).Dan, m_SpdInfo.Fld(25).Retu, WW_Kin, WW_KINGAKU)

            ' WW_KINGAKU starts False and is only handed to SetCellValue_Decimal, so that call
            ' decides whether the amount handler runs.
            If WW_KINGAKU Then
                Call SpdInput_On_Kin(PI_FirstRow, False)
            End If

            If PI_RefreshTotal Then
                Call RefreshTotal(PI_FirstRow)
            End If

            Exit Sub

        Catch ex As Exception
            Dim WW_Err As StackFrame = New StackTrace().GetFrame(0)
            WW_ERR_MES = ex.Message + vbCrLf + vbCrLf + WW_Err.GetMethod().ReflectedType.ToString + vbCrLf + WW_Err.GetMethod().Name
        Finally
            ' Errors are not rethrown but shown in a dialog with the message and the method's type
            ' and name.
            If WW_ERR_MES <> "" Then
                Dim WW_Rtn As DialogResult
                WW_Rtn = MessageBox.Show(WW_ERR_MES, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
