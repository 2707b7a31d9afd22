' Sets which cells of one record in the spread spd1_Main can be edited, and how negative amounts
' are shown in them. It first reads the record's counts, status code, detail kind and stock and
' lot flags from the record's own cells. It then applies one of three rule sets: a new slip
' (m_SirNew.DEN_NO = 999999999), an update where WW_HURIWAKE_TYUUSHI is zero, or an update where
' it is not. The status code, the sum of three quantity cells, the form switches gunyUSE_SOUKO,
' gunyUSE_IRISU_CASE and gunyUSE_RELAY_SOUKO_HENKO, and the currency m_Target.TUKA_CD refine that
' choice. Each cell is addressed as PI_FirstRow plus the field's Dan offset, at column Retu, so
' PI_FirstRow must be the record's first sheet row. Any exception ends up in a message box and is
' not rethrown.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' スプレッドセルステータスセット（1行）
    ''' </summary>
    ''' <param name="PI_FirstRow"></param>
    ''' <remarks></remarks>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)
        ' Stays empty unless the Catch block runs; the Finally block uses it to decide whether a
        ' message box is shown.
        Dim WW_ERRMSG As String = ""

        ' Every read and every editability change below sits inside this Try, so a failure partway
        ' through leaves the earlier cells changed and the later ones as they were.
        Try
            '-- 振分数(完納)
            Dim WW_HURIWAKE_KANNOU As Integer
            '-- 振分数(中止)
            Dim WW_HURIWAKE_TYUUSHI As Integer
            '-- 振分数(未引当)
            Dim WW_HURIWAKE_SETTEI As Integer
            '-- 計上済
            Dim WW_DATASUU As Integer
            '-- 手動引当数量
            Dim WW_TEHIKI As Integer
            '-- 在庫割当数量
            Dim WW_ZAIKO_WARI As Integer

            ' These three are compared as strings, so the status codes in the Select Case branches
            ' below must match the cell text exactly.
            Dim WW_DETAIL_STATUS As String
            Dim WW_DETAIL_KBN As String
            Dim WW_ZAIKO_KYOUTSUU As String

            '-- 在庫管理
            Dim WW_ZAIKOKANRYOUHI As FKDef.genmZaikoYouhi
            '-- ロット区分
            Dim WW_LOT_KBN As FKDef.genmLotFl


            ' m_SpdInfo.Fld(n) holds, for each field index, a row offset (Dan) within the record
            ' and a column (Retu); every cell access in this block adds Dan to PI_FirstRow.
            With m_SpdInfo
                ' The field numbers read here are the only inputs besides form-level state;
                ' changing a field's index in m_SpdInfo changes which cell drives these rules.
                WW_HURIWAKE_KANNOU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu)
                WW_HURIWAKE_SETTEI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu)
                WW_HURIWAKE_TYUUSHI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)
                ' WW_DETAIL_STATUS later chooses between the status-code branches; codes that no
                ' branch lists leave some cells as they were before this call.
                WW_DETAIL_STATUS = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)
                ' A blank WW_DETAIL_KBN, after Trim, picks the first sub-branch of the update path
                ' with WW_HURIWAKE_TYUUSHI = 0.
                WW_DETAIL_KBN = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                ' Only tested for being non-blank after Trim; a blank value keeps the cells at
                ' fields 9 and 11 locked in every update branch.
                WW_ZAIKO_KYOUTSUU = SpdComm.GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)

                ' The integer cell values are assigned straight to the FKDef enum types, then
                ' compared with FKDef.genmLotFl.Lot and FKDef.genmZaikoYouhi.Need.
                WW_LOT_KBN = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(48).Dan, .Fld(48).Retu)
                WW_ZAIKOKANRYOUHI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(51).Dan, .Fld(51).Retu)

                ' The sum WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI is the recurring test below:
                ' several cells can be edited only while this sum is exactly zero. For example, 0
                ' + 2 + 0 = 2 locks them.
                WW_DATASUU = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(52).Dan, .Fld(52).Retu)
                WW_TEHIKI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(53).Dan, .Fld(53).Retu)
                WW_ZAIKO_WARI = SpdComm.GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(54).Dan, .Fld(54).Retu)

                ' 999999999 in m_SirNew.DEN_NO selects the new-registration rules; any other value
                ' selects the update rules.
                If m_SirNew.DEN_NO = 999999999 Then
                    '新規登録時
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)   'ID
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, False)   '伝票No
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)   '行番
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)   '明細区分
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)    '品名
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)    '品名
                    ' The cell at field 7 is touched only when gunyUSE_SOUKO is
                    ' FKDef.genmKyokaKbn.Ari; otherwise its state is left as it was.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)   '倉庫
                    End If
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)   '引当  2012/04/03
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)   'ロット
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)   '当社単位
                    ' Fields 13 and 14 follow the same pattern under gunyUSE_IRISU_CASE, here and
                    ' in every branch below.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)   '入数
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)   'ケース
                    End If
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)   '単価
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)   '取引単位
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)   '原価単価
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)   '通過
                    ' For a new slip, field 23 is the only amount-type cell in this list left
                    ' editable, and field 16 is locked whatever g_Settei says.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, True)    '請求金額
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)   '外貨単価
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)   '外貨金額
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, True)    '税込区分
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)    '手入力区分
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, False)   '課税区分
                    '逆ザヤチェックは可とする(ADD 2012/05/18)
                    spd1_Main.Cells(PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu).Locked = False
                    ' Field 28's Locked flag is cleared directly on the spread cell before the
                    ' SetCellState_Editable call; the same pair of steps appears in all three rule
                    ' sets.
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, True)    '逆さや金額
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, False)   '移送種
                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, False)   '非請求区分
                Else
                    '更新時
                    If WW_HURIWAKE_TYUUSHI = 0 Then
                        'MOD Start 2015.02.02 計上済か否かで編集不可を制御するように変更

                        '計上済数量が0であれば入力可
                        If WW_DETAIL_STATUS = "110" OrElse WW_DETAIL_STATUS = "120" OrElse WW_DETAIL_STATUS = "130" Then
                            ' For status "110", "120" or "130", field 3 stays editable only while
                            ' the three quantities sum to zero. For example, WW_DATASUU = 1 locks
                            ' it; 0 + 0 + 0 leaves it editable. Other status codes always get True
                            ' here.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, (WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0))
                        Else
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)    '行番
                        End If

                        'MOD End 2015.02.02

                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, True)    '税込区分
                        ' Fields 24, 25 and 28 are editable whenever WW_HURIWAKE_TYUUSHI is zero,
                        ' before the detail-kind split.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)    '手入力区分

                        '逆ザヤチェックは可とする(ADD 2012/05/18)
                        spd1_Main.Cells(PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, True)    '逆さや金額

                        ' A blank detail kind locks most value cells below. A non-blank one opens
                        ' them, subject to status and currency.
                        If Trim(WW_DETAIL_KBN) = "" Then
                            If WW_HURIWAKE_KANNOU = 0 Then
                                ' Uses And, not AndAlso, so both sides are evaluated. Field 1
                                ' opens only when m_Target.HDATA_NO is non-zero and the status is
                                ' neither "190" nor "191"; HDATA_NO = 0 locks it.
                                If m_Target.HDATA_NO <> 0 And (WW_DETAIL_STATUS <> "190" And WW_DETAIL_STATUS <> "191") Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)    'ID
                                Else
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)    'ID
                                End If
                            Else
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)    'ID
                            End If

                            ' The thirteen codes listed here make field 4 editable and lock fields
                            ' 5 and 6; any other code, including "190", does the reverse.
                            Select Case WW_DETAIL_STATUS
                                Case "110", "120", "130", "111", "121", "131", "112", "122", "132", "113", "123", "133", "114"
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)    '明細区分
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)   '品名
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)   '品名

                                Case Else
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)    '明細区分
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)   '品名
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)   '品名
                            End Select

                            ' From here to the end of this sub-branch every setting is False, so
                            ' with a blank detail kind these cells are locked regardless of status
                            ' or currency.
                            If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)    '倉庫
                            End If
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)   '引当  2012/04/03
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)    '当社単位
                            If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)    '入数
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)    'ケース
                            End If

                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)    '単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)    '取引単位
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)    '原価単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)    '通過
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)    '請求金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)    '外貨単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)    '外貨金額

                            '------------------------------------------------------------------------------------------------------------
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, False)   '移送種
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, False)   '課税区分
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, False)   '非請求区分

                        Else
                            ' With a non-blank detail kind, field 1 is always locked, whatever the
                            ' values of WW_HURIWAKE_KANNOU or HDATA_NO.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)    'ID

                            If WW_DETAIL_STATUS = "110" OrElse WW_DETAIL_STATUS = "120" OrElse WW_DETAIL_STATUS = "130" Then
                                ' The same sum-is-zero rule as for field 3 above, now applied to
                                ' field 4 when the status is "110", "120" or "130".
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, (WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0))
                            Else
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)    '明細区分
                            End If
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)    '品名
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)    '品名
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)    '当社単位
                            If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, True)    '入数
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)    'ケース
                            End If
                            ' The editable flag for field 16 comes from
                            ' g_Settei.Hyoji_ItemValue(11), converted to Boolean; the same setting
                            ' also drives the negative-red display at the end of this method.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, g_Settei.Hyoji_ItemValue(11))    '単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)    '取引単位
                            ' In the next four calls, when TUKA_CD equals "JPY" fields 22 and 23
                            ' open and fields 19 and 20 lock; for any other code, including blank,
                            ' the pairs swap.
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, True)    '原価単価
                            '2012/06/14 JPY以外なら外貨項目を入力可とする
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, m_Target.TUKA_CD = "JPY")    '通過
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, m_Target.TUKA_CD = "JPY")    '請求金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, m_Target.TUKA_CD <> "JPY")    '外貨単価
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, m_Target.TUKA_CD <> "JPY")    '外貨金額
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)   '移送種
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, True)   '課税区分
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, False)   '非請求区分

                            ' This Select Case runs after the general settings above, so for code
                            ' "190" it overrides the currency-based and unit settings just made
                            ' and locks them.
                            Select Case WW_DETAIL_STATUS
                                Case "110", "120", "130"
                                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        ' For these codes, field 7 needs both
                                        ' FKDef.genmZaikoYouhi.Need and a zero quantity sum; with
                                        ' AndAlso, the sum is not checked when stock management is
                                        ' not Need.
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    '倉庫
                                    End If
                                    ' Field 9 needs three things at once: the lot flag equal to
                                    ' Lot, a non-blank WW_ZAIKO_KYOUTSUU and a zero sum. For
                                    ' example, Lot with a blank value gives False without checking
                                    ' the sum.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    '引当
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    'ロット

                                ' Unlike the codes above, field 7 here depends only on the
                                ' stock-management flag, not on the quantity sum, and field 11 is
                                ' always locked.
                                Case "111", "121", "131"
                                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need)    '倉庫
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    '引当
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット

                                ' For these codes, fields 9 and 11 are always locked and only
                                ' field 7 can open.
                                Case "112", "122", "132"
                                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need)    '倉庫
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)    '引当
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット

                                ' Fields 7, 9 and 11 are all locked for these four codes.
                                Case "113", "123", "133", "114"
                                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)    '倉庫
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)    '引当
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット

                                ' Code "190" locks the stock cells and, in addition, the unit,
                                ' price, currency and field 29 cells opened earlier in this
                                ' sub-branch. Fields 26 and 5 stay as set above.
                                Case "190"
                                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)    '倉庫
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)    '引当
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット
                                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)    '入数
                                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)    'ケース
                                    End If
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)    '単価
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)    '取引単位
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, False)    '原価単価
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)    '通過
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)    '請求金額
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)    '外貨単価
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)    '外貨金額
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, False)   '移送種
                            End Select
                        End If

                    Else
                        ' Nonzero WW_HURIWAKE_TYUUSHI: field 1 depends only on WW_HURIWAKE_KANNOU
                        ' being zero; HDATA_NO and the status code play no part here.
                        If WW_HURIWAKE_KANNOU = 0 Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)    'ID
                        Else
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)    'ID
                        End If
                        ' Field 4 is always locked in this branch, while the name, unit and
                        ' price-related cells open.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)    '明細区分
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)    '品名
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)    '品名
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)    '当社単位
                        If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, True)    '入数
                            SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)    'ケース
                        End If
                        ' Same g_Settei.Hyoji_ItemValue(11) rule for field 16 as in the other
                        ' update branch.
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, g_Settei.Hyoji_ItemValue(11))    '単価
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)    '取引単位
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, True)    '原価単価
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)   '移送種
                        '2012/06/14 JPY以外なら外貨項目を入力可とする
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, m_Target.TUKA_CD = "JPY")    '通過
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, m_Target.TUKA_CD = "JPY")    '請求金額
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, m_Target.TUKA_CD <> "JPY")    '外貨単価
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, m_Target.TUKA_CD <> "JPY")    '外貨金額
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, True)    '税込区分
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)    '手入力区分
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, True)   '課税区分

                        '逆ザヤチェックは可とする(ADD 2012/05/18)
                        spd1_Main.Cells(PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu).Locked = False
                        SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, True)    '逆さや金額

                        ' Only codes in the 110 to 133 groups and "114" are handled here; any
                        ' other code, such as "190", leaves fields 3, 7, 9 and 11 as they were.
                        Select Case WW_DETAIL_STATUS
                            Case "110", "120", "130"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)    '行番
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    ' In this branch, field 7 also needs gunyUSE_RELAY_SOUKO_HENKO
                                    ' to be Ari and does not check the quantity sum. The And
                                    ' evaluates both comparisons.
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need And gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari)    '倉庫
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    '引当
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    'ロット

                            Case "111", "121", "131"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)    '行番
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need And gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari)    '倉庫
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, WW_LOT_KBN = FKDef.genmLotFl.Lot AndAlso WW_ZAIKO_KYOUTSUU.Trim() <> "" AndAlso WW_DATASUU + WW_TEHIKI + WW_ZAIKO_WARI = 0)    '引当
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット

                            Case "112", "122", "132"
                                ' For these codes field 3 is locked, unlike the "110" and "111"
                                ' groups, where it is opened.
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)    '行番
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, WW_ZAIKOKANRYOUHI = FKDef.genmZaikoYouhi.Need And gunyUSE_RELAY_SOUKO_HENKO = FKDef.genmKyokaKbn.Ari)    '倉庫
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)    '引当
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット

                            ' The last group locks fields 3, 7, 9 and 11 together.
                            Case "113", "123", "133", "114"
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)    '行番
                                If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                                    SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)    '倉庫
                                End If
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)    '引当
                                SpdComm.SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, False)    'ロット
                        End Select
                    End If
                End If

                '------------------------------------------------------------------------------------------------------------------------------
                Dim WW_NEGATIVE_RED As Boolean
                ' Runs after every branch, including new registration. The Boolean from
                ' Hyoji_ItemValue(11) decides both the red-negative flag and the text colour.
                WW_NEGATIVE_RED = g_Settei.Hyoji_ItemValue(11)
                ' Casts the cell type to CurrencyCellType; a cell at field 16 with any other cell
                ' type throws here, and the Catch block reports it.
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = WW_NEGATIVE_RED
                ' True gives black text in fields 16 and 17; False sets Color.Transparent.
                spd1_Main.Cells(PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu).ForeColor = If(WW_NEGATIVE_RED = True, Color.Black, Color.Transparent)
                spd1_Main.Cells(PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu).ForeColor = If(WW_NEGATIVE_RED = True, Color.Black, Color.Transparent)

                Dim WW_NT_NEGATIVE_RED As Boolean
                ' The same red-negative and colour rule for the cell found with C_HD_PANEL_HEIGHT
                ' as the field index, driven by Hyoji_ItemValue(12) instead of 11.
                WW_NT_NEGATIVE_RED = g_Settei.Hyoji_ItemValue(12)
                CType(spd1_Main.Cells(PI_FirstRow + .Fld(C_HD_PANEL_HEIGHT).Dan, .Fld(C_HD_PANEL_HEIGHT).Retu).CellType, FarPoint.Win.Spread.CellType.CurrencyCellType).NegativeRed = WW_NT_NEGATIVE_RED
                spd1_Main.Cells(PI_FirstRow + .Fld(C_HD_PANEL_HEIGHT).Dan, .Fld(C_HD_PANEL_HEIGHT).Retu).ForeColor = If(WW_NT_NEGATIVE_RED = True, Color.Black, Color.Transparent)
                '------------------------------------------------------------------------------------------------------------------------------
            End With

        Catch ex As Exception
            ' A new StackTrace built here has this method as frame 0, so the message names this
            ' method's class and method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' The message is the exception text, a blank line, the reflected type name, then the
            ' method name, each on its own line.
            WW_ERRMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
        Finally
            ' Shown only when the Catch block filled WW_ERRMSG; the caller gets no exception and
            ' cannot tell that the cell states may be only partly applied.
            If WW_ERRMSG <> "" Then
                MessageBox.Show(WW_ERRMSG, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
