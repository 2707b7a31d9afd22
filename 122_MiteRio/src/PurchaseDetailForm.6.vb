' Writes the purchase order detail report into a spreadsheet template through XlsxReport1, either
' as a detail list with group totals or as a summary list driven by PrintDataGokei.
' m_xlsOutRowCount is the shared row cursor: it counts the rows already used on the current page
' below m_Joken.DataStartLine. The print methods advance it by the rows they write, and the
' page-break checks reset it to zero after starting a new page. Each detail or total block first
' asks KaiPageHyo whether it still fits, then writes its cells, then draws its frame with
' PrintRowHyo_Keisen before the cursor moves. Detail rows add their amounts into _groupTotals at
' levels 0 to 3, and PrintRowHyo_Kei later prints one level of those totals.
Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001

#Region "定数"
#End Region

#Region "変数"


#End Region

#Region "帳票出力"
    ''' <summary>
    ''' Starts a new page when forced, or when a block of m_Joken.LineCount rows would run past
    ''' m_Joken.PageRowCount. It repeats the template rows, refills the header and column title
    ''' cells and resets the cursor, returning True only when a page was started. Example with
    ''' DataStartLine 5, PageRowCount 50 and LineCount 2: at cursor 43 the next row is 48, and 48 +
    ''' 2 = 50 still fits; at cursor 44 it is 49, and 51 exceeds 50, so the page breaks.
    ''' </summary>
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim OutFlag As Boolean = False
        Dim intSpdRowNext As Integer = m_xlsOutRowCount + m_Joken.DataStartLine

        With XlsxReport1

            If PI_MustKaiPage Or _
               intSpdRowNext >= m_Joken.PageRowCount Or _
               intSpdRowNext + m_Joken.LineCount > m_Joken.PageRowCount Then
                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                ' Group code and name come from index 1 of m_preKey and m_keyNm, so the header
                ' shows the first sort key's group, and only when pages break per group.
                If m_Joken.KaiPage Then
                    .Cell("**グループコード", 0, 0).Value = m_preKey(1)
                    .Cell("**グループ名", 0, 0).Value = m_keyNm(1)
                End If
                .Cell("**帳票タイトル", 0, 0).Value = m_Joken.JokenNm
                .Cell("**条件", 0, 0).Value = m_prtJoken

                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Column titles are redrawn on every new page at each CellDef's position, framed
                ' on all four sides and shaded light gray.
                For intCnt = 0 To m_cellList.Count - 1
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Value = m_cellList(intCnt).JpnNm
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Attr.LineTop(&H1000000, &H70000008)
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Attr.LineLeft(&H1000000, &H70000008)
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Attr.LineBottom(&H1000000, &H70000008)
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Attr.LineRight(&H1000000, &H70000008)
                    .Cell("**項目タイトル", m_cellList(intCnt).pt.X, m_cellList(intCnt).pt.Y).Attr.BackColor = System.Drawing.Color.LightGray

                Next

                ' The sheet name cell is set only on a forced break with the replace flag, naming
                ' the sheet after the group code and name joined by an underscore.
                If PI_MustKaiPage And PI_ReplaceKaiSheetNm Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = m_preKey(1) & "_" & m_keyNm(1)
                End If


                ' Reset after the header is written, because callers compute their row positions
                ' from this cursor right after the call.
                m_xlsOutRowCount = 0

                OutFlag = True

            End If

        End With

        Return OutFlag

    End Function

    '================================================================================
    '   機能：一行印字する処理
    '   引数：PI_ForExcel  通常使うテンプレートに出力するか、エクセル出力用テンプレートに出力するか
    '================================================================================
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow, _
                                 ByVal PI_Key1First As Boolean, _
                         Optional ByVal PI_ForExcel As Boolean = False) As Integer
        Dim strErrmsg As String = ""
        Dim intX, intY As Integer

        Dim cellDef As CellDef
        ' -255 stays the result if the frame drawing fails or an exception is caught; only a
        ' completed row returns 0 and advances the cursor.
        PrintRowHyo_Meisai = -255

        Try
            With XlsxReport1

                ' When pages break per group, the first row of a new first-level key forces a
                ' page; PI_ForExcel decides whether that forced page also renames the sheet.
                If m_Joken.KaiPage And PI_Key1First Then
                    Call KaiPageHyo(True, PI_ForExcel)
                Else
                    Call KaiPageHyo(False, PI_ForExcel)
                End If

                For intCnt As Integer = 0 To m_cellList.Count - 1
                    cellDef = m_cellList(intCnt)

                    intX = cellDef.pt.X
                    ' Each CellDef holds its column and its line inside the block; the line is
                    ' offset by the rows already used on the page.
                    intY = m_xlsOutRowCount + cellDef.pt.Y

                    '中央揃え・右寄せ・左寄せ
                    Select Case cellDef.cellType
                        ' LeftTxt, CenterTxt and RightTxt take 21, 22 and 23. Every numeric type
                        ' shares 23 with RightTxt and adds its own number format, with the
                        ' unit-price, quantity and Jur formats taken from globals.
                        Case enmCellType.LeftTxt
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 21
                        Case enmCellType.RightTxt
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                        Case enmCellType.CenterTxt
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 22
                        Case enmCellType.Kin
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = "#,##0"
                        Case enmCellType.Tnk
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = gstrFmtTankaSyosuDisp
                        Case enmCellType.Sur
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = gstrFmtSurSyosuDisp
                        Case enmCellType.Jur
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = gstrFmtJurSyosuDisp
                        Case enmCellType.GaiTnk
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = "#,##0.0000"
                        Case enmCellType.GaiKin
                            .Cell("**項目", intX, intY).Attr.HorizontalAlignment = 23
                            .Cell("**項目", intX, intY).Attr.Format = "#,##0.0000"
                    End Select

                    '２行目の最終項目は折り返しon
                    If (cellDef.pt.Y = 1 AndAlso cellDef.pt.X = m_Joken.Hyoji_1.Count - 1) OrElse _
                       (cellDef.pt.Y = 2 AndAlso cellDef.pt.X = m_Joken.Hyoji_2.Count - 1) Then
                        .Cell("**項目", intX, intY).Attr.WrapText = True
                    End If


                    If cellDef.fieldNm <> "" Then
                        Select Case cellDef.format
                            Case enmOutFormat.day
                                ' Date fields are converted with Com06_99toDD and then formatted
                                ' with Com06_DayFmt before being written.
                                .Cell("**項目", intX, intY).Value = Com06_DayFmt(Com06_99toDD(CStr(PI_row.Item(cellDef.fieldNm))))
                            Case Else

                                Select Case cellDef.cellType
                                    Case enmCellType.LeftTxt, enmCellType.RightTxt, enmCellType.CenterTxt

                                        ' Line breaks inside text values become spaces so the cell
                                        ' stays on one line; non-empty values are also trimmed.
                                        If CStr(PI_row.Item(cellDef.fieldNm)) <> "" Then
                                            .Cell("**項目", intX, intY).Value = Replace(CStr(PI_row.Item(cellDef.fieldNm)), vbCrLf, " ").Trim
                                        Else
                                            .Cell("**項目", intX, intY).Value = Replace(CStr(PI_row.Item(cellDef.fieldNm)), vbCrLf, " ")
                                        End If
                                    Case Else
                                        ' Numeric values are written as the raw field object so
                                        ' that the number format set above applies to them.
                                        .Cell("**項目", intX, intY).Value = PI_row.Item(cellDef.fieldNm)
                                End Select

                        End Select
                    End If

                Next

                'グループ計の集計
                For KeyNo As Integer = 0 To 3

                    ' Each row adds to all four total levels at once, so every level accumulates
                    ' the same rows until it is cleared. ZAN_SUR is summed only when
                    ' m_Joken.NeedZanSyukei is set.
                    _groupTotals(KeyNo).Sur += CDec(PI_row.Item("SUR"))
                    _groupTotals(KeyNo).Jur += CDec(PI_row.Item("JUR"))
                    _groupTotals(KeyNo).Kin += CDec(PI_row.Item("KIN"))
                    _groupTotals(KeyNo).GaiKin += CDec(PI_row.Item("GAI_KIN"))

                    If m_Joken.NeedZanSyukei Then
                        _groupTotals(KeyNo).ZanSur += CDec(PI_row.Item("ZAN_SUR"))
                    End If

                Next


                ' A failed frame leaves the result at -255 and skips advancing the cursor.
                If PrintRowHyo_Keisen() < 0 Then
                    Exit Try
                End If

            End With

            m_xlsOutRowCount += m_Joken.LineCount


            PrintRowHyo_Meisai = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names this class and
            ' method.
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)

            strErrmsg = ex.Message & vbNewLine & vbNewLine & _
                        sFrame.GetMethod.ReflectedType.ToString & vbNewLine & sFrame.GetMethod.Name

        Finally
            ' Shown from Finally, so any caught exception produces the message box once the Try
            ' block has ended.
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Prints the total line for one key level from _groupTotals without clearing it. Returns 0
    ''' without printing when that level's total is off or, above level 0, when it has no key
    ''' column. Errors come back through PO_ErrMsg instead of a message box.
    ''' </summary>
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim cellDef As CellDef
        Dim X, Y As Integer
        Dim SpdRow As Integer  'カーソル位置

        PrintRowHyo_Kei = -255

        Try
            PO_ErrMsg = ""

            If PI_KeyNo = 0 Then
                If Not m_Joken.GokeiOn(PI_KeyNo) Then Return 0
            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    Return 0
                End If
            End If

            With XlsxReport1

                ' Never forces a page, so a total block moves to a new page only when it would not
                ' fit.
                Call KaiPageHyo(False, False)

                For intCnt As Integer = 0 To m_cellList.Count - 1
                    cellDef = m_cellList(intCnt)

                    ' Only the five summed fields are written; every other column of the total
                    ' block stays blank.
                    If cellDef.fieldNm <> "SUR" And cellDef.fieldNm <> "JUR" And _
                        cellDef.fieldNm <> "KIN" And cellDef.fieldNm <> "ZAN_SUR" And _
                        cellDef.fieldNm <> "GAI_KIN" Then
                        Continue For
                    End If

                    X = cellDef.pt.X
                    Y = m_xlsOutRowCount + cellDef.pt.Y

                    Select Case cellDef.fieldNm
                        Case "SUR"
                            .Cell("**項目", X, Y).Attr.HorizontalAlignment = 23
                            .Cell("**項目", X, Y).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**項目", X, Y).Value = _groupTotals(PI_KeyNo).Sur
                        Case "JUR"
                            .Cell("**項目", X, Y).Attr.HorizontalAlignment = 23
                            .Cell("**項目", X, Y).Attr.Format = gstrFmtJurSyosuDisp
                            .Cell("**項目", X, Y).Value = _groupTotals(PI_KeyNo).Jur
                        Case "KIN"
                            .Cell("**項目", X, Y).Attr.HorizontalAlignment = 23
                            .Cell("**項目", X, Y).Attr.Format = "#,##0"
                            .Cell("**項目", X, Y).Value = _groupTotals(PI_KeyNo).Kin
                        Case "ZAN_SUR"
                            .Cell("**項目", X, Y).Attr.HorizontalAlignment = 23
                            .Cell("**項目", X, Y).Attr.Format = gstrFmtSurSyosuDisp
                            .Cell("**項目", X, Y).Value = _groupTotals(PI_KeyNo).ZanSur
                        Case "GAI_KIN"
                            .Cell("**項目", X, Y).Attr.HorizontalAlignment = 23
                            .Cell("**項目", X, Y).Attr.Format = "#,##0.0000"
                            .Cell("**項目", X, Y).Value = _groupTotals(PI_KeyNo).GaiKin
                    End Select

                Next

                ' SpdRow is the A1 row number of the block's last line. DataStartLine 5, cursor 4
                ' and LineCount 2 give row 10, so the label goes to B10 and is merged across
                ' B10:D10.
                SpdRow = m_Joken.DataStartLine + m_xlsOutRowCount + m_Joken.LineCount - 1

                ' The label is indented by one full-width space per key level, so a level 2 total
                ' starts with two spaces.
                .Cell("B" & SpdRow).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"
                .Cell("B" & SpdRow & ":D" & SpdRow).Attr.MergeCells = True

                ' Pos is given SpdRow - 1, one less than the A1 row number, which is the same row
                ' base that PrintRowHyo_Keisen uses. Bold runs from column 1 to Hyoji_1.Count + 1.
                .Pos(1, SpdRow - 1, m_Joken.Hyoji_1.Count + 1, SpdRow - 1).Attr.FontStyle = FontStyle.Bold

                If PrintRowHyo_Keisen() < 0 Then
                    Exit Try
                End If

            End With

            m_xlsOutRowCount += m_Joken.LineCount

            PrintRowHyo_Kei = 0

        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sFrame.GetMethod.ReflectedType.ToString & vbNewLine & sFrame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 罫線を描画するCommon09.Common09_Keisen_REP の二行ある帳票対応版
    ''' </summary>
    ''' <returns>0:正常 0未満:エラー </returns>
    ''' <remarks></remarks>
    Private Function PrintRowHyo_Keisen() As Integer
        ' Frames the block just written at the cursor: columns 1 to Hyoji_1.Count, over one row,
        ' or two rows when LineCount is 2.
        Dim ErrMsg As String = ""

        PrintRowHyo_Keisen = -255
        Try
            With XlsxReport1
                Const STYLE_LINE = &H1000000
                Const STYLE_DOUBLELINE = &H7000000
                Const intX1 = 1
                ' intY1 is the block's first row in Pos coordinates; with DataStartLine 5 and
                ' cursor 4 it is 8, and intY2 becomes 9 for a two-line block.
                Dim intY1 = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                Dim intX2 = intX1 + m_Joken.Hyoji_1.Count - 1
                Dim intY2 As Integer

                If m_Joken.LineCount = 2 Then
                    intY2 = intY1 + 1
                Else
                    intY2 = intY1
                End If

                '縦実線
                .Pos(intX1, intY1, intX2, intY2).Attr.LineRight(STYLE_DOUBLELINE, &H70000008)

                '横線上下と左
                .Pos(intX1, intY1, intX2, intY1).Attr.LineTop(STYLE_LINE, &H70000008)
                .Pos(intX1, intY2, intX2, intY2).Attr.LineBottom(STYLE_LINE, &H70000008)             '横線下
                .Pos(intX1, intY1, intX1, intY2).Attr.LineLeft(STYLE_LINE, &H70000008)
                ' The rightmost column's right edge is set last, so this single line replaces the
                ' double line given to the whole range above.
                .Pos(intX2, intY1, intX2, intY2).Attr.LineRight(STYLE_LINE, &H70000008)

            End With

            PrintRowHyo_Keisen = 0

        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)
            ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                           sFrame.GetMethod.ReflectedType.ToString & vbNewLine & sFrame.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Builds the summary report. It opens the template and writes the first page header, then
    ''' passes each row of the first table to PrintRowGoukei. Finally it draws lines down to the
    ''' page end and closes the report. Returns 0 only when every row prints without cancel or
    ''' error.
    ''' </summary>
    Private Function PrintDataGokei() As Integer
        Dim strErrmsg As String = ""
        Dim dtAccount As DataTable
        Dim sglProSeg As Integer

        Dim strPreKey1 As String = ""  'ヘルプの情報及びグループが変わったときの改行の有無に使う
        Dim strPreKey2 As String = ""  'ヘルプの情報及びグループが変わったときの改行の有無に使う

        Dim needKaiGyou1 As Boolean
        Dim needKaiGyou2 As Boolean

        PrintDataGokei = -255
        Try
            ' Only level 0 of _groupTotals is cleared here.
            _groupTotals(0).Initialize()

            _groupTotals(0).Initialize()

            dtAccount = _dataSet.Tables(0)

            With XlsxReport1
                m_frmSyori.SetBarValue(dtAccount.Rows.Count, 0, 0)

                ' The template path is built from gstrXlsDirNm and m_ExcelTemplateNm; the report,
                ' file and first page are started and the template rows repeated before any cell
                ' is written.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(0, "発注明細表")

                '開始とページ開始
                .Report.File()
                .Page.Start(m_Joken.DesignSheetNm, "1")
                .Page.Repeat(1, m_Joken.PageRowCount)

                m_xlsOutRowCount = 0

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString

                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)

                ' When the selection is the remaining (Zan) state, the quantity and amount column
                ' titles switch to their remaining versions.
                If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                    .Cell("**数量タイトル", 0, 0).Value = "残数量"
                    .Cell("**金額タイトル", 0, 0).Value = "残金額"
                Else
                    .Cell("**数量タイトル", 0, 0).Value = "数量"
                    .Cell("**金額タイトル", 0, 0).Value = "金額"
                End If

                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"


                ' Sentinel keys that differ from any real key make the first row count as a change
                ' at both levels.
                strPreKey1 = "変更感知のためありえないKEY名を設定しています"
                strPreKey2 = "変更感知のためありえないKEY名を設定しています"

                For intCnt As Integer = 0 To dtAccount.Rows.Count - 1

                    ' needKaiGyou1 is set when KEY1_CD changes; needKaiGyou2 is set when KEY1_CD
                    ' or KEY2_CD changes, so a first-level change sets both. Keys (A,1), (A,2),
                    ' (B,2) give True/True, False/True, True/True.
                    needKaiGyou1 = If(strPreKey1 <> CStr(dtAccount.Rows(intCnt).Item("KEY1_CD")), True, False)

                    needKaiGyou2 = If(strPreKey1 <> CStr(dtAccount.Rows(intCnt).Item("KEY1_CD")) Or strPreKey2 <> CStr(dtAccount.Rows(intCnt).Item("KEY2_CD")), True, False)

                    If PrintRowGoukei(dtAccount.Rows(intCnt), needKaiGyou1, needKaiGyou2) < 0 Then
                        Exit Try
                    End If

                    ' Previous keys are updated only after the row prints, so the next row is
                    ' compared against this one.
                    strPreKey1 = CStr(dtAccount.Rows(intCnt).Item("KEY1_CD"))
                    strPreKey2 = CStr(dtAccount.Rows(intCnt).Item("KEY2_CD"))


                    m_frmSyori.CountUp(0)

                    ' DoEvents lets the progress form process the cancel button between rows.
                    System.Windows.Forms.Application.DoEvents()

                    If m_frmSyori.CancelClicked Then
                        strErrmsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' After the loop the cursor points past the last block, so sglProSeg is the first
                ' free row in Pos coordinates. The calls below apply line style 0 over columns 1
                ' to 11 from that row down to PageRowCount.
                sglProSeg = m_Joken.DataStartLine + m_xlsOutRowCount - 1
                .Pos(1, sglProSeg, 11, m_Joken.PageRowCount).Attr.LineBottom(0, &H70000008)

                '余っても線を描画する
                .Pos(1, sglProSeg, 11, m_Joken.PageRowCount).Attr.LineTop(0, &H70000008)
                .Pos(1, sglProSeg, 11, m_Joken.PageRowCount).Attr.LineLeft(0, &H70000008)
                .Pos(1, sglProSeg, 11, m_Joken.PageRowCount).Attr.LineRight(0, &H70000008)




                '終了
                .Page.End()
                .Report.End()

            End With

            PrintDataGokei = 0

        Catch ex As Exception
            Dim sTrace As New System.Diagnostics.StackTrace
            Dim sFrame As System.Diagnostics.StackFrame = sTrace.GetFrame(0)

            strErrmsg = ex.Message & vbNewLine & vbNewLine & _
                        sFrame.GetMethod.ReflectedType.ToString & vbNewLine & sFrame.GetMethod.Name

        Finally
            ' Page.End and Report.End are called again here so the report is closed even after
            ' Exit Try, a cancel or an exception; any error they raise is discarded.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, "発注明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


    ''' <summary>
    ''' エクセル印字でのページめくり。 2011/12/12 一覧表Aはテンプレートの罫線をつきたいためReRepeatしない
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function KaiPageGoukei() As Boolean
        ' Page break for the one-line summary rows: starts a new page when the next row would pass
        ' PageRowCount, repeats the template, rewrites the summary header and resets the cursor.
        ' Unlike KaiPageHyo it is never forced and writes sort-key and quantity titles instead of
        ' column titles. With DataStartLine 5 and PageRowCount 50, cursor 44 gives row 49, which
        ' fits, while cursor 45 gives 50 and breaks.
        Dim OutFlag As Boolean = False
        Dim intSpdRowNext As Integer = m_xlsOutRowCount + m_Joken.DataStartLine

        With XlsxReport1

            If intSpdRowNext >= m_Joken.PageRowCount Or _
               intSpdRowNext + 1 > m_Joken.PageRowCount Then
                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)

                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString

                .Cell("**並べ替え１タイトル", 0, 0).Value = m_Joken.Key(1)
                .Cell("**並べ替え２タイトル", 0, 0).Value = m_Joken.Key(2)
                .Cell("**並べ替え３タイトル", 0, 0).Value = m_Joken.Key(3)

                If m_Joken.NouhinState = enmJokenNouhin.Zan Then
                    .Cell("**数量タイトル", 0, 0).Value = "残数量"
                    .Cell("**金額タイトル", 0, 0).Value = "残金額"
                Else
                    .Cell("**数量タイトル", 0, 0).Value = "数量"
                    .Cell("**金額タイトル", 0, 0).Value = "金額"
                End If


                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                m_xlsOutRowCount = 0

                OutFlag = True

            End If

        End With

        Return OutFlag

    End Function
#End Region

End Class
