' Shows stock movement lines in the main spread grid, adds blank input rows, and greys out or
' restores a row block when its delete checkbox changes. SetSpdFromList clears the grid and calls
' SpdAddNewRow once per record, so each record gets its own block of DanSuu sheet rows. It fills
' that block's cells by the row offset (Dan) and column (Retu) of each m_SpdInfo field, then
' applies the m_GamenKyoka permissions and puts the editor on the first editable cell, recorded in
' m_curRow/m_curCol. SpdInput_On_DelChk reacts to the delete check on one block, then renumbers
' the rows and refreshes the totals.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001

#Region "***** メンバー *****"

#End Region

#Region "***** 処理 *****"
#Region "***** スプレットへの設定処理、入力制御処理 *****"


    '■機能　　：スプレットからレコードクラスへの設定処理
    '■返り値　：処理結果 =0:正常  以外:異常
    '■機能説明：
    Private Function SetSpdFromList(PI_Bd As List(Of StockMovementSlips.MovementLine), ByRef PO_ErrMsg As String) As Integer
        Dim nRowCnt As Integer
        Dim nBaseRowPos As Integer

        ' Starts at -255 and is set to 0 only after the whole body has run, so an exception
        ' returns -255 with the error text in PO_ErrMsg.
        SetSpdFromList = -255

        Try
            PO_ErrMsg = ""
            ' Empties the grid first so that loaded records replace earlier content instead of
            ' being appended below it.
            spd1_Main.RowCount = 0

            '行追加
            With m_SpdInfo   '１個目明細部
                For nRowCnt = 0 To PI_Bd.Count - 1
                    SpdAddNewRow(spd1_Main.RowCount)
                    ' The block's first row is computed from the record index, not from RowCount;
                    ' for example, with DanSuu 2 the fourth record (index 3) starts at row 6. This
                    ' matches the row SpdAddNewRow appended at only while every earlier call added
                    ' DanSuu rows.
                    nBaseRowPos = nRowCnt * .DanSuu

                    ' The row header shows the record's line number, replacing the "*" marker that
                    ' SpdAddNewRow puts on new rows.
                    spd1_Main.RowHeader.Cells(nBaseRowPos, 0).Value = PI_Bd(nRowCnt).LINE_NO
                    ' Loaded rows always start with the delete checkbox unchecked.
                    SetCellValue_Boolean(spd1_Main, nBaseRowPos + .Fld(0).Dan, .Fld(0).Retu, False, False)
                    ' These two cells overwrite the default slip division that SpdAddNewRow wrote
                    ' from m_Denku.
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(23).Dan, .Fld(23).Retu, PI_Bd(nRowCnt).DENKU_CD, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(1).Dan, .Fld(1).Retu, PI_Bd(nRowCnt).DENKU_RM, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(2).Dan, .Fld(2).Retu, PI_Bd(nRowCnt).HIN_CD, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(3).Dan, .Fld(3).Retu, PI_Bd(nRowCnt).HIN_NM1, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(4).Dan, .Fld(4).Retu, PI_Bd(nRowCnt).KIKAKU, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(5).Dan, .Fld(5).Retu, PI_Bd(nRowCnt).SOUKO_CD, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(6).Dan, .Fld(6).Retu, PI_Bd(nRowCnt).SOUKO_RM, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(7).Dan, .Fld(7).Retu, PI_Bd(nRowCnt).LOT_NO, False)
                    Dim WK_RENBAN As String = ""
                    ' A LOT_RENBAN of 0 is shown as an empty cell instead of "0".
                    If PI_Bd(nRowCnt).LOT_RENBAN <> 0 Then WK_RENBAN = CStr(PI_Bd(nRowCnt).LOT_RENBAN)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(8).Dan, .Fld(8).Retu, WK_RENBAN, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(38).Dan, .Fld(38).Retu, PI_Bd(nRowCnt).LOT_IN_YMD, False)
                    SetCellValue_Date(spd1_Main, nBaseRowPos + .Fld(9).Dan, .Fld(9).Retu, PI_Bd(nRowCnt).SELL_BY_YMD, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(10).Dan, .Fld(10).Retu, PI_Bd(nRowCnt).G_TANKA_FL, False)

                    ' Quantity per case and case count are written only when this option equals
                    ' Ari; otherwise those cells keep what the new row gave them.
                    If FK01.gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(11).Dan, .Fld(11).Retu, PI_Bd(nRowCnt).IRI_SUR, False)
                        SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(12).Dan, .Fld(12).Retu, PI_Bd(nRowCnt).CASE_SUR, False)
                    End If
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(15).Dan, .Fld(15).Retu, PI_Bd(nRowCnt).JUR, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(13).Dan, .Fld(13).Retu, PI_Bd(nRowCnt).Hin_JUR_TANI_NM, False)
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(14).Dan, .Fld(14).Retu, PI_Bd(nRowCnt).SUR, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(16).Dan, .Fld(16).Retu, PI_Bd(nRowCnt).TANI_NM, False)

                    ' Fld(17) takes TANKA_JUR when G_TANKA_FL is "K" and TANKA for any other
                    ' value. The same flag is written into Fld(10) above.
                    If PI_Bd(nRowCnt).G_TANKA_FL = "K" Then
                        SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(17).Dan, .Fld(17).Retu, PI_Bd(nRowCnt).TANKA_JUR, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(17).Dan, .Fld(17).Retu, PI_Bd(nRowCnt).TANKA, False)
                    End If
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(18).Dan, .Fld(18).Retu, PI_Bd(nRowCnt).KIN, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(19).Dan, .Fld(19).Retu, PI_Bd(nRowCnt).BIKOU, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(20).Dan, .Fld(20).Retu, PI_Bd(nRowCnt).BIKOU2, False)
                    ' Any nonzero CHECK_MK shows as checked.
                    SetCellValue_Boolean(spd1_Main, nBaseRowPos + .Fld(21).Dan, .Fld(21).Retu, PI_Bd(nRowCnt).CHECK_MK <> 0, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(22).Dan, .Fld(22).Retu, PI_Bd(nRowCnt).MEI_SEQ, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(24).Dan, .Fld(24).Retu, PI_Bd(nRowCnt).HIN_SYU_CD, False)
                    SetCellValue_String(spd1_Main, nBaseRowPos + .Fld(26).Dan, .Fld(26).Retu, PI_Bd(nRowCnt).Hin_JIGYOU_CD, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(27).Dan, .Fld(27).Retu, PI_Bd(nRowCnt).Hin_LOT_FL, False)
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(28).Dan, .Fld(28).Retu, PI_Bd(nRowCnt).Hin_TANI_JUR, False)
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(29).Dan, .Fld(29).Retu, PI_Bd(nRowCnt).Hin_HIRI_SUR, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(30).Dan, .Fld(30).Retu, PI_Bd(nRowCnt).Hin_ZAIKO_YOUHI, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(31).Dan, .Fld(31).Retu, PI_Bd(nRowCnt).Hin_GENKA_HOU, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(32).Dan, .Fld(32).Retu, PI_Bd(nRowCnt).Hin_KNG_HSU_FL, False)
                    'NO006────────────────────────────────────
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(33).Dan, .Fld(33).Retu, PI_Bd(nRowCnt).GenTnk_Standard, False)
                    SetCellValue_Decimal(spd1_Main, nBaseRowPos + .Fld(34).Dan, .Fld(34).Retu, PI_Bd(nRowCnt).GenTnk_Zaiko, False)
                    'NO006────────────────────────────────────
                    '無効行制御
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(35).Dan, .Fld(35).Retu, PI_Bd(nRowCnt).LotUriCnt, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(36).Dan, .Fld(36).Retu, PI_Bd(nRowCnt).LotNskCnt, False)
                    SetCellValue_Integer(spd1_Main, nBaseRowPos + .Fld(37).Dan, .Fld(37).Retu, PI_Bd(nRowCnt).LotPrdCnt, False)
                    ' The delete checkbox is unlocked only when row deletion is allowed and all
                    ' three counts sum to zero. For example, counts 0, 1, 0 sum to 1, so the box
                    ' is locked.
                    If m_GamenKyoka.RowDel = True AndAlso
                                PI_Bd(nRowCnt).LotUriCnt + PI_Bd(nRowCnt).LotNskCnt + PI_Bd(nRowCnt).LotPrdCnt = 0 Then
                        spd1_Main.Cells(nBaseRowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = False
                        SetCellState_Editable(spd1_Main, nBaseRowPos + .Fld(0).Dan, .Fld(0).Retu, True)
                    Else
                        spd1_Main.Cells(nBaseRowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = True
                        SetCellState_Editable(spd1_Main, nBaseRowPos + .Fld(0).Dan, .Fld(0).Retu, False)
                    End If

                    'セルの状態設定　会社別(通常はコメント)
                    SpdSetCellState_OneLine(nBaseRowPos)

                Next
            End With

            '行追加許可なら、入力用行を追加
            If m_GamenKyoka.RowAdd = True Then SpdAddNewRow(spd1_Main.RowCount)
            '明細への入力を許可しないなら、入力禁止設定
            If m_GamenKyoka.EditValue = False Then
                ' When editing is not allowed, every displayed cell is locked and set to
                ' UnEditable_Skip, including the input row just added. The RowCount check avoids
                ' building a range that ends at row -1.
                With spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            '先頭行の先頭項目へ
            If spd1_Main.RowCount > 0 Then
                ' The starting cell skips any frozen rows and columns.
                Dim nFirstRow As Integer = 0
                Dim nFirstCol As Integer = 0
                With MainSpread.ActiveSheet
                    If .FrozenRowCount > 0 Then nFirstRow = .FrozenRowCount
                    If .FrozenColumnCount > 0 Then nFirstCol = .FrozenColumnCount
                    .SetActiveCell(nFirstRow, nFirstCol)
                End With
                MainSpread.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                With MainSpread
                    ' Searches from cell (0,0) for the next editable cell and stores it in
                    ' m_curRow/m_curCol. That cell replaces the active cell set just above and is
                    ' where the editor is opened.
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
                ShowEditor(m_curRow, m_curCol, False, False)
            End If

            SetSpdFromList = 0

        Catch ex As Exception
            ' The message appends the current method's declaring type and name, read from the top
            ' stack frame.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '   処理概要：入力用行を追加する
    '   機能解説：呼び出し元のSPREADは呼び出し前に行うこと
    '   備考    ：
    '-------------------------------------------------------------------------------
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim MsgText As String = ""

        Try

            ' Appends one block with the "*" header marker and then writes the initial slip
            ' division chosen by m_nInitDenkuIdx.
            AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, cellBorderType.Meisai_Top, "*")
            With m_SpdInfo
                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(23).Dan, .Fld(23).Retu, m_Denku(m_nInitDenkuIdx).DENKU_CD, False)
                SetCellValue_String(spd1_Main, PI_RowPos + .Fld(1).Dan, .Fld(1).Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)

                ' The delete checkbox is unlocked only when the block is not the last one in the
                ' grid. For example, with DanSuu 2, a block appended at row 4 makes RowCount 6; 4
                ' < 4 is false, so the trailing input row stays locked. For loaded rows,
                ' SetSpdFromList sets this lock again afterwards.
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < spd1_Main.RowCount - .DanSuu Then
                    spd1_Main.Cells(PI_RowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = False
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(0).Dan, .Fld(0).Retu, True)
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(0).Dan, .Fld(0).Retu).Locked = True
                    SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(0).Dan, .Fld(0).Retu, False)
                End If

            End With

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            MsgText = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors are reported only by this message box, and the caller gets no failure signal.
            If MsgText <> "" Then MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub


    ''' <summary>
    ''' PI_FirstRow must be the first sheet row of a record block, because all rows are reached as
    ''' offsets from it.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim MsgText As String = ""

        Try
            '行削除チェックマーク
            With m_SpdInfo.Fld(0)
                ' The checked state decides the branch: checked greys and disables the block,
                ' unchecked restores it.
                If GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu) = True Then
                    '行のすべてのセルを編集禁止に
                    For I As Integer = PI_FirstRow To PI_FirstRow + m_SpdInfo.DanSuu - 1
                        ' Covers every row of the block and every displayed column after the
                        ' checkbox column. The checkbox itself stays editable, so the user can
                        ' untick it again.
                        For J As Integer = m_SpdInfo.Fld(0).Retu + 1 To m_SpdInfo.ColCnt_Dsp - 1
                            SetCellState_Editable(spd1_Main, I, J, False)
                        Next
                    Next
                    ' The check mark cell (Fld(21)) is also locked, beyond the editable state set
                    ' in the loop above.
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(21).Dan, m_SpdInfo.Fld(21).Retu).Locked = True

                    With spd1_Main.Cells(PI_FirstRow, m_SpdInfo.Fld(0).Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1)
                        ' The grey background covers the same area that was made non-editable.
                        .BackColor = SpdComm.spdDeathRowBackColor
                    End With
                Else
                    '行のセルを編集可に
                    With spd1_Main.Cells(PI_FirstRow, m_SpdInfo.Fld(0).Retu + 1, PI_FirstRow + m_SpdInfo.DanSuu - 1, m_SpdInfo.ColCnt_Dsp - 1)
                        ' Resets the whole area to the default background first, so that
                        ' SpdSetCellState_OneLine can reapply per-cell states and the
                        ' required-field colouring.
                        .BackColor = CtlDef.lockedBackColor
                    End With
                    '必須セル色付け
                    SpdSetCellState_OneLine(PI_FirstRow)
                End If
                '自動採番
                SpdReNumber()
            End With

            ' Totals are refreshed in both branches.
            RefreshTotal(PI_FirstRow)  'NO004

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            MsgText = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If MsgText <> "" Then MessageBox.Show(MsgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


#End Region
#End Region
#Region "***** 共通ルーチン *****"



#End Region
End Class
