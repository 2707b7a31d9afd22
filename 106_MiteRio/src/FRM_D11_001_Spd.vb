' Decides, for one detail line of the spd1_Main sheet, which cells the user may edit, then sets
' the colour of the cost cells on that line. It first reads the line's values through
' GetCellValue_Integer and GetCellValue_String, locating each cell by the row and column offsets
' held in m_SpdInfo.Fld. One of three branches then runs: a new slip (m_UriNew.DEN_NO is
' 999999999), a line whose row key is zero, or an existing line. Inside those branches the ZAI_CD
' code group, the display code and the settings gunyUSE_SOUKO, gunyUSE_IRISU_CASE,
' gunyUSE_RELAY_SOUKO_HENKO, g_Settei.Hyoji_ItemValue(9) and (12) and m_Target.TUKA_CD choose
' individual cells. Every cell change goes through SetCellState_Editable or the Locked property,
' and the colouring then uses the same two display settings.
Imports JaMITLib
Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports System.Reflection
Imports FarPoint.Win.Spread.CellType
Imports FKDef
Imports MITI_NET
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' ｾﾙ状態設定（1行）
    ''' </summary>
    ''' <param name="PI_FirstRow">印字位置（Spreadでいうと2行目）</param>
    ''' <remarks></remarks>
    Private Sub SpdSetCellState_OneLine(ByVal PI_FirstRow As Integer)

        ' The Finally block relies on buf staying empty when no error occurs.
        Dim buf As String = ""
        ' An exception leaves the line half configured: every cell already changed keeps its new
        ' state, and the remaining cells, the colouring included, are not touched.
        Try
            ' IRISU_MAISUU is used only in the existing-line branch, where zero opens Fld(1) and
            ' any other value locks it.
            Dim IRISU_MAISUU As Integer
            Dim IRISU_SURYO As Integer
            Dim ROW_KEY As Integer
            ' ZAI_CD picks the code group inside the cleared-row and existing-line branches, and
            ' in the existing-line branch it also sets KBN590.
            Dim ZAI_CD As String
            ' ZAI_HYOUJI_KBN is compared only after Trim, so a cell holding only spaces counts as
            ' empty and takes the restricted sub-branch.
            Dim ZAI_HYOUJI_KBN As String
            Dim LOT_NO As String
            Dim HOJUU_KBN As String
            ' The three enum values below are used only in the cleared-row and existing-line
            ' branches, and only for the "510" group of codes.
            Dim LOTO_KANRI_KBN As genmLotFl
            Dim ZAIKO_KANRI_KBN As genmZaikoYouhi
            Dim GENKA_KEISAN_HOUSIKI As genmGenkaHou
            ' All cell values are read before any cell state changes, so every decision below uses
            ' the line as it stood on entry.
            With m_SpdInfo
                ' Every cell is addressed as PI_FirstRow plus the field's Dan offset, in the
                ' field's Retu column. The same offsets must be used for reading and writing, or
                ' the wrong cell changes.
                IRISU_MAISUU = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu)
                IRISU_SURYO = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu)
                ' When the slip is not new, a ROW_KEY of zero leads to the cleared-row branch, and
                ' any other value, negative included, leads to the existing-line branch.
                ROW_KEY = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu)

                ZAI_CD = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu)
                ' The display code is read from Fld(4), the same cell whose editability the
                ' cleared-row branch then decides from that value.
                ZAI_HYOUJI_KBN = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu)
                ' The lot number comes from Fld(7), but the cell that it gates further down is
                ' Fld(9).
                LOT_NO = GetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu)
                ' The integer cell values convert implicitly to these enums. A value with no
                ' matching member simply fails every equality test below, so the cell stays
                ' locked.
                LOTO_KANRI_KBN = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(55).Dan, .Fld(55).Retu)
                ZAIKO_KANRI_KBN = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(58).Dan, .Fld(58).Retu)
                GENKA_KEISAN_HOUSIKI = GetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(59).Dan, .Fld(59).Retu)


                ' A slip number of 999999999 takes the new-slip branch. It is tested before
                ' ROW_KEY, so a new slip never reaches the cleared-row or existing-line branches,
                ' whatever its row key.
                If m_UriNew.DEN_NO = 999999999 Then
                    ''新規
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)
                    '商品コード初期入力は編集不可
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                    ' For a new slip only Fld(5), 6, 25, 26, 27, 28 and 29 are opened. Every other
                    ' cell set here is locked, and Fld(1) and Fld(8) are not touched.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)

                    ' When the warehouse setting is not Ari, Fld(7) is left in whatever state it
                    ' already had.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                    End If
                    ' Fld(9) is locked for a new slip whatever the lot management or the lot
                    ' number.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)

                    '入り数
                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        ' Fld(14) and Fld(15) are changed only when the case setting is Ari.
                        ' Otherwise they keep their earlier state, here and in every later branch.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                    End If
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                    ' Fld(17) is locked here even when setting 12 is on, but setting 12 still
                    ' decides its colour after the branch.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)

                    ' In this branch the currency code is not consulted: Fld(25) opens while
                    ' Fld(24), 20 and 21 stay locked.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, True)
                    ' Locked is cleared directly before the helper call, here and for Fld(28).
                    ' Keep both calls together when changing either cell.
                    spd1_Main.Cells(PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)
                    spd1_Main.Cells(PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, True)

                    ' Fld(30) is locked for a new slip. The other two branches decide it from the
                    ' display code or the code group.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, False)
                ElseIf ROW_KEY = 0 Then
                    ''行クリアされて入った場合
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)
                    ''数量単価編集可能
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, True)

                    '増減数 ============================================================================================================
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, True)
                    ' These four cells (26, 27, 29, 28) are opened before the display-code test,
                    ' so both sub-branches below leave them editable.
                    spd1_Main.Cells(PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)
                    spd1_Main.Cells(PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, True)

                    '================================================================================================================
                    '商品コードnullの場合
                    If Trim(ZAI_HYOUJI_KBN) = "" Then
                        ' With an empty display code, the twelve listed codes open Fld(4) and lock
                        ' Fld(5) and Fld(6). Any other code, including an empty one, gets the
                        ' reverse.
                        Select Case ZAI_CD
                            Case "510", "520", "530", "511", "521", "531", "512", "522", "532", "513", "523", "533"

                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, False)
                            Case Else
                                ' For example, ZAI_CD "590" with a blank display code locks Fld(4)
                                ' and opens Fld(5) and Fld(6).
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)
                        End Select

                        If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                        End If
                        ' In this blank-display sub-branch, Fld(9) is locked whatever the lot
                        ' settings, as in the new-slip branch.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, False)
                        End If
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, False)
                        ' Unlike the new-slip branch, Fld(25) is locked here too, so with a blank
                        ' display code none of the four price cells can be edited.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, False)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, False)

                        ' Fld(30) is locked for a blank display code, and Fld(1) and Fld(8) keep
                        ' their earlier state.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, False)
                    Else
                        ''通常Ｍならかかっていた制御が外れる
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, True)
                        ' With a display code present, Fld(4), 5 and 6 all open whatever ZAI_CD
                        ' holds.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)
                        If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)
                        End If
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, True)
                        ' Setting 12 decides both whether Fld(17) is editable and, after the
                        ' branch, whether its text is visible.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(12))
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, True)

                        ' Exactly one price pair is editable. Cells 24 and 25 open only for "JPY";
                        ' cells 20 and 21 open only for any other currency code, including an
                        ' empty one.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, m_Target.TUKA_CD = "JPY")
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, m_Target.TUKA_CD = "JPY")
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, m_Target.TUKA_CD <> "JPY")
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, m_Target.TUKA_CD <> "JPY")
                        ''増減数 ============================================================================================================
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, True)

                        '================================================================================================================


                        Select Case ZAI_CD
                            ' A code outside all three groups, such as "590" or an empty string,
                            ' matches no Case here, so Fld(7), 8, 9, 22 and 23 keep their earlier
                            ' state.
                            Case "510", "520", "530", "511", "521", "531"

                                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                    ' Fld(7) opens only when stock management is Need. For
                                    ' example, ZAI_CD "520" with Need and gunyUSE_SOUKO Ari gives
                                    ' an editable Fld(7).
                                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, ZAIKO_KANRI_KBN = genmZaikoYouhi.Need)

                                End If
                                ' The lot cell opens only for a lot-managed item that already has
                                ' a non-blank lot number. A blank lot number keeps it locked even
                                ' for lot-managed items.
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, LOTO_KANRI_KBN = genmLotFl.Lot AndAlso Not LOT_NO.Trim = "")

                                '単価編集可
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, GENKA_KEISAN_HOUSIKI <> genmGenkaHou.SoukoMovingAvg AndAlso MDL_Main.g_Settei.Hyoji_ItemValue(9))
                                ' These cost cells need both a costing method other than
                                ' SoukoMovingAvg and setting 9 on. With setting 9 off they are
                                ' also drawn transparent further down.
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, GENKA_KEISAN_HOUSIKI <> genmGenkaHou.SoukoMovingAvg AndAlso MDL_Main.g_Settei.Hyoji_ItemValue(9))
                            ' The "512" series locks Fld(7), 9, 22 and 23 and leaves Fld(8) as it
                            ' was.
                            Case "512", "522", "532"
                                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                End If
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                            Case "513", "523", "533"
                                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                    ' Code "513" and its series also lock Fld(8), which the "512"
                                    ' series in this branch leaves untouched.
                                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                                End If

                                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, False)
                                End If
                                ' Apart from the extra Fld(8) lock above, this case locks the same
                                ' cells as the "512" case.
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)

                        End Select
                    End If
                Else
                    ''明細１行目
                    If IRISU_MAISUU = 0 Then
                        '行データが1行目の場合
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, True)

                    Else
                        ' Any non-zero IRISU_MAISUU, negative included, locks Fld(1). Fld(1) is
                        ' set only in this branch, so new and cleared lines keep its earlier
                        ' state.
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, False)
                    End If

                    Dim KBN590 As Boolean
                    ' KBN590 is True for every code except "590". For code "590" all four price
                    ' cells (24, 25, 20, 21) are locked whatever the currency. For example, ZAI_CD
                    ' "590" with TUKA_CD "JPY" gives False for all four.
                    KBN590 = (ZAI_CD <> "590")
                    ''通常Ｍならかかっていた制御が外れる
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, False)
                    ' On an existing line Fld(4) is always locked and Fld(5) and Fld(6) are always
                    ' open, whatever the code or the display code.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, True)

                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, True)
                        SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, True)
                    End If
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, True)

                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, True)
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, MDL_Main.g_Settei.Hyoji_ItemValue(12))
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, True)

                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, True)

                    ' For a code other than "590", the JPY test opens exactly one of the two price
                    ' pairs, as in the cleared-row branch.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, KBN590 AndAlso m_Target.TUKA_CD = "JPY")
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, KBN590 AndAlso m_Target.TUKA_CD = "JPY")

                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, KBN590 AndAlso m_Target.TUKA_CD <> "JPY")
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(21).Dan, .Fld(21).Retu, KBN590 AndAlso m_Target.TUKA_CD <> "JPY")
                    ''増減数 16/06/27 Add ===================================================================================================
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, True)
                    ' Fld(28) is not set in this branch, unlike the other two branches, so it
                    ' keeps whatever state it had.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, True)
                    'No_36 単価・金額 20120627 編集可能に
                    spd1_Main.Cells(PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, True)
                    ' Fld(30) is opened here, but the Case Else below locks it again, so it stays
                    ' open only for the codes listed in the first three cases.
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, True)
                    '=========================================================================================================================
                    Select Case ZAI_CD
                        ' "530", "531", "532" and "533" are not listed in this Select. Unlike in
                        ' the cleared-row branch, they fall through to Case Else.
                        Case "510", "520", "511", "521"
                            ' Fld(3) opens on an existing line only for this code group. Every
                            ' other code locks it.
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, True)

                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                ' Fld(7) needs both stock management Need and
                                ' gunyUSE_RELAY_SOUKO_HENKO Ari, a stricter test than the
                                ' cleared-row branch uses.
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, ZAIKO_KANRI_KBN = genmZaikoYouhi.Need And gunyUSE_RELAY_SOUKO_HENKO = genmKyokaKbn.Ari)
                            End If
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, LOTO_KANRI_KBN = genmLotFl.Lot AndAlso Not LOT_NO.Trim = "")
                            ''単価編集可
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, GENKA_KEISAN_HOUSIKI <> genmGenkaHou.SoukoMovingAvg AndAlso MDL_Main.g_Settei.Hyoji_ItemValue(9))
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, GENKA_KEISAN_HOUSIKI <> genmGenkaHou.SoukoMovingAvg AndAlso MDL_Main.g_Settei.Hyoji_ItemValue(9))


                        ' Here the warehouse setting locks Fld(8) rather than Fld(7). Fld(7) is
                        ' set on existing lines only by the first case.
                        Case "512", "522"
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)


                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                            End If

                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                        ' This case makes the same changes as the "512" case.
                        Case "513", "523"
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)

                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                            End If

                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                        ' For any unlisted code, for example "590" or "530", this case also locks
                        ' Fld(30), undoing the earlier opening.
                        Case Else
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu, False)

                            If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                                SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, False)
                            End If
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, False)
                            SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, False)

                    End Select
                End If
            End With


            ' This colouring runs after every branch, for new, cleared and existing lines alike.
            ' With setting 9 off, the cost text is drawn in Color.Transparent, so the amount is
            ' not visible.
            Dim GenkaNegativeRed As Boolean = MDL_Main.g_Settei.Hyoji_ItemValue(9)
            With m_SpdInfo.Fld(22)
                ' DirectCast throws if this cell is not a CurrencyCellType. The Catch then reports
                ' the error and the remaining colour settings are skipped.
                DirectCast(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, CurrencyCellType).NegativeRed = GenkaNegativeRed '20131128
                ' The fore colour is set on the cell itself, so it applies whether or not the cell
                ' was opened above.
                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(GenkaNegativeRed, Color.Black, Color.Transparent)
            End With
            ' Fld(23) gets the same treatment as Fld(22) from setting 9.
            With m_SpdInfo.Fld(23)
                DirectCast(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, CurrencyCellType).NegativeRed = GenkaNegativeRed '20131128
                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(GenkaNegativeRed, Color.Black, Color.Transparent)
            End With

            ' Setting 12 colours Fld(17) and Fld(18) in the same way that setting 9 colours the
            ' cost cells above.
            Dim ShikakariNegativeRed As Boolean = MDL_Main.g_Settei.Hyoji_ItemValue(12)
            With m_SpdInfo.Fld(17)
                ' If Fld(17) is not a CurrencyCellType this cast throws, and Fld(18) then keeps
                ' its old colour.
                DirectCast(spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).CellType, CurrencyCellType).NegativeRed = ShikakariNegativeRed '20131128
                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(ShikakariNegativeRed, Color.Black, Color.Transparent)
            End With
            ' Fld(18) only gets its fore colour; its cell type is never cast, so it need not be a
            ' currency cell.
            With m_SpdInfo.Fld(18)
                spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).ForeColor = If(ShikakariNegativeRed, Color.Black, Color.Transparent)
            End With


        Catch ex As Exception
            ' Frame 0 of a stack trace built here is this method, so the message names this class
            ' and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' The message holds the exception text, a blank line, the full class name and the
            ' method name.
            buf = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' An empty buf means no exception occurred. Errors are shown here and never propagate
            ' to the caller.
            If buf <> "" Then
                ' The screen constant C_GAMEN_NAME is the caption. Once the dialog closes, control
                ' returns to the caller normally.
                MessageBox.Show(buf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
