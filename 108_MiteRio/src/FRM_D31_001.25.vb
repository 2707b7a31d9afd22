' Fills the main detail spreadsheet from a list of detail records and returns 0 on success or -255
' on an exception, with the error text in PO_ErrMsg. The grid is cleared and a row block is added
' per record, and each record field is written to the cell whose row offset (Dan) and column
' (Retu) come from the field table in m_SpdInfo. Several values depend on form state:
' m_SirNew.DEN_NO changes which amount and tax are shown, and the m_GamenKyoka flags decide
' whether cells are locked and whether a blank input row is added. Afterwards the active cell is
' moved to the first editable row, in the column of field 4, and m_curRow and m_curCol are left
' pointing at that cell for later handlers.
Imports System
Imports FarPoint.Win.Spread
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2.gtypSpdInfo
Imports MiteRio.SpdComm2

Partial Public Class FRM_D31_001
    Inherits FRM_COM01_001


    '******************************************************************************
    '>>
    '   機能:【共通】データからスプレッドへのセット
    '   引数:  (In)      PI_Bd     データ
    '        : (In/Out)  PO_ErrMsg  エラーメッセージ
    '   戻値:  0=正常, 0以外=異常
    '<<
    '******************************************************************************
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of CLS_D31_Sir.gtypSirBd), _
                                    ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless the Try block reaches its end, so any exception returns -255 to the
        ' caller.
        Dim Ret As Integer = -255

        Try
            'メッセージ初期化
            PO_ErrMsg = ""

            '↓↓【アプリケーション処理】↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓

            '行数クリア
            spd1_Main.RowCount = 0

            'データセット
            Dim Row_ As Integer
            Dim Row As Integer
            ' Every cell position below is read from this field table: the record's base row plus
            ' Fld(n).Dan gives the sheet row, and Fld(n).Retu gives the column.
            Dim wkSpdInfo As gtypSpdInfo = m_SpdInfo
            ' With an empty list the loop body never runs, and the grid holds only the optional
            ' blank row added after the loop.
            For Row = 0 To PI_Bd.Count - 1
                'スプレッド行追加
                SpdAddNewRow(spd1_Main.RowCount, "")

                ' Each record takes DanSuu sheet rows, so its first row is Row * DanSuu. For
                ' example, with DanSuu = 2 the fourth record (Row = 3) starts at row 6, and a
                ' field with Dan = 1 goes on row 7. The offset is computed from the record index
                ' and not from RowCount, so it only lines up if every added block is exactly
                ' DanSuu rows high.
                Row_ = Row * wkSpdInfo.DanSuu

                'スプレッド行ヘッダにヘッダ情報セット
                spd1_Main.RowHeader.Cells(Row_, 0).Value = PI_Bd(Row).LINE_NO

                '項目セット
                SetCellValue_Boolean(spd1_Main, Row_ + wkSpdInfo.Fld(0).Dan, wkSpdInfo.Fld(0).Retu, False, False)
                '20220123 ADD ST -------------------------------
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(33).Dan, wkSpdInfo.Fld(33).Retu, PI_Bd(Row).HDATA_NO, False)
                '20220123 ADD ED -------------------------------
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(1).Dan, wkSpdInfo.Fld(1).Retu, PI_Bd(Row).HTU_NO, False)
                '20220123 ADD ST -------------------------------
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(34).Dan, wkSpdInfo.Fld(34).Retu, PI_Bd(Row).CNTER_Htu, False)
                ' The hidden keys written here (HDATA_NO, CNTER_Htu, HMEI_SEQ and, below,
                ' JDATA_NO, JMEI_SEQ) sit next to the visible numbers for the same source lines.
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(35).Dan, wkSpdInfo.Fld(35).Retu, PI_Bd(Row).HMEI_SEQ, False)
                '20220123 ADD ED -------------------------------
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(2).Dan, wkSpdInfo.Fld(2).Retu, PI_Bd(Row).HLINE_NO, False)
                '20220123 ADD ST -------------------------------
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(36).Dan, wkSpdInfo.Fld(36).Retu, PI_Bd(Row).JDATA_NO, False)
                '20220123 ADD ED -------------------------------
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(26).Dan, wkSpdInfo.Fld(26).Retu, PI_Bd(Row).JYU_NO, False)
                '20220123 ADD ST -------------------------------
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(37).Dan, wkSpdInfo.Fld(37).Retu, PI_Bd(Row).JMEI_SEQ, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(27).Dan, wkSpdInfo.Fld(27).Retu, PI_Bd(Row).JLINE_NO, False)
                ' DENKU_CD is stored as well as its name because later branches in this loop
                ' compare it with "997", "111", "121", "131" and "191".
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(38).Dan, wkSpdInfo.Fld(38).Retu, PI_Bd(Row).DENKU_CD, False)
                '20220123 ADD ED -------------------------------
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(3).Dan, wkSpdInfo.Fld(3).Retu, PI_Bd(Row).DENKU_RM, False)
                '20220201 ADD S ---
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(56).Dan, wkSpdInfo.Fld(56).Retu, PI_Bd(Row).NYUUKA_FL, False)
                '20220201 ADD E ---
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(4).Dan, wkSpdInfo.Fld(4).Retu, PI_Bd(Row).HIN_CD, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(5).Dan, wkSpdInfo.Fld(5).Retu, PI_Bd(Row).HIN_NM1, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(6).Dan, wkSpdInfo.Fld(6).Retu, PI_Bd(Row).KIKAKU, False)

                '倉庫(CheckBox/MultiComboBox)
                If (gunyUSE_SOUKO = genmKyokaKbn.Ari) Then
                    ' The three warehouse columns are filled only when gunyUSE_SOUKO equals Ari.
                    ' Otherwise those cells keep whatever the new row was given.
                    SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(7).Dan, wkSpdInfo.Fld(7).Retu, PI_Bd(Row).SOUKO_CD, False)
                    SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(8).Dan, wkSpdInfo.Fld(8).Retu, PI_Bd(Row).SOUKO_RM, False)
                    '20220328 ADD ST -------------------------------
                    SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(39).Dan, wkSpdInfo.Fld(39).Retu, PI_Bd(Row).Sou_JIGYOU_CD, False)
                    '20220328 ADD ED -------------------------------
                End If

                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(9).Dan, wkSpdInfo.Fld(9).Retu, PI_Bd(Row).LOT_NO, False)
                Dim StrLotSeq As String = ""
                ' A LOT_RENBAN of 0 shows as an empty cell rather than "0". For example, 0 gives
                ' "" and 3 gives "3", because the number is converted to text by assignment.
                If (PI_Bd(Row).LOT_RENBAN <> 0) Then
                    StrLotSeq = PI_Bd(Row).LOT_RENBAN
                End If
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(10).Dan, wkSpdInfo.Fld(10).Retu, StrLotSeq, False)
                SetCellValue_Date(spd1_Main, Row_ + wkSpdInfo.Fld(11).Dan, wkSpdInfo.Fld(11).Retu, PI_Bd(Row).SELL_BY_YMD, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(12).Dan, wkSpdInfo.Fld(12).Retu, PI_Bd(Row).G_TANKA_FL, False)
                '20220201 ADD S ---
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(57).Dan, wkSpdInfo.Fld(57).Retu, PI_Bd(Row).NyuukaCnt_Other, False)
                ' Fields 57 to 64 carry the other arrival counts and amounts and the order's
                ' quantity, weight and amount. They are written to their own cells whatever the
                ' slip type.
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(58).Dan, wkSpdInfo.Fld(58).Retu, PI_Bd(Row).NyuukaSur_Other, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(59).Dan, wkSpdInfo.Fld(59).Retu, PI_Bd(Row).NyuukaJur_Other, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(60).Dan, wkSpdInfo.Fld(60).Retu, PI_Bd(Row).NyuukaKin_Other, False)
                SetCellValue_Date(spd1_Main, Row_ + wkSpdInfo.Fld(61).Dan, wkSpdInfo.Fld(61).Retu, PI_Bd(Row).HMeiNoukiYmd, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(62).Dan, wkSpdInfo.Fld(62).Retu, PI_Bd(Row).HtuSur, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(63).Dan, wkSpdInfo.Fld(63).Retu, PI_Bd(Row).HtuJur, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(64).Dan, wkSpdInfo.Fld(64).Retu, PI_Bd(Row).HtuKin, False)
                '20220201 ADD E ---
                If (gunyUSE_IRISU_CASE = genmKyokaKbn.Ari) Then
                    ' The units-per-case and case quantity are shown only when gunyUSE_IRISU_CASE
                    ' equals Ari.
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(13).Dan, wkSpdInfo.Fld(13).Retu, PI_Bd(Row).IRI_SUR, False)
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(14).Dan, wkSpdInfo.Fld(14).Retu, PI_Bd(Row).CASE_SUR, False)
                End If
                ' The calls are not in field-number order (16 before 15), but each one writes only
                ' its own Dan/Retu cell, so reordering them changes nothing on screen.
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(16).Dan, wkSpdInfo.Fld(16).Retu, PI_Bd(Row).JUR, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(17).Dan, wkSpdInfo.Fld(17).Retu, PI_Bd(Row).Hin_JUR_TANI_NM, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(15).Dan, wkSpdInfo.Fld(15).Retu, PI_Bd(Row).SUR, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(18).Dan, wkSpdInfo.Fld(18).Retu, PI_Bd(Row).TANI_NM, False)

                '↓↓2020.06.16 半端数処理対応 総額に影響なし
                '2021.03.16 明瞭会計端数処理対応 BEGIN
                If (PI_Bd(Row).G_TANKA_FL = "K") Then
                    ' Field 21 shows JUR_HAIFU_TANKA when G_TANKA_FL is exactly "K", and
                    ' HAIFU_TANKA for every other flag value, including an empty string.
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(21).Dan, wkSpdInfo.Fld(21).Retu, PI_Bd(Row).JUR_HAIFU_TANKA, False)
                Else
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(21).Dan, wkSpdInfo.Fld(21).Retu, PI_Bd(Row).HAIFU_TANKA, False)
                End If
                '2021.03.16 明瞭会計端数処理対応 END
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(22).Dan, wkSpdInfo.Fld(22).Retu, PI_Bd(Row).TANKA, False)


                '相殺伝票の場合
                If (m_SirNew.DEN_NO = 999999999) Then
                    ' For the slip the code marks as offsetting (DEN_NO 999999999), field 23 takes
                    ' a lump-sum tax instead of KIN. DENKU_CD "997" shows MIHA_IKKATUZEI and any
                    ' other code shows KAIK_IKKATUZEI.
                    Select Case PI_Bd(Row).DENKU_CD   '映っている伝票区分が、
                        Case "997"
                            SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(23).Dan, wkSpdInfo.Fld(23).Retu, PI_Bd(Row).MIHA_IKKATUZEI, False)
                        Case Else
                            SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(23).Dan, wkSpdInfo.Fld(23).Retu, PI_Bd(Row).KAIK_IKKATUZEI, False)
                    End Select
                Else
                    ' Every other DEN_NO shows the line amount KIN in field 23.
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(23).Dan, wkSpdInfo.Fld(23).Retu, PI_Bd(Row).KIN, False)
                End If
                '↑↑2020.06.16 半端数処理対応 総額に影響なし


                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(19).Dan, wkSpdInfo.Fld(19).Retu, PI_Bd(Row).GAI_TANKA, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(20).Dan, wkSpdInfo.Fld(20).Retu, PI_Bd(Row).GAI_KIN, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(24).Dan, wkSpdInfo.Fld(24).Retu, PI_Bd(Row).BIKOU, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(25).Dan, wkSpdInfo.Fld(25).Retu, PI_Bd(Row).BIKOU2, False)
                ' CHECK_MK goes to field 28. Field 0 keeps the False set at the start of the row,
                ' so every row begins unselected.
                SetCellValue_Boolean(spd1_Main, Row_ + wkSpdInfo.Fld(28).Dan, wkSpdInfo.Fld(28).Retu, PI_Bd(Row).CHECK_MK, False)

                '課税区分
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(40).Dan, wkSpdInfo.Fld(40).Retu, PI_Bd(Row).KAZEI_CD, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(29).Dan, wkSpdInfo.Fld(29).Retu, PI_Bd(Row).KAZEI_RM, False)

                ' Field 30 shows the sum of ZEIOFF and HAIFU_KIN, while fields 42 and 31 show the
                ' two parts on their own. For example, ZEIOFF 1000 and HAIFU_KIN 20 show 1020,
                ' 1000 and 20.
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(30).Dan, wkSpdInfo.Fld(30).Retu, PI_Bd(Row).ZEIOFF + PI_Bd(Row).HAIFU_KIN, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(31).Dan, wkSpdInfo.Fld(31).Retu, PI_Bd(Row).HAIFU_KIN, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(32).Dan, wkSpdInfo.Fld(32).Retu, PI_Bd(Row).MEI_SEQ, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(41).Dan, wkSpdInfo.Fld(41).Retu, PI_Bd(Row).ZEIRIT, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(42).Dan, wkSpdInfo.Fld(42).Retu, PI_Bd(Row).ZEIOFF, False)

                '↓↓2020.04.03 相殺処理追加
                '消費税
                If m_SirNew.DEN_NO = 999999999 Then
                    ' When DEN_NO is 999999999 the per-line tax in field 43 is forced to 0,
                    ' matching the lump-sum tax shown in field 23 above.
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(43).Dan, wkSpdInfo.Fld(43).Retu, 0, False)
                Else
                    SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(43).Dan, wkSpdInfo.Fld(43).Retu, PI_Bd(Row).ZEI, False)
                End If
                '↑↑2020.04.03 相殺処理追加
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(44).Dan, wkSpdInfo.Fld(44).Retu, PI_Bd(Row).HIN_SYU_CD, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(45).Dan, wkSpdInfo.Fld(45).Retu, PI_Bd(Row).HIN_SYU_BNR, False)
                '20220201 ADD S ---
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(46).Dan, wkSpdInfo.Fld(46).Retu, PI_Bd(Row).Hin_JIGYOU_CD, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(47).Dan, wkSpdInfo.Fld(47).Retu, PI_Bd(Row).Hin_SYOKEIHI_FL, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(48).Dan, wkSpdInfo.Fld(48).Retu, PI_Bd(Row).Hin_LOT_FL, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(49).Dan, wkSpdInfo.Fld(49).Retu, PI_Bd(Row).Hin_TANI_JUR, False)
                SetCellValue_Decimal(spd1_Main, Row_ + wkSpdInfo.Fld(50).Dan, wkSpdInfo.Fld(50).Retu, PI_Bd(Row).Hin_HIRI_SUR, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(51).Dan, wkSpdInfo.Fld(51).Retu, PI_Bd(Row).Hin_ZAIKO_YOUHI, False)
                ' These three lot counts decide below whether the row's selection box (field 0)
                ' can be ticked.
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(52).Dan, wkSpdInfo.Fld(52).Retu, PI_Bd(Row).LotUriCnt, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(53).Dan, wkSpdInfo.Fld(53).Retu, PI_Bd(Row).LotNskCnt, False)
                SetCellValue_Integer(spd1_Main, Row_ + wkSpdInfo.Fld(54).Dan, wkSpdInfo.Fld(54).Retu, PI_Bd(Row).LotPrdCnt, False)
                SetCellValue_String(spd1_Main, Row_ + wkSpdInfo.Fld(55).Dan, wkSpdInfo.Fld(55).Retu, PI_Bd(Row).LOT_IN_YMD, False)
                '20220201 ADD E ---

                '20220129 MOD ST -------------------------------
                If (m_GamenKyoka.RowDel = True _
        AndAlso m_SirNew.DEN_NO <> 999999999 _
        AndAlso PI_Bd(Row).LotUriCnt + PI_Bd(Row).LotNskCnt + PI_Bd(Row).LotPrdCnt = 0) Then
                    '削除可(仮伝票以外の場合)、売上消込/入荷消込/作業消込ロットが存在しない ⇒ 明細行選択可
                    '20220129 MOD ED -------------------------------
                    With wkSpdInfo.Fld(0)
                        ' This first branch unlocks the selection box only when all three hold:
                        ' RowDel is permitted, DEN_NO is not 999999999, and the three lot counts
                        ' sum to 0. For example, counts 0, 1 and 0 sum to 1, so the row falls
                        ' through to the DENKU_CD test.
                        Me.spd1_Main.Cells(Row_ + .Dan, .Retu).Locked = False
                        SetCellState_Editable(Me.spd1_Main, Row_ + .Dan, .Retu, True)
                    End With

                    '20220103 ADD 加工伝票の場合は仮伝票同様ロット引当を許可 ST ------------------
                ElseIf (PI_Bd(Row).DENKU_CD = "111" Or PI_Bd(Row).DENKU_CD = "121" Or PI_Bd(Row).DENKU_CD = "131") Then
                    '20220103 ADD 加工伝票の場合は仮伝票同様ロット引当を許可 ED ------------------
                    With wkSpdInfo.Fld(0)
                        ' A row with DENKU_CD "111", "121" or "131" gets an unlocked selection box
                        ' even when the first test failed, for example with RowDel off or with
                        ' nonzero lot counts.
                        Me.spd1_Main.Cells(Row_ + .Dan, .Retu).Locked = False
                        SetCellState_Editable(Me.spd1_Main, Row_ + .Dan, .Retu, True)
                    End With
                Else
                    '削除不可、または削除可(仮伝票の場合)、売上消込/入荷消込/作業消込ロットが存在する ⇒ 明細行選択不可
                    With wkSpdInfo.Fld(0)
                        ' All remaining rows get a locked, non-editable selection box. This is set
                        ' explicitly in case the new row started out unlocked.
                        Me.spd1_Main.Cells(Row_ + .Dan, .Retu).Locked = True
                        SetCellState_Editable(Me.spd1_Main, Row_ + .Dan, .Retu, False)
                    End With
                End If

                'SirNewのDenkuCd=伝票区分(仕入伝票区分)
                If (PI_Bd(Row).DENKU_CD = "191") Then
                    '191⇒加工伝票を映し込んだ行は文字色を青にする
                    With wkSpdInfo
                        'フォント色(Blue)
                        spd1_Main.Cells(Row_ + 0, 0, Row_ + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                    End With
                Else
                    ' The colour covers the record's whole block, rows Row_ to Row_ + DanSuu - 1
                    ' and columns 0 to ColCnt_Dsp - 1. Black is set explicitly, so only DENKU_CD
                    ' "191" rows stay blue.
                    With wkSpdInfo
                        'フォント色(Black)
                        spd1_Main.Cells(Row_ + 0, 0, Row_ + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                    End With
                End If

                '隠し列対応で追加
                SpdSetCellState_OneLine(Row_)

            Next

            ' The blank row is added after the loop, so it does not shift any record offsets. It
            ' comes before the EditValue check, so it is locked too when editing is not permitted.
            If m_GamenKyoka.RowAdd Then
                'カスタマイズの対応で追加
                SpdAddNewRow(spd1_Main.RowCount, "")
            End If

            '編集モード
            If (m_GamenKyoka.EditValue = False) Then
                ' When EditValue is False, every displayed cell is locked and set to skip. This
                ' overrides the per-row selection unlocks done in the loop.
                With spd1_Main
                    ' Without this guard an empty sheet would give RowCount - 1 = -1 as the end
                    ' row of the range.
                    If (.RowCount > 0) Then
                        'セル権利なしにする
                        .Cells(0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1).Locked = True
                        SetCellState(spd1_Main, 0, 0, .RowCount - 1, m_SpdInfo.ColCnt_Dsp - 1, genmCellState.UnEditable_Skip)
                    End If
                End With
            End If


            'フォーカス
            If (spd1_Main.RowCount > 0) Then
                ' Focus is set only when the sheet has rows. First the active cell is placed at
                ' the first cell past any frozen rows and columns.
                With spd1
                    ' r and c stay at 0 when nothing is frozen. Otherwise they become the frozen
                    ' counts, which is the index of the first scrollable row or column; for
                    ' example, 2 frozen rows give r = 2.
                    Dim r As Integer = 0
                    Dim c As Integer = 0
                    With .ActiveSheet
                        '固定行数あり
                        If (.FrozenRowCount > 0) Then
                            r = .FrozenRowCount
                        End If

                        '固定列数あり
                        If (.FrozenColumnCount > 0) Then
                            c = .FrozenColumnCount
                        End If
                        '先頭行列にセル設定
                        .SetActiveCell(r, c)
                    End With
                    '焦点をセット
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With

                '編集可能なセルにセット
                '20220106 ADD S -------------
                With spd1
                    ' The search starts at cell 0,0 and writes the first editable cell it finds
                    ' into m_curRow and m_curCol. The found row is kept, but the column is then
                    ' replaced with field 4's column.
                    SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                    '20220106 ADD E -------------

                    '商品CDにセットしたい場合
                    m_curCol = m_SpdInfo.Fld(4).Retu

                    'フォーカス移動
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    'フォーカス設定
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With


                '商品CDが編集可能セルならば、中にカーソルをいれておく
                ShowEditor(m_curRow, m_curCol, False, False)
            End If

            '↑↑【アプリケーション処理】↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑

            ' 正常終了
            Ret = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the class and
            ' method where the failure was caught.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            ' The exception is not rethrown. The caller sees only -255 and this text, which is the
            ' exception message, a blank line, the reflected type name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try

        ' Returns 0 when every step succeeded and -255 when any exception was caught. The grid may
        ' then be only partly filled, because rows written before the failure are not removed.
        Return Ret
    End Function

End Class
