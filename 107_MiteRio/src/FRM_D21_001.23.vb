' Applies one spread record's delete-check state: when checked, the record's cells right of the
' check column become read-only and tinted, otherwise they get the locked color and
' SpdSetCellState_OneLine is run. Numbering and totals are then refreshed, and errors appear in a
' warning box.
Option Strict Off
Option Explicit On


Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001


    '------------------------------------------------------------------------------------------------------------------------
    '   Const & Member Define
    '------------------------------------------------------------------------------------------------------------------------

#Region "Spread関連処理　独自処理"

#Region "削除チェック処理"
    '***削除チェック処理*****************************************************************************
    '* 返り値   : なし
    '*-----------------------------------------------------------------------------------------------
    '* 機能     : スプレッドの削除チェック項目処理
    '*-----------------------------------------------------------------------------------------------
    '* 備考     :
    '***********************************************************************************************
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim WW_ErrMes As String = ""

        Try
            With m_SpdInfo
                ' Each field sits at the record's first row plus its Dan offset, so field 0's
                ' check box is read from its own sub-row.
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu) = True Then
                    ' A record spans DanSuu rows; for example, first row 10 with DanSuu 2 covers
                    ' rows 10 and 11.
                    For AcceptedRow As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For cell As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            SpdComm.SetCellState_Editable(spd1_Main, AcceptedRow, cell, False)
                        Next
                    Next

                    ' Field 24's cell is also locked, in addition to the editable flags set above.
                    With m_SpdInfo.Fld(24)
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With

                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
            End With
            ' These run after either branch.
            SpdReNumber()
            RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 of a trace built here is this method, so the message names this class and
            ' method.
            WW_ErrMes = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' The message is empty unless the Catch ran.
            If WW_ErrMes <> "" Then
                MessageBox.Show(WW_ErrMes, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#End Region

End Class
