' Reacts to a change of the deposit code on one spreadsheet row by reading that row's code,
' account and date cells and rewriting the dependent cells to suit the code's group. Account
' details, supplier details and the due-date site come from the customer record held in m_Toksk,
' and the transfer date can fall back to the header date in txtDenYmd. After the row is rewritten,
' SpdSetCellState_OneLine recolors its required cells and RefreshTotal recalculates totals unless
' the caller asks to skip it. An exception is turned into a warning message box instead of
' reaching the caller.
Option Explicit On

Partial Public Class DepositEntryForm
    Inherits FRM_COM01_001

#Region "定数宣言"
#End Region

#Region "変数宣言"
#End Region

#Region "関数/プロシージャー"

    ''' <summary>
    ''' 入金コードの変更をハンドリングする関数
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド上の操作対象の行</param>
    ''' <param name="PI_RefreshTotal">普通はTrueで。合計を更新したくない場合にFalseにする</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, _
                             Optional ByVal PI_RefreshTotal As Boolean = True)
        Const FUNCTION_NAME As String = "SpdInput_On_Denku"
        ' wErrMsg stays empty on success, and the Finally block shows a message only when the
        ' Catch has filled it.
        Dim wErrMsg As String = ""
        Try
            Dim Denku_Cd As String
            Dim BUMON_CD As String
            Dim Den_Ymd As String
            Dim TEGATA_KIJITU As String

            With m_SpdInfo
                ' PI_FirstRow must be the record's first row, because every field's Dan offset is
                ' added to it and its Retu is used as the column.
                Denku_Cd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.DENKU_CD).Dan, .Fld(FieldId.DENKU_CD).Retu)
                FK07.FK07_GetDenkuIdx(m_Denku, Denku_Cd)
                ' BUMON_CD holds the KOZA_CD cell value here and is only tested for emptiness, to
                ' decide whether to fill the account from m_Toksk.
                BUMON_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu)
                ' Both date cells are read as strings, and an empty string means the cell holds no
                ' date.
                Den_Ymd = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu)
                TEGATA_KIJITU = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu)

                Select Case Denku_Cd
                    Case "614", "684", "61D", "61F"
                        'スプレッドの日付を入替えます。
                        If BUMON_CD = "" AndAlso Trim(m_Toksk.KOZA_CD) <> "" Then
                            ' The account is filled from the customer record only when the row's
                            ' account cell is blank and the record has an account, so an account
                            ' the user already entered is kept.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu, _
                                                        Trim(m_Toksk.KOZA_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, _
                                                        Trim(m_Toksk.KOZA_NM))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_SYU_NM).Dan, .Fld(FieldId.KOZA_SYU_NM).Retu, _
                                                        GetKozaSyuNm(m_Toksk.KOZA_SYU))
                        End If

                        ' The header date is copied into the transfer date before the due-date
                        ' step below, so that step can work even when the row had no date of its
                        ' own.
                        If Den_Ymd = "" AndAlso txtDenYmd.Text.Trim <> "" Then
                            Den_Ymd = txtDenYmd.Text
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, _
                                                        Den_Ymd)
                        End If

                        If TEGATA_KIJITU = "" AndAlso Den_Ymd <> "" Then
                            ' The due date is the transfer date plus m_Toksk.TEGATA_SITE days. For
                            ' example, a site of 30 gives the date 30 days later, written as an
                            ' eight-digit yyyyMMdd string with invariant formatting. A due date
                            ' that is already present is left unchanged.
                            Dim wDate As Date = Com06.Com06_ToDate(Den_Ymd, Com06.DATESTR_TYPE.YMD)
                            wDate = wDate.AddDays(m_Toksk.TEGATA_SITE)
                            TEGATA_KIJITU = wDate.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, _
                                                        TEGATA_KIJITU)
                        End If
                        ' This group keeps the dates but clears the supplier cells, which only the
                        ' 618 branch fills.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_CD).Dan, .Fld(FieldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, "")

                    ' These codes get the same account fill-in but clear the bill number and both
                    ' dates, so values left from a previously chosen code do not remain.
                    Case "610", "611", "613", "680", "681", "683", "61W", "61X"
                        'スプレッドの日付を入替えます。
                        If BUMON_CD = "" AndAlso Trim(m_Toksk.KOZA_CD) <> "" Then
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu, _
                                                        Trim(m_Toksk.KOZA_CD))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, _
                                                        Trim(m_Toksk.KOZA_NM))
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_SYU_NM).Dan, .Fld(FieldId.KOZA_SYU_NM).Retu, _
                                                        GetKozaSyuNm(m_Toksk.KOZA_SYU))
                        End If
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_CD).Dan, .Fld(FieldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, "")

                    Case "618"   '618:A/P相殺

                        ' For 618 the account, bill number and date cells are cleared, and the
                        ' supplier code and name are taken from the customer record's SOUSAI
                        ' fields.
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_SYU_NM).Dan, .Fld(FieldId.KOZA_SYU_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_CD).Dan, .Fld(FieldId.SIRSK_CD).Retu, m_Toksk.SOUSAI_SIRSK_CD)
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, m_Toksk.SOUSAI_SIRSK_RM)

                    ' Any other code, including an empty cell, leaves none of the dependent cells
                    ' filled.
                    Case Else
                        'スプレッドの関連項目をクリアする。
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_CD).Dan, .Fld(FieldId.KOZA_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_NM).Dan, .Fld(FieldId.KOZA_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.KOZA_SYU_NM).Dan, .Fld(FieldId.KOZA_SYU_NM).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_NO).Dan, .Fld(FieldId.TEG_NO).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.FUR_YMD).Dan, .Fld(FieldId.FUR_YMD).Retu, "")
                        SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(FieldId.TEG_YMD).Dan, .Fld(FieldId.TEG_YMD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_CD).Dan, .Fld(FieldId.SIRSK_CD).Retu, "")
                        SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(FieldId.SIRSK_RM).Dan, .Fld(FieldId.SIRSK_RM).Retu, "")

                End Select
            End With

            '同じ行の内容の必須項目色付けを行う
            SpdSetCellState_OneLine(PI_FirstRow, False)

            ' Totals are refreshed last so they see every cell written above. When False is
            ' passed, refreshing the totals is left to the caller.
            If PI_RefreshTotal Then
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            'エラーが起こった時の処理

            Dim wTrace As New StackTrace
            ' Frame 0 of a StackTrace built inside this method is this method itself, so the
            ' message adds this class and method name after the exception text.
            Dim wFrame As StackFrame = wTrace.GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf & wFrame.GetMethod().ReflectedType.ToString & vbCrLf & wFrame.GetMethod().Name

        Finally
            ' The warning is shown here, so errors end in a message box rather than propagating to
            ' the caller.
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

End Class
