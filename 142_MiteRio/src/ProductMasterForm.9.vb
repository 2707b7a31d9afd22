' Handles the product master form's function keys and the end of the background load that fills
' the list sheet. When the display worker finishes, each product in m_hinData becomes one sheet
' row: styles are set, values written, cells locked, rows with slips or lot management restricted
' further, and the editor is placed in the delete column. F5 validates the current mode and starts
' the update worker. F6 resets the current mode, F8 switches between the list and individual
' panels, F9 deletes the shown product and F10 opens the print settings dialog. m_curTaisyo
' selects the mode for most keys, and btnF5.Enabled decides whether a discard confirmation is
' asked first. Most handlers turn exceptions into strErrMsg, and their Finally blocks re-enable
' the form and show any message.
Imports System.ComponentModel
Imports FarPoint.Win.Spread

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "定数定義"
    'スプレッドのスタイル名定数

#End Region

#Region "定数宣言"

#End Region

    ''' <summary>
    ''' Fills the list sheet from m_hinData after the display worker ends. A negative worker result
    ''' switches to InitErr mode and calls FK01_FncToTopGamenEx. Otherwise the sheet is sized,
    ''' styled, filled and locked, rows are appended, the editor is placed on row 0 in column 2, and
    ''' the mode becomes ItiranInit. If the worker threw, reading e.Result raises an exception, and
    ''' the Catch turns it into the message.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bgWorkerHyoji.RunWorkerCompleted

        ' Stays empty unless a step fails; only a non-empty value makes the Finally block show the
        ' message box.
        Dim strErrMsg As String = ""

        Try

            'エラーの場合
            If CInt(e.Result) < 0 Then
                '初期表示状態にする
                SubChangeMode(MyMode.InitErr)

                '後処理
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                ' Return still passes through Finally, which re-enables the form, restores the
                ' cursor and ends the progress display.
                Return
            End If

            '--スプレッド----------------------------------------------
            'スプレッドに商品一覧データを表示する

            Dim sv As SheetView = Me.spdMaster.ActiveSheet
            ' One sheet row per loaded product; a count of 0 empties the sheet.
            sv.RowCount = m_hinData.Count

            ' Without this check an empty list would give cell ranges ending at row -1, so
            ' styling, filling and locking run only when there is at least one product.
            If sv.RowCount <> 0 Then
                'スタイルを設定
                sv.Cells(0, 2, sv.RowCount - 1, 2).StyleName = C_STYLENAME_DELCHK           '削除フラグ列
                ' Order matters: this broad text style covers column 3 through the last column,
                ' and the column styles set after it overwrite it. Moving it below them would turn
                ' the weight, count, check, right-aligned and price columns back to plain text.
                sv.Cells(0, 3, sv.RowCount - 1, sv.ColumnCount - 1).StyleName = C_STYLENAME_TEXT     '文字列列
                sv.Cells(0, 64, sv.RowCount - 1, 64).StyleName = C_STYLENAME_JUR            '重量
                sv.Cells(0, 66, sv.RowCount - 1, 66).StyleName = C_STYLENAME_IRISUR         '入数
                ' Columns 39 and 43 reuse the delete-flag style of column 2, and columns 40, 42,
                ' 44 and 46 take the right-aligned text style.
                sv.Cells(0, 39, sv.RowCount - 1, 39).StyleName = C_STYLENAME_DELCHK         '省会費区分
                sv.Cells(0, 40, sv.RowCount - 1, 40).StyleName = C_STYLENAME_TEXT_RIGHT     '部門仮科目
                sv.Cells(0, 42, sv.RowCount - 1, 42).StyleName = C_STYLENAME_TEXT_RIGHT     '大臣仮科目
                sv.Cells(0, 43, sv.RowCount - 1, 43).StyleName = C_STYLENAME_DELCHK         '弥生用仮補助計上F
                sv.Cells(0, 44, sv.RowCount - 1, 44).StyleName = C_STYLENAME_TEXT_RIGHT     '弥生用仮補助(部門)
                sv.Cells(0, 46, sv.RowCount - 1, 46).StyleName = C_STYLENAME_TEXT_RIGHT     '弥生用仮補助(大臣)
                ' The price style covers columns 68 through 105, all of the columns filled with
                ' prices below.
                sv.Cells(0, 68, sv.RowCount - 1, 105).StyleName = C_STYLENAME_TANKA         '単価
                sv.Cells(0, 115, sv.RowCount - 1, 115).StyleName = C_STYLENAME_INTEGER      '入力回数


                ' Row ii of the sheet mirrors m_hinData(ii). Text fields are trimmed and written
                ' through Text, while numeric and check fields are assigned through Value.
                For ii As Integer = 0 To m_hinData.Count - 1
                    'スプレッドに値を設定していく

                    '伝票件数-----------------------
                    sv.Cells(ii, 1).Value = m_hinData(ii).denCount
                    '---------------------------------------

                    '商品コード
                    sv.Cells(ii, 3).Text = Trim(m_hinData(ii).CD)
                    '商品名
                    sv.Cells(ii, 4).Text = Trim(m_hinData(ii).NM1)
                    '商品名２
                    sv.Cells(ii, 5).Text = Trim(m_hinData(ii).NM2)
                    '略称
                    sv.Cells(ii, 6).Text = Trim(m_hinData(ii).KM)
                    'フリガナ
                    sv.Cells(ii, 7).Text = Trim(m_hinData(ii).RM)
                    '単位名称
                    sv.Cells(ii, 8).Text = Trim(m_hinData(ii).TANI_NM)
                    '事業部CD
                    sv.Cells(ii, 9).Text = Trim(m_hinData(ii).JIGYOU_CD)
                    '事業部名
                    sv.Cells(ii, 10).Text = Trim(m_hinData(ii).JIGYOU_RM)
                    '在庫計上区分
                    sv.Cells(ii, 11).Text = CInt(m_hinData(ii).ZAIKO_YOUHI)
                    ' Coded fields fill two adjacent columns: the code converted with CInt goes in
                    ' the first, and the next holds the name MstDef.GetValListNm returns for it
                    ' from the matching list in MDL_M52_Main. The lot flag, calculation method,
                    ' rate, stocktake, cost and usage columns below follow the same pairing.
                    sv.Cells(ii, 12).Text = MstDef.GetValListNm(MDL_M52_Main.m_listZaikoYouhi, m_hinData(ii).ZAIKO_YOUHI)
                    '倉庫CD
                    sv.Cells(ii, 13).Text = Trim(m_hinData(ii).SOUKO_CD)
                    '倉庫名
                    sv.Cells(ii, 14).Text = Trim(m_hinData(ii).SOUKO_RM)
                    'ロット管理フラグ
                    sv.Cells(ii, 15).Text = CInt(m_hinData(ii).LOT_FL)
                    sv.Cells(ii, 16).Text = MstDef.GetValListNm(MDL_M52_Main.m_listLotFl, m_hinData(ii).LOT_FL)
                    '商品分類1CD
                    sv.Cells(ii, 27).Text = Trim(m_hinData(ii).HIN_BNR_CD1)
                    '商品分類1名
                    sv.Cells(ii, 28).Text = Trim(m_hinData(ii).HIN_BNR_NM1)
                    '商品分類2CD
                    sv.Cells(ii, 29).Text = Trim(m_hinData(ii).HIN_BNR_CD2)
                    '商品分類2名
                    sv.Cells(ii, 30).Text = Trim(m_hinData(ii).HIN_BNR_NM2)

                    '商品分類3CD
                    sv.Cells(ii, 31).Text = Trim(m_hinData(ii).HIN_BNR_CD3)
                    '商品分類3名
                    sv.Cells(ii, 32).Text = Trim(m_hinData(ii).HIN_BNR_NM3)
                    '商品分類4CD
                    sv.Cells(ii, 33).Text = Trim(m_hinData(ii).HIN_BNR_CD4)
                    '商品分類4名
                    sv.Cells(ii, 34).Text = Trim(m_hinData(ii).HIN_BNR_NM4)

                    '商品分類5CD
                    sv.Cells(ii, 35).Text = Trim(m_hinData(ii).HIN_BNR_CD5)
                    '商品分類5名
                    sv.Cells(ii, 36).Text = Trim(m_hinData(ii).HIN_BNR_NM5)
                    '商品分類6CD
                    sv.Cells(ii, 37).Text = Trim(m_hinData(ii).HIN_BNR_CD6)
                    '商品分類6名
                    sv.Cells(ii, 38).Text = Trim(m_hinData(ii).HIN_BNR_NM6)
                    '省会費区分
                    sv.Cells(ii, 39).Value = m_hinData(ii).SYOKEIHI_FL
                    '部門仮科目コード
                    sv.Cells(ii, 40).Text = Trim(m_hinData(ii).BUGYO_KARI_KMK)
                    '部門仮科目名
                    sv.Cells(ii, 41).Text = Trim(m_hinData(ii).YAYOI_KARI_KMK)
                    '大臣仮科目
                    sv.Cells(ii, 42).Text = Trim(m_hinData(ii).DAIJIN_KARI_KMK)
                    '弥生用仮補助計上F
                    sv.Cells(ii, 43).Value = m_hinData(ii).YAYOI_KARI_HJO_FL
                    '弥生用仮補助(部門)
                    sv.Cells(ii, 44).Text = Trim(m_hinData(ii).BUGYO_KARI_HJO)
                    '弥生用仮補助(科目名称)
                    sv.Cells(ii, 45).Text = Trim(m_hinData(ii).YAYOI_KARI_HJO)
                    '弥生用仮補助(大臣)
                    sv.Cells(ii, 46).Text = Trim(m_hinData(ii).DAIJIN_KARI_HJO)
                    '課税区分売上CD
                    sv.Cells(ii, 47).Text = Trim(m_hinData(ii).KAZEI_URICD)
                    '課税区分売上名
                    sv.Cells(ii, 48).Text = Trim(m_hinData(ii).KAZEI_URIRM)
                    '課税区分仕入CD
                    sv.Cells(ii, 49).Text = Trim(m_hinData(ii).KAZEI_SIRCD)
                    '課税区分仕入名
                    sv.Cells(ii, 50).Text = Trim(m_hinData(ii).KAZEI_SIRRM)
                    '品区分1
                    sv.Cells(ii, 51).Text = Trim(m_hinData(ii).HIN_KBN1)
                    '品区分2
                    sv.Cells(ii, 52).Text = Trim(m_hinData(ii).HIN_KBN2)
                    '品区分3
                    sv.Cells(ii, 53).Text = Trim(m_hinData(ii).HIN_KBN3)
                    '品区分4
                    sv.Cells(ii, 54).Text = Trim(m_hinData(ii).HIN_KBN4)
                    '品区分5
                    sv.Cells(ii, 55).Text = Trim(m_hinData(ii).HIN_KBN5)
                    '重量
                    sv.Cells(ii, 64).Value = m_hinData(ii).TANI_JUR
                    'JUR単位名
                    sv.Cells(ii, 65).Text = Trim(m_hinData(ii).JUR_TANI_NM)
                    'ケース単位名
                    sv.Cells(ii, 67).Text = Trim(m_hinData(ii).CASE_TANI_NM)
                    '入数
                    sv.Cells(ii, 66).Value = m_hinData(ii).HIRI_SUR
                    '計算方法フラグ
                    sv.Cells(ii, 56).Text = CInt(m_hinData(ii).KNG_HSU_FL)
                    ' Columns are not written in index order: 56 to 59 come after 64 to 67, and 17
                    ' to 26 after those. Locate a column by its index, not by its place in this
                    ' loop.
                    sv.Cells(ii, 57).Text = MstDef.GetValListNm(MDL_M52_Main.m_listKngHsuFl, m_hinData(ii).KNG_HSU_FL)
                    '掛率計上区分
                    sv.Cells(ii, 58).Text = CInt(m_hinData(ii).KAKERITU_YOUHI)
                    sv.Cells(ii, 59).Text = MstDef.GetValListNm(MDL_M52_Main.m_listKakerituYouhi, m_hinData(ii).KAKERITU_YOUHI)
                    '棚卸方向
                    sv.Cells(ii, 17).Text = CInt(m_hinData(ii).TANA_HOU)
                    sv.Cells(ii, 18).Text = MstDef.GetValListNm(MDL_M52_Main.m_listTanaHou, m_hinData(ii).TANA_HOU)
                    '原価方法
                    sv.Cells(ii, 19).Text = CInt(m_hinData(ii).GENKA_HOU)
                    sv.Cells(ii, 20).Text = MstDef.GetValListNm(MDL_M52_Main.m_listGenkaHou, m_hinData(ii).GENKA_HOU)
                    '単価フラグ
                    sv.Cells(ii, 21).Text = m_hinData(ii).TANKA_FL
                    ' The label is chosen from the text just written to column 21. "P" and "C" get
                    ' their own labels, and any other value, including an empty flag, shows the
                    ' weight-based label; a flag of "X", for example, displays "K:重量×単価".
                    If sv.Cells(ii, 21).Text = "P" Then
                        sv.Cells(ii, 22).Text = "P:数量×単価"
                    ElseIf sv.Cells(ii, 21).Text = "C" Then
                        sv.Cells(ii, 22).Text = "C:ケース×単価"
                    Else
                        sv.Cells(ii, 22).Text = "K:重量×単価"
                    End If
                    '原価計算区分
                    sv.Cells(ii, 23).Text = m_hinData(ii).G_TANKA_FL
                    ' Unlike the price flag, only "P" is recognised here, so "C" or any other
                    ' value falls to the weight-based label. The stock flag below follows the same
                    ' two-way rule.
                    If sv.Cells(ii, 23).Text = "P" Then
                        sv.Cells(ii, 24).Text = "P:数量×単価"
                    Else
                        sv.Cells(ii, 24).Text = "K:重量×単価"
                    End If
                    '在庫計算区分
                    sv.Cells(ii, 25).Text = m_hinData(ii).ZAI_TANKA_FL
                    If sv.Cells(ii, 25).Text = "P" Then
                        sv.Cells(ii, 26).Text = "P:数量×単価"
                    Else
                        sv.Cells(ii, 26).Text = "K:重量×単価"
                    End If
                    '特殊科目CD
                    sv.Cells(ii, 60).Text = Trim(m_hinData(ii).TOKSK_CD)
                    '特殊科目名
                    sv.Cells(ii, 61).Text = Trim(m_hinData(ii).TOKSK_RM)
                    'サービス科目CD
                    sv.Cells(ii, 62).Text = Trim(m_hinData(ii).SIRSK_CD)
                    'サービス科目名
                    sv.Cells(ii, 63).Text = Trim(m_hinData(ii).SIRSK_RM)
                    '発言単価(抜)
                    sv.Cells(ii, 68).Value = m_hinData(ii).HGEN_TNK_NUKI
                    '発言JUR単価（抜）
                    sv.Cells(ii, 69).Value = m_hinData(ii).HGEN_JUR_TNK_NUKI
                    '売上単価1(抜)
                    sv.Cells(ii, 70).Value = m_hinData(ii).HURI_TNK_NUKI
                    '売上単価1(込)
                    sv.Cells(ii, 71).Value = m_hinData(ii).HURI_TNK_KOMI
                    '売上ケース単価(抜)
                    sv.Cells(ii, 72).Value = m_hinData(ii).HURI_CASE_TNK_NUKI
                    '売上ケース単価(込)
                    sv.Cells(ii, 73).Value = m_hinData(ii).HURI_CASE_TNK_KOMI
                    '売上Jur単価(抜)
                    sv.Cells(ii, 74).Value = m_hinData(ii).HURI_JUR_TNK_NUKI
                    '売上Jur単価(込)
                    sv.Cells(ii, 75).Value = m_hinData(ii).HURI_JUR_TNK_KOMI
                    '単価1（抜）
                    sv.Cells(ii, 76).Value = m_hinData(ii).URI_TNK1_NUKI
                    '単価1（込）
                    sv.Cells(ii, 77).Value = m_hinData(ii).URI_TNK1_KOMI
                    '単価2（抜）
                    sv.Cells(ii, 78).Value = m_hinData(ii).URI_TNK2_NUKI
                    '単価2（込）
                    sv.Cells(ii, 79).Value = m_hinData(ii).URI_TNK2_KOMI
                    '単価3（抜）
                    sv.Cells(ii, 80).Value = m_hinData(ii).URI_TNK3_NUKI
                    '単価3（込）
                    sv.Cells(ii, 81).Value = m_hinData(ii).URI_TNK3_KOMI
                    '単価4（抜）
                    sv.Cells(ii, 82).Value = m_hinData(ii).URI_TNK4_NUKI
                    '単価4（込）
                    sv.Cells(ii, 83).Value = m_hinData(ii).URI_TNK4_KOMI

                    'ケース単価1（抜）
                    sv.Cells(ii, 84).Value = m_hinData(ii).URI_CASE_TNK1_NUKI
                    'ケース単価1（込）
                    sv.Cells(ii, 85).Value = m_hinData(ii).URI_CASE_TNK1_KOMI
                    'ケース単価2（抜）
                    sv.Cells(ii, 86).Value = m_hinData(ii).URI_CASE_TNK2_NUKI
                    'ケース単価2（込）
                    sv.Cells(ii, 87).Value = m_hinData(ii).URI_CASE_TNK2_KOMI
                    'ケース単価3（抜）
                    sv.Cells(ii, 88).Value = m_hinData(ii).URI_CASE_TNK3_NUKI
                    'ケース単価3（込）
                    sv.Cells(ii, 89).Value = m_hinData(ii).URI_CASE_TNK3_KOMI
                    'ケース単価4（抜）
                    sv.Cells(ii, 90).Value = m_hinData(ii).URI_CASE_TNK4_NUKI
                    'ケース単価4（込）
                    sv.Cells(ii, 91).Value = m_hinData(ii).URI_CASE_TNK4_KOMI

                    'Jur単価1（抜）
                    sv.Cells(ii, 92).Value = m_hinData(ii).URI_JUR_TNK1_NUKI
                    'Jur単価1（込）
                    sv.Cells(ii, 93).Value = m_hinData(ii).URI_JUR_TNK1_KOMI
                    'Jur単価2（抜）
                    sv.Cells(ii, 94).Value = m_hinData(ii).URI_JUR_TNK2_NUKI
                    'Jur単価2（込）
                    sv.Cells(ii, 95).Value = m_hinData(ii).URI_JUR_TNK2_KOMI
                    'Jur単価3（抜）
                    sv.Cells(ii, 96).Value = m_hinData(ii).URI_JUR_TNK3_NUKI
                    'Jur単価3（込）
                    sv.Cells(ii, 97).Value = m_hinData(ii).URI_JUR_TNK3_KOMI
                    'Jur単価4（抜）
                    sv.Cells(ii, 98).Value = m_hinData(ii).URI_JUR_TNK4_NUKI
                    'Jur単価4（込）
                    sv.Cells(ii, 99).Value = m_hinData(ii).URI_JUR_TNK4_KOMI

                    '仕入単価（抜）
                    sv.Cells(ii, 100).Value = m_hinData(ii).HSIR_TNK_NUKI
                    '仕入単価（込）
                    sv.Cells(ii, 101).Value = m_hinData(ii).HSIR_TNK_KOMI
                    '仕入Jur単価（抜）
                    sv.Cells(ii, 102).Value = m_hinData(ii).HSIR_JUR_TNK_NUKI
                    '仕入Jur単価（込）
                    sv.Cells(ii, 103).Value = m_hinData(ii).HSIR_JUR_TNK_KOMI

                    '在庫単価（抜）
                    sv.Cells(ii, 104).Value = m_hinData(ii).ZAIKO_TNK_NUKI
                    '在庫Jur単価（抜）
                    sv.Cells(ii, 105).Value = m_hinData(ii).ZAIKO_JUR_TNK_NUKI

                    '備考1
                    sv.Cells(ii, 106).Text = Trim(m_hinData(ii).BIKOU)
                    '備考2
                    sv.Cells(ii, 107).Text = Trim(m_hinData(ii).BIKOU2)
                    '備考3
                    sv.Cells(ii, 108).Text = Trim(m_hinData(ii).BIKOU3)

                    '使用区分
                    sv.Cells(ii, 109).Text = CInt(m_hinData(ii).SIYO_KBN)
                    sv.Cells(ii, 110).Text = MstDef.GetValListNm(MDL_M52_Main.m_listSiyoKbn, m_hinData(ii).SIYO_KBN)
                    '構成フラグ
                    Select Case m_hinData(ii).KOUSEI_FL
                        ' KanseiHin and SetHin get their own names, and every other KOUSEI_FL
                        ' value is shown as 関係なし.
                        Case FKDef.genmKouseiFl.KanseiHin
                            sv.Cells(ii, 111).Text = "完成品"
                        Case FKDef.genmKouseiFl.SetHin
                            sv.Cells(ii, 111).Text = "セット品"
                        Case Else
                            sv.Cells(ii, 111).Text = "関係なし"
                    End Select
                    '登録年月日
                    sv.Cells(ii, 112).Text = m_hinData(ii).TRK_YMD
                    '修正年月日
                    sv.Cells(ii, 113).Text = m_hinData(ii).MNT_YMD
                    '入力者
                    sv.Cells(ii, 114).Text = m_hinData(ii).INPMAN
                    '入力回数列
                    sv.Cells(ii, 115).Value = m_hinData(ii).CNTER
                Next

                'セルのロック処理
                If SetSpdCellLock(0, sv.RowCount - 1, strErrMsg) < 0 Then
                    ' A failed lock pass leaves the rows filled but skips the edit restrictions,
                    ' the row append, the active-cell placement and the mode change. Finally shows
                    ' strErrMsg if it is non-empty.
                    Return
                End If

                '***********************************************
                '伝票がある場合などは入力不可にする
                '***********************************************
                For ii As Integer = 0 To m_hinData.Count - 1

                    '伝票件数がある場合
                    If m_hinData(ii).denCount <> 0 Then
                        ' These row restrictions run after the general lock pass, so they are
                        ' applied on top of it. A product with slips (denCount not 0) has its lot
                        ' flag code and name columns, 15 and 16, made uneditable.
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, ii, 15, ii, 16, SpdComm.genmCellState.UnEditable_Skip)     'ロット管理フラグ（入力不可）
                    End If

                    'ロット管理する場合
                    If m_hinData(ii).LOT_FL = FKDef.genmLotFl.Lot Then
                        ' Lot-managed products have the stock posting columns 11 and 12 and column
                        ' 39 made uneditable, and column 39 is also set Locked directly.
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, ii, 11, ii, 12, SpdComm.genmCellState.UnEditable_Skip)     '在庫計上区分（入力不可）
                        SpdComm.SetCellState(Me.spdMaster.ActiveSheet, ii, 39, ii, 39, SpdComm.genmCellState.UnEditable_Skip)     '省会費区分（入力不可）
                        Me.spdMaster.ActiveSheet.Cells(ii, 39).Locked = True '省会費区分（ロック）
                    End If

                Next

            End If
            ' Only the local reference is released; the sheet stays with spdMaster.
            sv = Nothing

            '***********************************************
            '行追加
            '***********************************************
            '初期行数分の行追加を行う
            If SpdAddRow() < 0 Then
                ' Runs whether or not any products were loaded. A negative result skips the
                ' remaining steps and leaves Finally to restore the form.
                Return
            End If

            '画面制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            'リボン表示
            Call SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            'アクティブセルを１行目にする
            Me.spdMaster.ActiveSheet.SetActiveCell(0, Me.spdMaster.ActiveSheet.FrozenColumnCount)
            ' Making the first unfrozen column active and showing it at Top/Left scrolls the sheet
            ' to its top-left. The next SetActiveCell moves to delete column 2 with Nearest, which
            ' scrolls only as far as needed.
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                         FarPoint.Win.Spread.HorizontalPosition.Left)

            '選択行先頭セルにアクティブセルを移動する
            Me.spdMaster.ActiveSheet.SetActiveCell(0, 2)      '削除欄
            '最上行へスクロールする
            Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                         FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Opens the edit control on row 0 in column 2, so input starts in the delete column.
            Call ShowEditor(0, 2)        '削除欄

            ' Reached only after every step succeeds; the Return paths after the error check leave
            ' the mode as it was.
            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the method running this Catch, so the message
            ' names this handler and its class, not the method where the exception was raised.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '画面制御
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            ' The message box appears only after the form has been re-enabled.
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Validates the input of the current mode and, if it passes, starts the update worker. The
    ''' form is disabled before the checks, and the started flag decides whether Finally restores
    ''' it. A failed check or an exception returns the form to use; a started worker leaves it
    ''' disabled.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        ' Set just before RunWorkerAsync; Finally reads it to decide whether to re-enable the
        ' form.
        Dim started As Boolean = False

        Try
            '表示切替
            HideEditor(True)
            'メッセージ初期化
            lblSetumei.Text = ""
            'メニューバーを無効にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'チェック処理
            Select Case m_curTaisyo
                '一覧モード
                Case enmTaisyo.Itiran
                    ' A negative result from either check ends F5 without starting the worker. A
                    ' mode other than these two skips checking and goes straight to the worker.
                    If FncErrCheckItiran() < 0 Then
                        Return
                    End If
                Case enmTaisyo.Individual
                    If FncErrCheckKobetu() < 0 Then
                        Return
                    End If
            End Select

            '非同期処理を開始する
            started = True
            ' RunWorkerAsync returns at once, so this method ends with the form disabled and the
            ' progress display still running.
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Unlike the other handlers, this one shows the error message before the form is
            ' re-enabled.
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '非同期処理を開始しなかった場合のみ
            If Not started Then
                'メニューバーを有効にする
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Discards what the current mode shows and returns it to its initial state, asking first only
    ''' when btnF5 is enabled. Finally re-enables the form on every path, including a No answer.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""

        Try

            Select Case m_curTaisyo
                '一覧モード
                Case enmTaisyo.Itiran
                    '表示切替
                    HideEditor(True)

                    '確認メッセージ
                    If btnF5.Enabled Then
                        ' Yes is the default button here. On No nothing is cleared, and the editor
                        ' returns to m_curRow and m_curCol, or to row 0 column 3 when m_curRow is
                        ' negative.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then

                            '現在の行へ移動する
                            If m_curRow < 0 Then
                                'データなし
                                Call ShowEditor(0, 3)        '商品コード
                            Else
                                Call ShowEditor(m_curRow, m_curCol)
                            End If
                            Return

                        End If
                    End If

                    '画面クリア
                    Me.spdMaster.ActiveSheet.RowCount = 0

                    'スプレッド一行追加
                    SpdAddRow()

                    'アクティブセルを１行目にする
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, 5)
                    ' Same two-step scroll as after loading, except the first target is column 5
                    ' rather than the first unfrozen column; the editor then ends in delete column
                    ' 2.
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                                 FarPoint.Win.Spread.HorizontalPosition.Left)

                    '選択行先頭セルにアクティブセルを移動する
                    Me.spdMaster.ActiveSheet.SetActiveCell(0, 2)      '削除欄
                    '最上行へスクロールする
                    Me.spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest,
                                                 FarPoint.Win.Spread.HorizontalPosition.Nearest)

                    '選択行最左表示列に編集コントロールを表示する。
                    Call ShowEditor(0, 2)        '削除欄

                    'メッセージクリア
                    Me.lblSetumei.Text = ""

                    'コントロールクリア
                    Me.lblCurrentName.Text = ""
                    '条件
                    Me.txtJoken.Text = ""
                    '条件にフォーカスをセット
                    Me.ActiveControl = Me.txtJoken


                    '帳票制御
                    SubChangeMode(MyMode.ItiranInit)

                    '個別モード
                Case enmTaisyo.Individual

                    'メッセージ
                    If btnF5.Enabled Then
                        ' On No only the focus moves, to txtNm1. On Yes KobetuInitContorl resets
                        ' the controls, the mode becomes KobetuInit and focus goes to txtCd.
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.No Then
                            '商品名１にフォーカスをセット
                            Me.ActiveControl = Me.txtNm1

                            Return
                        End If
                    End If

                    '背景色も戻す----------------------------------------------
                    Call KobetuInitContorl()               'コントロール初期化

                    '帳票制御
                    SubChangeMode(MyMode.KobetuInit)
                    'コードにフォーカスをセット
                    Me.ActiveControl = Me.txtCd

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            'メニューバーを有効にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F7 has no action on this form; the override is empty.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        '未使用
    End Sub
    ''' <summary>
    ''' Switches between the list and individual panels. When btnF5 is enabled the user must confirm
    ''' discarding unregistered input, with No as the default button. Answering No restores the
    ''' editor or focus and keeps the current panel.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

        Dim strErrMsg As String = ""

        Try
            'メッセージ
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？",
                                     "商品登録",
                                     MessageBoxButtons.YesNo,
                                     MessageBoxIcon.Question,
                                     MessageBoxDefaultButton.Button2) = DialogResult.No Then

                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            'スプレッドエディット再表示処理
                            Call ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex,
                                             spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Individual
                            ' When txtCd is read-only, focus goes to txtNm1 instead.
                            If Not Me.txtCd.ReadOnly Then
                                'コードにフォーカスをセット
                                Me.ActiveControl = Me.txtCd
                            Else
                                '商品名１にフォーカスをセット
                                Me.ActiveControl = Me.txtNm1
                            End If
                    End Select

                    Return
                End If
            End If

            ' m_curTaisyo is compared with the value 0 rather than an enumeration member. Value 0
            ' opens the individual panel; any other value returns to the list.
            If m_curTaisyo = 0 Then
                HideEditor(True)

                ' The code in column 3 of m_curRow is used only when 0 <= m_curRow < RowCount.
                ' With 5 rows and m_curRow of 5 or -1, the panel opens with an empty code and no
                ' operation is logged.
                If Me.spdMaster.ActiveSheet.RowCount > Me.m_curRow And Me.m_curRow >= 0 Then
                    FK01.FK01_WriteOpeLog("個別表示", "商品コード: " & SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, Me.m_curRow, 3))
                    ShowKobetuPanel(SpdComm.GetCellValue_String(Me.spdMaster.ActiveSheet, Me.m_curRow, 3))
                Else
                    ShowKobetuPanel("")
                End If

            Else
                ShowItiranPanel()
            End If


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            'メニューバーを有効にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the product whose code is in txtCd after a confirmation that defaults to No. The
    ''' delete result decides whether the individual panel is reset to an empty code.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

        Dim strErrMsg As String = ""

        Try


            '削除確認メッセージ
            If MessageBox.Show("表示中の商品を削除してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                '商品名１にフォーカスをセット
                Me.ActiveControl = Me.txtNm1
                Return
            End If

            '削除処理
            'メニューバーを無効にする
            Me.Enabled = False
            ' The form stays disabled during the delete call; Finally restores it on every path,
            ' including the failure return.
            Me.Cursor = Cursors.WaitCursor
            'ログに操作内容を記録
            FK01.FK01_WriteOpeLog("削除", "商品コード: " & txtCd.Text)

            '削除処理
            If MDL_M52_Main._product.FncDelete(txtCd.Text, True, strErrMsg) < 0 Then
                ' A negative result keeps the current panel contents, and Finally shows strErrMsg
                ' if the call left it non-empty.
                Return
            End If


            'メニューバーを有効にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            '画面を表示
            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            'メニューバーを有効にする
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If Not strErrMsg = "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Opens the print settings dialog modally, so ShowDialog blocks until it closes. The F10
    ''' button is marked in use for that time and set back to usable afterwards. The dialog is
    ''' disposed explicitly because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim fldFrm As New ProductPrintSettingsForm
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)    'F10ボタンを使用中にする
        fldFrm.ShowDialog(Me)
        fldFrm.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   'F10ボタンを使用可能にする

    End Sub

End Class
