' Rebuilds the main grid spd1_Main from a list of sales-detail records. The grid is emptied first;
' then each record gets a new row block, and every field is written to the cell that m_SpdInfo.Fld
' gives for it, offset by the block's first sheet row. After the data, the method sets lock,
' colour and per-line cell state, may append a blank row, and may lock the whole grid. Finally it
' moves the active cell to the first editable cell and opens its editor. Any exception is turned
' into an error message and a -255 result instead of being rethrown.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "スプレッド除く処理（データセット、スプレッドクリアー、入力／表示モード）"
#Region "Functionスプレッドへのセット(List)"
    ''' <summary>
    ''' スプレッドへのセット(List)
    ''' </summary>
    ''' <param name="PI_Bd">取込データ</param>
    ''' <param name="PO_ErrMsg">(O)エラーMSG</param>
    ''' <returns>0=OK,-255=異常</returns>
    ''' <remarks></remarks>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D11_Uri.gtypUriBd), _
                                    ByRef PO_ErrMsg As String) _
                                    As Integer
        ' The result starts as failure and becomes 0 only after every step has run, so an
        ' exception at any point returns -255.
        Dim RtnVal As Integer = -255
        Dim intRow As Integer
        Dim intRowIdx As Integer
        Dim seNo As SpdComm2.gtypSpdFldInfo

        Try
            ' The message is cleared first so that a caller sees an empty string on success.
            PO_ErrMsg = ""
            ' Setting RowCount to 0 drops every existing row, so the grid holds only what this
            ' call writes.
            spd1_Main.RowCount = 0

            For intRow = 0 To PI_Bd.Count - 1
                ' Rows are always appended at the end. The cell address below is computed from
                ' intRow rather than from RowCount, so it only matches the new rows because the
                ' sheet was emptied above.
                SpdAddNewRow(spd1_Main.RowCount)


                ' Each record spans DanSuu sheet rows. For example, with DanSuu = 2 and intRow =
                ' 3, intRowIdx is 6, and a field whose Dan is 1 and Retu is 5 lands at sheet row
                ' 7, column 5.
                intRowIdx = intRow * m_SpdInfo.DanSuu                       '１行複数段対応（SpdCellアドレスのため）

                With PI_Bd(intRow)
                    ' Only the first sheet row of the record's block gets the row header, and it
                    ' shows LINE_NO.
                    spd1_Main.RowHeader.Cells(intRowIdx, 0).Value = .LINE_NO

                    seNo = m_SpdInfo.Fld(fldId.DelChk)
                    ' The delete checkbox always starts unchecked, whatever the record holds.
                    SetCellValue_Boolean(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, False, False)

                    seNo = m_SpdInfo.Fld(fldId.JDATA_NO)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JDATA_NO, False)
                    seNo = m_SpdInfo.Fld(fldId.JYU_NO)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JYU_NO, False)
                    seNo = m_SpdInfo.Fld(fldId.JCNTER)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .CNTER_Jyu, False)
                    seNo = m_SpdInfo.Fld(fldId.JMEI_SEQ)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JMEI_SEQ, False)
                    seNo = m_SpdInfo.Fld(fldId.JLINE_NO)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JLINE_NO, False)

                    seNo = m_SpdInfo.Fld(fldId.DENKU_CD)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .DENKU_CD, False)
                    seNo = m_SpdInfo.Fld(fldId.DENKU_RM)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .DENKU_RM, False)
                    seNo = m_SpdInfo.Fld(fldId.HIN_CD)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .HIN_CD, False)

                    seNo = m_SpdInfo.Fld(fldId.SYUKKA_FL)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SYUKKA_FL, False)

                    seNo = m_SpdInfo.Fld(fldId.HIN_NM1)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .HIN_NM1, False)
                    seNo = m_SpdInfo.Fld(fldId.KIKAKU)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .KIKAKU, False)

                    ' The three warehouse columns are written only when gunyUSE_SOUKO is Ari.
                    ' Otherwise this method leaves those cells untouched.
                    If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        seNo = m_SpdInfo.Fld(fldId.SOUKO_CD)
                        SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SOUKO_CD, False)
                        seNo = m_SpdInfo.Fld(fldId.SOUKO_RM)
                        SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SOUKO_RM, False)
                        seNo = m_SpdInfo.Fld(fldId.Sou_JIGYOU_CD)
                        SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Sou_JIGYOU_CD, False)
                    End If

                    seNo = m_SpdInfo.Fld(fldId.LOT_NO)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .LOT_NO, False)
                    seNo = m_SpdInfo.Fld(fldId.LOT_RENBAN)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .LOT_RENBAN, False)
                    seNo = m_SpdInfo.Fld(fldId.SELL_BY_YMD)
                    SetCellValue_Date(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SELL_BY_YMD, False)

                    '入庫日(LOT_IN_YMD)の設定
                    seNo = m_SpdInfo.Fld(fldId.LOT_IN_YMD)
                    ' LOT_IN_YMD goes through the string setter, unlike SELL_BY_YMD above, which
                    ' uses the date setter.
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .LOT_IN_YMD, False)

                    ' IRI_SUR and CASE_SUR are written only when gunyUSE_IRISU_CASE is Ari.
                    ' Otherwise those cells are left untouched.
                    If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                        seNo = m_SpdInfo.Fld(fldId.IRI_SUR)
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .IRI_SUR, False)
                        seNo = m_SpdInfo.Fld(fldId.CASE_SUR)
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .CASE_SUR, False)
                    End If

                    seNo = m_SpdInfo.Fld(fldId.G_TANKA_FL)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .G_TANKA_FL, False)
                    seNo = m_SpdInfo.Fld(fldId.TANKA_FL)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .TANKA_FL, False)
                    seNo = m_SpdInfo.Fld(fldId.JUR)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JUR, False)
                    seNo = m_SpdInfo.Fld(fldId.JUR_TANI_NM)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_JUR_TANI_NM, False)
                    seNo = m_SpdInfo.Fld(fldId.SUR)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SUR, False)
                    seNo = m_SpdInfo.Fld(fldId.SyukkaCnt_Other)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SyukkaCnt_Other, False)
                    seNo = m_SpdInfo.Fld(fldId.SyukkaSur_Other)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SyukkaSur_Other, False)
                    seNo = m_SpdInfo.Fld(fldId.SyukkaJur_Other)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SyukkaJur_Other, False)
                    seNo = m_SpdInfo.Fld(fldId.SyukkaKin_Other)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .SyukkaKin_Other, False)
                    seNo = m_SpdInfo.Fld(fldId.JyuSur)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JyuSur, False)
                    seNo = m_SpdInfo.Fld(fldId.JyuJur)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JyuJur, False)
                    seNo = m_SpdInfo.Fld(fldId.JyuKin)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .JyuKin, False)

                    seNo = m_SpdInfo.Fld(fldId.TANI_NM)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .TANI_NM, False)
                    seNo = m_SpdInfo.Fld(fldId.GENTANKA)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GENTANKA, False)
                    seNo = m_SpdInfo.Fld(fldId.GEN_ZEIOFF_MOTO)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GEN_ZEIOFF_MOTO, False)
                    seNo = m_SpdInfo.Fld(fldId.TANKA)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .TANKA, False)
                    seNo = m_SpdInfo.Fld(fldId.KIN)
                    ' When m_UriNew.DEN_NO is 999999999, the KIN column shows IKKATUZEI instead of
                    ' KIN. The same test zeroes ZEI further down and keeps the delete checkbox
                    ' locked.
                    If m_UriNew.DEN_NO = 999999999 Then
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .IKKATUZEI, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .KIN, False)
                    End If

                    seNo = m_SpdInfo.Fld(fldId.GAI_TANKA)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GAI_TANKA, False)
                    seNo = m_SpdInfo.Fld(fldId.GAI_KIN)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GAI_KIN, False)
                    seNo = m_SpdInfo.Fld(fldId.BIKOU)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .BIKOU, False)
                    '明細備考2
                    seNo = m_SpdInfo.Fld(fldId.BIKOU2)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .BIKOU2, False)
                    seNo = m_SpdInfo.Fld(fldId.CHECK_MK)                   'CHECK_MK
                    ' CHECK_MK is numeric, so any non-zero value, for example 2, shows as checked
                    ' and only 0 shows as unchecked.
                    SetCellValue_Boolean(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, (.CHECK_MK <> 0), False)
                    'User Good採用フラグ
                    seNo = m_SpdInfo.Fld(fldId.UGSF_FL)                'UGSF_FL
                    ' UGSF_FL follows the same rule: any non-zero value is shown checked.
                    SetCellValue_Boolean(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, (.UGSF_FL <> 0), False)
                    seNo = m_SpdInfo.Fld(fldId.KAZEI_CD)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .KAZEI_CD, False)
                    seNo = m_SpdInfo.Fld(fldId.KAZEI_RM)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .KAZEI_RM, False)
                    'インボイス対応のため、課税/非課税の区分の設定を変更
                    seNo = m_SpdInfo.Fld(fldId.GEN_ZEIOFF_Haifugo)
                    ' This column is derived rather than copied. For example, GEN_ZEIOFF_MOTO 1000
                    ' plus HAIFU_KIN 50 shows 1050.
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GEN_ZEIOFF_MOTO + .HAIFU_KIN, False)
                    seNo = m_SpdInfo.Fld(fldId.HAIFU_KIN)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .HAIFU_KIN, False)

                    seNo = m_SpdInfo.Fld(fldId.MEI_SEQ)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .MEI_SEQ, False)
                    seNo = m_SpdInfo.Fld(fldId.ZEIRIT)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .ZEIRIT, False)
                    seNo = m_SpdInfo.Fld(fldId.ZEIOFF)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .ZEIOFF, False)

                    seNo = m_SpdInfo.Fld(fldId.ZEI)
                    If m_UriNew.DEN_NO = 999999999 Then
                        ' For DEN_NO 999999999 the tax cell is forced to 0, whatever the record's
                        ' ZEI holds.
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, 0, False)
                    Else
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .ZEI, False)
                    End If

                    seNo = m_SpdInfo.Fld(fldId.HIN_SYU_CD)     '商品種別コード
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .HIN_SYU_CD, False)
                    seNo = m_SpdInfo.Fld(fldId.HIN_SYU_BNR)    '商品種別分類
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .HIN_SYU_BNR, False)
                    seNo = m_SpdInfo.Fld(fldId.Hin_JIGYOU_CD)
                    SetCellValue_String(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_JIGYOU_CD, False)
                    seNo = m_SpdInfo.Fld(fldId.Hin_LOT_FL)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_LOT_FL, False)

                    seNo = m_SpdInfo.Fld(fldId.Hin_TANI_JUR)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_TANI_JUR, False)
                    seNo = m_SpdInfo.Fld(fldId.Hin_HIRI_SUR)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_HIRI_SUR, False)

                    seNo = m_SpdInfo.Fld(fldId.Hin_ZAIKO_YOUHI)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_ZAIKO_YOUHI, False)
                    seNo = m_SpdInfo.Fld(fldId.Hin_GENKA_HOU)
                    SetCellValue_Integer(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .Hin_GENKA_HOU, False)

                    seNo = m_SpdInfo.Fld(fldId.GenTnk_Standard)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GenTnk_Standard, False)

                    seNo = m_SpdInfo.Fld(fldId.GenTnk_ZaikoTnk)
                    SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GenTnk_ZaikoTnk, False)

                    ' GenTnk_Lot is filled only for records whose Hin_GENKA_HOU is Lot, and it
                    ' takes the same GENTANKA value already written above. For other records the
                    ' cell is not written here.
                    If .Hin_GENKA_HOU = genmGenkaHou.Lot Then

                        seNo = m_SpdInfo.Fld(fldId.GenTnk_Lot)
                        SetCellValue_Decimal(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, .GENTANKA, False)                   'D972単価（売上時）

                    End If

                    ' The delete checkbox becomes editable only when row deletion is permitted and
                    ' DEN_NO is not 999999999. Both the cell's Locked flag and the helper's
                    ' editable state are set together, in each branch.
                    If m_GamenKyoka.RowDel AndAlso m_UriNew.DEN_NO <> 999999999 Then
                        seNo = m_SpdInfo.Fld(fldId.DelChk)
                        spd1_Main.Cells(intRowIdx + seNo.Dan, seNo.Retu).Locked = False
                        SetCellState_Editable(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, True)
                    Else
                        seNo = m_SpdInfo.Fld(fldId.DelChk)
                        spd1_Main.Cells(intRowIdx + seNo.Dan, seNo.Retu).Locked = True
                        SetCellState_Editable(spd1_Main, intRowIdx + seNo.Dan, seNo.Retu, False)
                    End If

                    '色を付ける
                    With m_SpdInfo
                        '      (.ColCnt_Dsp - 1)は最終列なので
                        If PI_Bd(intRow).DENKU_CD = "591" Then
                            ' The range covers every sheet row of the record's block (intRowIdx to
                            ' intRowIdx + DanSuu - 1) and columns 0 through ColCnt_Dsp - 1.
                            ' Records with DENKU_CD "591" get blue text; all others are set to
                            ' black.
                            spd1_Main.Cells(intRowIdx, 0, intRowIdx + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                        Else
                            spd1_Main.Cells(intRowIdx, 0, intRowIdx + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                        End If
                    End With

                    ' The per-line cell state is applied last, after the values and the
                    ' delete-checkbox lock are in place. It is passed the block's first sheet row.
                    SpdSetCellState_OneLine(intRowIdx)
                End With
            Next

            ' With row-add permission, one blank row is appended after the data. It receives no
            ' values and no colour from this method.
            If m_GamenKyoka.RowAdd Then
                SpdAddNewRow(spd1_Main.RowCount)
            End If

            ' This runs after all per-row settings, so when EditValue is False it overrides them.
            ' It locks every cell, including the delete checkboxes unlocked above and the blank
            ' trailing row.
            If m_GamenKyoka.EditValue = False Then
                With spd1_Main
                    ' The guard avoids building a range that ends at row -1 when there are no
                    ' records and no blank row was added.
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If

            If spd1_Main.RowCount > 0 Then  '行数０のまま［完了］すると行高さ０の表示終わった時先頭データ選択セット
                With spd1
                    Dim intFrRow As Integer = 0
                    Dim intFrCol As Integer = 0
                    With .ActiveSheet
                        ' The first active cell is the first unfrozen row and column. For example,
                        ' with no frozen rows and 3 frozen columns it is (0, 3).
                        If .FrozenRowCount > 0 Then
                            intFrRow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            intFrCol = .FrozenColumnCount
                        End If
                        .SetActiveCell(intFrRow, intFrCol)
                    End With
                    ' Scrolling this cell to the top-left first gives the view a known starting
                    ' position before the search below.
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    ' The search starts at (0, 0) and writes the first editable cell it finds into
                    ' the form fields m_curRow and m_curCol. That cell replaces the one chosen
                    ' from the frozen counts.
                    SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)

                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    ' The editor opens at the found cell, and m_curRow and m_curCol keep that
                    ' position for the form's other members.
                    ShowEditor(m_curRow, m_curCol, False, False)
                End With
            End If

            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method's own frame, so the message ends with
            ' this method's reflected type and its name after the exception text.
            Dim sF As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sF.GetMethod.ReflectedType.ToString & vbCrLf & sF.GetMethod.Name
        End Try

        ' A failure partway through the loop returns -255 but leaves the rows already written in
        ' the grid. Nothing written before the exception is removed.
        Return RtnVal
    End Function
#End Region

#End Region
End Class
