' Sets which cells of one multi-row record in the spd1_Main grid can be edited and shown, and
' renumbers the row headers of the records that are not flagged for deletion. Each cell is
' addressed as a record's first row plus m_SpdInfo.Fld(n).Dan, in column m_SpdInfo.Fld(n).Retu, so
' a field number stands for the same cell in every record. Which cells open depends on the
' record's own values, on the form-wide switches gunyUSE_SOUKO and gunyUSE_IRISU_CASE, on the
' display settings in g_Settei and on the currency m_Target.TUKA_CD. SpdReNumber walks the grid
' m_SpdInfo.DanSuu rows at a time from row 0. Both methods catch their own exceptions and show
' them in a message box instead of passing them to the caller.
Option Strict Off
Option Explicit On

Imports System.Drawing

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Applies editability for the record whose first grid row is PI_FirstRow. Fields 1 and 3 are
    ''' locked and unlocked both through the Locked property and through SetCellState_Editable;
    ''' other fields use the helper alone. A field this method does not touch in the chosen branch
    ''' keeps whatever state it had before.
    ''' </summary>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        ' Stays empty unless the Catch fills it, so Finally shows a message only after an
        ' exception, including when Exit Sub leaves early.
        Dim ERR_RTN As String = ""

        Try

            With Me
                Dim wSPECIAL_CD As String
                Dim wHINMEI_CD As String
                Dim wsysZAIKO_UMU_KBN As FKDef.genmZaikoYouhi
                Dim wsysGENKA_HOU As FKDef.genmGenkaHou
                Dim wUpdF As Boolean
                Dim wCurRow As Integer

                ' An empty grid has no record to address, so the method returns before any cell is
                ' read.
                If .spd1_Main.RowCount = 0 Then Exit Sub

                ' The flag is read at PI_FirstRow itself, in field 1's column, without adding
                ' Fld(1).Dan.
                wUpdF = SpdComm.GetCellValue_Boolean(.spd1_Main, PI_FirstRow, .m_SpdInfo.Fld(1).Retu)
                wCurRow = SpdComm.GetCellValue_Integer(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(31).Dan, .m_SpdInfo.Fld(31).Retu)
                wSPECIAL_CD = SpdComm.GetCellValue_String(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(32).Dan, .m_SpdInfo.Fld(32).Retu)
                wHINMEI_CD = SpdComm.GetCellValue_String(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(4).Dan, .m_SpdInfo.Fld(4).Retu)
                ' The Integer from GetCellValue_Integer goes into an enum variable with no
                ' explicit cast; Option Strict Off at the top of the file is what lets these two
                ' assignments compile.
                wsysZAIKO_UMU_KBN = SpdComm.GetCellValue_Integer(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(43).Dan, .m_SpdInfo.Fld(43).Retu)
                wsysGENKA_HOU = SpdComm.GetCellValue_Integer(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(44).Dan, .m_SpdInfo.Fld(44).Retu)

                ' Fields 2, 21, 22 and 23 are made editable before the branch, and no later step
                ' in this method locks them again.
                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(2).Dan, .m_SpdInfo.Fld(2).Retu, True)                            '明細の改定#は入力可
                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(21).Dan, .m_SpdInfo.Fld(21).Retu, True)               '納品期限は編集可
                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(22).Dan, .m_SpdInfo.Fld(22).Retu, True)                          'ｻﾌﾟﾗｲﾔｰ品名は入力可
                .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(23).Dan, .m_SpdInfo.Fld(23).Retu).Locked = False                             '容量は入力可
                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(23).Dan, .m_SpdInfo.Fld(23).Retu, True)

                ' A blank value in field 4 selects the data-row layout; a filled value selects the
                ' second branch.
                If Trim(wHINMEI_CD) = "" Then   'ﾃﾞｰﾀ行レイアウト 
                    ' Only special codes C10, C12 and C13 open fields 1, 3 and 4 here and lock 5
                    ' and 6; any other code, blank included, does the reverse.
                    If wSPECIAL_CD = "C10" _
                    OrElse wSPECIAL_CD = "C12" _
                    OrElse wSPECIAL_CD = "C13" Then
                        .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu).Locked = False        '品名欄は入力可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu, True)
                        .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu).Locked = False '在庫管理欄は入力可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu, True)
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(4).Dan, .m_SpdInfo.Fld(4).Retu, True)           '個数は入力可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(5).Dan, .m_SpdInfo.Fld(5).Retu, False)           '個単価は入力不可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(6).Dan, .m_SpdInfo.Fld(6).Retu, False)           '総額は入力不可
                    Else
                        .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu).Locked = True         '品名欄は入力不可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu, False)
                        .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu).Locked = True  '在庫管理欄は入力不可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu, False)
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(4).Dan, .m_SpdInfo.Fld(4).Retu, False)           '個数は入力不可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(5).Dan, .m_SpdInfo.Fld(5).Retu, True)           '個単価は入力可
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(6).Dan, .m_SpdInfo.Fld(6).Retu, True)           '総額は入力可
                    End If
                    ' When warehouse use is switched on, field 27 is locked for every
                    ' blank-field-4 record, whatever its special code.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then                                                                                           '倉庫利用あり
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(27).Dan, .m_SpdInfo.Fld(27).Retu, False)         '倉庫は必ず入力不可
                    End If
                    ' Inside this branch field 4 is already known to be blank, so this test always
                    ' holds and fields 9 and 10 are locked for every such record.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari OrElse Trim(wHINMEI_CD) = "" Then
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(9).Dan, .m_SpdInfo.Fld(9).Retu, False)
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(10).Dan, .m_SpdInfo.Fld(10).Retu, False)
                    End If
                    ' The remaining numeric fields are all locked in this layout, so only the
                    ' fields set above can take input.
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(7).Dan, .m_SpdInfo.Fld(7).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(8).Dan, .m_SpdInfo.Fld(8).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(12).Dan, .m_SpdInfo.Fld(12).Retu, False)

                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(11).Dan, .m_SpdInfo.Fld(11).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(14).Dan, .m_SpdInfo.Fld(14).Retu, False)

                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu, False)

                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(19).Dan, .m_SpdInfo.Fld(19).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(20).Dan, .m_SpdInfo.Fld(20).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(15).Dan, .m_SpdInfo.Fld(15).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(16).Dan, .m_SpdInfo.Fld(16).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(24).Dan, .m_SpdInfo.Fld(24).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(25).Dan, .m_SpdInfo.Fld(25).Retu, False)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(26).Dan, .m_SpdInfo.Fld(26).Retu, False)
                Else
                    ' With field 4 filled, fields 4 to 8, 11, 14, 24 and 25 open, and several
                    ' other fields open or stay locked according to the settings below.
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(4).Dan, .m_SpdInfo.Fld(4).Retu, True)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(5).Dan, .m_SpdInfo.Fld(5).Retu, True)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(6).Dan, .m_SpdInfo.Fld(6).Retu, True)

                    ' When the switch is not Ari, fields 9 and 10 are left as they were rather
                    ' than locked.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(9).Dan, .m_SpdInfo.Fld(9).Retu, True)
                        SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(10).Dan, .m_SpdInfo.Fld(10).Retu, True)
                    End If

                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(7).Dan, .m_SpdInfo.Fld(7).Retu, True)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(8).Dan, .m_SpdInfo.Fld(8).Retu, True)
                    ' Field 12 is editable exactly when the JUR display setting is on; the same
                    ' setting also controls whether its text is visible further down.
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(12).Dan, .m_SpdInfo.Fld(12).Retu, g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_JUR))
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(11).Dan, .m_SpdInfo.Fld(11).Retu, True)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(14).Dan, .m_SpdInfo.Fld(14).Retu, True)
                    ' Fields 19/20 and fields 15/16 take opposite conditions, so exactly one of
                    ' the two pairs opens: with TUKA_CD "JPY", 19 and 20 open and 15 and 16 lock;
                    ' with any other code, such as "USD", the reverse.
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(19).Dan, .m_SpdInfo.Fld(19).Retu, (m_Target.TUKA_CD = "JPY"))
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(20).Dan, .m_SpdInfo.Fld(20).Retu, (m_Target.TUKA_CD = "JPY"))
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(15).Dan, .m_SpdInfo.Fld(15).Retu, (m_Target.TUKA_CD <> "JPY"))
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(16).Dan, .m_SpdInfo.Fld(16).Retu, (m_Target.TUKA_CD <> "JPY"))
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(24).Dan, .m_SpdInfo.Fld(24).Retu, True)
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(25).Dan, .m_SpdInfo.Fld(25).Retu, True)
                    ' Field 26 is locked for every record that reaches this branch.
                    SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(26).Dan, .m_SpdInfo.Fld(26).Retu, False)

                    ' A special code other than these three leaves fields 1, 3, 17, 18, 27 and 28
                    ' in whatever state they already had.
                    Select Case wSPECIAL_CD
                        Case "C10"
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu).Locked = False
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu, True)
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu).Locked = False
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu, True)

                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                ' Field 27 opens only when the stock flag from field 43 equals
                                ' Need; with any other stock value it is locked.
                                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(27).Dan, .m_SpdInfo.Fld(27).Retu, (wsysZAIKO_UMU_KBN = FKDef.genmZaikoYouhi.Need))
                            End If
                            ' Fields 17 and 18 open only when both hold: the cost method from
                            ' field 44 is not SoukoMovingAvg and the GENKA display setting is on.
                            ' If either fails, both fields lock.
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu, (wsysGENKA_HOU <> FKDef.genmGenkaHou.SoukoMovingAvg) AndAlso g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_GENKA))
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu, (wsysGENKA_HOU <> FKDef.genmGenkaHou.SoukoMovingAvg) AndAlso g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_GENKA))
                        ' C12 also locks field 28 and takes back fields 25 and 26, so field 25,
                        ' opened above, ends up locked for this code.
                        Case "C12"
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu).Locked = False    '品名欄は入力可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu, True)
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu).Locked = False '在庫管理欄は入力可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu, True)
                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(27).Dan, .m_SpdInfo.Fld(27).Retu, False) '倉庫は必ず入力不可
                            End If
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(28).Dan, .m_SpdInfo.Fld(28).Retu, False)             '集計行小計は入力不可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu, False)
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu, False)
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(25).Dan, .m_SpdInfo.Fld(25).Retu, False)
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(26).Dan, .m_SpdInfo.Fld(26).Retu, False)
                        ' C13 matches C12 except that it leaves field 25 editable, as set above.
                        Case "C13"
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu).Locked = False    '品名欄は入力可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(1).Dan, .m_SpdInfo.Fld(1).Retu, True)
                            .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu).Locked = False '在庫管理欄は入力可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(3).Dan, .m_SpdInfo.Fld(3).Retu, True)
                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(27).Dan, .m_SpdInfo.Fld(27).Retu, False) '倉庫は必ず入力不可
                            End If
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(28).Dan, .m_SpdInfo.Fld(28).Retu, False)         '集計行小計は入力不可
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu, False)
                            SpdComm.SetCellState_Editable(.spd1_Main, PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu, False)
                    End Select
                End If
                ' SpdInput_On_LossChk runs only when the field-1 flag is set, and only after all
                ' editability for the record has been applied.
                If wUpdF = True Then
                    SpdInput_On_LossChk(PI_FirstRow)
                End If

                Dim b_Dispitem_Value As Boolean
                b_Dispitem_Value = g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_GENKA)
                ' CType throws if the cell's type is not CurrencyCellType; the Catch then shows
                ' the error, and the color steps after it in this block are skipped.
                CType(.spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = b_Dispitem_Value
                ' With the GENKA setting off, the value stays in the cell but is drawn in
                ' Transparent, so it is hidden on screen, and NegativeRed is off so negative
                ' values do not appear in red.
                .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(17).Dan, .m_SpdInfo.Fld(17).Retu).ForeColor = If(b_Dispitem_Value, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
                CType(.spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = b_Dispitem_Value
                .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(18).Dan, .m_SpdInfo.Fld(18).Retu).ForeColor = If(b_Dispitem_Value, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

                b_Dispitem_Value = g_Settei.Hyoji_ItemValue(enmSettei_Hyoji.Hyoji_JUR)
                CType(.spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(12).Dan, .m_SpdInfo.Fld(12).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = b_Dispitem_Value
                .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(12).Dan, .m_SpdInfo.Fld(12).Retu).ForeColor = If(b_Dispitem_Value, System.Drawing.Color.Black, System.Drawing.Color.Transparent)
                ' Field 13 follows the same JUR setting as field 12, but only its text color is
                ' changed, with no cast to a currency type.
                .spd1_Main.Cells(PI_FirstRow + .m_SpdInfo.Fld(13).Dan, .m_SpdInfo.Fld(13).Retu).ForeColor = If(b_Dispitem_Value, System.Drawing.Color.Black, System.Drawing.Color.Transparent)

            End With


        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this form's type
            ' and method name after the exception text.
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            ERR_RTN = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '関数を終了します
            If ERR_RTN <> "" Then MessageBox.Show(ERR_RTN, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub


    '=================================================================================
    '   機能      : 表示している次数において、行№を再採番する
    '=================================================================================
    Private Sub SpdReNumber()

        ' Only the Catch sets this; Finally shows a message when it is not empty.
        Dim ERR_RTN As String = ""

        Dim LASTROW As Integer
        Dim CAL_NO As Integer
        Dim ITEM_Count As Integer = 0

        Try

            With Me

                ' LASTROW starts as the index of the grid's last row; it becomes -1 when the grid
                ' is empty, and then the loop below does not run.
                LASTROW = .spd1_Main.RowCount - 1

                ' When adding rows is permitted, the last DanSuu rows are left out of the
                ' numbering.
                If m_GamenKyoka.RowAdd Then
                    LASTROW = LASTROW - m_SpdInfo.DanSuu        '1合計行目は対象外
                End If

                ' Each step visits the first row of one record. With DanSuu 2 and RowCount 10
                ' under RowAdd, LASTROW is 7 and CAL_NO takes 0, 2, 4 and 6; without RowAdd,
                ' LASTROW is 9 and CAL_NO also reaches 8.
                For CAL_NO = 0 To (LASTROW - m_SpdInfo.DanSuu + 1) Step m_SpdInfo.DanSuu    '複数行の場合考慮

                    ' Field 0 is read at its own Dan offset, but the header number is always
                    ' written on the record's first row, column 0.
                    If SpdComm.GetCellValue_Boolean(.spd1_Main, CAL_NO + .m_SpdInfo.Fld(0).Dan, .m_SpdInfo.Fld(0).Retu) Then '削除チェック
                        ' A record flagged for deletion gets an empty header and is not counted,
                        ' so the records after it keep a gap-free sequence.
                        .spd1_Main.RowHeader.Cells(CAL_NO, 0).Value = ""
                    Else
                        ' For example, if the second of three records is flagged, the headers read
                        ' 1, blank, 2.
                        ITEM_Count = ITEM_Count + 1
                        .spd1_Main.RowHeader.Cells(CAL_NO, 0).Value = ITEM_Count            '行№
                    End If

                Next CAL_NO

            End With

        Catch ex As Exception
            ' Frame 0 is this method, so the message names SpdReNumber and this form's type.
            Dim st As New StackTrace
            Dim sf As StackFrame
            sf = st.GetFrame(0)
            ERR_RTN = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            '関数を終了します
            If ERR_RTN <> "" Then MessageBox.Show(ERR_RTN, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Sub

End Class
