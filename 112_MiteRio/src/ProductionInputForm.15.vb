' Builds stock lists for a production input screen and opens the warehouse and lot stock reference
' dialogs. ShowZaikoBox takes per-warehouse stock from CalcAllZaiko, drops rows whose quantities
' are all zero and hands the rest to FK13.ShowSansyo. CalcAllLotZaiko fetches lot stock for one
' warehouse and item pair, then corrects it for the record being edited (m_PrdOld), for the grid
' rows and header inputs on screen, and for allocations made by other orders.
' ShowLotZaikoBox_for_Hd and ShowLotZaikoBox_for_Bd both call it, prune the list, total it, and
' then show FK13Lot.ShowSansyo or, for detail rows, pick a lot automatically. The dialog methods
' return 0 on success, 100 when passed back, or -255 otherwise, and they show any error text in a
' warning box from their Finally block.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports MiteRio.FKDef

Partial Public Class ProductionInputForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 when the warehouse dialog returns 0, 100 when the dialog returns 100, and -255 in
    ''' every other case. PO_SelSouko is reset first, and reset again on any non-zero dialog result,
    ''' so callers never see a stale selection.
    ''' </summary>
    Private Function ShowZaikoBox(ByVal PI_HinCd As String, ByVal PI_SoukoCd As String, ByVal PI_CanSelect As Boolean,
                                  ByRef PO_SelSouko As FK13.gtypFK13SelData) As Integer

        Dim RtnCd As Integer
        Dim ErrMsg As String = ""
        Dim wArg As FK13.gtypFK13ZaikoArg = Nothing     '参照元データ
        Dim wArg2 As FK13.gtypFK13ZaikoArg = Nothing    '参照先データ
        ' Starts at -1 so that after counting it is the upper bound for ReDim: for example, 3
        ' non-zero rows leave it at 2, and ReDim(2) makes 3 slots.
        Dim meisaiCnt As Integer = -1                   '参照先FK13ZaikoArg.Meisaiの行数

        ' Stays -255 unless the Try block reaches its end, so every Exit Try before that reports
        ' failure.
        ShowZaikoBox = -255
        Try
            PO_SelSouko.Initialize()
            ' Stock is calculated as of m_KjnDate.ZaikoKjnYmd. On a negative result the error text
            ' already in ErrMsg is shown by the Finally block.
            RtnCd = CalcAllZaiko(PI_HinCd, m_KjnDate.ZaikoKjnYmd, wArg, ErrMsg)
            If RtnCd < 0 Then Exit Try
            '参照画面には呼出し時パラメータとして以下の３要素が必要
            wArg.CanSelect = PI_CanSelect                               '選択可/不可（戻り値を利用するかS/SR/ALしか使わない）
            wArg.InitSel_SOUKO_CD = PI_SoukoCd                          '初期選択する倉庫コード(前回選択)
            ' With no warehouse rows CalcAllZaiko returns 15 and leaves Meisai as Nothing.
            If wArg.Meisai Is Nothing Then
                ' An empty array lets the Count-based loops below run zero times instead of
                ' failing on Nothing.
                ReDim wArg.Meisai(-1)
            End If
            wArg2.HIN_CD = wArg.HIN_CD
            wArg2.HIN_NM1 = wArg.HIN_NM1
            wArg2.Hin_JIGYOU_CD = wArg.Hin_JIGYOU_CD
            wArg2.Hin_JIGYOU_RM = wArg.Hin_JIGYOU_RM

            For i = 0 To wArg.Meisai.Count - 1
                With wArg.Meisai(i)
                    ' A row counts as used unless all twelve quantity fields are zero. The second
                    ' loop must repeat this exact test so that it fills exactly the slots counted
                    ' here.
                    If (.JituSur = 0 And
                        .JituJur = 0 And
                        .HtuZanSur = 0 And
                        .HtuZanJur = 0 And
                        .JyuZanSur = 0 And
                        .JyuZanJur = 0 And
                        .SyukkaSumiSur = 0 And
                        .SyukkaSumiJur = 0 And
                        .YukoSur = 0 And
                        .YukoJur = 0 And
                        .SouHtuZanSur = 0 And
                        .SouHtuZanJur = 0) = False Then
                        meisaiCnt += 1
                    End If
                End With
            Next

            ' If every row was all zero, meisaiCnt is still -1 and this makes an empty array.
            ReDim wArg2.Meisai(meisaiCnt)
            ' Handles the all-zero case: the dialog still gets the first source row instead of an
            ' empty list. For example, with 4 all-zero rows the result is row 0 alone. With a
            ' source that is itself empty, the Else loop runs zero times.
            If wArg2.Meisai.Count = 0 AndAlso wArg.Meisai.Count > 0 Then
                ReDim wArg2.Meisai(0)
                wArg2.Meisai(0) = wArg.Meisai(0)
            Else
                ' meisaiCnt is reused here as the write index into the filtered array.
                meisaiCnt = 0
                For i = 0 To wArg.Meisai.Count - 1
                    With wArg.Meisai(i)
                        If (.JituSur = 0 And
                        .JituJur = 0 And
                        .HtuZanSur = 0 And
                        .HtuZanJur = 0 And
                        .JyuZanSur = 0 And
                        .JyuZanJur = 0 And
                        .SyukkaSumiSur = 0 And
                        .SyukkaSumiJur = 0 And
                        .YukoSur = 0 And
                        .YukoJur = 0 And
                        .SouHtuZanSur = 0 And
                        .SouHtuZanJur = 0) = False Then
                            wArg2.Meisai(meisaiCnt) = wArg.Meisai(i)
                            meisaiCnt += 1
                        End If
                    End With
                Next
            End If

            ' The total is copied as CalcAllZaiko computed it and is not recalculated from the
            ' filtered rows.
            wArg2.Total = wArg.Total
            wArg2.CanSelect = wArg.CanSelect
            wArg2.InitSel_SOUKO_CD = wArg.InitSel_SOUKO_CD
            ' wArg2, not wArg, goes to the dialog, so only the filtered rows are shown.
            RtnCd = FK13.ShowSansyo(Me, wArg2, PO_SelSouko)
            If RtnCd <> 0 Then
                If RtnCd = 100 Then ShowZaikoBox = 100
                PO_SelSouko.Initialize()
                Exit Try
            End If
            ShowZaikoBox = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names the class and
            ' method where the exception was caught.
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message + vbNewLine + vbNewLine +
                .GetMethod().ReflectedType.ToString() + vbCrLf +
                .GetMethod().Name
            End With
            Exit Try
        Finally
            '終了処理
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' ロット在庫一覧（引当対象）の算出
    ''' </summary>
    Private Function CalcAllLotZaiko(ByVal PI_HinCd As String, ByVal PI_SoukoCd As String,
                                     ByRef PO_LotLst As List(Of FK13Lot.gtypFK13LotMeisai),
                                     ByRef PO_ErrMsg As String) As Integer
        ' Works on the list in place, step by step: server lot stock, then a reversal of the saved
        ' record when editing or deleting, then the grid rows and header entry when adding or
        ' editing, then a deduction of other orders' allocations. Returns 0 on success and -255
        ' otherwise. Errors go only into PO_ErrMsg, and the callers display them.
        Dim LotZaikoM As New FK13Lot.gtypFK13LotMeisai
        Dim LotZaikoHenkyaku As New List(Of FK13Lot.gtypFK13LotMeisai)  'ロット在庫返却用（サーバに算出要求した結果）

        CalcAllLotZaiko = -255
        Try
            PO_ErrMsg = ""
            ' The trimmed codes are used for every later comparison against m_PrdOld and the grid
            ' values.
            PI_HinCd = PI_HinCd.Trim()
            PI_SoukoCd = PI_SoukoCd.Trim()
            ' The caller's list is emptied, so whatever it held before is replaced by the server
            ' result.
            PO_LotLst.Clear()
            If FK13Lot.GetAllLotZaiko(PI_SoukoCd, PI_HinCd, PO_LotLst, PO_ErrMsg) < 0 Then Exit Try

            '処理モードに応じて補正
            Select Case m_Mode
                ' Reverses the saved record so the list shows stock as if it had not been saved.
                ' Consumed detail quantities are added back, and the produced header quantity is
                ' taken away. Example: lot 12 has real stock 50 and a saved detail used 10, giving
                ' 60; if the saved header produced 30 into lot 12, the result is 30.
                Case MyMode.EditDetailInput, MyMode.DeleteDetailInput '更新・削除の場合
                    '生産ＭＤの在庫修正のような処理
                    '対象倉庫、および品名コードの明細すべてを対象にする。

                    '削除・修正されるものを加算
                    For i = 0 To m_PrdOld.Bd.Count - 1
                        If m_PrdOld.Bd(i).SOUKO_CD = PI_SoukoCd AndAlso
                            m_PrdOld.Bd(i).HIN_CD = PI_HinCd AndAlso
                            m_PrdOld.Bd(i).LOT_RENBAN <> 0 Then
                            For j = 0 To PO_LotLst.Count - 1
                                ' Only the first entry with the same lot serial is adjusted. Saved
                                ' rows whose lot is not in the list change nothing.
                                If PO_LotLst(j).LOT_RENBAN = m_PrdOld.Bd(i).LOT_RENBAN Then
                                    ' The entry is read out, changed, and stored back at the same
                                    ' index; the assignment on the last step is what updates the
                                    ' list.
                                    LotZaikoM = PO_LotLst(j)
                                    LotZaikoM.JituSur += m_PrdOld.Bd(i).SUR
                                    LotZaikoM.JituJur += m_PrdOld.Bd(i).JUR

                                    LotZaikoM.YukoSur += m_PrdOld.Bd(i).SUR
                                    LotZaikoM.YukoJur += m_PrdOld.Bd(i).JUR
                                    PO_LotLst(j) = LotZaikoM
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                    '削除・修正されるものを加算（ヘッダ分）
                    If m_PrdOld.LOT_RENBAN <> 0 Then
                        For j = 0 To PO_LotLst.Count - 1
                            If PO_LotLst(j).LOT_RENBAN = m_PrdOld.LOT_RENBAN Then
                                LotZaikoM = PO_LotLst(j)
                                LotZaikoM.JituSur -= m_PrdOld.SUR
                                LotZaikoM.JituJur -= m_PrdOld.JUR

                                LotZaikoM.YukoSur -= m_PrdOld.SUR
                                LotZaikoM.YukoJur -= m_PrdOld.JUR
                                PO_LotLst(j) = LotZaikoM
                                Exit For

                            End If
                        Next
                    End If

            End Select


            '仮に画面で入力あり、もしくは変更ありの明細が存在する場合、
            '該当する明細があればロットの引当情報と置き換える。
            '入力状態を反映
            Select Case m_Mode
                ' Each grid record spans DanSuu rows, i is the first row of a record, and a
                ' field's .Dan and .Retu give its row offset and column. Example: with DanSuu 2,
                ' RowCount 10 and RowAdd allowed, LastRow is 7 and i takes the values 0, 2, 4 and
                ' 6, which skips the trailing blank entry block.
                Case MyMode.AddDetailInput, MyMode.EditDetailInput '追加・更新の場合

                    Dim LastRow As Integer                              '表示最終行
                    LastRow = spd1_Main.RowCount - 1
                    If m_GamenKyoka.RowAdd Then LastRow -= m_SpdInfo.DanSuu
                    With m_SpdInfo
                        For i = 0 To LastRow - .DanSuu + 1 Step .DanSuu
                            Dim wDelFlg As Boolean  '削除フラグ
                            With .Fld(0)
                                wDelFlg = SpdComm.GetCellValue_Boolean(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wHin As String      '品名コード
                            With .Fld(2)
                                wHin = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wSouko As String    '倉庫コード
                            With .Fld(5)
                                wSouko = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wLot As String      'ロット番号
                            With .Fld(7)
                                wLot = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wLotRban As Integer 'ロット連番S
                            With .Fld(8)
                                wLotRban = SpdComm.GetCellValue_Integer(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wSellBy As String   'SELL_BY年月日
                            With .Fld(9)
                                wSellBy = SpdComm.GetCellValue_Date(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wLotBikou1 As String    'ロット備考１
                            With .Fld(18)
                                wLotBikou1 = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wLotBikou2 As String    'ロット備考２
                            With .Fld(19)
                                wLotBikou2 = SpdComm.GetCellValue_String(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wSur As Decimal     '数量
                            With .Fld(12)
                                wSur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                            End With
                            Dim wJur As Decimal     '重量
                            With .Fld(15)
                                wJur = SpdComm.GetCellValue_Decimal(spd1_Main, i + .Dan, .Retu)
                            End With

                            ' Rows on screen consume stock, so their quantities are subtracted
                            ' from the matching lot. Example: lot 7 with effective stock 100 and a
                            ' row of 30 leaves 70.
                            If wDelFlg = False AndAlso
                                wHin = PI_HinCd AndAlso
                                wSouko = PI_SoukoCd AndAlso
                                wLot.Trim <> "" Then
                                '削除フラグがOFF
                                '品名コードが一致
                                '倉庫コードが一致  の場合
                                Dim wIdx As Integer
                                '生産実績用のワークの検索
                                wIdx = -1
                                For j = 0 To PO_LotLst.Count - 1
                                    If PO_LotLst(j).LOT_RENBAN = wLotRban Then
                                        wIdx = j
                                        Exit For
                                    End If
                                Next
                                If wIdx >= 0 Then
                                    LotZaikoM = PO_LotLst(wIdx)
                                    LotZaikoM.YukoSur -= wSur
                                    LotZaikoM.YukoJur -= wJur
                                    LotZaikoM.JituSur -= wSur
                                    LotZaikoM.JituJur -= wJur
                                    PO_LotLst(wIdx) = LotZaikoM
                                Else
                                    '明細が無ければ追加する
                                    wIdx = PO_LotLst.Count
                                    ' LotZaikoM is reused, so it is cleared before it is built as
                                    ' a new entry. A lot the server did not return gets negative
                                    ' quantities, for example -5 for a row of 5.
                                    LotZaikoM.Initialize()
                                    LotZaikoM.LOT_NO = wLot.Trim
                                    LotZaikoM.LOT_RENBAN = wLotRban
                                    LotZaikoM.BIKOU = wLotBikou1
                                    LotZaikoM.BIKOU2 = wLotBikou2
                                    LotZaikoM.LOT_IN_YMD = txtDenYmd.Text
                                    LotZaikoM.LOT_GENTANKA = 0    'ロット原単価
                                    LotZaikoM.YukoSur = wSur * -1       '有効数量
                                    LotZaikoM.YukoJur = wJur * -1       '有効重量
                                    LotZaikoM.JituSur = wSur * -1       '実数量
                                    LotZaikoM.JituJur = wJur * -1       '実重量
                                    PO_LotLst.Add(LotZaikoM)
                                End If
                            End If
                        Next
                    End With
                    ' The header entry adds production output. A numeric lot serial raises that
                    ' existing lot. Otherwise a new entry with serial 0 is appended from the
                    ' header fields. Tanka text that CDec cannot convert raises an exception,
                    ' which the Catch turns into PO_ErrMsg with -255.
                    If txtLotNo.Text.Trim <> "" Then
                        If IsNumeric(lblLotRenban.Text) Then
                            Dim LotRban As Integer = CInt(lblLotRenban.Text)
                            For i = 0 To PO_LotLst.Count - 1
                                If PO_LotLst(i).LOT_RENBAN = LotRban Then
                                    LotZaikoM = PO_LotLst(i)
                                    LotZaikoM.JituSur += +txtSur.Value
                                    LotZaikoM.JituJur += +txtJur.Value
                                    LotZaikoM.YukoSur += +txtSur.Value
                                    LotZaikoM.YukoJur += +txtJur.Value
                                    PO_LotLst(i) = LotZaikoM
                                    Exit For
                                End If
                            Next
                        Else
                            '既存の連番でない場合、ロットは単純に追加
                            LotZaikoM.Initialize()
                            LotZaikoM.LOT_NO = txtLotNo.Text.Trim
                            LotZaikoM.LOT_RENBAN = 0
                            LotZaikoM.KIKAKU = txtKikaku.Text
                            LotZaikoM.BIKOU = txtBikou.Text
                            LotZaikoM.BIKOU2 = ""
                            LotZaikoM.TANI_NM = cboTaniNm.Text
                            LotZaikoM.LOT_IN_YMD = txtEndYmd.Text
                            LotZaikoM.LOT_GENTANKA = CDec(txtTanka.Text)
                            LotZaikoM.YukoSur = txtSur.Value
                            LotZaikoM.YukoJur = txtJur.Value
                            LotZaikoM.JituSur = txtSur.Value
                            LotZaikoM.JituJur = txtJur.Value
                            LotZaikoM.SELL_BY_YMD = txtSellByYmd.Text
                            PO_LotLst.Add(LotZaikoM)
                        End If
                    End If
            End Select

            '他の受注で引き当てられているロットを反映
            If FK13Lot.GetAllLotZaiko_JYU(PI_SoukoCd, PI_HinCd, LotZaikoHenkyaku, PO_ErrMsg, "") < 0 Then Exit Try
            For i = 0 To PO_LotLst.Count - 1
                Dim j As Integer = -1
                Dim h As Integer = -1
                For k = 0 To LotZaikoHenkyaku.Count - 1
                    If PO_LotLst(i).LOT_RENBAN = LotZaikoHenkyaku(k).LOT_RENBAN Then
                        h = i
                        j = k
                        Exit For
                    End If
                Next
                If h >= 0 Then
                    LotZaikoM = PO_LotLst(h)
                    LotZaikoM.YukoSur -= LotZaikoHenkyaku(j).YukoSur
                    LotZaikoM.YukoJur -= LotZaikoHenkyaku(j).YukoJur
                    PO_LotLst(h) = LotZaikoM
                End If
            Next

            CalcAllLotZaiko = 0
            Exit Try
        Catch ex As Exception
            ' The return value stays -255. Unlike the dialog methods, no message box is shown
            ' here.
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                PO_ErrMsg = ex.Message + vbNewLine + vbNewLine +
                .GetMethod().ReflectedType.ToString() + vbCrLf +
                .GetMethod().Name
            End With

        End Try

    End Function


    ''' <summary>
    ''' クリック時の処理(完成品)
    ''' </summary>
    Private Function ShowLotZaikoBox_for_Hd() As Integer
        ' Shows lot stock for the finished product in the header, for reference only: CanSelect is
        ' forced False and the lot currently on the header is preselected. Any non-zero dialog
        ' result, including 100, leaves the return value at -255.
        Dim ErrMsg As String = ""


        Dim MyLotWk As New FK13Lot.gtypFK13LotZaikoArg         '参照元データ

        ShowLotZaikoBox_for_Hd = -255
        Try
            MyLotWk.Initialize()
            MyLotWk.HIN_CD = txtKanseihinCd.Text                        'ひとまず品名コードをセット
            MyLotWk.HIN_NM1 = m_Kanseihin.HIN_NM
            MyLotWk.HIN_NM2 = m_Kanseihin.HIN_NM2

            ' The warehouse code comes from the name box's Tag, and its display text comes from
            ' the same control.
            MyLotWk.SOUKO_CD = txtSoukoRm.Tag
            MyLotWk.SOUKO_RM = txtSoukoRm.Text

            'この場合は常にロットＮＯの参照はできない。
            MyLotWk.CanSelect = False

            '選択の戻りの初期値をセット
            If IsNumeric(lblLotRenban.Text) Then
                MyLotWk.InitSel_LOT_RENBAN = CInt(lblLotRenban.Text)
            End If

            '明細が登録される前のロット在庫一覧を取得
            If CalcAllLotZaiko(MyLotWk.HIN_CD, MyLotWk.SOUKO_CD, MyLotWk.LotLst, ErrMsg) < 0 Then Exit Try

            '引当可能な商品のみ残す（連番0は除く）
            For i = MyLotWk.LotLst.Count - 1 To 0 Step -1
                ' The two tests combine into one rule. In weight mode (Jur) a lot is empty when
                ' JituJur is 0 or less; in any other mode it is empty when JituSur is 0 or less.
                ' Empty lots are removed unless their serial is 0 or matches the header's lot.
                ' Example: in count mode, lot 5 with JituSur 0 is removed unless the header shows
                ' 5. The loop runs backwards so RemoveAt does not shift indexes not yet visited.
                If gunyTANA_SUR_KBN = genmTanaSurKbn.Jur OrElse MyLotWk.LotLst(i).JituSur <= 0 Then
                    If gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur OrElse MyLotWk.LotLst(i).JituJur <= 0 Then
                        If MyLotWk.LotLst(i).LOT_RENBAN <> 0 Then
                            If IsNumeric(lblLotRenban.Text) Then
                                If MyLotWk.LotLst(i).LOT_RENBAN <> CInt(lblLotRenban.Text) Then
                                    MyLotWk.LotLst.RemoveAt(i)
                                End If
                            Else
                                MyLotWk.LotLst.RemoveAt(i)
                            End If
                        End If
                    End If
                End If
            Next

            '実残数量の集計
            For i = 0 To MyLotWk.LotLst.Count - 1
                ' The totals cover only the lots left after pruning, added onto whatever
                ' Initialize put in Total.
                MyLotWk.Total.YukoSur += MyLotWk.LotLst(i).YukoSur
                MyLotWk.Total.YukoJur += MyLotWk.LotLst(i).YukoJur
                MyLotWk.Total.JituSur += MyLotWk.LotLst(i).JituSur
                MyLotWk.Total.JituJur += MyLotWk.LotLst(i).JituJur
            Next

            'サブルーチン化された部分の実行
            Dim PoArg As New FK13Lot.gtypFK13SelLot
            ' The dialog's selection lands in PoArg.
            If FK13Lot.ShowSansyo(Me, MyLotWk, PoArg, 0) <> 0 Then Exit Try

            ShowLotZaikoBox_for_Hd = 0

            Exit Try
        Catch ex As Exception
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message + vbNewLine + vbNewLine +
                .GetMethod().ReflectedType.ToString() + vbCrLf +
                .GetMethod().Name
            End With

        Finally
            '終了処理
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' クリック時の処理
    ''' </summary>
    ''' <param name="PI_FirstRow">行</param>
    Private Function ShowLotZaikoBox_for_Bd(ByVal PI_FirstRow As Integer, ByVal PI_CanSelect As Boolean, ByRef PO_SelLot As FK13Lot.gtypFK13SelLot, Optional ByVal PI_ShowDisp As Boolean = True) As Integer

        ' Lists lots available to the detail record whose first grid row is PI_FirstRow. The item,
        ' names, warehouse and current lot serial are read through the field offsets in m_SpdInfo.
        ' With PI_ShowDisp False no dialog is shown and the first lot with positive effective
        ' stock is chosen. Returns 0 with PO_SelLot filled, 100 when nothing is chosen or the
        ' dialog returns 100, and -255 on failure.
        Dim RtnCd As Integer
        Dim ErrMsg = ""
        Dim LotRenban As Integer     '在庫一覧で選択されたロットの連番
        Dim wArg As New FK13Lot.gtypFK13LotZaikoArg         '参照元データ

        ShowLotZaikoBox_for_Bd = -255
        Try
            PO_SelLot.Initialize()
            wArg.Initialize()
            '品名コードをセット
            With m_SpdInfo.Fld(2)
                wArg.HIN_CD = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '品名１をセット
            With m_SpdInfo.Fld(3)
                wArg.HIN_NM1 = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '品名２をセット
            With m_SpdInfo.Fld(4)
                wArg.HIN_NM2 = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '倉庫コードをセット
            With m_SpdInfo.Fld(5)
                wArg.SOUKO_CD = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '倉庫名をセット
            With m_SpdInfo.Fld(6)
                wArg.SOUKO_RM = SpdComm.GetCellValue_String(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With
            '選択の戻りの初期値をセット
            With m_SpdInfo.Fld(8)
                ' The row's current lot serial is the dialog's initial selection, and it also
                ' keeps that lot in the list below even when it is empty.
                LotRenban = SpdComm.GetCellValue_Integer(Me.spd1_Main, PI_FirstRow + .Dan, .Retu)
            End With

            wArg.CanSelect = PI_CanSelect       'externalで選択可能かどうか、を決めて投げる場合もあり得る
            wArg.InitSel_LOT_RENBAN = LotRenban

            RtnCd = CalcAllLotZaiko(wArg.HIN_CD, wArg.SOUKO_CD, wArg.LotLst, ErrMsg)
            If RtnCd < 0 Then Exit Try

            '明細が登録される前のロット在庫一覧を取得
            For i = wArg.LotLst.Count - 1 To 0 Step -1
                'まずはロットNo0は端数品のため参照には載せない
                '連番０も除く
                If wArg.LotLst(i).LOT_RENBAN = 0 Then
                    ' Lots with serial 0 are always dropped. The lot of the saved header and the
                    ' lot now on the header are dropped next, before the empty-stock test, so they
                    ' are dropped even when they are this row's own lot.
                    wArg.LotLst.RemoveAt(i)
                ElseIf m_PrdOld.LOT_RENBAN <> 0 AndAlso wArg.LotLst(i).LOT_RENBAN = m_PrdOld.LOT_RENBAN Then
                    wArg.LotLst.RemoveAt(i)
                ElseIf IsNumeric(lblLotRenban.Text) AndAlso wArg.LotLst(i).LOT_RENBAN = CInt(lblLotRenban.Text) Then
                    '既に明細に登録されている場合も除く。
                    wArg.LotLst.RemoveAt(i)
                ElseIf gunyTANA_SUR_KBN = genmTanaSurKbn.Jur OrElse wArg.LotLst(i).JituSur <= 0 Then
                    ' The same empty-stock rule as in the header version: weight is checked in Jur
                    ' mode and count otherwise. An empty lot survives only when it is the row's
                    ' current lot. Example: in count mode, the row's lot 8 with JituSur 0 stays,
                    ' while lot 9 with 0 is removed.
                    If gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur OrElse wArg.LotLst(i).JituJur <= 0 Then
                        If LotRenban = 0 OrElse wArg.LotLst(i).LOT_RENBAN <> LotRenban Then
                            '引当可能な商品のみ残す（連番0は除く）
                            wArg.LotLst.RemoveAt(i)
                        End If
                    End If
                End If
            Next

            '実残数量の集計
            For i = 0 To wArg.LotLst.Count - 1
                wArg.Total.YukoSur += wArg.LotLst(i).YukoSur
                wArg.Total.YukoJur += wArg.LotLst(i).YukoJur
                wArg.Total.JituSur += wArg.LotLst(i).JituSur
                wArg.Total.JituJur += wArg.LotLst(i).JituJur
            Next


            '再計算した中身をセットする
            If Not PI_ShowDisp Then
                ' The automatic pick tests effective stock (Yuko), while pruning tested real
                ' stock. A lot whose stock is all allocated elsewhere is kept in the list but
                ' skipped here. Example: lots A with effective 0 and B with effective 12 give B.
                If wArg.LotLst.Count = 0 Then RtnCd = 100
                '自動選択
                For i = 0 To wArg.LotLst.Count - 1
                    If (gunyTANA_SUR_KBN <> genmTanaSurKbn.Jur AndAlso wArg.LotLst(i).YukoSur > 0) OrElse
                        (gunyTANA_SUR_KBN = genmTanaSurKbn.Jur AndAlso wArg.LotLst(i).YukoJur > 0) Then
                        PO_SelLot.LOT_NO = Trim(wArg.LotLst(i).LOT_NO)
                        PO_SelLot.LOT_RENBAN = wArg.LotLst(i).LOT_RENBAN
                        PO_SelLot.SELL_BY_YMD = wArg.LotLst(i).SELL_BY_YMD
                        PO_SelLot.KIKAKU = wArg.LotLst(i).KIKAKU
                        PO_SelLot.BIKOU = wArg.LotLst(i).BIKOU
                        PO_SelLot.BIKOU2 = wArg.LotLst(i).BIKOU2
                        PO_SelLot.LOT_IN_YMD = wArg.LotLst(i).LOT_IN_YMD
                        PO_SelLot.LOT_GENTANKA = wArg.LotLst(i).LOT_GENTANKA
                        PO_SelLot.LOT_GENTANKA_JYU = wArg.LotLst(i).LOT_GENTANKA_JYU
                        PO_SelLot.LOT_SIR_JUR = wArg.LotLst(i).SirJur
                        PO_SelLot.LOT_SIR_SUR = wArg.LotLst(i).SirSur
                        ' Average weight per unit from purchase figures; for example, 50 / 20
                        ' gives 2.5. It is left at 0 when either figure is zero, so there is no
                        ' division by zero.
                        If wArg.LotLst(i).SirJur <> 0 AndAlso wArg.LotLst(i).SirSur <> 0 Then
                            PO_SelLot.LOT_SIR_AvJUR = wArg.LotLst(i).SirJur / wArg.LotLst(i).SirSur
                        Else
                            PO_SelLot.LOT_SIR_AvJUR = 0
                        End If
                        PO_SelLot.TANI_NM = wArg.LotLst(i).TANI_NM
                        Exit For
                    End If
                    ' This is reached only when no earlier lot matched; if the last lot matches,
                    ' Exit For leaves before this check. An empty list gives 100 before the loop.
                    If i = wArg.LotLst.Count - 1 Then
                        RtnCd = 100
                    End If
                Next

            Else

                ' The dialog shows the pruned list with its totals, and its return code decides
                ' the result below.
                RtnCd = FK13Lot.ShowSansyo(Me, wArg, PO_SelLot, 0)
            End If

            ' Any non-zero code clears PO_SelLot. Only 100 is passed through; every other code
            ' leaves -255.
            If RtnCd <> 0 Then
                If RtnCd = 100 Then ShowLotZaikoBox_for_Bd = 100
                PO_SelLot.Initialize()
                Exit Try
            End If

            ShowLotZaikoBox_for_Bd = 0
            Exit Try
        Catch ex As Exception
            ' Only the message is built here; it is shown once by the Finally block.
            With (New System.Diagnostics.StackTrace()).GetFrame(0)
                ErrMsg = ex.Message + vbNewLine + vbNewLine +
                .GetMethod().ReflectedType.ToString() + vbCrLf +
                .GetMethod().Name
            End With
        Finally
            '終了処理
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function
End Class
