' Sets, for one record of the main spread, which cells the user may edit, based on values already
' in that record and on form-wide settings. Every cell is addressed as the record's first row plus
' the field's Dan offset in m_SpdInfo.Fld, at that field's Retu column, so one record can span
' several sheet rows. The Fld(43) value chooses between two rule sets. Within the first set,
' whether Fld(3) holds text and which three-digit code is in Fld(29) decide which fields open or
' lock. The switches gunyUSE_SOUKO and gunyUSE_IRISU_CASE decide whether Fld(7) and
' Fld(10)/Fld(11) are touched at all, m_Target.TUKA_CD chooses between two field pairs, and any
' exception becomes a message box instead of reaching the caller.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

#Region "スプレッド関係クラス(Spread)"

#Region "セル状態設定（１行）"
    ''' <summary>
    ''' セル状態設定（１行）
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

        ' These three counters feed the sum checks below for codes 010, 020 and 030, which open a
        ' field only when their sum is zero.
        Dim WW_TyokoryoKakutei As Integer
        Dim WW_ZaikoKakutei As Integer
        Dim WW_DetailsTogetu As Integer
        Dim WW_ErrMsg As String = ""

        Try
            With m_SpdInfo

                ' Fld(43) decides the main branch: zero selects the first rule set, any other
                ' value the second. For example, with the record starting at sheet row 10 and
                ' Fld(43).Dan = 1, the value is read from row 11 at column Fld(43).Retu.
                Dim WW_denKbn As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu)
                Dim WW_denId As Integer = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu)

                ' The code is compared as text against three-digit strings, so a value such as
                ' "10" without its leading zero matches none of them and falls to the Case Else
                ' rules.
                Dim WW_htKBN As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu)
                ' A blank or all-space Fld(3), checked with Trim below, is treated as a record
                ' with no ID yet.
                Dim WW_htID As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)
                Dim WW_strein As String = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)

                ' The integer in Fld(40) is taken as a FKDef.genmZaikoYouhi value; Fld(7) is
                ' opened only when it equals Need.
                Dim WW_zaiRyouyou As FKDef.genmZaikoYouhi = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu)

                Dim WW_Hyoji As Boolean

                If WW_denKbn = 0 Then

                    ' For codes 010, 020 and 030, Fld(1) is editable only when the counter sum is
                    ' zero; any other code makes it editable.
                    Select Case WW_htKBN
                        Case "010", "020", "030"
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, (WW_TyokoryoKakutei + WW_ZaikoKakutei + WW_DetailsTogetu) = 0)
                        Case Else
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)
                    End Select

                    ' These three fields open whenever Fld(43) is zero, whatever the code or ID;
                    ' the other branch opens the same three at its end.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(C_HD_PANEL_HEIGHT).Dan, .Fld(C_HD_PANEL_HEIGHT).Retu, True)
                    ' Fld(24) has its Locked flag cleared directly on the sheet cell as well as
                    ' through the SpdComm call.
                    spd1_Main.Cells(PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu).Locked = False
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, True)

                    ' No ID yet: item name, item number and revision are set by code, and every
                    ' other field that the ID-present branch might open is locked.
                    If Trim(WW_htID) = "" Then
                        Select Case WW_htKBN
                            Case "010", "020", "030", "012", "022", "032", "013", "023", "033", "014"
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)      '品名
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)     '品番
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)     '改訂

                            ' Code 090 gets the same three settings as the Case Else branch: item
                            ' name locked, item number and revision open.
                            Case "090"
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)     '品名
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)      '品番
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)      '改訂

                            Case Else
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)     '品名
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)      '品番
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)      '改訂
                        End Select

                        ' Fld(7), and Fld(10)/Fld(11) below, are only changed when their form-wide
                        ' switch is Ari; otherwise their current state is left as it was.
                        If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                        End If
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                        If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                        End If
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)

                    Else
                        ' ID present: the defaults below are applied first and the code-specific
                        ' Select further down overrides some of them. Swapping that order would
                        ' undo the overrides.
                        Select Case WW_htKBN
                            Case "010", "020", "030"
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, (WW_TyokoryoKakutei + WW_ZaikoKakutei + WW_DetailsTogetu) = 0)     '品名
                            Case Else
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)      '品名
                        End Select
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)      '品番
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)      '改訂
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, True)
                        If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, True)
                            Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, True)
                        End If
                        ' Fld(13) opens only when setting item 11 of g_Settei is on; the same
                        ' setting controls whether its text is visible at the end.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, g_Settei.Hyoji_ItemValue(11))
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)
                        ' Exactly one pair is opened. With TUKA_CD "JPY", Fld(18)/Fld(19) are
                        ' editable and Fld(16)/Fld(17) are locked; with any other code, for
                        ' example "USD", it is the reverse.
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, m_Target.TUKA_CD = "JPY")
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, m_Target.TUKA_CD = "JPY")
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, m_Target.TUKA_CD <> "JPY")
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, m_Target.TUKA_CD <> "JPY")
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, True)

                        ' Code-specific overrides. Codes not listed here keep the defaults above,
                        ' and in that case Fld(7) is not touched in this branch.
                        Select Case WW_htKBN
                            Case "010", "020", "030"
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' Fld(7) opens only when Fld(40) is Need and the counter sum
                                    ' is zero; for example, a 020 record whose Fld(40) is anything
                                    ' but Need gets Fld(7) locked. Fld(6) stays open for these
                                    ' codes.
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_zaiRyouyou = FKDef.genmZaikoYouhi.Need AndAlso (WW_TyokoryoKakutei + WW_ZaikoKakutei + WW_DetailsTogetu) = 0)
                                End If
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)

                            ' For 012, 022 and 032, Fld(7) follows the Need check alone, and
                            ' Fld(6) is locked.
                            Case "012", "022", "032"
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_zaiRyouyou = FKDef.genmZaikoYouhi.Need)
                                End If
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)

                            ' For 013, 023, 033 and 014, both Fld(7) and Fld(6) are locked, and
                            ' the rest of the defaults stay as set above.
                            Case "013", "023", "033", "014"
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                End If
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)

                            ' Code 090 locks almost every field the defaults opened. Fld(3),
                            ' Fld(4), Fld(5), Fld(6), Fld(9) and Fld(22) stay editable.
                            Case "090"
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                End If
                                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                                End If
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, False)
                        End Select
                    End If

                Else
                    ' Non-zero Fld(43): Fld(1) and item name are locked, item number and revision
                    ' stay open, and Fld(22) is open. Fld(13)'s editability is not changed in this
                    ' branch.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                    If WW_denKbn <> 0 Then
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, True)
                    Else
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)
                    End If
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)     '品名
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)      '品番
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)      '改訂
                    ' As in the first branch, Fld(7) and Fld(10)/Fld(11) are only locked when
                    ' their form-wide switch is Ari.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                    End If
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, False)
                        Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)
                    End If
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, False)
                    ' Same currency rule as for a record with an ID: only the pair matching the
                    ' JPY check is editable.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, m_Target.TUKA_CD = "JPY")
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, m_Target.TUKA_CD = "JPY")
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, m_Target.TUKA_CD <> "JPY")
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, m_Target.TUKA_CD <> "JPY")
                    ' These three fields end up editable in both branches, so they can be edited
                    ' whatever Fld(43) holds.
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, True)
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(C_HD_PANEL_HEIGHT).Dan, .Fld(C_HD_PANEL_HEIGHT).Retu, True)
                    spd1_Main.Cells(PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu).Locked = False
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, True)
                End If

                ' Display of Fld(13) and Fld(14) is set for every record from setting item 11.
                ' When that item is off, the text is painted Transparent, so the values stay in
                ' the cells but cannot be seen.
                WW_Hyoji = g_Settei.Hyoji_ItemValue(11)
                ' The cast assumes the Fld(13) cell has a CurrencyCellType. Any other cell type
                ' throws InvalidCastException, which goes to the Catch below after all the
                ' editability changes have already been made.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu).CellType, CurrencyCellType).NegativeRed = WW_Hyoji
                spd1_Main.Cells(PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu).ForeColor = If(WW_Hyoji, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu).ForeColor = If(WW_Hyoji, Color.Black, Color.Transparent)

            End With

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method's own frame, so the message names
            ' this form class and this method.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ' The message holds the exception text, a blank line, then the class name and method
            ' name on separate lines.
            WW_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' The error is only shown, with C_GAMEN_NAME as the caption, and is not rethrown. The
            ' caller carries on, and cells changed before the failure keep their new state.
            If WW_ErrMsg <> "" Then
                MessageBox.Show(WW_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#End Region

End Class
