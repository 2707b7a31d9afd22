' Fills or resets one entry of the spd1_Main grid when an item code is entered on, or cleared
' from, that entry. Each entry spans several grid rows: every field's cell sits at row PI_FirstRow
' + m_SpdInfo.Fld(n).Dan and column Fld(n).Retu. The fill path first saves the entry's division
' code, quantity and price. It then copies item-master data from an FK02.gtypHin_Rec into the
' entry and re-signs the quantity and prices with the division's SUR_FUGO and TANKA_FUGO. After
' that it calls SpdInput_On_Sur and SpdSetCellState_OneLine, may append a blank entry, and
' refreshes totals. The clear path empties or zeroes the same cells, reapplies the input
' restrictions and refreshes totals; both paths show any exception in a message box instead of
' passing it to the caller.
Partial Public Class InventoryEntryForm
    Inherits FRM_COM01_001
    '======================================================================================
    'クラス内宣言
    '======================================================================================

    '======================================================================================
    'フォーム共通処理
    '======================================================================================
#Region "スプレッドまわり - その他メッソド"

    ''' <summary>
    ''' 品コード入力後イベント
    ''' </summary>
    ''' <param name="PI_FirstRow">操作行数</param>
    ''' <param name="PI_HinStruct">品情報</param>
    ''' <param name="PI_RefreshTotal">合計処理実行フラグ</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HinCd_Input(PI_FirstRow As Integer,
                                        PI_HinStruct As FK02.gtypHin_Rec,
                                        Optional ByVal PI_RefreshTotal As Boolean = True)
        ' Stays empty unless the Catch block fills it, so the Finally block shows a message box
        ' only after an exception.
        Dim r_msg As String = ""                                'メッセージ
        ' Holds the text of whichever warehouse box the processing-type combo selects; it is
        ' assigned once, at the start of the Try block.
        Dim r_tanaban As String                                 '棚番
        ' Index into m_Denku for this entry's division code; it supplies the SUR_FUGO and
        ' TANKA_FUGO sign factors used for the quantity and price below.
        Dim r_denkuCount As Integer                             '電区カウント
        Dim r_hinsyuCount As Integer                            '品種カウント
        ' Read from the grid first, then replaced by the item's HIRI_SUR when irisu management is
        ' on; it stays 0 when that management is off.
        Dim r_irisu As Decimal                                  'この行の入数
        ' Keeps the value read from the Fld(12) cell; it is recomputed only when that cell held 0,
        ' and stays 0 when irisu management is off.
        Dim r_hiriSuu As Decimal                                '丸めないときの数量
        Dim r_sur As Decimal                                    '入出庫数量
        Dim r_tanka As Decimal                                  '単価
        ' Saved before any cell is written so that the same flag can be stored in the Fld(10) cell
        ' after the item data has been copied.
        Dim r_g_tanka_fl As String                              '現品管理の単価フラグ
        ' Receives either the weight-based or the plain purchase unit price, depending on the
        ' G_TANKA_FL flag.
        Dim r_hgen_tnk As Decimal                               '発生元最終仕入単価(抜き)
        ' Chosen between two inventory unit prices by the same G_TANKA_FL test, then also used as
        ' the costing price for three of the costing methods.
        Dim r_zaiko_tnk As Decimal                              '在庫計算金額単価

        ' Any exception in the fill steps, including a failed index lookup or a failed cell write,
        ' ends here with a message box; it is not passed on to the caller.
        Try
            ' Processing-type index 1 takes the text of txtNyuSoukoCd, and every other index takes
            ' txtSyuSoukoCd; surrounding spaces are trimmed.
            If cboSyoriKbn.SelectedIndex = 1 Then
                '入庫先倉庫コード入力時
                r_tanaban = Trim(txtNyuSoukoCd.Text)
            Else
                '出庫先倉庫コード入力時
                r_tanaban = Trim(txtSyuSoukoCd.Text)
            End If

            ' The entry's current values are read before any cell is overwritten, because the
            ' quantity and price written back later are derived from these saved values.
            With m_SpdInfo
                '一時的な値の退避----------------

                '電区
                '電区コード→インデックス取得
                r_denkuCount = FK07.FK07_GetDenkuIdx(m_Denku, _
                                                     SpdComm.GetCellValue_String(spd1_Main, _
                                                                            PI_FirstRow + .Fld(23).Dan, _
                                                                            .Fld(23).Retu _
                                                                            )
                                                     )
                'この行の入数
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    '入数管理を行う場合のみ入数と丸め前数量を取得
                    r_irisu = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                      PI_FirstRow + .Fld(11).Dan,
                                                      .Fld(11).Retu)        'この行の入数
                    ' The value read here is used only if it is 0, which causes a default quantity
                    ' to be derived below.
                    r_hiriSuu = SpdComm.GetCellValue_Decimal(spd1_Main,
                                                      PI_FirstRow + .Fld(12).Dan,
                                                      .Fld(12).Retu)        '丸めないときの数量
                End If

                '入出庫数量
                r_sur = SpdComm.GetCellValue_Decimal(spd1_Main, _
                                                PI_FirstRow + .Fld(15).Dan, _
                                                .Fld(15).Retu _
                                                )
                '単価金額
                r_tanka = SpdComm.GetCellValue_Decimal(spd1_Main, _
                                                  PI_FirstRow + .Fld(14).Dan, _
                                                  .Fld(14).Retu _
                                                  )
                '----------------一時的な値の退避
                '品名
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(3).Dan, _
                                       .Fld(3).Retu, _
                                       PI_HinStruct.HIN_NM)
                '品名2
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(4).Dan, _
                                       .Fld(4).Retu, _
                                       PI_HinStruct.HIN_NM2)
                '類棚番
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(7).Dan, _
                                       .Fld(7).Retu, _
                                       "")
                '中棚番
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(8).Dan, _
                                       .Fld(8).Retu, _
                                       "")
                '当社品コード
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + m_SpdInfo.Fld(38).Dan, _
                                       m_SpdInfo.Fld(38).Retu, _
                                       "")
                '単価印字在庫山元注文日
                SpdComm.SetCellValue_Date(spd1_Main, _
                                     PI_FirstRow + .Fld(9).Dan, _
                                     .Fld(9).Retu, _
                                     "")

                '現品管理の単価フラグを一時退避
                r_g_tanka_fl = PI_HinStruct.G_TANKA_FL

                ' With irisu management on, the item master's HIRI_SUR replaces the value read
                ' from the grid. The same HIRI_SUR also goes into the Fld(29) cell further down.
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    '入数管理を行う場合
                    '入数の取得
                    r_irisu = PI_HinStruct.HIRI_SUR
                    '入数の設定
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, _
                                             PI_FirstRow + .Fld(11).Dan, _
                                             .Fld(11).Retu, _
                                             r_irisu)                                'この行の入数
                    '丸め前数量の再計算
                    If r_hiriSuu = 0 Then
                        ' A quantity of 0 means none was entered, so a default of 1 is used before
                        ' the division sign is applied.
                        r_hiriSuu = 1
                        ' For example, with SUR_FUGO -1 the default becomes -1 and is written to
                        ' Fld(12); a non-zero value read earlier is neither re-signed nor
                        ' rewritten.
                        r_hiriSuu = Math.Abs(r_hiriSuu) * m_Denku(r_denkuCount).SUR_FUGO
                        '丸めないときの数量を設定
                        SpdComm.SetCellValue_Decimal(spd1_Main, _
                                                 PI_FirstRow + .Fld(12).Dan, _
                                                 .Fld(12).Retu, _
                                                 r_hiriSuu
                                                 )
                    End If
                End If

                '入出庫数量の符号合わせ
                r_sur = Math.Abs(r_sur) * m_Denku(r_denkuCount).SUR_FUGO
                '数量に値を設定
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                         PI_FirstRow + .Fld(15).Dan, _
                                         .Fld(15).Retu, _
                                         r_sur)
                'コンボボックスに値を設定
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(13).Dan, _
                                       .Fld(13).Retu, _
                                       Trim(PI_HinStruct.JUR_TANI_NM))

                ' With irisu management on, AutoCalc_Sur receives the item's entry count, the
                ' unrounded quantity and the price read from Fld(14). The next line then writes
                ' r_tanka to Fld(14).
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    '入数管理を行う場合
                    '数量計算呼び出し
                    Call AutoCalc_Sur(r_irisu,
                                      r_hiriSuu,
                                      r_tanka)
                Else
                    ' Without irisu management, the price read from the row is re-signed by
                    ' TANKA_FUGO. For example, 120 with TANKA_FUGO -1 becomes -120.
                    ' r_tanka is overwritten at the costing step below, so only the Fld(14) cell
                    ' keeps this value.
                    r_tanka = Math.Abs(r_tanka) * m_Denku(r_denkuCount).TANKA_FUGO
                End If

                '単価金額の設定
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                         PI_FirstRow + .Fld(14).Dan, _
                                         .Fld(14).Retu, _
                                         r_tanka)
                'コンボボックスに値を設定
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(16).Dan, _
                                       .Fld(16).Retu, _
                                       Trim(PI_HinStruct.TANI_NM))
                '倉庫コード
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(5).Dan, _
                                       .Fld(5).Retu, _
                                       "")
                '倉庫名
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(6).Dan, _
                                       .Fld(6).Retu, _
                                       "")
                '金額
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(17).Dan, _
                                        .Fld(17).Retu, _
                                        0)
                '在庫増加数量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(18).Dan, _
                                        .Fld(18).Retu, _
                                        0)
                '品種区分（品種マスタから取得）
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(24).Dan, _
                                       .Fld(24).Retu,
                                       Trim(PI_HinStruct.HIN_SYU_CD_NSK))
                '品種マスタからの情報
                r_hinsyuCount = FK07.FK07_GetHinsyuIdx(m_Hinsyu, _
                                                       Trim(PI_HinStruct.HIN_SYU_CD_NSK))           '品種区分
                '品種バンドル
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(25).Dan, _
                                       .Fld(25).Retu, _
                                       m_Hinsyu(r_hinsyuCount).HIN_SYU_BNR)                 '品種バンドル
                '事業コード
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(26).Dan, _
                                       .Fld(26).Retu, _
                                       Trim(PI_HinStruct.JIGYOU_CD))                        '事業コード
                'ロット管理フラグ
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(27).Dan, _
                                       .Fld(27).Retu, _
                                       PI_HinStruct.LOT_FL)                                'ロット管理するかどうか
                'この行の単位重量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                       PI_FirstRow + .Fld(28).Dan, _
                                       .Fld(28).Retu, _
                                       PI_HinStruct.TANI_JUR)                               '単位重量
                'この行の基準在庫数量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                       PI_FirstRow + .Fld(29).Dan, _
                                       .Fld(29).Retu, _
                                       PI_HinStruct.HIRI_SUR)                               '基準在庫数量
                '在庫計算の有無
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(30).Dan, _
                                       .Fld(30).Retu, _
                                       PI_HinStruct.ZAIKO_YOUHI)         '在庫計算の有無
                '単価金額設置方法
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(31).Dan, _
                                       .Fld(31).Retu, _
                                       PI_HinStruct.GENKA_HOU)                              '単価金額設置方法
                '過去入出庫
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                        PI_FirstRow + .Fld(32).Dan, _
                                        .Fld(32).Retu, _
                                        PI_HinStruct.KNG_HSU_FL)                            '前回発生数
                '発生元最終仕入単価(抜き)
                If PI_HinStruct.G_TANKA_FL = "K" Then
                    ' A G_TANKA_FL value of exactly "K" selects the weight-based purchase price
                    ' HGEN_JUR_TNK_NUKI.
                    r_hgen_tnk = PI_HinStruct.HGEN_JUR_TNK_NUKI
                Else
                    ' Any other flag value, including an empty one, takes the plain purchase price
                    ' HGEN_TNK_NUKI.
                    r_hgen_tnk = PI_HinStruct.HGEN_TNK_NUKI
                End If
                ' The chosen purchase price is stored unsigned in Fld(33); only the copy placed in
                ' Fld(17) gets the division sign.
                SpdComm.SetCellValue_Decimal(spd1_Main,
                                        PI_FirstRow + .Fld(33).Dan,
                                        .Fld(33).Retu,
                                        r_hgen_tnk)

                '在庫計算金額単価(抜き)
                If PI_HinStruct.G_TANKA_FL = "K" Then
                    ' The same "K" test picks the weight-based inventory price ZAIKO_JUR_TNK_NUKI,
                    ' which keeps Fld(33) and Fld(34) on the same price basis.
                    r_zaiko_tnk = PI_HinStruct.ZAIKO_JUR_TNK_NUKI
                Else
                    ' Otherwise the plain inventory price ZAIKO_TNK_NUKI is taken.
                    r_zaiko_tnk = PI_HinStruct.ZAIKO_TNK_NUKI
                End If
                ' Stored unsigned, like Fld(33); the costing choice below may copy this value into
                ' r_tanka.
                SpdComm.SetCellValue_Decimal(spd1_Main,
                                        PI_FirstRow + .Fld(34).Dan,
                                        .Fld(34).Retu,
                                        r_zaiko_tnk)
                'グリッドの単価フラグを復元
                SpdComm.SetCellValue_String(spd1_Main,
                                       PI_FirstRow + .Fld(10).Dan,
                                       .Fld(10).Retu,
                                       r_g_tanka_fl)

                '単価を符号合わせを行う
                Select Case PI_HinStruct.GENKA_HOU
                    ' The costing method decides which unit figure goes into the Fld(17) cell.
                    ' LastSir, SoukoMovingAvg and MonthAvg take the inventory price picked above.
                    Case genmGenkaHou.LastSir, genmGenkaHou.SoukoMovingAvg, genmGenkaHou.MonthAvg
                        '最終仕入単価、前回在庫での金額を計算
                        r_tanka = r_zaiko_tnk
                    ' Lot-costed items get no unit figure here, so Fld(17) ends up 0 whatever the
                    ' division sign is.
                    Case genmGenkaHou.Lot
                        r_tanka = 0
                    ' Every costing method not listed above, including an unrecognized GENKA_HOU,
                    ' falls back to the purchase price chosen at the G_TANKA_FL test.
                    Case Else
                        ' For example, with GENKA_HOU outside the listed methods and HGEN_TNK_NUKI
                        ' 300, r_tanka becomes 300 before signing.
                        r_tanka = r_hgen_tnk
                End Select
                ' For example, an inventory price of 250 with TANKA_FUGO -1 gives -250 in Fld(17).
                ' Taking Abs first means a negative master price still follows the division's
                ' sign.
                r_tanka = Math.Abs(r_tanka) * m_Denku(r_denkuCount).TANKA_FUGO
                '金額に値を設定
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                         PI_FirstRow + .Fld(17).Dan, _
                                         .Fld(17).Retu, _
                                         r_tanka)
                ' Only processing-type index 4 refills the warehouse code and name from the item
                ' record; every other type leaves both cells empty from the clearing step above.
                If cboSyoriKbn.SelectedIndex = 4 Then
                    ' The item's SOUKO_CD is written untrimmed, unlike most other string fields
                    ' copied in this method.
                    SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(5).Dan, _
                                       .Fld(5).Retu, _
                                       PI_HinStruct.SOUKO_CD)            '倉庫コード
                    ' M50_SOUKO_RM supplies the warehouse name that goes with the code in Fld(5).
                    SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(6).Dan, _
                                       .Fld(6).Retu, _
                                       PI_HinStruct.M50_SOUKO_RM)        '倉庫名
                End If
            End With

            '帳票原価単価転記
            Call SpdInput_On_Sur(PI_FirstRow, False)

            '行の入力規制
            Call SpdSetCellState_OneLine(PI_FirstRow)

            ' Growing the grid needs the row-add permission; without it, entering an item on the
            ' last entry adds no blank entry.
            If (m_GamenKyoka.RowAdd) Then
                ' PI_FirstRow equals RowCount - DanSuu only for the last entry, for example row 27
                ' when the grid has 30 rows and each entry takes 3 rows.
                If (PI_FirstRow = spd1_Main.RowCount - m_SpdInfo.DanSuu) Then
                    '行の追加の権限がある場合
                    If (m_GamenKyoka.RowDel) Then
                        '削除の権限がある場合
                        With m_SpdInfo
                            ' The Fld(0) cell of the just-filled entry is unlocked only when the
                            ' user may also delete rows, so that cell can then be edited.
                            spd1_Main.Cells(PI_FirstRow + .Fld(0).Dan, _
                                 .Fld(0).Retu).Locked = False
                            ' The editable state is set as well as the lock flag, so the cell
                            ' looks and behaves as an input cell.
                            Call SpdComm.SetCellState_Editable(spd1_Main, _
                                                        PI_FirstRow + .Fld(0).Dan, _
                                                        .Fld(0).Retu, True)
                        End With
                    End If
                    ' The new entry goes in at the current RowCount, that is, after the entry just
                    ' filled, so a blank entry always trails a filled last entry.
                    Call SpdAddNewRow(spd1_Main.RowCount)
                    ' Renumbering runs after the append so that the appended entry gets a number
                    ' too.
                    Call SpdReNumber()

                End If
            End If

            ' Passing False skips the total refresh; the optional parameter defaults to True.
            If PI_RefreshTotal Then
                '合計処理
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this method, so the message names the
            ' declaring class and this method's name.
            Dim r_frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, the reflected type name and then
            ' the method name, each separated by CR+LF.
            r_msg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                              & r_frame.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                              & r_frame.GetMethod.Name
        Finally
            ' A non-empty message means the Catch block ran; the message box appears whether the
            ' failure came early or late in the steps above.
            If r_msg <> "" Then
                ' The box is titled with the screen name C_GAMEN_NAME and offers only OK; after it
                ' closes the method returns normally, and cells already written stay as they are.
                MessageBox.Show(r_msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' スプレッド品コードクリア時処理
    ''' </summary>
    ''' <param name="PI_FirstRow">操作行数</param>
    ''' <param name="PI_RefreshTotal">合計処理実行フラグ</param>
    ''' <remarks></remarks>
    Private Sub SpdInput_On_HinCd_Clear(PI_FirstRow As Integer,
                                        Optional ByVal PI_RefreshTotal As Boolean = True)
        ' As in the fill method, a non-empty value here means an exception was caught and must be
        ' shown.
        Dim r_msg As String = ""        '返信メッセージ
        ' Exceptions from any clearing step are caught and shown; cells already reset before the
        ' failure stay reset.
        Try
            ' The same cells that the fill method writes are reset to an empty string or 0,
            ' including Fld(10), which the fill method sets from G_TANKA_FL.
            With m_SpdInfo
                '品名
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(3).Dan, _
                                       .Fld(3).Retu, _
                                       "")
                '品名2
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(4).Dan, _
                                       .Fld(4).Retu, _
                                       "")
                '倉庫コード
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(5).Dan, _
                                       .Fld(5).Retu, _
                                       "")
                '倉庫名
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(6).Dan, _
                                       .Fld(6).Retu, _
                                       "")
                '類棚番
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(7).Dan, _
                                       .Fld(7).Retu, _
                                       "")
                '中棚番
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(8).Dan, _
                                       .Fld(8).Retu, _
                                       "")
                '当社品コード
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + m_SpdInfo.Fld(38).Dan, _
                                       m_SpdInfo.Fld(38).Retu, _
                                       "")
                '単価印字在庫山元注文日
                Call SpdComm.SetCellValue_Date(spd1_Main, _
                                     PI_FirstRow + .Fld(9).Dan, _
                                     .Fld(9).Retu, _
                                     "")
                '単価フラグ
                Call SpdComm.SetCellValue_String(spd1_Main, _
                                     PI_FirstRow + .Fld(10).Dan, _
                                     .Fld(10).Retu, _
                                     "")
                ' The entry-count and unrounded-quantity cells are cleared only when irisu
                ' management is on, which matches the fill method, the only path that writes them.
                If gunyUSE_IRISU_CASE = genmKyokaKbn.Ari Then
                    ' Resetting the entry count to 0 means a later fill reads Fld(12) as 0 and
                    ' sets the default quantity of 1 with the division sign.
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, _
                                      PI_FirstRow + .Fld(11).Dan, _
                                      .Fld(11).Retu, _
                                      0)        'この行の入数
                    ' Zeroing this cell makes the next item entry on this entry recompute the
                    ' signed default quantity.
                    Call SpdComm.SetCellValue_Decimal(spd1_Main, _
                                  PI_FirstRow + .Fld(12).Dan, _
                                  .Fld(12).Retu, _
                                  0)        '丸めないときの数量
                End If

                '入出庫数量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(15).Dan, _
                                        .Fld(15).Retu, _
                                        0)
                'コンボボックスに値を設定
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(13).Dan, _
                                       .Fld(13).Retu, _
                                       "")
                '単価金額
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(14).Dan, _
                                        .Fld(14).Retu, _
                                        0)
                'コンボボックスに値を設定
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(16).Dan, _
                                       .Fld(16).Retu, _
                                       "")
                '金額
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(17).Dan, _
                                        .Fld(17).Retu, _
                                        0)
                '在庫増加数量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(18).Dan, _
                                        .Fld(18).Retu, _
                                        0)
                '品種区分
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(24).Dan, _
                                       .Fld(24).Retu, _
                                       "")
                '品種バンドル
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(25).Dan, _
                                       .Fld(25).Retu, _
                                       0)
                '事業コード
                SpdComm.SetCellValue_String(spd1_Main, _
                                       PI_FirstRow + .Fld(26).Dan, _
                                       .Fld(26).Retu, _
                                       "")
                'ロット管理フラグ
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(27).Dan, _
                                       .Fld(27).Retu, _
                                       0)
                'この行の単位重量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                         PI_FirstRow + .Fld(28).Dan, _
                                         .Fld(28).Retu, _
                                         0)
                'この行の基準在庫数量
                SpdComm.SetCellValue_Decimal(spd1_Main, _
                                        PI_FirstRow + .Fld(29).Dan, _
                                        .Fld(29).Retu, _
                                        0)
                '在庫計算の有無
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                        PI_FirstRow + .Fld(30).Dan, _
                                        .Fld(30).Retu, _
                                        0)
                '単価金額設置方法
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(31).Dan, _
                                       .Fld(31).Retu, _
                                       0)
                '過去入出庫
                SpdComm.SetCellValue_Integer(spd1_Main, _
                                       PI_FirstRow + .Fld(32).Dan, _
                                       .Fld(32).Retu, _
                                       0)
                '発生元最終仕入単価(抜き)
                SpdComm.SetCellValue_Decimal(spd1_Main,
                                        PI_FirstRow + .Fld(33).Dan,
                                        .Fld(33).Retu,
                                        0)

                '在庫計算金額単価(抜き)
                SpdComm.SetCellValue_Decimal(spd1_Main,
                                       PI_FirstRow + .Fld(34).Dan,
                                       .Fld(34).Retu,
                                       0)


            End With

            '行の入力規制
            Call SpdSetCellState_OneLine(PI_FirstRow)
            ' As in the fill method, passing False skips the total refresh. Unlike the fill
            ' method, clearing never calls SpdInput_On_Sur and never adds or renumbers entries.
            If PI_RefreshTotal Then
                '合計処理
                Call RefreshTotal(PI_FirstRow)
            End If

        Catch ex As Exception
            ' Frame 0 of a stack trace created here is this method, so the message names this
            ' clear routine.
            Dim r_frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            ' The message layout is the same as in the fill method: exception text, a blank line,
            ' the type name and the method name.
            r_msg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                      & r_frame.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                      & r_frame.GetMethod.Name
        Finally
            ' The message box appears only when the Catch block filled r_msg.
            If r_msg <> "" Then
                ' The message box uses the same title, button and icon as the fill method, and the
                ' exception is not rethrown.
                MessageBox.Show(r_msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
End Class
