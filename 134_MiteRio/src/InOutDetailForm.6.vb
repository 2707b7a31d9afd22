' Writes an in/out detail report (入出庫明細表) into an Excel template through XlsxReport1, one sheet at
' a time. PrintDataGokei opens the template and writes the header. It then walks the rows of the
' first table in _dataSet, flags changes of KEY1_CD and KEY2_CD, and hands each row to
' PrintRowGoukei; at the end it clears borders below the data and closes the report.
' PrintRowHyo_Meisai writes one record block and adds its quantities and amount into _subtotals,
' and PrintRowHyo_Kei writes one level's totals from those sums; both first let KaiPageHyo decide
' on a new sheet and finish with PrintRowHyo_Keisen for borders. All of them share
' m_xlsOutRowCount, the rows used on the current sheet: a sheet break resets it to 0, the border
' routine reads it, and it grows by LineCount only after a block is complete. The Integer methods
' return 0 on success and -255 otherwise, and KaiPageGoukei is a one-row variant of the break
' check that writes the sort-key header.
Imports System.IO
Imports System.Globalization
Imports System.Text
Imports MiteRio.MDL_LZ01_Main
Imports MiteRio.MovementReportModule

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

#Region "メンバ定数"
    '***** メンバー定数 *******************************************************

#End Region

#Region "フィールド"
#End Region

#Region "プライベートメソッド"

