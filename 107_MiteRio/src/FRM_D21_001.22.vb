' Loads a list of order detail records into the main multi-band spreadsheet grid, adds blank input
' rows with default values, and sets up the footer tax and foreign-currency total controls.
' SetSpdFromList clears the sheet and, for each record, calls SpdAddNewRow to create a block of
' DanSuu rows. It then writes every field at the record's base row plus the field's band offset
' (Dan) and column (Retu) taken from m_SpdInfo. After the loop it may append a trailing blank row,
' may lock the whole grid, and positions the active cell and editor. The two functions return -255
' and fill PO_ErrMsg on an exception, while SpdAddNewRow shows its own message box instead.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D21_001
    Inherits FRM_COM01_001

    '<<< スプレッド関連 >>>

    '対象画面の仕入先コード会社マスタの情報（画面呼出時に読み込み）

    Private Function SetSpdFromList(PI_Bd As List(Of CLS_D21_Htu.gtypHtuBd), ByRef PO_ErrMsg As String) As Integer
        Dim ct As Integer
        Dim wRow As Integer
        ' -255 stays the result unless the Try block runs to the end, so any exception part-way
        ' through returns a nonzero code with the grid partly filled.
        SetSpdFromList = -255
        Try
            PO_ErrMsg = ""
            ' Discards existing rows so a reload does not append to the previous content; the row
            ' positions computed below assume the sheet starts empty.
            spd1_Main.RowCount = 0
            With m_SpdInfo
                For ct = 0 To PI_Bd.Count - 1
                    ' Each block is appended at the current end of the sheet, so record ct starts
                    ' at row ct × DanSuu; for example, with DanSuu 2 the fourth record (ct 3)
                    ' starts at row 6. SpdAddNewRow also writes a default document category, which
                    ' the record's own DENKU_CD replaces just below.
                    Call SpdAddNewRow(spd1_Main.RowCount)
                    wRow = ct * .DanSuu
                    '行見出し項目
                    spd1_Main.RowHeader.Cells(wRow, 0).Value = PI_Bd(ct).LINE_NO          '行NO
                    '-----ヘッダーを除く（表示・非表示に関わらず）-----
                    Call SpdComm.SetCellValue_Boolean(spd1_Main, wRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False, False)
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, PI_Bd(ct).DENKU_CD, False)                   '伝区コード
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(ct).DENKU_RM, False)          '伝区名
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(ct).HIN_CD, False)                    '品名コード
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(ct).HIN_NM1, False)            '品名
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(ct).KIKAKU, False)                 '規格
                    ' Warehouse cells are filled only when warehouse use is enabled; otherwise
                    ' they keep whatever SpdAddNewRow left in them.
                    If gunyUSE_SOUKO = FKDef.genmKyokaKbn.Ari Then
                        Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(ct).SOUKO_CD, False)        '倉庫コード
                        Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(ct).SOUKO_RM, False)        '倉庫名
                        Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.Sou_JIGYOU_CD).Dan, .Fld(fldId.Sou_JIGYOU_CD).Retu, PI_Bd(ct).Sou_JIGYOU_CD, False)                        '倉庫事業コード
                    End If
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.G_TANKA_FL).Dan, .Fld(fldId.G_TANKA_FL).Retu, PI_Bd(ct).G_TANKA_FL, False)      'G単価扱い
                    ' Quantity-per-case and case-count cells are likewise written only when that
                    ' feature flag is enabled.
                    If gunyUSE_IRISU_CASE = FKDef.genmKyokaKbn.Ari Then
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.IRI_SUR).Dan, .Fld(fldId.IRI_SUR).Retu, PI_Bd(ct).IRI_SUR, False)                 '入数
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.CASE_SUR).Dan, .Fld(fldId.CASE_SUR).Retu, PI_Bd(ct).CASE_SUR, False)           'ケース数
                    End If
                    Call SpdComm.SetCellValue_Date(spd1_Main, wRow + .Fld(fldId.NOUKI_YMD).Dan, .Fld(fldId.NOUKI_YMD).Retu, PI_Bd(ct).NOUKI_YMD, False)               '納期
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.JUR).Dan, .Fld(fldId.JUR).Retu, PI_Bd(ct).JUR, False)                        '重量
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.JUR_TANI_NM).Dan, .Fld(fldId.JUR_TANI_NM).Retu, PI_Bd(ct).Hin_JUR_TANI_NM, False)                        '重量単位
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(ct).SUR, False)                          '数量
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(ct).TANI_NM, False)                  '単位
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.TANKA).Dan, .Fld(fldId.TANKA).Retu, PI_Bd(ct).TANKA, False)                     '単価
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.KIN).Dan, .Fld(fldId.KIN).Retu, PI_Bd(ct).KIN, False)                        '金額
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu, PI_Bd(ct).GAI_TANKA, False) '外貨単価
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu, PI_Bd(ct).GAI_KIN, False)          '外貨金額
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(ct).BIKOU, False) '備考1
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.BIKOU2).Dan, .Fld(fldId.BIKOU2).Retu, PI_Bd(ct).BIKOU2, False)           '備考2
                    '-----表示には使わないが、内部データで使用する項目-----
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.JDATA_NO).Dan, .Fld(fldId.JDATA_NO).Retu, PI_Bd(ct).JDATA_NO, False)            '受注伝票番号
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.JYU_NO).Dan, .Fld(fldId.JYU_NO).Retu, PI_Bd(ct).JYU_NO, False)                '受注NO
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.JMEI_SEQ).Dan, .Fld(fldId.JMEI_SEQ).Retu, PI_Bd(ct).JMEI_SEQ, False)            '受注明細SEQ
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.JLINE_NO).Dan, .Fld(fldId.JLINE_NO).Retu, PI_Bd(ct).JLINE_NO, False)            '受注明細行NO
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.NYUUKA_FL).Dan, .Fld(fldId.NYUUKA_FL).Retu, PI_Bd(ct).NYUUKA_FL, False)            '確定フラグ（入荷済）
                    ' 表示用に、テキスト変換する。
                    Dim s As String = ""
                    ' Converts the receipt flag to display text; any value other than All or
                    ' Itibu, including unexpected ones, shows as 未納.
                    Select Case PI_Bd(ct).NYUUKA_FL
                        Case FKDef.genmNyuukaFl.All
                            s = "完納"
                        Case FKDef.genmNyuukaFl.Itibu
                            s = "一部"
                        Case Else
                            s = "未納"
                    End Select
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.NYUUKA_RM).Dan, .Fld(fldId.NYUUKA_RM).Retu, s, False)    '納期完了
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.NyuukaCnt).Dan, .Fld(fldId.NyuukaCnt).Retu, PI_Bd(ct).NyuukaCnt, False)     '入荷済仕入伝票枚数（材料仕入で仕入済でないものだけを含む）
                    ' The taxable mark is stored numerically in the record and becomes a checkbox
                    ' value: any nonzero value is checked and 0 is unchecked.
                    Call SpdComm.SetCellValue_Boolean(spd1_Main, wRow + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (PI_Bd(ct).CHECK_MK <> 0), False)         '課税品フラグ
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.KAZEI_CD).Dan, .Fld(fldId.KAZEI_CD).Retu, PI_Bd(ct).KAZEI_CD, False)           '課税区分コード
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.KAZEI_RM).Dan, .Fld(fldId.KAZEI_RM).Retu, PI_Bd(ct).KAZEI_RM, False)           '課税区分名
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.HMEI_SEQ).Dan, .Fld(fldId.HMEI_SEQ).Retu, PI_Bd(ct).HMEI_SEQ, False)        '発注明細SEQ（現状使われていない）
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.ZEIRIT).Dan, .Fld(fldId.ZEIRIT).Retu, PI_Bd(ct).ZEIRIT, False)             '税率
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.ZEIOFF).Dan, .Fld(fldId.ZEIOFF).Retu, PI_Bd(ct).ZEIOFF, False)           '税対象額
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.ZEI).Dan, .Fld(fldId.ZEI).Retu, PI_Bd(ct).ZEI, False)                        '税額
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.HIN_SYU_CD).Dan, .Fld(fldId.HIN_SYU_CD).Retu, PI_Bd(ct).HIN_SYU_CD, False) '品種コード
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.HIN_SYU_BNR).Dan, .Fld(fldId.HIN_SYU_BNR).Retu, PI_Bd(ct).HIN_SYU_BNR, False) '品種分類
                    Call SpdComm.SetCellValue_String(spd1_Main, wRow + .Fld(fldId.Hin_JIGYOU_CD).Dan, .Fld(fldId.Hin_JIGYOU_CD).Retu, PI_Bd(ct).Hin_JIGYOU_CD, False)            '品名事業コード
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.HIN_SYOKEIHI_FL).Dan, .Fld(fldId.HIN_SYOKEIHI_FL).Retu, PI_Bd(ct).Hin_SYOKEIHI_FL, False)   '消耗品フラグ
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.HIN_TANI_JUR).Dan, .Fld(fldId.HIN_TANI_JUR).Retu, PI_Bd(ct).Hin_TANI_JUR, False)    '品名単位重量
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, wRow + .Fld(fldId.HIN_HIRI_SUR).Dan, .Fld(fldId.HIN_HIRI_SUR).Retu, PI_Bd(ct).Hin_HIRI_SUR, False)  '品名秘匿数量
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.HIN_ZAIKO_YOUHI).Dan, .Fld(fldId.HIN_ZAIKO_YOUHI).Retu, PI_Bd(ct).Hin_ZAIKO_YOUHI, False) '品名在庫管理要否区分
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.DOUJIHTU_JDATA_NO).Dan, .Fld(fldId.DOUJIHTU_JDATA_NO).Retu, PI_Bd(ct).DOUJIHTU_JDATA_NO, False)   '同時伝票受注伝票番号
                    Call SpdComm.SetCellValue_Integer(spd1_Main, wRow + .Fld(fldId.DOUJIHTU_JMEI_SEQ).Dan, .Fld(fldId.DOUJIHTU_JMEI_SEQ).Retu, PI_Bd(ct).DOUJIHTU_JMEI_SEQ, False)   '同時伝票受注明細SEQ
                    ' Recomputes the delete checkbox for every loaded record, replacing the locked
                    ' state SpdAddNewRow gives a block appended at the end. It is editable only
                    ' when row deletion is permitted and the record has no received purchase
                    ' slips; for example, NyuukaCnt 1 locks it even when RowDel is True.
                    If m_GamenKyoka.RowDel = True AndAlso PI_Bd(ct).NyuukaCnt = 0 Then      '入荷済仕入伝票が１枚もない場合表示する
                        spd1_Main.Cells(wRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                        Call SpdComm.SetCellState_Editable(spd1_Main, wRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True) '行削除
                    Else
                        spd1_Main.Cells(wRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                        Call SpdComm.SetCellState_Editable(spd1_Main, wRow + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False) '行削除しない
                    End If
                    ' The colour covers the whole record block, rows wRow to wRow + DanSuu − 1 and
                    ' display columns 0 to ColCnt_Dsp − 1. Other rows are explicitly reset to
                    ' black.
                    If PI_Bd(ct).DENKU_CD = "091" Then
                        spd1_Main.Cells(wRow, 0, wRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue    '前月取り込みは色を変える
                    Else
                        spd1_Main.Cells(wRow, 0, wRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End If
                    Call SpdSetCellState_OneLine(wRow)
                Next
            End With
            ' Adds one blank entry row after the loaded records. Because it is the last block,
            ' SpdAddNewRow locks its delete checkbox.
            If m_GamenKyoka.RowAdd = True Then
                Call SpdAddNewRow(spd1_Main.RowCount)
            End If
            ' Runs after the per-row unlocking, so when editing is not permitted it overrides
            ' every delete checkbox and makes every display cell uneditable, including the
            ' trailing blank row. The RowCount check avoids an inverted range when the list is
            ' empty and no blank row was added.
            If m_GamenKyoka.EditValue = False Then  '値を編集できない場合
                With spd1_Main
                    If .RowCount > 0 Then
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        Call SpdComm.SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End With
            End If
            ' With an empty grid, no active cell is set and no editor is opened.
            If spd1_Main.RowCount > 0 Then
                With spd1
                    Dim nrow As Integer = 0
                    Dim ncol As Integer = 0
                    '固定行数を取得
                    With .ActiveSheet
                        ' Places the active cell on the first row and column that are not frozen;
                        ' for example, 1 frozen row and 2 frozen columns give cell (1, 2).
                        If .FrozenRowCount > 0 Then
                            nrow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            ncol = .FrozenColumnCount
                        End If
                        Call .SetActiveCell(nrow, ncol)
                    End With
                    Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With
                With spd1
                    ' The search from (0, 0) supplies only the row. The column is then forced to
                    ' the product code column, so the editor always opens there on the first
                    ' editable row.
                    Call SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    m_curCol = m_SpdInfo.Fld(CInt(fldId.HIN_CD)).Retu   '合計行でも品名コードだけは必ず入力項目なので初期位置とする
                    Call .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    Call .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                End With
                ' Opens the cell editor at the position just stored in m_curRow and m_curCol.
                Call ShowEditor(m_curRow, m_curCol, False, False)
            End If
            SetSpdFromList = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            ' The StackTrace is created inside this method, so frame 0 names SetSpdFromList and
            ' its class, not the place where the exception was raised.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 行追加をする。入力項目はデフォルト値で表示する。
    ''' </summary>
    ''' <param name="PI_RowPos">行追加する表示開始行位置(0起算)</param>
    ''' <param name="PI_DenkuCd">デフォルト伝区コード</param>
    ''' <remarks></remarks>
    Private Sub SpdAddNewRow(PI_RowPos As Integer, Optional PI_DenkuCd As String = "")
        Dim strErrMsg As String = ""
        Try
            ' Inserts a DanSuu-row block at PI_RowPos with the top border style and passes "*"
            ' through to the row helper. Every cell write below is offset from PI_RowPos by each
            ' field's band.
            Call SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, PI_RowPos, SpdComm2.cellBorderType.Meisai_Top, "*")
            ' The decimal places of the foreign unit price and foreign amount cells are set for
            ' each new row from m_Target. The CType cast requires these cells to be
            ' CurrencyCellType; any other type throws and reaches the Catch below.
            With m_SpdInfo
                '-----デフォルト値表示すべき項目に初期データをセットする-----
                '外貨単価の小数桁数はマスタの設定に従う
                CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_TANKA).Dan, .Fld(fldId.GAI_TANKA).Retu).CellType, CurrencyCellType).DecimalPlaces = m_Target.GAI_TANKA_KETA
                '外貨金額の小数桁数はマスタの設定に従う
                CType(spd1_Main.Cells(PI_RowPos + .Fld(fldId.GAI_KIN).Dan, .Fld(fldId.GAI_KIN).Retu).CellType, CurrencyCellType).DecimalPlaces = m_Target.GAI_KIN_KETA
                '伝区
                Dim nDenkuIdx As Integer
                ' A non-blank code is looked up in m_DenkuHtu by FK07_GetDenkuIdx, and a blank or
                ' whitespace-only code falls back to m_nInitDenkuIdx. SetSpdFromList always passes
                ' no code, so loaded rows first get the initial category.
                If PI_DenkuCd.Trim <> "" Then
                    nDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuHtu, PI_DenkuCd)
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_DenkuHtu(nDenkuIdx).DENKU_CD, False)     '伝区コード
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuHtu(nDenkuIdx).DENKU_RM, False)   '伝区名
                Else
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_CD).Dan, .Fld(fldId.DENKU_CD).Retu, m_DenkuHtu(m_nInitDenkuIdx).DENKU_CD, False)     '伝区コード
                    Call SpdComm.SetCellValue_String(spd1_Main, PI_RowPos + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, m_DenkuHtu(m_nInitDenkuIdx).DENKU_RM, False)   '伝区名
                End If
                '---ここまで---
                If m_GamenKyoka.RowDel = True AndAlso PI_RowPos < spd1_Main.RowCount - .DanSuu Then      '新規行以外の場合は削除可
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = False
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, True) '行削除
                Else
                    spd1_Main.Cells(PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu).Locked = True
                    Call SpdComm.SetCellState_Editable(spd1_Main, PI_RowPos + .Fld(fldId.DelChk).Dan, .Fld(fldId.DelChk).Retu, False) '行削除しない
                End If
            End With

            ' Exit Sub inside Try still runs Finally. strErrMsg is still empty on this path, so no
            ' message appears.
            Exit Sub
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            ' Failures are reported only through this message box; the Sub returns nothing, so the
            ' caller continues as if the row were added.
            If strErrMsg <> "" Then
                Call MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダ後付項目をクリアする。（表示＆更新可項目のみを設定）
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer
        ' As in SetSpdFromList, -255 is returned unless the body completes.
        SetFooterPropaties = -255
        Try
            PO_ErrMsg = ""

            ' The total is reset to 0 and Modified is cleared afterwards, so the control does not
            ' report the reset as a change.
            txtZeiSum.Value = 0         '外税計
            txtZeiSum.Modified = False
            ' The tax processing flag of m_Target chooses the layout. DenSoto and DenMeisaiSoto
            ' show the outer-tax title, DenUti shows the inner-tax title, and any other value
            ' hides both the label and the total. The total is read-only in every case, and the
            ' hidden case leaves the side button's enabled state untouched.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto     '外税しかなし
                    lblZeiSum_Title.Text = "外税計"
                    lblZeiSum_Title.Visible = True
                    txtZeiSum.ReadOnly = True
                    txtZeiSum.SideButtons(0).Enabled = True
                    txtZeiSum.Visible = True
                Case FKDef.genmTaxProcFl.DenUti     '内税しかなし
                    lblZeiSum_Title.Text = "内税計"
                    lblZeiSum_Title.Visible = True
                    txtZeiSum.ReadOnly = True
                    txtZeiSum.SideButtons(0).Enabled = True
                    txtZeiSum.Visible = True
                Case Else   '外税も内税もあり
                    lblZeiSum_Title.Text = ""
                    lblZeiSum_Title.Visible = False
                    txtZeiSum.ReadOnly = True
                    txtZeiSum.Visible = False
            End Select
            ' The input amount total and its title are shown for every tax mode.
            lblInpKinSum_Title.Visible = True
            lblInpKinSum.Visible = True
            '外貨総合計のタイトルと項目
            If m_Sirsk.GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                ' The foreign-currency grand total is shown only when the supplier's GAIKOKU_FL is
                ' Soto; for any other value both the title and the value are hidden.
                lblGokeiGaika_Title.Visible = True
                lblGokeiGaika.Visible = True
            Else
                lblGokeiGaika_Title.Visible = False
                lblGokeiGaika.Visible = False
            End If
            ' Reached only when every control was set without an exception.
            SetFooterPropaties = 0
            Exit Function
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            ' Uses the same message format as SetSpdFromList: the exception text followed by this
            ' method's class and name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Exit Function
        End Try
    End Function

End Class
