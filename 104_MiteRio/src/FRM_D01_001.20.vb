' Writes the fields of one detail record into the main spread, sets up the footer total and
' discount controls, and switches a record's cells between editable and locked when its delete or
' loss check box changes. A record covers DanSuu physical rows starting at PI_FirstRow, and each
' field is placed through m_SpdInfo.Fld(n), whose Dan is a row offset within the record and whose
' Retu is a column. The functions start their result at -255, reset it to 0 only after every step
' succeeds, and return the error text through PO_ErrMsg. The check-box handlers instead build the
' text in the Catch block and show it from Finally. Both handlers finish with RefreshTotal; the
' delete handler also calls SpdReNumber just before it, so totals are recalculated after the
' spread state has changed.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class FRM_D01_001
    Inherits FRM_COM01_001

    '共通（全フォーム共通）

    '定数

    'スプレッド関連

    '画面項目関連

    '取引先・伝区別関連

    '得意先論理DB格納


    Private Function SetSpd_OneLine(PI_FirstRow As Integer, PI_OneBd As CLS_D01_Mit.gtypMitBd, ByRef PO_ErrMsg As String) As Integer

        '機能      :スプレッドに１行データを表示する
        '
        '返り値    :正常 0
        '           :異常 0以外
        '
        '機能説明  :
        '
        '備考      :
        '
        '**************** 引き数 *******************
        'PI_FirstRow   (I ) :表示する物理行
        'PI_OneBd      (I ) :Bindクラス
        'PO_ErrMsg     (O ) :エラーメッセージ

        SetSpd_OneLine = -255

        ' Any exception skips the assignment of 0 further down, so the caller sees -255 plus a
        ' filled PO_ErrMsg.
        Try
            ' Cleared first so a caller that reuses the same string never sees an earlier error
            ' after a successful call.
            PO_ErrMsg = ""

            ' Every cell address below is PI_FirstRow plus Fld(n).Dan for the row and Fld(n).Retu
            ' for the column; for example, PI_FirstRow 6 with Fld(4).Dan 1 puts the product code
            ' on row 7.
            With m_SpdInfo
                '品番番号表示＋色の設定
                spd1_Main.RowHeader.Cells(PI_FirstRow, 0).Value = PI_OneBd.LINE_NO

                '削除
                SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu, PI_OneBd.DelChk, False)

                'ロス
                SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu, PI_OneBd.LOSS_FL = genmMitLossFl.Sittyu, False)

                '電区
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(32).Dan, .Fld(32).Retu, PI_OneBd.DENKU_CD, False)

                '電区備考
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu, PI_OneBd.DENKU_RM, False)

                'CHK
                SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(3).Dan, .Fld(3).Retu,
                                     PI_OneBd.JYU_SUMI_FL = genmJyuSumiFl.JyutyuZumi, False)

                '品番
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(4).Dan, .Fld(4).Retu, PI_OneBd.HIN_CD, False)

                '品名
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(5).Dan, .Fld(5).Retu, PI_OneBd.HIN_NM1, False)

                '規格
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(6).Dan, .Fld(6).Retu, PI_OneBd.KIKAKU, False)

                'ｱｲﾘｽｳ
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    ' Pack quantity and case count are written only when gunyUSE_IRISU_CASE is
                    ' Ari; otherwise this method leaves those two cells as they were.
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(9).Dan, .Fld(9).Retu, PI_OneBd.IRI_SUR, False)
                    'ｹｰｽ数
                    SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(10).Dan, .Fld(10).Retu, PI_OneBd.CASE_SUR, False)
                End If

                '原価単価
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(7).Dan, .Fld(7).Retu, PI_OneBd.G_TANKA_FL, False)

                '売単価
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(8).Dan, .Fld(8).Retu, PI_OneBd.TANKA_FL, False)

                'ｼﾞｭﾗﾌ
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(12).Dan, .Fld(12).Retu, PI_OneBd.JUR, False)

                '品名表示単位
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(13).Dan, .Fld(13).Retu, PI_OneBd.Hin_JUR_TANI_NM, False)

                '数量
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(11).Dan, .Fld(11).Retu, PI_OneBd.SUR, False)

                '数量単位
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(14).Dan, .Fld(14).Retu, PI_OneBd.TANI_NM, False)


                '原価単価
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(17).Dan, .Fld(17).Retu, PI_OneBd.GENTANKA, False)

                '原価単価外税
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(18).Dan, .Fld(18).Retu, PI_OneBd.GEN_ZEIOFF, False)

                '売単価
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(19).Dan, .Fld(19).Retu, PI_OneBd.TANKA, False)

                '売上金額
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(20).Dan, .Fld(20).Retu, PI_OneBd.KIN, False)


                '外貨単価
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(15).Dan, .Fld(15).Retu, PI_OneBd.GAI_TANKA, False)

                '外貨金額
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(16).Dan, .Fld(16).Retu, PI_OneBd.GAI_KIN, False)


                '倉庫
                If gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                    ' Warehouse code, warehouse name and warehouse business code are written only
                    ' when gunyUSE_SOUKO is Ari, in the same way as the pack and case cells.
                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(27).Dan, .Fld(27).Retu, PI_OneBd.SOUKO_CD, False)

                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(28).Dan, .Fld(28).Retu, PI_OneBd.SOUKO_RM, False)

                    SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(33).Dan, .Fld(33).Retu, PI_OneBd.Sou_JIGYOU_CD, False)
                End If


                '仕入先コード
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(25).Dan, .Fld(25).Retu, PI_OneBd.SIRSK_CD, False)

                '仕入先名
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(26).Dan, .Fld(26).Retu, PI_OneBd.SIRSK_RM, False)

                '備考
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(C_HD_PANEL_HEIGHT).Dan, .Fld(C_HD_PANEL_HEIGHT).Retu, PI_OneBd.BIKOU, False)

                '備考2
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(22).Dan, .Fld(22).Retu, PI_OneBd.BIKOU2, False)

                '課税区分
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(34).Dan, .Fld(34).Retu, PI_OneBd.KAZEI_CD, False)

                '課税区分名称
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(24).Dan, .Fld(24).Retu, PI_OneBd.KAZEI_RM, False)

                '課税区分チェック
                SetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(23).Dan, .Fld(23).Retu, PI_OneBd.CHECK_MK <> 0, False)

                '品種コード
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(29).Dan, .Fld(29).Retu, PI_OneBd.HIN_SYU_CD, False)

                '品種区分
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(30).Dan, .Fld(30).Retu, PI_OneBd.HIN_SYU_BNR, False)

                '明細SEQ
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(31).Dan, .Fld(31).Retu, PI_OneBd.MMEI_SEQ, False)

                'Rate
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(35).Dan, .Fld(35).Retu, PI_OneBd.ZEIRIT, False)
                'ZeiOff
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(37).Dan, .Fld(37).Retu, PI_OneBd.ZEIOFF, False)
                '税
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(38).Dan, .Fld(38).Retu, PI_OneBd.ZEI, False)

                '事業区分
                SetCellValue_String(spd1_Main, PI_FirstRow + .Fld(39).Dan, .Fld(39).Retu, PI_OneBd.Hin_JIGYOU_CD, False)
                'ロット区分分 
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(40).Dan, .Fld(40).Retu, PI_OneBd.Hin_LOT_FL, False)
                '単位情報/入目
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(41).Dan, .Fld(41).Retu, PI_OneBd.Hin_TANI_JUR, False)
                '端数
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(42).Dan, .Fld(42).Retu, PI_OneBd.Hin_HIRI_SUR, False)
                '在庫要否
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(43).Dan, .Fld(43).Retu, PI_OneBd.Hin_ZAIKO_YOUHI, False)
                '原価方法
                SetCellValue_Integer(spd1_Main, PI_FirstRow + .Fld(44).Dan, .Fld(44).Retu, PI_OneBd.Hin_GENKA_HOU, False)

                '見積原価単価の抜き
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(45).Dan, .Fld(45).Retu, PI_OneBd.Hin_HGEN_TNK_NUKI, False)

                '見積規格表　標準原価単価
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(46).Dan, .Fld(46).Retu, PI_OneBd.GenTnk_Standard, False)

                '見積規格表　在庫単価
                SetCellValue_Decimal(spd1_Main, PI_FirstRow + .Fld(47).Dan, .Fld(47).Retu, PI_OneBd.GenTnk_ZaikoTnk, False)

                ' The RowDel permission controls the delete check box in two ways: the cell's
                ' Locked flag and SetCellState_Editable are both set, so the two always match.
                If m_GamenKyoka.RowDel = True Then
                    '行削除ＯＫの場合
                    spd1_Main.Cells(PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu).Locked = False

                    '削除
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu, True)
                Else
                    '行削除ＮＧの場合

                    spd1_Main.Cells(PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu).Locked = True

                    '削除
                    SetCellState_Editable(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu, False)
                End If

                ' Only the literal code "C91" turns the record's text blue. Every other code,
                ' including empty, sets it back to black, so a reused row never keeps the blue
                ' from an earlier record.
                If PI_OneBd.DENKU_CD = "C91" Then
                    ' The range covers all DanSuu rows and columns 0 through ColCnt_Dsp - 1; with
                    ' PI_FirstRow 6 and DanSuu 2 it is rows 6 to 7.
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Blue
                Else
                    spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).ForeColor = Color.Black
                End If
            End With

            ' Called last, after the values, lock and fore color are set, so whatever cell state
            ' it applies for this record comes after them.
            Call SpdSetCellState_OneLine(PI_FirstRow)

            SetSpd_OneLine = 0
            Exit Function
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name under the exception text.
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                            .GetMethod().ReflectedType.ToString & vbNewLine & .GetMethod().Name
            End With
        End Try
    End Function

    ''' <summary>
    ''' Sets the footer from g_TotalByZeirit, m_Target.TAX_PROC_FL and m_Toksk.GAIKOKU_FL: it fills
    ''' the discount total and chooses which total labels are visible and how they are titled.
    ''' </summary>
    Private Function SetFooterPropaties(ByRef PO_ErrMsg As String) As Integer

        '機能      :フッダ入力ボックスのプロパティセットを行う
        '
        '返り値    :正常 0
        '           :異常 0以外
        '
        '機能説明  :
        '
        '備考      :
        '
        '**************** 引き数 *******************
        'PO_ErrMsg     (O ) :エラーメッセージ

        Dim i As Integer

        ' Stays -255 if any control access below throws.
        SetFooterPropaties = -255


        Try
            PO_ErrMsg = ""

            With txtNebiki
                ' Reset to 0 before summing, so calling this again does not add onto an earlier
                ' total.
                .Value = 0
                ' The sign mode is set before the loop, so the accumulated discount is held under
                ' the Negative setting.
                .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative

                ' Adds KIN_Neb from each tax-rate bucket; with an empty collection the loop never
                ' runs and the discount stays 0.
                For i = 0 To g_TotalByZeirit.Count - 1
                    .Value += g_TotalByZeirit(i).KIN_Neb
                Next

                ' Cleared after the value is set in code, so the control does not report itself as
                ' modified.
                .Modified = False
            End With

            With txtZeiSum
                ' Only reset here; no tax amount is computed in this method, and the control stays
                ' read-only in every branch below.
                .Value = 0
                .Modified = False


                ' The tax processing flag picks the title: the two Soto kinds share "外税計", DenUti
                ' gets "内税計", and any other value hides both the title and the box.
                Select Case m_Target.TAX_PROC_FL
                    Case genmTaxProcFl.DenMeisaiSoto, genmTaxProcFl.DenSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With

                        With txtZeiSum
                            .ReadOnly = True
                            ' The side button stays enabled even though the box is read-only; the
                            ' DenUti branch below sets it the same way.
                            .SideButtons(0).Enabled = True

                            .Visible = True

                        End With

                    Case genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With

                        With txtZeiSum
                            .ReadOnly = True
                            .SideButtons(0).Enabled = True

                            .Visible = True

                        End With
                    ' The side button is not touched here, since the box itself is hidden.
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With

                        With txtZeiSum
                            .ReadOnly = True
                            .Visible = False
                        End With
                End Select

            End With

            ' The input-amount total and its title are made visible in every case, unlike the
            ' other footer totals.
            With lblInpKinSum_Title
                .Visible = True
            End With
            With lblInpKinSum
                .Visible = True
            End With

            'ふりわけ時、伝票区分が外貨にて修正不可とする
            '国内
            If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                '外貨
                With lblNebiki_Title
                    ' The discount title and box are hidden when GAIKOKU_FL equals Soto and shown
                    ' otherwise.
                    .Visible = False
                End With
                With txtNebiki
                    .Visible = False
                End With
            Else
                With lblNebiki_Title
                    .Visible = True
                End With
                With txtNebiki
                    .Visible = True
                End With
            End If

            ' The total without tax is shown for exactly the same two flags that get the "外税計"
            ' title above. For DenUti and any other value it is hidden.
            Select Case m_Target.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '外税(32)
                    '外税(33)
                    With lblZeiOffGokeiKin_Title
                        .Visible = True
                    End With
                    With lblZeiOffGokeiKin
                        .Visible = True
                    End With
                Case Else
                    With lblZeiOffGokeiKin_Title
                        .Visible = False
                    End With
                    With lblZeiOffGokeiKin
                        .Visible = False
                    End With
            End Select

            ' This test has the same condition as the discount test above, so the foreign-currency
            ' total is visible exactly when the discount box is hidden, and the reverse.
            If m_Toksk.GAIKOKU_FL = genmGaikokuFl.Soto Then
                With lblGokeiGaika_Title
                    .Visible = True
                End With
                With lblGokeiGaika
                    .Visible = True
                End With
            Else
                With lblGokeiGaika_Title
                    .Visible = False
                End With
                With lblGokeiGaika
                    .Visible = False
                End With
            End If

            ' Reached only when every control update succeeded.
            SetFooterPropaties = 0
            Exit Function
        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                            .GetMethod().ReflectedType.ToString & vbNewLine & .GetMethod().Name
            End With
        End Try
    End Function

    ''' <summary>
    ''' Applies the delete check state of the record starting at PI_FirstRow. Errors are shown to
    ''' the user here rather than returned.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(PI_FirstRow As Integer)

        '機能      :削除チェックON時入力制御及び色の変更を行う
        '
        '返り値    :無し
        '
        '機能説明  :
        '
        '備考      :単に文字色、背景色、セル入力のON/OFFを行う
        '       　　:スワップは行わない事
        '**************** 引き数 *******************
        'PI_FirstRow   (I ) :削除チェックボックスがある行の先頭行
        '**************** 戻り値 *******************

        Dim MsgBuf As String = ""

        Try
            With m_SpdInfo
                ' Reads the delete box at its Fld(0) position. True locks the rest of the record;
                ' False restores it.
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(0).Dan, .Fld(0).Retu) = True Then
                    ' The loops cover all DanSuu rows, but only columns to the right of the delete
                    ' box, so the box itself stays editable and can be cleared again.
                    For i As Integer = PI_FirstRow To PI_FirstRow + m_SpdInfo.DanSuu - 1
                        For j As Integer = .Fld(0).Retu + 1 To .ColCnt_Dsp - 1
                            Call SetCellState_Editable(spd1_Main, i, j, False)
                        Next
                    Next
                    '以下設定されない項目を追加
                    'ロス
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(1).Dan, m_SpdInfo.Fld(1).Retu).Locked = True

                    'CHK
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu).Locked = True

                    '課税区分チェック
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu).Locked = True

                    '背景色
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdDeathRowBackColor
                Else
                    ' The background is reset before SpdSetCellState_OneLine runs, so anything
                    ' that call sets for individual cells is applied over this reset.
                    spd1_Main.Cells(PI_FirstRow, .Fld(0).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    Call SpdSetCellState_OneLine(PI_FirstRow)

                End If

                ' Both the checked and the unchecked path renumber the rows before the totals are
                ' refreshed.
                Call SpdReNumber()

                '削除チェックがＯＮの為、合計、消費税、内消費税、重量、数量を再計算し、表示を行う
                Call RefreshTotal(PI_FirstRow)
            End With
            ' Leaves with MsgBuf still empty, so Finally shows no message.
            Exit Sub

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                MsgBuf = ex.Message & vbNewLine & vbNewLine &
                         .GetMethod().ReflectedType.ToString & vbNewLine & .GetMethod().Name
            End With
            ' Exiting from Catch still runs Finally, which is where the message is shown.
            Exit Sub
        Finally
            ' A non-empty buffer only comes from the Catch block, so the box appears only after an
            ' exception.
            If MsgBuf <> "" Then
                MessageBox.Show(MsgBuf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works like the delete check handler, but for the loss box at Fld(1). It does not renumber
    ''' the rows, and it does not lock the loss box itself.
    ''' </summary>
    Private Sub SpdInput_On_LossChk(PI_FirstRow As Integer)

        '機能      :ロスチェックON時入力制御及び色の変更を行う
        '
        '返り値    :無し
        '
        '機能説明  :
        '
        '備考      :単に文字色、背景色、セル入力のON/OFFを行う
        '       　　:スワップは行わない事
        '**************** 引き数 *******************
        'PI_FirstRow   (I ) :ロスチェックボックスがある行の先頭行
        '**************** 戻り値 *******************

        Dim MsgBuf As String = ""

        Try
            With m_SpdInfo
                If SpdComm.GetCellValue_Boolean(spd1_Main, PI_FirstRow + .Fld(1).Dan, .Fld(1).Retu) = True Then
                    For i As Integer = PI_FirstRow To PI_FirstRow + m_SpdInfo.DanSuu - 1
                        ' Columns start just right of the loss box, so the loss box and anything
                        ' to its left, such as the delete box when it lies there, keep their
                        ' editable state.
                        For j As Integer = .Fld(1).Retu + 1 To .ColCnt_Dsp - 1
                            Call SetCellState_Editable(spd1_Main, i, j, False)
                        Next
                    Next

                    'CHK
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(3).Dan, m_SpdInfo.Fld(3).Retu).Locked = True

                    '課税区分チェック
                    spd1_Main.Cells(PI_FirstRow + m_SpdInfo.Fld(23).Dan, m_SpdInfo.Fld(23).Retu).Locked = True

                    '背景色
                    spd1_Main.Cells(PI_FirstRow, .Fld(1).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = SpdComm.spdLossRowBackColor

                Else
                    ' On uncheck the background is reset first and then per-cell state is
                    ' reapplied, in the same order as the delete handler.
                    spd1_Main.Cells(PI_FirstRow, .Fld(1).Retu + 1, PI_FirstRow + .DanSuu - 1, .ColCnt_Dsp - 1).BackColor = CtlDef.lockedBackColor

                    Call SpdSetCellState_OneLine(PI_FirstRow)

                End If

                ' Totals are recalculated whether the box was set or cleared, so toggling it back
                ' and forth leaves the footer consistent with the spread.
                Call RefreshTotal(PI_FirstRow)
            End With

            Exit Sub

        Catch ex As Exception
            With New StackTrace().GetFrame(0)
                MsgBuf = ex.Message & vbNewLine & vbNewLine &
                         .GetMethod().ReflectedType.ToString & vbNewLine & .GetMethod().Name
            End With
            Exit Sub
        Finally
            If MsgBuf <> "" Then
                ' The message text is the same exception, class and method text that the functions
                ' return through PO_ErrMsg, shown under the screen name C_GAMEN_NAME.
                MessageBox.Show(MsgBuf, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
