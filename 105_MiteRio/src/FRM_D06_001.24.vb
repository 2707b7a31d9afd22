' Fills the main spread from a list of detail records, giving each record a block of DanSuu sheet
' rows. Each value goes to the cell at the block's first row plus the field's Dan row offset, in
' the field's Retu column, both read from the m_SpdInfo layout table. After filling, it sets lock
' state, text and back colours per record, appends a blank entry row when the form allows adding
' rows, and locks everything when editing is not allowed. It then moves focus to the first
' editable cell found by SearchNextCell, leaving that position in m_curRow/m_curCol for
' ShowEditor. It returns 0 on success, or -255 with a message in PO_ErrMsg when an exception is
' caught.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Partial Public Class FRM_D06_001
    Inherits MiteRio.FRM_COM01_001

    '-------------------------------------------------------------------------------
    ' スプレッド　共通定義
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' 状態ステータス
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    ' 中間で呼び出し
    '-------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------
    '　　関数：    SetSpdFromList
    '   概要：　　 DataList　→　spd変数 セット
    '-------------------------------------------------------------------------------
    '   引数：    PI_Bd
    '　          Byref PO_ErrMsg
    '-------------------------------------------------------------------------------
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D06_Jyu.gtypJyuBd), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim iRow1 As Integer
        ' Sheet row where the current record's block starts; every cell write in the loop adds a
        ' field's Dan offset to it.
        Dim iRowToSet1 As Integer

        ' The failure code stays as the result whenever an exception jumps to the Catch, because 0
        ' is assigned only as the last step of the Try.
        SetSpdFromList = -255

        Try

            ' Cleared first so that a caller seeing 0 also gets an empty message.
            PO_ErrMsg = ""

            ' Emptying the sheet makes the block for record 0 start at row 0, which the offset
            ' iRow1 * DanSuu below relies on.
            Me.spd1_Main.RowCount = 0

            With m_SpdInfo
                For iRow1 = 0 To PI_Bd.Count - 1

                    ' Rows are appended at the current end before any value is written. The
                    ' computed start row matches the appended rows only if each call adds DanSuu
                    ' rows.
                    SpdAddNewRow(Me.spd1_Main.RowCount)
                    ' Example: with DanSuu = 2, the record at index 2 starts at sheet row 4, and a
                    ' field whose Dan is 1 lands on row 5.
                    iRowToSet1 = iRow1 * .DanSuu


                    ' The line number goes only in the row header of the block's first row, header
                    ' column 0.
                    Me.spd1_Main.RowHeader.Cells(iRowToSet1, 0).Value = PI_Bd(iRow1).LINE_NO


                    Call SetCellValue_Boolean(Me.spd1_Main, iRowToSet1 + .Fld(0).Dan, .Fld(0).Retu, PI_Bd(iRow1).DelChk, False)           '削除チェック

                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(38).Dan, .Fld(38).Retu, PI_Bd(iRow1).DENKU_CD, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(1).Dan, .Fld(1).Retu, PI_Bd(iRow1).DENKU_RM, False)
                    ' The raw shipping flag is kept in field 45, while field 2 below receives the
                    ' readable label built from it.
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(45).Dan, .Fld(45).Retu, PI_Bd(iRow1).SYUKKA_FL, False)

                    Dim wstrFl As String = ""
                    ' All maps to 完納 and Itibu maps to 一部. Any other value, including one the enum
                    ' does not define, shows as 未納.
                    Select Case PI_Bd(iRow1).SYUKKA_FL
                        Case genmSyukkaFl.All
                            wstrFl = "完納"
                        Case genmSyukkaFl.Itibu
                            wstrFl = "一部"
                        Case Else
                            wstrFl = "未納"
                    End Select
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(2).Dan, .Fld(2).Retu, wstrFl, False)

                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(iRow1).HIN_CD, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(iRow1).HIN_NM1, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(iRow1).KIKAKU, False)

                    ' Warehouse fields are written only when warehouse use is enabled. Otherwise
                    ' those cells keep whatever the row held when it was appended.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(iRow1).SOUKO_CD, False)
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(iRow1).SOUKO_RM, False)
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(39).Dan, .Fld(39).Retu, PI_Bd(iRow1).Sou_JIGYOU_CD, False)
                    End If


                    Call SetCellValue_Date(Me.spd1_Main, iRowToSet1 + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(iRow1).NOUKI_YMD, False)

                    ' Pack quantity and case count follow the same rule under their own enable
                    ' setting.
                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        '入数
                        Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(14).Dan, .Fld(14).Retu, PI_Bd(iRow1).IRI_SUR, False)
                        'CASE数
                        Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(15).Dan, .Fld(15).Retu, PI_Bd(iRow1).CASE_SUR, False)
                    End If

                    ' Both price flags are written as strings, not integers.
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(12).Dan, .Fld(12).Retu, PI_Bd(iRow1).G_TANKA_FL, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(13).Dan, .Fld(13).Retu, PI_Bd(iRow1).TANKA_FL, False)

                    ' Quantity (JUR) and its unit name from the item sit in fields 17/18, separate
                    ' from SUR and its unit in fields 16/19.
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(17).Dan, .Fld(17).Retu, PI_Bd(iRow1).JUR, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(18).Dan, .Fld(18).Retu, PI_Bd(iRow1).Hin_JUR_TANI_NM, False)

                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(16).Dan, .Fld(16).Retu, PI_Bd(iRow1).SUR, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(19).Dan, .Fld(19).Retu, PI_Bd(iRow1).TANI_NM, False)

                    ' Cost price, cost excluding tax, unit price and amount fill fields 22 to 25.
                    ' The external unit price and amount go to fields 20/21.
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(22).Dan, .Fld(22).Retu, PI_Bd(iRow1).GENTANKA, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(23).Dan, .Fld(23).Retu, PI_Bd(iRow1).GEN_ZEIOFF, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(24).Dan, .Fld(24).Retu, PI_Bd(iRow1).TANKA, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(25).Dan, .Fld(25).Retu, PI_Bd(iRow1).KIN, False)

                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(20).Dan, .Fld(20).Retu, PI_Bd(iRow1).GAI_TANKA, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(21).Dan, .Fld(21).Retu, PI_Bd(iRow1).GAI_KIN, False)

                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(iRow1).SOUKO_CD, False)
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(iRow1).SOUKO_RM, False)
                        Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(39).Dan, .Fld(39).Retu, PI_Bd(iRow1).Sou_JIGYOU_CD, False)
                    End If


                    ' Lot number, lot sequence, sell-by date and lot receipt date. The receipt
                    ' date is written with the string setter, not the date setter.
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(8).Dan, .Fld(8).Retu, PI_Bd(iRow1).LOT_NO, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(iRow1).LOT_RENBAN, False)
                    Call SetCellValue_Date(Me.spd1_Main, iRowToSet1 + .Fld(11).Dan, .Fld(11).Retu, PI_Bd(iRow1).SELL_BY_YMD, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(57).Dan, .Fld(57).Retu, PI_Bd(iRow1).LOT_IN_YMD, False)

                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(26).Dan, .Fld(26).Retu, PI_Bd(iRow1).BIKOU, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(27).Dan, .Fld(27).Retu, PI_Bd(iRow1).BIKOU2, False)

                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(28).Dan, .Fld(28).Retu, PI_Bd(iRow1).SIRSK_CD, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(29).Dan, .Fld(29).Retu, PI_Bd(iRow1).SIRSK_RM, False)

                    ' HDATA_NO is stored in field 56 as an integer cell.
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(56).Dan, .Fld(56).Retu, PI_Bd(iRow1).HDATA_NO, False)

                    Call SetCellValue_Boolean(Me.spd1_Main, iRowToSet1 + .Fld(30).Dan, .Fld(30).Retu, PI_Bd(iRow1).CHECK_MK, False)


                    ' Shipment count is stored in the sheet and also decides below whether the
                    ' delete check can be changed.
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(46).Dan, .Fld(46).Retu, PI_Bd(iRow1).SyukkaCnt, False)      '20200720

                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(40).Dan, .Fld(40).Retu, PI_Bd(iRow1).KAZEI_CD, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(31).Dan, .Fld(31).Retu, PI_Bd(iRow1).KAZEI_RM, False)

                    ' Line sequence, data numbers, estimate number, tax rate, tax-excluded amount
                    ' and tax are carried in the sheet with the visible fields.
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(34).Dan, .Fld(34).Retu, PI_Bd(iRow1).JMEI_SEQ, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(35).Dan, .Fld(35).Retu, PI_Bd(iRow1).MDATA_NO, False)
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(36).Dan, .Fld(36).Retu, PI_Bd(iRow1).MIT_NO, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(37).Dan, .Fld(37).Retu, PI_Bd(iRow1).MMEI_SEQ_for_JyuSumiFlUpd, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(41).Dan, .Fld(41).Retu, PI_Bd(iRow1).ZEIRIT, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(43).Dan, .Fld(43).Retu, PI_Bd(iRow1).ZEIOFF, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(44).Dan, .Fld(44).Retu, PI_Bd(iRow1).ZEI, False)


                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(32).Dan, .Fld(32).Retu, PI_Bd(iRow1).HIN_SYU_CD, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(33).Dan, .Fld(33).Retu, PI_Bd(iRow1).HIN_SYU_BNR, False)

                    ' Item master attributes (business unit, lot flag, unit quantity, per-pack
                    ' quantity, stock need, costing method, standard and stock cost prices) are
                    ' copied per line.
                    Call SetCellValue_String(Me.spd1_Main, iRowToSet1 + .Fld(47).Dan, .Fld(47).Retu, PI_Bd(iRow1).Hin_JIGYOU_CD, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(48).Dan, .Fld(48).Retu, PI_Bd(iRow1).Hin_LOT_FL, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(49).Dan, .Fld(49).Retu, PI_Bd(iRow1).Hin_TANI_JUR, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(50).Dan, .Fld(50).Retu, PI_Bd(iRow1).Hin_HIRI_SUR, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(51).Dan, .Fld(51).Retu, PI_Bd(iRow1).Hin_ZAIKO_YOUHI, False)
                    Call SetCellValue_Integer(Me.spd1_Main, iRowToSet1 + .Fld(52).Dan, .Fld(52).Retu, PI_Bd(iRow1).Hin_GENKA_HOU, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(53).Dan, .Fld(53).Retu, PI_Bd(iRow1).GenTnk_Standard, False)
                    Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(54).Dan, .Fld(54).Retu, PI_Bd(iRow1).GenTnk_ZaikoTnk, False)

                    ' Field 55 is filled only for lot costing. For any other costing method it is
                    ' left as appended.
                    If PI_Bd(iRow1).Hin_GENKA_HOU = genmGenkaHou.Lot Then
                        '原価方法=Lot(1:Lot)の場合、原価単価の項目には、入力された単価を編集
                        Call SetCellValue_Decimal(Me.spd1_Main, iRowToSet1 + .Fld(55).Dan, .Fld(55).Retu, PI_Bd(iRow1).GENTANKA, False)
                    End If
                    '削除行は編集不可にする
                    If m_GamenKyoka.RowDel _
                        AndAlso PI_Bd(iRow1).SyukkaCnt = 0 Then
                        '削除可能な場合
                        Me.spd1_Main.Cells(iRowToSet1 + .Fld(0).Dan, .Fld(0).Retu).Locked = False       '削除チェックON/OFF
                        ' The delete check is unlocked only when the form allows row deletion and
                        ' the line has no shipments. For example, SyukkaCnt = 1 keeps it locked
                        ' even with deletion allowed.
                        Call SetCellState_Editable(Me.spd1_Main, iRowToSet1 + .Fld(0).Dan, .Fld(0).Retu, True)
                    Else
                        Me.spd1_Main.Cells(iRowToSet1 + .Fld(0).Dan, .Fld(0).Retu).Locked = True        '削除チェックON/OFF
                        ' Locked and marked non-editable together, so both the sheet lock and the
                        ' helper's display state agree.
                        Call SetCellState_Editable(Me.spd1_Main, iRowToSet1 + .Fld(0).Dan, .Fld(0).Retu, False)
                    End If

                    ' The nested With is the same m_SpdInfo. The colour range spans every row of
                    ' the block and every display column from 0.
                    With m_SpdInfo
                        ' The comparison is on the exact string "491". Any other code, including
                        ' an empty one, takes the black branch.
                        If PI_Bd(iRow1).DENKU_CD = "491" Then
                            '独自データ(送料・期間消化品)No=491の場合、文字色を「青」に変更
                            Me.spd1_Main.Cells(iRowToSet1, 0, iRowToSet1 + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Blue
                        Else
                            '通常の場合、文字色を「黒」に変更
                            Me.spd1_Main.Cells(iRowToSet1, 0, iRowToSet1 + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = System.Drawing.Color.Black
                        End If
                    End With

                    ' Runs after the delete-check lock above, so a deleted line keeps the delete
                    ' check's own state while the rest of its block is frozen.
                    If PI_Bd(iRow1).DelChk Then
                        '削除フラグが設定されていた場合には、その行のセルを編集不可とする
                        For iRowIdx As Integer = iRowToSet1 To iRowToSet1 + .DanSuu - 1
                            ' Starting one column after the delete check's column leaves that
                            ' column and every column to its left untouched in every row of the
                            ' block.
                            For iColIdx As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                                Call SetCellState_Editable(Me.spd1_Main, iRowIdx, iColIdx, False)
                            Next
                        Next

                        '訂正○などの表示フィールドを入力不可とする
                        Me.spd1_Main.Cells(iRowToSet1 + m_SpdInfo.Fld(30).Dan, m_SpdInfo.Fld(30).Retu).Locked = True

                        'Delフィールドをバックカラーを薄い赤に設定
                        Me.spd1_Main.Cells(iRowToSet1, .Fld(0).Retu + 1, iRowToSet1 + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = spdDeathRowBackColor

                    Else
                        'セルフォント・編集可否を初期状態に設定
                        Call SpdSetCellState_OneLine(iRowToSet1)
                    End If

                Next

                ' Runs once after the loop, so the blank entry row always follows the last data
                ' block.
                If m_GamenKyoka.RowAdd Then
                    '追加可能な場合
                    Call SpdAddNewRow(Me.spd1_Main.RowCount)
                End If

                ' When editing is not allowed, this also locks the blank entry row appended just
                ' above.
                If m_GamenKyoka.EditValue = False Then
                    'スプレッドを入力不可にする
                    With Me.spd1_Main
                        ' Guards the range: with no rows, RowCount - 1 would be -1.
                        If .RowCount > 0 Then
                            ' Locks every row from 0 to the last, over all display columns.
                            .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            Call SetCellState(Me.spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                        End If
                    End With
                End If


                'アクティブセル設定
                If Me.spd1_Main.RowCount > 0 Then
                    ' Focus handling works through spd1 and its ActiveSheet, not through spd1_Main
                    ' directly.
                    With Me.spd1


                        '------------------------------------------------------------------------------------
                        '初期フォーカスセル位置を設定。一番上の行とする
                        '------------------------------------------------------------------------------------
                        Dim intTopRow As Integer = 0    'フォーカスを設定する行位置
                        ' Both start at 0 and move past frozen rows or columns only when the sheet
                        ' has them.
                        Dim intLeftCol As Integer = 0   '　　〃　　　　　列位置

                        With .ActiveSheet
                            ' Example: with 1 frozen row and 2 frozen columns, the initial active
                            ' cell is (1, 2).
                            If .FrozenRowCount > 0 Then intTopRow = .FrozenRowCount    '行固定後の行位置を取得
                            If .FrozenColumnCount > 0 Then intLeftCol = .FrozenColumnCount  '列固定後の列位置を取得
                            .SetActiveCell(intTopRow, intLeftCol)
                        End With
                        ' Scrolls so the active cell is at the top-left of the view before the
                        ' search moves it.
                        .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        '------------------------------------------------------------------------------------

                        '★データのある次の編集可能セルにフォーカス移動
                        Call SearchNextCell(m_SpdInfo, _
                                            .ActiveSheet, 0, 0, _
                                            SpdComm2.SearchDirection.NextEditableNoSkip, _
                                            m_curRow, m_curCol)

                        ' The search starts at (0, 0), not at the frozen-adjusted cell. The
                        ' position set here is whatever it left in m_curRow/m_curCol.
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        ' The editor control shown next uses the same m_curRow/m_curCol.
                        .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        '----------------------------------------------------------------
                        'エディタコントロール表示　制御
                        '----------------------------------------------------------------
                        Call ShowEditor(m_curRow, m_curCol, False, False)
                        '----------------------------------------------------------------

                    End With
                End If

            End With

            ' Reached only when every step above completed without an exception.
            SetSpdFromList = 0

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names this method and
            ' the type it was reached through.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Message layout: exception text, a blank line, the type name, then the method name,
            ' separated by CR-LF.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function


End Class
