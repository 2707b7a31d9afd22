' Resets one record of the main spread sheet to a blank state, addressing every cell through the
' m_SpdInfo layout, where each field supplies a row offset (Dan) added to the record's first row
' and a column (Retu). String cells become empty, numeric cells zero, and the date cell empty.
' Fields 38 and 3 take the code and text of the m_DenkuSir entry at m_nInitDenkuIdx, and some
' cells are cleared only when the matching FK01 usage setting equals Ari. After the values are
' written, the row's cell state is reapplied and, unless the caller opts out, totals are
' recalculated. Any error is reported in a message box rather than thrown.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.FKClass
Imports MiteRio.FK_pub
Imports GrapeCity.Win.Editors
Imports System.Reflection

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

#Region "共通変数"

#End Region

#Region "ヘッダ部のスプレッドSEL行クリア"

    '機能    :ヘッダ部のスプレッドSEL行をクリア
    '引数    :PI_FirstRow       SEL行
    '        :PI_RefreshTotal   TRUE:合計更新  FALSE:未更新
    '        :PI_RefreshGenZaiko TRUE:原材料在庫情報更新  FALSE:未更新
    '戻り値  :なし
    Private Sub SpdInput_On_HLineNo_Clear(PI_FirstRow As Integer, _
                                          Optional PI_RefreshTotal As Boolean = True, _
                                          Optional PI_RefreshGenZaiko As Boolean = True)

        Dim L_Msg As String = ""

        ' Errors from any step below are caught here, so a failure part-way leaves the earlier
        ' cells already cleared and skips the cell-state and total refresh.
        Try
            With m_SpdInfo
                ' Each call writes to row PI_FirstRow + Dan and column Retu; for example, with
                ' PI_FirstRow 10 and a field whose Dan is 1, the cell written is on sheet row 11.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, "", False)

                ' This field is reset to -1, unlike the zero given to the other integer fields.
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, -1, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, 0, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, "", False)

                '電区は初期表示の電区とする
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, m_DenkuSir(m_nInitDenkuIdx).DENKU_CD, False)
                ' Code and text both come from the same m_DenkuSir entry, so the pair stays
                ' matched; m_nInitDenkuIdx must be a valid index into m_DenkuSir, or the Catch
                ' below reports the error.
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, m_DenkuSir(m_nInitDenkuIdx).DENKU_RM, False)

                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(56).Dan, .Fld(56).Retu, 0, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)
                ' Fields 7, 8 and 39 are cleared only when this usage setting is Ari; otherwise
                ' whatever they hold is left in place.
                If FK01.gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)
                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "", False)
                End If

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, "", False)
                ' Likewise, fields 13 and 14 are reset to zero only when this setting is Ari.
                If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, 0, False)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0, False)
                End If

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, "", False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, 0, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "", False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, "", False)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, 0, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "", False)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(36).Dan, .Fld(36).Retu, 0, False)
                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, "", False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, 0, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, 0, False)

                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(57).Dan, .Fld(57).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(60).Dan, .Fld(60).Retu, 0, False)

                ' The date field is cleared by passing an empty string rather than a date value.
                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(61).Dan, .Fld(61).Retu, "", False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(62).Dan, .Fld(62).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(63).Dan, .Fld(63).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(64).Dan, .Fld(64).Retu, 0, False)

                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, "", False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, 0, False)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, 0, False)
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, 0, False)
                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, 0, False)

                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, 0, False)

            End With

            ' Runs after all the values are reset, so the row's cell state is applied against the
            ' blank values.
            SpdSetCellState_OneLine(PI_FirstRow)

            '合計更新
            If PI_RefreshTotal = True Then
                ' Called only when PI_RefreshTotal is True, its default; passing False leaves the
                ' totals unchanged.
                RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            ' Frame 0 is this method, so the message names this class and this method rather than
            ' the place where the exception started.
            Dim sf As StackFrame = st.GetFrame(0)
            L_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod.Name
        Finally
            ' L_Msg is non-empty only when the Catch ran, so the box appears only on failure; the
            ' exception is not rethrown, and the caller carries on.
            If L_Msg <> "" Then
                MessageBox.Show(L_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