#Region "印刷処理 明細"

    ''****************************************************************************
    ''機能：出力シート最大行数をチェックし、
    ''　　　MAXだった時に改シートする
    ''
    ''引数：なし
    ''
    '''<param name="PI_MustKaiPage">in 強制改ページフラグ true:Mustで改シート</param>
    '''<param name="PI_ReplaceKaiSheetNm">in 改シート時シート名を置換するかどうか</param>
    ''戻値：改ページしたらTRUE
    ''
    ''備考：なし
    ''****************************************************************************
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' The result stays False unless a new sheet is started. The test below breaks when the
        ' next block of LineCount rows would pass PageRowCount. With DataStartLine 5, PageRowCount
        ' 40 and LineCount 2, a count of 33 gives 40 and still fits, while 34 gives 41 and breaks.
        Dim bolKaipaged As Boolean = False

        '**ヘッダ出力終了行+これから1明細出力行（合計行高）>最大行まで改ページ
        If m_xlsOutRowCount + m_Joken.DataStartLine >= m_Joken.PageRowCount _
        Or m_xlsOutRowCount + m_Joken.DataStartLine + m_Joken.LineCount > m_Joken.PageRowCount _
        Or PI_MustKaiPage = True Then

            ' Every header cell and column title is written again after Page.Next. The row count
            ' then drops to 0, so the next block lands on DataStartLine of the new sheet.
            With XlsxReport1
                '改シート実行
                .Page.Next(True)

                '行タイトル再設定
                .Page.Repeat(1, m_Joken.PageRowCount)

                'ヘッダ再設定
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                ' The group code and name go in the header only when sheets break per group, and
                ' are taken from key level 1.
                If m_Joken.KaiPage = True Then
                    ' These hold whatever m_preKey(1) and m_keyNm(1) contain at call time, so the
                    ' header shows the new group only if the caller stored it before this check.
                    .Cell("**グループコード", 0, 0).Value = m_preKey(1)
                    .Cell("**グループ名", 0, 0).Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm
                .Cell("**条件", 0, 0).Value = m_prtJoken
                ' InvariantInfo keeps "/" as the separator; a culture's own date separator could
                ' otherwise replace it.
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '項目タイトル再設定
                For intBufCnt1 As Integer = 0 To m_cellList.Count - 1
                    ' Each field in m_cellList gets its title at its own Position, boxed with thin
                    ' black lines on all four sides and filled light gray.
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Value = m_cellList(intBufCnt1).JapaneseName
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                    .Cell("**項目タイトル", m_cellList(intBufCnt1).Position.X, m_cellList(intBufCnt1).Position.Y).Attr.BackColor = Color.LightGray
                Next

                '改シート時にシート名を変える場合は
                'ダミーセルのデータでシート名を再設定
                If PI_MustKaiPage = True And PI_ReplaceKaiSheetNm = True Then
                    ' Writing the dummy cell renames the new sheet to the level 1 code and name.
                    ' This applies only on a forced break, so a sheet that merely fills up keeps
                    ' its name.
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
                End If

                '当シート最大行数セット
                m_xlsOutRowCount = 0

                bolKaipaged = True
            End With

        End If

        Return bolKaipaged
    End Function
    ''****************************************************************************
    ''機能：明細行出力
    ''
    ''引数：明細データの１行分レコード , 改ページ要フラグ、エクセル出力かどうか
    ''
    '''<param name="PI_row">in DataRow 出力行 </param>
    '''<param name="PI_Key1First">in 一つ目のキーブレーク </param>
    '''<param name="PI_ForExcel">in TRUE:エクセルへの出力</param>
    ''戻値：0 正常 -1以下 異常
    ''
    ''備考：
    ''****************************************************************************
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow _
                                       , ByVal PI_Key1First As Boolean _
                                       , ByVal PI_ForExcel As Boolean) As Integer
        Dim strErr As String = ""
        Dim intCellX As Integer
        Dim intCellY As Integer
        Dim cllDef As New CellDef

        ' The result stays -255 unless every step below succeeds; callers treat any negative value
        ' as failure.
        PrintRowHyo_Meisai = -255

        ' Any exception in this block is caught below, shown in a message box, and leaves the
        ' result at -255.
        Try
            With XlsxReport1
                ' A change of the first key forces a new sheet only when KaiPage is set; the sheet
                ' is renamed only for Excel output.
                If m_Joken.KaiPage = True And PI_Key1First = True Then
                    KaiPageHyo(True, PI_ForExcel)
                Else
                    KaiPageHyo(False, PI_ForExcel)
                End If

                'フィールド数分繰り返し
                For intBufCnt As Integer = 0 To m_cellList.Count - 1
                    ' The break check has already run, so after a new sheet m_xlsOutRowCount is 0
                    ' and this record's cells start at the first data line.
                    cllDef = m_cellList(intBufCnt)
                    intCellX = cllDef.Position.X
                    ' Position.Y is the line of the field inside one record block, so a record
                    ' spans LineCount rows from the current count.
                    intCellY = m_xlsOutRowCount + cllDef.Position.Y

                    'セル概観設定
                    Select Case cllDef.cellType
                        ' A cellType not listed here gets no alignment or format from this method.
                        ' The numeric types take their display pattern from globals, except
                        ' amounts, whose #,##0 shows 1234567 as 1,234,567.
                        Case enmCellType.LeftTxt        '左詰め文字
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                        Case enmCellType.RightTxt       '右詰め文字
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                        Case enmCellType.CenterTxt      '中央詰め文字
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                        Case enmCellType.Amount         '金額
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = "#,##0"
                        Case enmCellType.UnitPrice      '単価
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = gstrFmtTankaSyosuDisp
                        Case enmCellType.Quantity       '重量
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = gstrFmtJurSyosuDisp
                        Case enmCellType.Count          '数量
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = gstrFmtSurSyosuDisp
                    End Select
                    If (cllDef.Position.Y = 1 AndAlso cllDef.Position.X = m_Joken.FirstRowCells.Count - 1) OrElse _
                       (cllDef.Position.Y = 2 AndAlso cllDef.Position.X = m_Joken.SecondRowCells.Count - 1) Then
                        .Cell("**項目", intCellX, intCellY).Attr.WrapText = True
                    End If
                    'データ表示
                    If cllDef.fieldNm <> "" Then
                        '日付書式だった場合
                        Select Case cllDef.format
                            ' Date fields pass through Com06_99toDD and then Com06_DayFmt before
                            ' display. A DBNull value makes CStr throw, which ends in the Catch
                            ' with -255.
                            Case enmOutFormat.day
                                Select Case cllDef.fieldNm
                                    '出庫日付は電区ｺｰﾄﾞ｢712｣｢710｣以外は空白にする
                                    Case "OUT_YMD"
                                        ' Slip type 712 shows only the issue date, 711 only the
                                        ' receipt date, and 710 shows both; any other type leaves
                                        ' both blank.
                                        If PI_row("DENKU_CD").ToString.Trim = "712" Or PI_row("DENKU_CD").ToString.Trim = "710" Then
                                            ' DENKU_CD is trimmed before comparing, so a padded
                                            ' "712 " still counts as 712.
                                            .Cell("**項目", intCellX, intCellY).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(cllDef.fieldNm))))
                                        Else
                                            .Cell("**項目", intCellX, intCellY).Value = ""
                                        End If
                                    '入庫日付は電区ｺｰﾄﾞ｢711｣｢710｣以外は空白にする
                                    Case "IN_YMD"
                                        If PI_row("DENKU_CD").ToString.Trim = "711" Or PI_row("DENKU_CD").ToString.Trim = "710" Then
                                            .Cell("**項目", intCellX, intCellY).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(cllDef.fieldNm))))
                                        Else
                                            .Cell("**項目", intCellX, intCellY).Value = ""
                                        End If
                                    ' Any other date field is shown whatever the slip type.
                                    Case Else
                                        .Cell("**項目", intCellX, intCellY).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(cllDef.fieldNm))))
                                End Select
                            Case Else
                                Select Case cllDef.cellType
                                    Case enmCellType.LeftTxt, enmCellType.RightTxt, enmCellType.CenterTxt
                                        ' Line breaks become spaces so the text stays on one row.
                                        ' Only non-empty text is trimmed.
                                        If CStr(PI_row(cllDef.fieldNm)) <> "" Then
                                            .Cell("**項目", intCellX, intCellY).Value = Replace(CStr(PI_row(cllDef.fieldNm)), vbCrLf, " ").Trim
                                        Else
                                            .Cell("**項目", intCellX, intCellY).Value = Replace(CStr(PI_row(cllDef.fieldNm)), vbCrLf, " ")
                                        End If
                                    ' Numeric fields receive the raw column value; how it looks
                                    ' comes only from the format set in the Select above.
                                    Case Else
                                        '出庫重量または数量は電区ｺｰﾄﾞ｢712｣｢710｣以外は空白にする
                                        Select Case cllDef.fieldNm
                                            ' Issue quantities and weights follow the same slip
                                            ' type rule as the dates.
                                            Case "SUR_SYU", "JUR_SYU"
                                                If PI_row("DENKU_CD").ToString.Trim = "712" Or PI_row("DENKU_CD").ToString.Trim = "710" Then
                                                    .Cell("**項目", intCellX, intCellY).Value = PI_row(cllDef.fieldNm)
                                                Else
                                                    .Cell("**項目", intCellX, intCellY).Value = ""
                                                End If
                                            Case "SUR_NYU", "JUR_NYU"
                                                If PI_row("DENKU_CD").ToString.Trim = "711" Or PI_row("DENKU_CD").ToString.Trim = "710" Then
                                                    .Cell("**項目", intCellX, intCellY).Value = PI_row(cllDef.fieldNm)
                                                Else
                                                    .Cell("**項目", intCellX, intCellY).Value = ""
                                                End If
                                            Case Else
                                                .Cell("**項目", intCellX, intCellY).Value = PI_row(cllDef.fieldNm)
                                        End Select
                                End Select

                        End Select
                    End If
                Next
                'レコードから計を加算
                For intGrpBufCnt As Integer = 0 To 3
                    ' Every record adds into all four levels 0 to 3, so _subtotals needs at least
                    ' four entries, and each level keeps growing until it is reset. The raw column
                    ' values are added, independent of the slip-type blanking done above. A DBNull
                    ' value makes CDec throw.
                    _subtotals(intGrpBufCnt).QuantityIn += CDec(PI_row("SUR_NYU"))
                    _subtotals(intGrpBufCnt).QuantityOut += CDec(PI_row("SUR_SYU"))
                    _subtotals(intGrpBufCnt).Total += CDec(PI_row("KIN"))
                Next

                '罫線描画
                If PrintRowHyo_Keisen() < 0 Then GoTo PrintRowHyo_Meisai_Exit
            End With

            'エクセル出力用行数カウントアップ
            m_xlsOutRowCount += m_Joken.LineCount

            ' This is reached only after all cells and borders were written and the row count
            ' moved past this block, for example from 0 to 2 for a two-line record.
            PrintRowHyo_Meisai = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method, so the message names this class and
            ' method.
            strErr = ex.Message & vbCrLf & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' strErr is set only in the Catch, so neither the success path nor the border-failure
            ' jump shows a message here; the border routine shows its own.
            If strErr <> "" Then
                MessageBox.Show(strErr _
                                , "入出庫明細表" _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , MessageBoxIcon.Warning)
            End If
        End Try
' This is reached only from the border failure, with the result still -255.
PrintRowHyo_Meisai_Exit:
        Exit Function
    End Function
#End Region

#Region "印刷処理 １，２段目計"
    ''****************************************************************************
    ''機能：印刷処理 ８段目計
    ''
    ''引数：なし
    ''
    ''   PI_KeyNo :KeyNo（計）
    ''戻値：
    ''
    ''備考：なし
    ''****************************************************************************
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Writes the total line for level PI_KeyNo from _subtotals. Level 0 needs only GokeiOn,
        ' while the other levels also need a key column name. A skipped level returns 0 with
        ' nothing written and the row count unchanged.
        Dim cllDef As CellDef
        Dim intCellX As Integer
        Dim intCellY As Integer

        '一旦エラーをセット
        PrintRowHyo_Kei = -255

        Try
            PO_ErrMsg = ""

            If PI_KeyNo <> 0 Then

                If m_Joken.GokeiOn(PI_KeyNo) = False Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    PrintRowHyo_Kei = 0
                    Exit Function
                End If
            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    PrintRowHyo_Kei = 0
                    Exit Function
                End If
            End If

            ' No forced break and no rename, so a total line moves to a new sheet only when its
            ' block would not fit on the current one.
            With XlsxReport1
                ''改ページ処理
                KaiPageHyo(False, False)

                '項目繰り返し処理
                For intCnt As Integer = 0 To m_cellList.Count - 1

                    ' Only the three total columns are filled; every other field of the block is
                    ' left empty.
                    cllDef = m_cellList(intCnt)

                    'データセル出力（汎用関数使用）
                    If cllDef.fieldNm <> "SUR_NYU" And _
                    cllDef.fieldNm <> "SUR_SYU" And _
                    cllDef.fieldNm <> "KIN" Then
                        Continue For
                    End If

                    intCellX = cllDef.Position.X
                    intCellY = m_xlsOutRowCount + cllDef.Position.Y

                    Select Case cllDef.fieldNm
                        Case "SUR_NYU"
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = gstrFmtSurSyosuDisp
                            ' The sums are read as they stand, and this method does not reset them
                            ' for the level.
                            .Cell("**項目", intCellX, intCellY).Value = _subtotals(PI_KeyNo).QuantityIn
                        Case "SUR_SYU"
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**項目", intCellX, intCellY).Value = _subtotals(PI_KeyNo).QuantityOut
                        Case "KIN"
                            .Cell("**項目", intCellX, intCellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            .Cell("**項目", intCellX, intCellY).Attr.Format = "#,##0"
                            .Cell("**項目", intCellX, intCellY).Value = _subtotals(PI_KeyNo).Total
                    End Select
                Next
                ' This is the 1-based last row of the record block for the "B" address. With
                ' DataStartLine 5, count 0 and LineCount 2, i is 6.
                Dim i As Integer = m_Joken.DataStartLine + m_xlsOutRowCount + (m_Joken.LineCount - 1)
                ' One full-width space (U+3000) per level indents deeper totals further.
                .Cell("B" & i).Value = New String(ChrW(12288), PI_KeyNo) & Me.m_keyNm(PI_KeyNo) & " 計"
                ' The label row is merged from B through D, so the indented name and "計" spread
                ' across three columns, left aligned.
                .Cell("B" & i & ":D" & i).Attr.MergeCells = True
                .Cell("B" & i & ":D" & i).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                ' Pos takes zero-based rows, so i - 1 is the same row as "B" & i. The bold range
                ' covers columns 1 to FirstRowCells.Count + 1.
                .Pos(1, i - 1, m_Joken.FirstRowCells.Count + 1, i - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold


                ' On failure PO_ErrMsg stays empty and the result stays -255, because the border
                ' routine reports its own error.
                If PrintRowHyo_Keisen() < 0 Then Exit Function
            End With

            ' The count advances by one block only after the borders succeeded, so a failed total
            ' line does not move later output.
            m_xlsOutRowCount += m_Joken.LineCount

            PrintRowHyo_Kei = 0


        Catch ex As Exception
            ' This method shows no message itself; the caller receives the text through PO_ErrMsg
            ' while the result stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
             New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
             New StackTrace().GetFrame(0).GetMethod.Name
        End Try

    End Function
#End Region

#Region "明細罫線処理"
    ''****************************************************************************
    ''機能：明細表罫線描画
    ''
    ''引数：m_xlsOutRowCount :印字開始行
    ''　　　
    ''
    ''戻値：0:正常 -1以下 異常
    ''
    ''****************************************************************************
    Private Function PrintRowHyo_Keisen() As Integer
        ' Borders the block that starts at the current m_xlsOutRowCount, so both callers run it
        ' before advancing the count.
        Dim strErr As String = ""
        Dim intLineArea As Integer
        Dim intColEnd As Integer
        Dim intLineEnd As Integer
        PrintRowHyo_Keisen = -255
        Try
            With XlsxReport1
                Dim bdrThin As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim bdrHair As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Hair
                ' Pos rows are zero-based, so intLineArea is the block's first sheet row. With
                ' DataStartLine 5 and count 0 it is 4 (row 5), and with LineCount 2 intLineEnd is
                ' 5 (row 6). Columns run from 1 to FirstRowCells.Count for both lines of the
                ' block.
                Dim intColStart As Integer = 1

                '20/04/28 グリッド出力とXLSXで開始行と終了が1つずつ合わせていたのを着調整
                intLineArea = CInt(m_Joken.DataStartLine) + m_xlsOutRowCount - 1
                intColEnd = intColStart + m_Joken.FirstRowCells.Count - 1

                ' Only a LineCount of 2 gives a block of two rows; any other value is bordered as
                ' a single row.
                If m_Joken.LineCount = 2 Then
                    intLineEnd = intLineArea + 1
                Else
                    intLineEnd = intLineArea
                End If

                ' Hair lines between columns are drawn first so the thin right edge at intColEnd
                ' overrides the last one.
                .Pos(intColStart, intLineArea, intColEnd, intLineEnd).Attr.LineRight(bdrHair, AdvanceSoftware.VBReport.xlColor.Black)

                ' Thin lines go only on top of the first row and below the last row; nothing is
                ' drawn here between the two rows of a block.
                .Pos(intColStart, intLineArea, intColEnd, intLineArea).Attr.LineTop(bdrThin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intColStart, intLineEnd, intColEnd, intLineEnd).Attr.LineBottom(bdrThin, AdvanceSoftware.VBReport.xlColor.Black)

                ' The outer left and right edges of the block are thin; the right edge replaces
                ' the hair line set at intColEnd.
                .Pos(intColStart, intLineArea, intColStart, intLineEnd).Attr.LineLeft(bdrThin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(intColEnd, intLineArea, intColEnd, intLineEnd).Attr.LineRight(bdrThin, AdvanceSoftware.VBReport.xlColor.Black)

            End With

            ' 0 is set only when every Pos call finished without an exception.
            PrintRowHyo_Keisen = 0

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' The message is shown here, so callers only check for a negative result.
            If strErr <> "" Then
                MessageBox.Show(strErr _
                                , "入出庫明細表" _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , MessageBoxIcon.Warning)
            End If
        End Try
    End Function
#End Region

#Region "データ出力処理"

    ''****************************************************************************
    ''機能：データ出力処理
    ''
    ''引数：
    ''
    ''戻値：0:正常 -1以下 異常
    ''
    ''****************************************************************************
    Private Function PrintDataGokei() As Integer
        ' Produces the whole report: it opens the template, writes the header, prints every row
        ' with key-change flags, clears borders below the data and closes the report. The result
        ' is 0 only if all rows were printed without a cancel or an exception.
        Dim strErr As String = ""
        Dim dt As DataTable
        Dim strOldKey1 As String = ""
        Dim strOldKey2 As String = ""
        Dim bolKey1First As Boolean
        Dim bolKey2First As Boolean


        'まず1つ目を初期化
        PrintDataGokei = -255

        Try

            ' Resets the level 0 sums before any row is printed.
            _subtotals(0).Initialize()
            _subtotals(0).Initialize()


            ' Output comes from the first table of _dataSet. With no rows, only the header sheet
            ' is written and closed.
            dt = _dataSet.Tables(0)

            'データの出力処理
            With XlsxReport1
                ' The progress bar maximum is the row count, and it advances once for each printed
                ' row.
                m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                ' The template is read from gstrXlsDirNm, and output starts on a sheet named "1"
                ' copied from DesignSheetNm.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "入出庫明細表")
                .Report.File()
                .Page.Start(m_Joken.DesignSheetNm, "1")

                ' The repeat rows must be set again on every new sheet, as KaiPageHyo does.
                .Page.Repeat(1, m_Joken.PageRowCount)

                ' Starting from 0 puts the first block on DataStartLine.
                m_xlsOutRowCount = 0

                'レポートヘッダ情報設定
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '変更感知のため全くありえないKEY名をセット
                strOldKey1 = "変更感知のためありえないKEY名を設定しています"
                strOldKey2 = "変更感知のためありえないKEY名を設定しています"

                ' The sentinels can match no key unless a key equals that text, so the first row
                ' always has both flags True. Key 2 counts as new whenever key 1 changes too: rows
                ' A/1, A/2 and B/2 give (True,True), (False,True) and (True,True).
                For RowCnt As Integer = 0 To dt.Rows.Count - 1
                    ''''''キーが前改時に初めて出てきた時
                    If strOldKey1 <> CStr(dt.Rows(RowCnt)("KEY1_CD")) Then
                        bolKey1First = True
                    Else
                        bolKey1First = False
                    End If
                    ''''''キーが前改時に初めて出てきた時
                    If strOldKey1 <> CStr(dt.Rows(RowCnt)("KEY1_CD")) Or strOldKey2 <> CStr(dt.Rows(RowCnt)("KEY2_CD")) Then
                        bolKey2First = True
                    Else
                        bolKey2First = False
                    End If

                    ' A failed row leaves through Exit Function, so Finally still ends the page
                    ' and report. strErr is empty, so no message is shown here and the result
                    ' stays -255.
                    If PrintRowGoukei(dt.Rows(RowCnt), bolKey1First, bolKey2First) < 0 Then
                        Exit Function
                    End If

                    ' The keys are stored only after the row is printed, so the next row is
                    ' compared with this one.
                    strOldKey1 = dt.Rows(RowCnt)("KEY1_CD")
                    strOldKey2 = dt.Rows(RowCnt)("KEY2_CD")
                    m_frmSyori.CountUp(0)
                    ' DoEvents lets the cancel button be handled during the loop.
                    System.Windows.Forms.Application.DoEvents()

                    '処理中止ボタンが押されたかどうか
                    If m_frmSyori.CancelClicked = True Then
                        'MessageBoxクラスのShowメソッドを呼び出す
                        strErr = "処理を中止しました。"
                        ' Cancelling leaves the result at -255. The jump still runs Finally, which
                        ' closes the report and shows the message.
                        GoTo PrintDataUri_Exit
                    End If
                Next

                ''最後行罫線引き
                Dim i As Integer = CInt(m_Joken.DataStartLine) + m_xlsOutRowCount - 1
                ' i is the first row below the last block: with DataStartLine 5 and a count of 20
                ' it is 24 (sheet row 25). Columns 1 to 11 from there down to PageRowCount get no
                ' border on any edge.
                .Pos(1, i, 11, m_Joken.PageRowCount).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.None, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, i, 11, m_Joken.PageRowCount).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.None, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, i, 11, m_Joken.PageRowCount).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.None, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, i, 11, m_Joken.PageRowCount).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.None, AdvanceSoftware.VBReport.xlColor.Black)

                ' This is the normal close; Finally calls End again, and any exception from that
                ' second call is discarded.
                .Page.End()
                .Report.End()
            End With

            'エラー無しセット
            PrintDataGokei = 0

        Catch ex As Exception
            strErr = ex.Message & vbCrLf & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' After an error or a cancel, the page and report are closed here. On the normal path
            ' they were already ended above, and any exception is discarded so it cannot replace
            ' strErr.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            ' Only errors and cancels set strErr, so a successful run shows no message.
            If strErr <> "" Then
                MessageBox.Show(strErr _
                                , "入出庫明細表" _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , MessageBoxIcon.Warning)
            End If
        End Try
PrintDataUri_Exit:
    End Function
#End Region

#Region "最終計での改ページ確認処理"
    ''****************************************************************************
    ''機能：出力シート最大行数をチェックし、
    ''　　　MAXだった時に改シートする(最終計専用)
    ''
    ''引数：なし
    ''
    ''戻値：改ページしたらTRUE
    ''
    ''備考：なし
    ''****************************************************************************
    Private Function KaiPageGoukei() As Boolean

        ' The result stays False unless a new sheet is started. The break test allows for one row
        ' instead of LineCount: with DataStartLine 5 and PageRowCount 40, a count of 34 fits and
        ' 35 breaks.
        Dim bolKaipaged As Boolean = False

        'ヘッダ出力終了行+これから1明細出力行（合計行高）>最大行まで改ページ

        If m_xlsOutRowCount + m_Joken.DataStartLine >= m_Joken.PageRowCount _
        Or m_xlsOutRowCount + m_Joken.DataStartLine + 1 > m_Joken.PageRowCount _
        Then


            With XlsxReport1
                '改シート実行
                .Page.Next(True)

                '行タイトル再設定
                .Page.Repeat(1, m_Joken.PageRowCount)

                ' This header matches the first sheet written by PrintDataGokei, with the sort-key
                ' titles. It has no group cells, report title or column titles, unlike KaiPageHyo.
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                '当シート最大行数セット
                m_xlsOutRowCount = 0
                ' The count restarts at 0, so the next line is written at DataStartLine of the new
                ' sheet.
                bolKaipaged = True
            End With

        End If

        Return bolKaipaged
    End Function
#End Region
#End Region

End Class
