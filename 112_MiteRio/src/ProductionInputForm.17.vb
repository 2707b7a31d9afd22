' Fills the production detail grid spd1_Main from a list of detail records and maintains its
' per-record editing state. SetSpdFromList clears the sheet and appends one block of DanSuu sheet
' rows per record through SpdAddNewRow. It then writes each field at the row offset (.Dan) and
' column (.Retu) given by m_SpdInfo.Fld, and sets locks from the m_GamenKyoka permissions.
' SpdInput_On_DelChk runs when a block's delete flag changes: it greys out or restores that block,
' then refreshes numbering and totals. All three methods catch their own exceptions;
' SetSpdFromList reports failure through its return value and PO_ErrMsg, and the other two show a
' message box.
Imports FarPoint.Win.Spread.CellType
Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    'フォーム固有定数

    'フォームデータ変数


    Private Function SetSpdFromList(ByVal PI_Bd As List(Of ProductionSlipStore.ProductionDetail), _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Failure code that remains the result if an exception is caught; only a complete pass
        ' reaches Return 0.
        SetSpdFromList = -255
        Try

            PO_ErrMsg = ""
            Dim iCnt As Integer
            ' Sheet row where the current record's block starts; the value of every field cell is
            ' added to it.
            Dim nDtlRow As Integer                 'データグリッド行位置
            With m_SpdInfo
                ' Emptying the sheet first makes the append position and the computed block start
                ' agree.
                spd1_Main.RowCount = 0

                'データグリッドに１レコード出力
                For iCnt = 0 To PI_Bd.Count - 1

                    'データグリッドへ１行追加
                    Call SpdAddNewRow(spd1_Main.RowCount)
                    ' Assumes each SpdAddNewRow call appended DanSuu rows, so record iCnt begins
                    ' at iCnt * DanSuu. For example, with DanSuu = 2 the fourth record (iCnt = 3)
                    ' starts at sheet row 6 and occupies rows 6 and 7.
                    nDtlRow = iCnt * .DanSuu                         'データグリッド行位置

                    'データグリットに１レコード出力
                    spd1_Main.RowHeader.Cells(nDtlRow, 0).Value = PI_Bd(iCnt).LINE_NO
                    '削除フラグ
                    With .Fld(0)
                        ' Loaded records always start with the delete flag cleared, whatever the
                        ' source data holds.
                        SpdComm.SetCellValue_Boolean(spd1_Main, nDtlRow + .Dan, .Retu, False, False)
                    End With
                    '電区CD
                    With .Fld(22)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).DENKU_CD, False)
                    End With
                    '電区略称
                    With .Fld(1)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).DENKU_RM, False)
                    End With
                    '品名ＣＤ
                    With .Fld(2)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).HIN_CD, False)
                    End With
                    '品名
                    With .Fld(3)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).HIN_NM1, False)
                    End With
                    '規格
                    With .Fld(4)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).KIKAKU, False)
                    End With
                    ' Warehouse code and name are written only when warehouse use is set to Ari;
                    ' otherwise those cells keep what SpdAddNewRow put there.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        '倉庫CD
                        With .Fld(5)
                            SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).SOUKO_CD, False)
                        End With
                        '倉庫名称
                        With .Fld(6)
                            SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).SOUKO_RM, False)
                        End With
                    End If
                    'ロット番号
                    With .Fld(7)
                        ' The lot number is trimmed before display, so padded values from the
                        ' record show without surrounding spaces.
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).LOT_NO.Trim, False)
                    End With
                    'ロット連番(表示しない)
                    With .Fld(8)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).LOT_RENBAN, False)
                    End With
                    '賞味期限
                    With .Fld(9)
                        SpdComm.SetCellValue_Date(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).SELL_BY_YMD, False)
                    End With
                    '仕込年月日
                    With .Fld(31)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).LOT_IN_YMD, False)
                    End With
                    'G単価フラグ
                    With .Fld(10)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).G_TANKA_FL, False)
                    End With
                    '構成数量
                    With .Fld(11)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).KOUSEI_SUR, False)
                    End With
                    '数量
                    With .Fld(12)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).SUR, False)
                    End With
                    '単位名
                    With .Fld(13)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).TANI_NM, False)
                    End With
                    '構成重量
                    With .Fld(14)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).KOUSEI_JUR, False)
                    End With
                    '重量
                    With .Fld(15)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).JUR, False)
                    End With
                    '単価
                    With .Fld(16)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).TANKA, False)
                    End With
                    '金額
                    With .Fld(17)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).KIN, False)
                    End With
                    '備考
                    With .Fld(18)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).BIKOU, False)
                    End With
                    '備考2
                    With .Fld(19)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).BIKOU2, False)
                    End With
                    'チェックマーク有無
                    With .Fld(20)
                        ' Any nonzero CHECK_MK shows as checked; zero shows as unchecked.
                        SpdComm.SetCellValue_Boolean(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).CHECK_MK <> 0, False)
                    End With
                    'SEQ
                    With .Fld(21)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).MEI_SEQ, False)
                    End With

                    '品種CD
                    With .Fld(23)
                        SpdComm.SetCellValue_String(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).HIN_SYU_CD, False)
                    End With
                    '品種バンドル数量*********************************************************130219再修正
                    With .Fld(24)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).HIN_SYU_BNR, False)
                    End With
                    '品種ロットフラグ*********************************************************130219再修正
                    With .Fld(25)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_LOT_FL, False)
                    End With
                    '品種単位重量*********************************************************130219再修正
                    With .Fld(26)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_TANI_JUR, False)
                    End With
                    '品種秤量数量*********************************************************130219再修正
                    With .Fld(27)
                        SpdComm.SetCellValue_Decimal(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_HIRI_SUR, False)
                    End With
                    '品種在庫要否
                    With .Fld(28)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_ZAIKO_YOUHI, False)
                    End With
                    '品種原価方法
                    With .Fld(29)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_GENKA_HOU, False)
                    End With
                    '品種金額指数フラグ*********************************************************130219再修正
                    With .Fld(30)
                        SpdComm.SetCellValue_Integer(spd1_Main, nDtlRow + .Dan, .Retu, PI_Bd(iCnt).Hin_KNG_HSU_FL, False)
                    End With

                    '削除フラグ列書込可否
                    If m_GamenKyoka.RowDel = True Then
                        '削除可のとき
                        With .Fld(0)
                            ' With row deletion permitted, the delete-flag cell of every loaded
                            ' record is unlocked and editable, which overrides the state
                            ' SpdAddNewRow gave it.
                            spd1_Main.Cells(nDtlRow + .Dan, .Retu).Locked = False               'Locked解除
                            SpdComm.SetCellState_Editable(spd1_Main, nDtlRow + .Dan, .Retu, True)
                        End With
                    Else
                        '削除可でないとき
                        With .Fld(0)
                            spd1_Main.Cells(nDtlRow + .Dan, .Retu).Locked = True                'Locked設定
                            SpdComm.SetCellState_Editable(spd1_Main, nDtlRow + .Dan, .Retu, False)
                        End With
                    End If

                    '電区CDの値に応じて前景色を設定
                    With m_SpdInfo
                        ' Records whose DENKU_CD is exactly "A91" get blue text across every row
                        ' of their block and every display column; all other records get black.
                        If PI_Bd(iCnt).DENKU_CD = "A91" Then
                            spd1_Main.Cells(nDtlRow, 0, nDtlRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                        Else
                            spd1_Main.Cells(nDtlRow, 0, nDtlRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                        End If
                    End With

                    ' The one-line lock settings are applied last for each record, after the
                    ' values and delete-flag state are in place, so they can depend on those cell
                    ' values.
                    Call SpdSetCellState_OneLine(nDtlRow)    '一行セルロック設定

                Next iCnt

                '新規追加可の場合は空行を書く
                If m_GamenKyoka.RowAdd = True Then
                    '新規空行セット
                    Call SpdAddNewRow(spd1_Main.RowCount)
                End If

                ' This runs after the per-row delete-flag settings and leaves them as set. It
                ' covers every display column after the delete flag on every row, including the blank entry row.
                If m_GamenKyoka.EditValue = False Then
                    '削除以外のセルをロック
                    With spd1_Main
                        ' Guards the range call, whose last row would be -1 on an empty sheet.
                        If .RowCount > 0 Then
                            spd1_Main.Cells(0, m_SpdInfo.Fld(0).Retu + 1, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                            SpdComm.SetCellState(Me.spd1_Main, 0, m_SpdInfo.Fld(0).Retu + 1, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                    End With
                End If

                'カレント移動
                If spd1_Main.RowCount > 0 Then
                    'シート先頭を表示
                    With Spread
                        ' The top-left target starts at (0,0) and moves past any frozen rows and
                        ' columns, so the first scrollable cell is shown.
                        Dim nTopRow As Integer = 0
                        Dim nLeftCol As Integer = 0
                        With .ActiveSheet
                            If .FrozenRowCount > 0 Then
                                nTopRow = .FrozenRowCount
                            End If
                            If .FrozenColumnCount > 0 Then
                                nLeftCol = .FrozenColumnCount
                            End If
                            .SetActiveCell(nTopRow, nLeftCol)
                        End With
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With
                    'カレントセル移動
                    With Spread
                        ' Searches forward from (0,0) for the first editable cell and stores it in
                        ' m_curRow and m_curCol, which ShowEditor then uses to open the editor
                        ' there.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With
                    'エディタ表示
                    Call ShowEditor(m_curRow, m_curCol, False, False)
                End If

            End With
            Return 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and method where the error
            ' was caught.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        End Try
    End Function


    ''' <summary>
    ''' Appends or inserts one record block at PI_RowPos and fills in defaults. Callers pass
    ''' spd1_Main.RowCount to append at the end.
    ''' </summary>
    Private Sub SpdAddNewRow(ByVal PI_RowPos As Integer)
        Dim strLogicName As String = ""
        Try

            ' The block must exist before any values are written, because every write below
            ' addresses PI_RowPos plus a field offset.
            Call SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, cellBorderType.Meisai_Top, "*")

            'Spreadに初期値を出力
            '電区CD
            With m_SpdInfo.Fld(22)
                ' A new block starts with the denku entry at m_nInitDenkuIdx; both the code and
                ' its short name come from that same entry.
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_Denku(m_nInitDenkuIdx).DENKU_CD, False)
            End With
            '電区名称
            With m_SpdInfo.Fld(1)
                SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Dan, .Retu, m_Denku(m_nInitDenkuIdx).DENKU_RM, False)
            End With

            '削除フラグ列書込可否
            If m_GamenKyoka.RowDel = True Then
                '削除の場合、最終行でない場合は削除可能
                If PI_RowPos < (spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    '削除可のとき
                    With m_SpdInfo.Fld(0)
                        ' Reached when, after the add, at least one block follows this one. For
                        ' example, with DanSuu = 2, RowCount = 6 and PI_RowPos = 2, the check 2 <
                        ' 4 holds and the delete flag is left open.
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = False               'Locked解除
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, True)
                    End With
                Else
                    '削除不可のとき
                    With m_SpdInfo.Fld(0)
                        ' Reached when the new block is the last one. With RowCount = 6, DanSuu =
                        ' 2 and PI_RowPos = 4, the check 4 < 4 fails, so the blank entry row at
                        ' the bottom cannot be marked for deletion.
                        spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                        SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                    End With
                End If
            Else
                '削除不可のとき
                With m_SpdInfo.Fld(0)
                    spd1_Main.Cells(PI_RowPos + .Dan, .Retu).Locked = True
                    SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Dan, .Retu, False)
                End With
            End If

        Catch ex As Exception

            With New System.Diagnostics.StackTrace().GetFrame(0)
                strLogicName = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With

        Finally
            ' Errors are only shown, not passed on, so a caller such as SetSpdFromList continues
            ' after a failed add.
            If strLogicName <> "" Then
                MessageBox.Show(strLogicName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Applies a record's delete-flag state to its whole block, where PI_FirstRow is the block's
    ''' first sheet row.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim strLogicName As String = ""
        Try

            With m_SpdInfo
                Dim bDelFlg As Boolean
                With .Fld(0)
                    ' The flag is read from the block's delete-flag cell at the Fld(0) offset, so
                    ' PI_FirstRow must be the block start and not an arbitrary row.
                    bDelFlg = SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Dan, .Retu)
                End With
                If bDelFlg = True Then
                    'チェックONのとき
                    For i = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        ' Every display column after the delete flag, on all DanSuu rows of the
                        ' block, becomes non-editable; the delete flag itself stays usable so the
                        ' mark can be removed.
                        For j = m_SpdInfo.Fld(0).Retu + 1 To .ColCnt_Dsp - 1           '削除フラグカラム以降非活性
                            SpdComm.SetCellState_Editable(spd1_Main, i, j, False)
                        Next
                    Next
                    ' Also locks the check-mark cell, on top of the editable-state change above.
                    With m_SpdInfo.Fld(20)                                              'チェックマークレコードロック
                        spd1_Main.Cells(PI_FirstRow + .Dan, .Retu).Locked = True
                    End With
                    ' The background change covers the same column range as the editable-state
                    ' loop, so the flagged block shows the deleted-row color.
                    spd1_Main.Cells(PI_FirstRow, m_SpdInfo.Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    'チェックOFFのとき・・・画面の初期処理で設定されている色にもどす
                    spd1_Main.Cells(PI_FirstRow, m_SpdInfo.Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor
                    'セルの値によって色の設定、ロック設定を行う
                    Call SpdSetCellState_OneLine(PI_FirstRow)
                End If
                ' Runs whether the flag was set or cleared, so the line numbering and the total
                ' row are refreshed in both cases.
                Call SpdReNumber()
                Call RefreshTotal(PI_FirstRow)            'Total行を再表示する
            End With
        Catch ex As Exception
            ' As in the other methods, the error text names this method and is shown in the
            ' Finally block instead of being thrown.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strLogicName = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strLogicName <> "" Then
                MessageBox.Show(strLogicName, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
