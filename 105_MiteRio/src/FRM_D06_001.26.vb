' Handles a change of the 電区 code on one multi-row line of the spd1_Main grid. It reads the line's
' cells through m_SpdInfo field positions, where each Fld(n) gives a row offset Dan from the
' line's first row and a column Retu. It then reapplies the quantity and price signs from the
' m_Denku entry for the code, and for ordinary-type codes clears or defaults fields by code group.
' Next it recomputes the cost unit price and either a yen or a foreign-currency value through the
' AutoCalc_* helpers, cascading into SpdInput_On_Genka and then SpdInput_On_Kin or
' SpdInput_On_GaiKin. Finally it recolours the line, refreshes cell state, may append a new line
' at the grid's end and refreshes totals. Option Strict Off lets Integer cell values go straight
' into the FKDef enum locals and lets the Date getter's result be compared with an empty string.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports FarPoint.CalcEngine
Imports FarPoint.Win

Partial Public Class FRM_D06_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' PI_FirstRow is the first grid row of the logical line, and every cell address below is
    ''' PI_FirstRow plus a field's Dan offset. PI_RefreshTotal defaults to True; passing False skips
    ''' only the RefreshTotal call at the very end, and all cell writes and cascaded recalculations
    ''' still happen.
    ''' </summary>
    Private Sub SpdInput_On_Denku(ByVal PI_FirstRow As Integer, Optional ByVal PI_RefreshTotal As Boolean = True)

        'インプット　OnChange	電区変更

        Dim LOC_ERRORMSG As String = ""

        ' Any exception ends the remaining steps and is turned into a message shown in Finally, so
        ' nothing propagates to the caller. Cells already written before the failure keep their
        ' new values.
        Try

            ' Looked up from the code in field 38 and used only to index m_Denku for the sign
            ' multipliers SUR_FUGO and TANKA_FUGO.
            Dim LOC_Denku_Idx As Integer                        '電区　Idx
            Dim LOC_Denku_SHU_FLG As Integer                    '電区　種類フラグ(0:通常品 1~2:溶解在庫 3:入庫 4:直送)
            Dim LOC_Denku_CD As String                          '電区　コード
            Dim LOC_Denku_SCD As String                         '電区　サブコード

            ' These locals carry the values read from the grid, after sign and reset changes, into
            ' the AutoCalc_* calls. Whatever they hold when the Select ends is what the
            ' calculations use.
            Dim LOC_SUR As Decimal                              '数量
            Dim LOC_KGKAKE As String                            '金額掛区分
            Dim LOC_TKKAKE As String                            '単価掛区分
            Dim LOC_SIIRE_TANKA_V As Decimal                    '仕入単価(仮)
            Dim LOC_GAI_TANKA_V As Decimal                      '外貨単価(仮)
            Dim LOC_GENKA_TANKA As Decimal                      '原価単価
            Dim LOC_GENKA_KIN_V As Decimal                      '原価金額(仮)
            Dim LOC_KIN As Decimal                              '金額
            Dim LOC_GAI_GENKA_TANKA As Decimal                  '外貨原価単価
            ' Filled from an Integer cell and passed to AutoCalc_Genka; the Case Else reset sets
            ' it back to Normal.
            Dim LOC_LOT_FLG As FKDef.genmLotFl                  'ロットフラグ
            Dim LOC_LOT_NO As Decimal                           'ロット№(0)
            Dim LOC_ZAIKO_YOUHI_KBN As FKDef.genmZaikoYouhi     '在庫用否区分
            Dim LOC_GENKA_HOU As FKDef.genmGenkaHou             '原価計算方法

            ' Stays 0 unless the 入数/ケース option gunyUSE_IRISU_CASE is Ari, so with the option off
            ' the AutoCalc_* helpers always receive 0 here.
            Dim LOC_KINGAKU As Decimal
            Dim LOC_LolIrisu As Decimal

            '金額掛区分、単価掛区分の取得
            LOC_KGKAKE = "P"
            LOC_TKKAKE = "P"

            LOC_GENKA_HOU = FKDef.genmGenkaHou.Lot

            ' Initialised here because field 15 is read only under the option check below.
            LOC_KINGAKU = 0

            'グリッド値の取得----------------------------------------------------------
            With m_SpdInfo

                '表示行・列位置は同じ

                '電区フラグの取得
                LOC_Denku_SHU_FLG = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu)
                '電区コード
                LOC_Denku_CD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)
                'Index取得
                LOC_Denku_Idx = FK07.FK07_GetDenkuIdx(m_Denku, LOC_Denku_CD)
                '電区サブコード
                LOC_Denku_SCD = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu)

                ' Field 15 is read only when the option is on; the same condition guards its sign
                ' step and its reset in Case Else, so the cell is left untouched when the option
                ' is off.
                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    LOC_KINGAKU = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu)
                End If

                ' These cell values replace the "P" defaults set above before either is used.
                LOC_KGKAKE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu)
                LOC_TKKAKE = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu)

                '数量(手入力)*************************************************************
                LOC_SUR = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu)
                ' Field 16 is read next to the quantity and gets the same quantity sign and reset
                ' treatment, then goes to all three AutoCalc_* helpers.
                LOC_LolIrisu = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu)

                '金額*******************************************************************
                LOC_SIIRE_TANKA_V = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu)
                ' Field 24 is the input to AutoCalc_Kin, whose result is written to field 25 in
                ' the yen branch.
                LOC_GENKA_KIN_V = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu)

                '単価*******************************************************************
                LOC_GAI_TANKA_V = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu)

                ' Lot flag (48), lot number (49), stock-need class (51) and cost method (52) are
                ' read so the calculation uses the line's current settings. Only the lot flag and
                ' cost method actually reach AutoCalc_Genka.
                LOC_LOT_FLG = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu)
                LOC_LOT_NO = SpdComm.GetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu)
                LOC_ZAIKO_YOUHI_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu)
                LOC_GENKA_HOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu)

                '符号掛け
                If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                    ' Sign is forced from the code rather than kept from the entry. Taking Abs
                    ' first and multiplying by the sign makes the result independent of what the
                    ' user typed; with SUR_FUGO = -1, an entered 12 or -12 both become -12, and
                    ' with +1 both become 12.
                    LOC_KINGAKU = Math.Abs(LOC_KINGAKU) * m_Denku(LOC_Denku_Idx).SUR_FUGO
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, LOC_KINGAKU, False)
                End If
                ' Quantity-type values (fields 15, 17, 16) use SUR_FUGO, while price-type values
                ' (fields 22, 24, 20) use TANKA_FUGO, so the two groups can carry different signs
                ' for the same code.
                LOC_SUR = Math.Abs(LOC_SUR) * m_Denku(LOC_Denku_Idx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, LOC_SUR, False)

                LOC_LolIrisu = Math.Abs(LOC_LolIrisu) * m_Denku(LOC_Denku_Idx).SUR_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, LOC_LolIrisu, False)

                ' Each sign change is written back at once, so the grid matches the locals even
                ' for codes that skip the Select below.
                LOC_SIIRE_TANKA_V = Math.Abs(LOC_SIIRE_TANKA_V) * m_Denku(LOC_Denku_Idx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, LOC_SIIRE_TANKA_V, False)

                ' Field 24 is corrected the same way before it is handed to AutoCalc_Kin.
                LOC_GENKA_KIN_V = Math.Abs(LOC_GENKA_KIN_V) * m_Denku(LOC_Denku_Idx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, LOC_GENKA_KIN_V, False)

                ' The foreign-currency price in field 20 is corrected the same way before it is
                ' handed to AutoCalc_GaiKin.
                LOC_GAI_TANKA_V = Math.Abs(LOC_GAI_TANKA_V) * m_Denku(LOC_Denku_Idx).TANKA_FUGO
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, LOC_GAI_TANKA_V, False)


                '電区内容による変更----------------------------------------------------
                If LOC_Denku_SHU_FLG = 0 Then
                    '---通常品---------------------------------------

                    Select Case LOC_Denku_CD

                        '------------------------------------
                        '溶解
                        '------------------------------------
                        Case "410", "420", "430"

                            '納入場所
                            If LOC_Denku_SCD = "" Then
                                ' With an empty sub code, only fields 4 and 5 are cleared and
                                ' everything else on the line is kept.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                            Else
                                ' The date in field 10 is defaulted from txtNoukiYmd only when the
                                ' cell is empty, so a date already on the line is never
                                ' overwritten here.
                                If SpdComm.GetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu) = "" _
                                    Then SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, Trim(txtNoukiYmd.Text), False)
                            End If

                            '------------------------------------
                            '下期繰越
                            '------------------------------------
                        Case "412", "422", "432"

                            '納入場所
                            If LOC_Denku_SCD = "" Then
                                ' Codes 412/422/432 clear fields 4 and 5 on an empty sub code,
                                ' exactly like the 410 group.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                            Else
                                ' Fields 6, 7 and 39 are cleared only when the 倉庫 option
                                ' gunyUSE_SOUKO is Ari. The same guard appears in the 413 group
                                ' and in Case Else.
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "", False)
                                End If
                                ' With a sub code present, this group blanks fields 8, 9, 11, 57,
                                ' 55 and 10 regardless of the option above.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0, False)

                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                ' Here the fields are addressed through m_SpdInfo directly; this
                                ' is the same object as the With target, so the row and column are
                                ' the same as .Fld(57).
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(57).Dan, m_SpdInfo.Fld(57).Retu, "", False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu, 0, False) '誘導振替処理区分を0に
                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "", False)
                                '単価************************************************************************
                                LOC_SIIRE_TANKA_V = 0
                                ' Zeroing the local as well as the cell means AutoCalc_Genka below
                                ' computes from a unit price of 0, which leaves field 23 written
                                ' by the calculation rather than by the explicit 0 on the next
                                ' line.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, LOC_SIIRE_TANKA_V, False)
                                ' Field 23 is zeroed here, but the AutoCalc_Genka result later
                                ' overwrites it in every path that reaches the calculation.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0, False)

                                '取引先
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, "", False)
                                ' Clearing fields 28 and 29 is what separates this group from the
                                ' 413 group, which keeps them.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, "", False)
                            End If

                            '------------------------------------
                            '入庫
                            '------------------------------------
                        Case "413", "423", "433"

                            '納入場所
                            If LOC_Denku_SCD = "" Then
                                ' Codes 413/423/433 behave like the 412 group, except that fields
                                ' 28 and 29 are left as they were.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                            Else
                                ' Fields 6, 7 and 39 are cleared only when gunyUSE_SOUKO is Ari,
                                ' as in the 412 group.
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)
                                    SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "", False)
                                End If
                                ' With a sub code present, fields 8, 9, 11, 57, 55 and 10 are
                                ' blanked regardless of the option above.
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0, False)

                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(57).Dan, m_SpdInfo.Fld(57).Retu, "", False)
                                SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu, 0, False) '誘導振替処理区分を0に
                                SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "", False)

                                '単価************************************************************************
                                LOC_SIIRE_TANKA_V = 0
                                ' Zeroing the local here feeds 0 into AutoCalc_Genka, as in the
                                ' 412 group.
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, LOC_SIIRE_TANKA_V, False)
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0, False)
                            End If

                        ' Any other code on an ordinary-type line resets almost the whole line,
                        ' including the sub code in field 3 that the other branches test. Every
                        ' local passed to the AutoCalc_* helpers is also zeroed, so the
                        ' recalculation that follows runs on zeros.
                        Case Else
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, "", False)
                            ' Fields 6, 7 and 39 are cleared only when gunyUSE_SOUKO is Ari.
                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, "", False)
                                SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, "", False)
                            End If
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, "", False)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, 0, False)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(57).Dan, m_SpdInfo.Fld(57).Retu, "", False)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + m_SpdInfo.Fld(55).Dan, m_SpdInfo.Fld(55).Retu, 0, False)
                            SpdComm.SetCellValue_Date(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, "", False)
                            ' Fields 14 and 15 exist only under the 入数/ケース option, matching the
                            ' guarded read of field 15 above.
                            If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, 0, False)
                                LOC_KINGAKU = 0
                                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, LOC_KINGAKU, False)
                            End If

                            ' Both 掛区分 fields go back to "P", and the local copies are updated
                            ' too, so AutoCalc_Genka and AutoCalc_Kin receive "P".
                            LOC_KGKAKE = "P"
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, LOC_KGKAKE, False)
                            LOC_TKKAKE = "P"
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, LOC_TKKAKE, False)
                            ' Quantity and 入数 are zeroed in both the grid and the locals; their
                            ' companion fields 18 and 19 are blanked alongside.
                            LOC_SUR = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, LOC_SUR, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, "", False)
                            LOC_LolIrisu = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, LOC_LolIrisu, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, "", False)
                            ' Each input/result pair is reset together: 22/23, 24/25 and 20/21, so
                            ' no stale result survives next to a zero input.
                            LOC_SIIRE_TANKA_V = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, LOC_SIIRE_TANKA_V, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, 0, False)
                            LOC_GENKA_KIN_V = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, LOC_GENKA_KIN_V, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, 0, False)
                            LOC_GAI_TANKA_V = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, LOC_GAI_TANKA_V, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, 0, False)
                            ' Fields 26 to 29, 40 and 31 are blanked as strings.
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, "", False)

                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, "", False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, "", False)

                            ' Fields 41 to 44, 32, 33 and 47 are reset to empty or zero.
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, 0, False)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, 0, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, 0, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, 0, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, "", False)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, 0, False)
                            SpdComm.SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, "", False)

                            ' Lot flag and stock-need class go back to Normal and NotNeed, and
                            ' their locals follow; field 52 is set to 0 in the cell only, so
                            ' LOC_GENKA_HOU keeps the value read earlier.
                            LOC_LOT_FLG = FKDef.genmLotFl.Normal
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu, LOC_LOT_FLG, False)
                            LOC_LOT_NO = 0
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(49).Dan, .Fld(49).Retu, LOC_LOT_NO, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(50).Dan, .Fld(50).Retu, 0, False)
                            LOC_ZAIKO_YOUHI_KBN = FKDef.genmZaikoYouhi.NotNeed
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu, LOC_ZAIKO_YOUHI_KBN, False)
                            SpdComm.SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu, 0, False)
                            ' Fields 53 to 55 are zeroed as Decimal; field 55 was already set to 0
                            ' as an Integer a few lines above.
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu, 0, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu, 0, False)
                            SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu, 0, False)
                    End Select

                End If

            End With

            '原価計算(スプレッドグリッドまわり)------------------------------------------
            With m_SpdInfo
                '雑価計算　数量、単価、金額　原価単価、原価金額  2002--10/25

                AutoCalc_Genka(LOC_SUR, LOC_KGKAKE, LOC_KINGAKU, LOC_LOT_FLG, LOC_LolIrisu, LOC_SIIRE_TANKA_V, LOC_GENKA_HOU, m_Toksk.KNG_HSU_FL, LOC_GENKA_TANKA)
                ' AutoCalc_Genka gets quantity, 金額掛区分, amount, lot flag, 入数, the signed unit
                ' price, cost method and the customer's rounding flag, and its result goes into
                ' field 23. This always runs, so field 23 is recomputed even for codes outside the
                ' Select.
                SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, LOC_GENKA_TANKA, False)

                '原価計算(単価計算)**********************************************************
                Call SpdInput_On_Genka(PI_FirstRow, False)


                ' The branch is chosen by the target's currency code. For "JPY", field 24 feeds
                ' AutoCalc_Kin into field 25 and then SpdInput_On_Kin; otherwise field 20 feeds
                ' AutoCalc_GaiKin into field 21 using GAI_KIN_KETA, and then SpdInput_On_GaiKin.
                ' Each cascaded handler is called with False, and the one RefreshTotal call at the
                ' end depends on this method's own flag.
                If m_Target.TUKA_CD = "JPY" Then
                    ' Uses 単価掛区分 rather than the 金額掛区分 passed to AutoCalc_Genka.
                    AutoCalc_Kin(LOC_SUR, LOC_TKKAKE, LOC_KINGAKU, LOC_LolIrisu, LOC_GENKA_KIN_V, m_Toksk.KNG_HSU_FL, LOC_KIN)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, LOC_KIN, False)

                    '原価計算(金額計算)    ********************************************************
                    Call SpdInput_On_Kin(PI_FirstRow, False)
                Else
                    ' The foreign path also receives the target's GAI_KIN_KETA, which the yen path
                    ' does not get.
                    AutoCalc_GaiKin(LOC_SUR, LOC_TKKAKE, LOC_KINGAKU, LOC_LolIrisu, LOC_GAI_TANKA_V, m_Toksk.KNG_HSU_FL, m_Target.GAI_KIN_KETA, LOC_GAI_GENKA_TANKA)
                    SpdComm.SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, LOC_GAI_GENKA_TANKA, False)

                    '原価計算(外貨金額計算)    ********************************************************
                    Call SpdInput_On_GaiKin(PI_FirstRow, False)
                End If
            End With

            'スプレッドの電区が締行の時
            With m_SpdInfo
                ' The colour covers every row of the logical line (DanSuu rows) across the
                ' displayed columns (ColCnt_Dsp). The Else sets the colour back to black, so a
                ' line that stops being 491 does not keep the blue.
                If LOC_Denku_CD = "491" Then
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                Else
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                End If
            End With

            '状態セット
            Call SpdSetCellState_OneLine(PI_FirstRow)

            '行追加可の場合
            If m_GamenKyoka.RowAdd = True Then
                '最終行の場合
                If PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu Then
                    '最終行の電区が 490(残渣)の時
                    If LOC_Denku_CD = "490" OrElse LOC_Denku_CD = "491" Then
                        ' This runs only on the last logical line; for example, with RowCount 30
                        ' and DanSuu 3 that line starts at row 27. Field 0 of that line is
                        ' unlocked and made editable only when row deletion is allowed and the
                        ' line is ordinary type (flag 0).
                        If m_GamenKyoka.RowDel = True AndAlso LOC_Denku_SHU_FLG = 0 Then '通常品の場合だけ可能
                            With m_SpdInfo.Fld(0)
                                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = False
                                Call SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Dan, .Retu, True)
                            End With
                        End If
                        '行追加処理
                        Call SpdAddNewRow(spd1_Main.RowCount)
                        Call SpdReNumber()
                    End If
                End If
            End If

            '合計出し
            If PI_RefreshTotal = True Then Call RefreshTotal(PI_FirstRow)

        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message names this method even
            ' when the exception came from a callee such as AutoCalc_Genka.
            Dim LOC_FRAME As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LOC_ERRORMSG = ex.Message & vbNewLine & vbNewLine & LOC_FRAME.GetMethod.ReflectedType.ToString() & vbNewLine & LOC_FRAME.GetMethod.Name
        Finally
            ' The dialog appears only when the Catch filled in a message, so a normal run shows
            ' nothing.
            If LOC_ERRORMSG <> "" Then MessageBox.Show(LOC_ERRORMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
