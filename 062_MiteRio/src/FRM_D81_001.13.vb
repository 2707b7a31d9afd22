' Sets up one row group of spd1_Main from the 伝区 code held in that group's Fld(13) cell.
' SpdInput_On_Denku reads the code, the account code and two dates from the group, then picks a
' branch. Depending on the branch, it fills empty cells from the customer defaults in m_Sirsk and
' the header date txtDenYmd, or it clears the fields that the code does not use. Every cell is
' addressed as PI_FirstRow plus the field's Dan offset, in column Retu. After the branch it sets
' the cell state for the group and, by default, calls RefreshTotal. Any exception is turned into a
' message box that names the method.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.SqlClient
Imports System.Globalization
Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_D81_001
    Inherits FRM_COM01_001

#Region " スプレッド用 所得項目 "

#End Region

    '取引先情報

    'デフォルト伝区情報

#Region " Sub - SpdInput_On_Denku - 伝区による入力制御 "

    ''' <summary>
    ''' 伝区による入力制御を行う
    ''' </summary>
    ''' <param name="PI_FirstRow">スプレッド上の開始行番号</param>
    ''' <param name="PI_RefreshTotal">RefreshTotal呼出有無</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        ' Stays empty unless the Catch block fills it, so the Finally block shows a message only
        ' when an exception occurred.
        Dim w_MsgTitle As String = ""
        Dim w_Denku As String
        Dim w_KouzaCd As String
        Dim w_YuskDay As String
        Dim w_TegataKjtDay As String

        Try

            '------------------------------------------------------------
            ' 伝区 と 口座CD と 日付
            '------------------------------------------------------------
            w_Denku = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(13).Dan, m_SpdInfo.Fld(13).Retu)

            'グリッドカーソル位置デフォルト伝区取得
            FK07.FK07_GetDenkuIdx(m_DenkuSha, w_Denku)

            ' These three cells are read before any write, so each branch decides from what the
            ' user had already entered.
            w_KouzaCd = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu)
            w_TegataKjtDay = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu)
            w_YuskDay = SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu)

            ' Codes that match no listed case fall to Case Else, which clears all eight dependent
            ' cells.
            Select Case w_Denku

                Case "314", "384"

                    ' 預金[314,384]の場合

                    If w_KouzaCd = "" Then
                        ' The customer defaults are copied only when the row's account code is
                        ' blank and the customer has a non-blank code, so a code the user typed is
                        ' never overwritten. The account name and type name are written together
                        ' with the code.
                        If Trim(m_Sirsk.KOZA_CD) <> "" Then
                            ' 取引先の口座CD
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, Trim(m_Sirsk.KOZA_CD), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, Trim(m_Sirsk.KOZA_NM), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, GetKozaSyuNm(m_Sirsk.KOZA_SYU), False)
                        End If
                    End If

                    ' The 314 and 384 path fills Fld(4) before Fld(5) on purpose. When Fld(4) was
                    ' blank it takes the header date, and that value then feeds the Fld(5)
                    ' calculation below in the same call.
                    If w_TegataKjtDay = "" Then
                        If txtDenYmd.Text.Trim <> "" Then
                            ' 支払日
                            w_TegataKjtDay = txtDenYmd.Text
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, w_TegataKjtDay, False)
                        End If
                    End If

                    ' Fld(5) is derived only when it is blank and a Fld(4) date exists. An
                    ' existing entry is kept as is.
                    If w_YuskDay = "" Then
                        If w_TegataKjtDay <> "" Then
                            ' 日付 ＝ 支払日 + (取引先マスターの 手形サイト days)
                            Dim w_Wk As DateTime
                            w_Wk = Com06.Com06_ToDate(w_TegataKjtDay, Com06.DATESTR_TYPE.YMD)
                            ' TEGATA_SITE is added as a day count. For example, with a site of 30,
                            ' a Fld(4) date on the 10th of a 31-day month gives the 9th of the
                            ' next month. A site of 0 copies the Fld(4) date unchanged.
                            w_Wk = w_Wk.AddDays(m_Sirsk.TEGATA_SITE)
                            ' The result is formatted as yyyyMMdd with the invariant culture, so
                            ' the string does not depend on the user's regional calendar settings.
                            w_YuskDay = w_Wk.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, w_YuskDay, False)
                        End If
                    End If

                    ' Fld(15) and Fld(10) are filled only for code 318. Clearing them here keeps
                    ' values from an earlier 318 entry out of this row.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, "", False)

                Case "313", "310", "311", "383", "380", "381"

                    ' 手形[313,310,311,383,380,381]の場合

                    If w_KouzaCd = "" Then
                        If Trim(m_Sirsk.KOZA_CD) <> "" Then
                            ' 取引先の口座CD
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, Trim(m_Sirsk.KOZA_CD), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, Trim(m_Sirsk.KOZA_NM), False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, GetKozaSyuNm(m_Sirsk.KOZA_SYU), False)
                        End If
                    End If

                    ' The note codes keep the account fields but clear Fld(3) and both dates.
                    ' Unlike the 314 and 384 path, they never default the dates.
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, "", False)

                ' Code 318 clears the account, Fld(3) and both date cells. It then writes the
                ' customer's SOUSAI_TOKSK_CD and SOUSAI_TOKSK_RM into Fld(15) and Fld(10),
                ' replacing any existing value.
                Case "318"

                    ' 相殺[318]の場合
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, m_Sirsk.SOUSAI_TOKSK_CD, False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, m_Sirsk.SOUSAI_TOKSK_RM, False)

                Case Else
                    ' 上記以外の場合
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(14).Dan, m_SpdInfo.Fld(14).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(2).Dan, m_SpdInfo.Fld(2).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(6).Dan, m_SpdInfo.Fld(6).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(4).Dan, m_SpdInfo.Fld(4).Retu, "", False)
                    SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(5).Dan, m_SpdInfo.Fld(5).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(15).Dan, m_SpdInfo.Fld(15).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(10).Dan, m_SpdInfo.Fld(10).Retu, "", False)
            End Select

            ' セルの状態設定
            Call SpdSetCellState_OneLine(PI_FirstRow, False)

            '------------------------------------------------------------
            ' 選択行の合計を表示
            '------------------------------------------------------------
            If PI_RefreshTotal = True Then
                ' 選択された行の合計
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message shows the
            ' exception text, a blank line, the class and then the method name.
            Dim w_StackTrace As New StackTrace
            Dim w_StackFrame As StackFrame = w_StackTrace.GetFrame(0)
            w_MsgTitle = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                            w_StackFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                            w_StackFrame.GetMethod.Name
        Finally
            ' The message appears from Finally rather than inside Catch, and it uses the screen
            ' name C_GAMEN_NAME as the dialog caption.
            If w_MsgTitle <> "" Then
                MessageBox.Show(w_MsgTitle, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
