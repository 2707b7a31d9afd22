' Builds the Excel output of the production detail report through the XlsxReport1 report
' component, in two layouts: a detail sheet where each data row fills one or two template lines
' and is followed by per-level subtotals, and a grand-total sheet where one row per key
' combination is written into tagged template cells. Both layouts keep the current position inside
' the page in the shared m_xlsOutRowCount. Each row printer first calls its page-break helper,
' which may start a new page, rewrite the header cells and reset that offset to zero; it then
' writes at the offset and advances it by the lines it used. Detail rows add their weight,
' quantity and amount into m_grpKei, which the subtotal printer reads back. PrintDataGokei drives
' the grand-total layout from m_ds.Tables(0), opening the report before its row loop and closing
' it afterwards, and every method signals failure with a negative result.
Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

    'グループ明細の場合、集計するため

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     改ページ処理（明細表）</summary>
    ''' <param name="PI_MustKaiPage">True:必ず改ページ、False:改ページ条件を満たしていない場合ヘッダ出力しない</param>
    ''' <param name="PI_ReplaceKaiSheetNm">True:エクセル改シート名ブックマーク設定する</param>
    ''' <returns>True:改ページした False:改ページしていない</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------
    Private Function KaiPageHyo(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Stays False unless a new page was started; the detail and subtotal printers ignore it,
        ' but it still tells whether the header cells were rewritten.
        Dim FC_RetBool As Boolean = False

        With XlsxReport1

            ' A break happens when forced, when the next row's start line has reached the page's
            ' last row, or when a block of LineCount lines would run past it. Example:
            ' PageRowCount 50, DataStartLine 6, LineCount 2: offset 42 gives 48 + 2 = 50, which is
            ' not over 50, so no break; offset 43 gives 49 + 2 = 51, so a new page starts.
            If PI_MustKaiPage = True Or _
                (m_xlsOutRowCount + m_Joken.DataStartLine >= m_Joken.PageRowCount Or _
                (m_xlsOutRowCount + m_Joken.DataStartLine + m_Joken.LineCount > m_Joken.PageRowCount)) Then

                'エクセル出力列かつ改ページがまだは改ページ
                .Page.Next(True)
                ' Uses rows 1 through PageRowCount as the repeated template range, the same bound
                ' the break test above checks against.
                .Page.Repeat(1, m_Joken.PageRowCount)

                XlsxReport1.Cell("**会社コード").Value = gstrKaiCd
                XlsxReport1.Cell("**会社略名").Value = gstrKaiRyk  '会社略名(旧;資料作成者名)

                ' Group code and name come from slot 1 of m_preKey and m_keyNm, so on a forced
                ' group break those arrays must already hold the new group's key.
                If m_Joken.KaiPage Then     'E,F,Cも出力
                    XlsxReport1.Cell("**グループコード").Value = m_preKey(1)
                    XlsxReport1.Cell("**グループ名").Value = m_keyNm(1)
                End If

                XlsxReport1.Cell("**帳票タイトル").Value = m_Joken.JokenNm
                XlsxReport1.Cell("**条件").Value = m_prtJoken
                XlsxReport1.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Each title cell is addressed by its definition's Location with no row offset, so
                ' titles keep the template's place while detail values below add m_xlsOutRowCount
                ' to Y; every title gets a thin box border and a light gray fill.
                For cnt As Integer = 0 To m_cellList.Count - 1
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Value = m_cellList(cnt).JpnNm
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin)
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin)
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin)
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin)
                    XlsxReport1.Cell("**項目タイトル", m_cellList(cnt).Location.X, m_cellList(cnt).Location.Y).Attr.BackColor = Color.LightGray
                Next

                ' The sheet-name bookmark is written only on a forced break with the replace flag,
                ' as code and name joined by an underscore, e.g. code 01 and name A give "01_A".
                If PI_MustKaiPage = True And PI_ReplaceKaiSheetNm = True Then
                    XlsxReport1.Cell("**エクセル出力時改シート名").Value = m_preKey(1) & "_" & m_keyNm(1)
                End If


                ' Resetting the offset makes the next row start at DataStartLine on the new page;
                ' both detail and subtotal printers compute cellY from it right after this call.
                m_xlsOutRowCount = 0

                FC_RetBool = True
            End If

        End With

        Return FC_RetBool

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     明細データ行印字</summary>
    ''' <returns>実行結果 0:成功 0以下:失敗</returns>
    ''' <remarks>現在印字行用エクセル出力列を次の行に移し印字行数分加算</remarks>
    ''' --------------------------------------------------------------------
    Private Function PrintRowHyo_Meisai(ByRef PI_row As DataRow, ByVal PI_Key1First As Boolean, ByVal PI_ForExcel As Boolean) As Integer

        ' Non-empty only after an exception; the Finally block uses it to decide whether to show a
        ' warning.
        Dim FC_ErrMsg As String = ""
        Dim cellY As Integer
        Dim cellX As Integer

        ' Remains -255 when the method leaves through an exception or a failed border draw, so
        ' callers test for a value below zero.
        Dim FC_RetInt As Integer = -255

        Try
            With XlsxReport1

                ' A forced break happens only when the report breaks per group and this row opens
                ' a new first-level key; otherwise the fill-based test decides. PI_ForExcel is
                ' passed on as the sheet-name flag, which KaiPageHyo uses only on forced breaks.
                If m_Joken.KaiPage And PI_Key1First Then
                    KaiPageHyo(True, PI_ForExcel)
                Else
                    KaiPageHyo(False, PI_ForExcel)
                End If

                ' Each definition is placed at its Location shifted down by the current offset, so
                ' all cells of one data row move together; Y values 1 and 2 are the first and
                ' second line of a two-line block.
                For cnt As Integer = 0 To m_cellList.Count - 1
                    With m_cellList(cnt)
                        cellX = .Location.X
                        cellY = .Location.Y + m_xlsOutRowCount

                        ' Alignment and number format follow the cell type: the three text types
                        ' only align, Kin uses thousands separators with no decimals, and Tnk, Jur
                        ' and Sur use the shared decimal display formats held in global strings.
                        Select Case .cellType
                            Case ProductionDetailReport.enmCellType.LeftTxt
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Left
                            Case ProductionDetailReport.enmCellType.RightTxt
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                            Case ProductionDetailReport.enmCellType.CenterTxt
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                            Case ProductionDetailReport.enmCellType.Kin
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = "#,##0"
                            Case ProductionDetailReport.enmCellType.Tnk
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = gstrFmtTankaSyosuDisp
                            Case ProductionDetailReport.enmCellType.Jur
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = gstrFmtJurSyosuDisp
                            Case ProductionDetailReport.enmCellType.Sur
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = gstrFmtSurSyosuDisp
                        End Select

                        If ((.Location.Y = 1 AndAlso .Location.X = m_Joken.Hyoji_1.Count - 1) OrElse _
                            (.Location.Y = 2 AndAlso .Location.X = m_Joken.Hyoji_2.Count - 1)) Then

                            '2行目で一番右のセルは場所名なので折り返ししときます
                            XlsxReport1.Cell("**項目", cellX, cellY).Attr.WrapText = True
                        End If

                        ' Definitions without a field name still get alignment, format and
                        ' wrapping, but no value is written.
                        If .fieldNm <> "" Then

                            Select Case .format
                                Case ProductionDetailReport.enmOutFormat.day
                                    ' Date fields are converted from the row's text by
                                    ' Com06_99toDD and then formatted by Com06_DayFmt; every other
                                    ' format goes on to handling by cell type.
                                    XlsxReport1.Cell("**項目", cellX, cellY).Value = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(.fieldNm))))
                                Case Else
                                    Select Case .cellType
                                        Case ProductionDetailReport.enmCellType.LeftTxt, ProductionDetailReport.enmCellType.RightTxt, ProductionDetailReport.enmCellType.CenterTxt
                                            'StringBuilderへ追加時、vbCrLfはシステム設定で"vbLfのみの場合"があるため"\r\n"で統一して置く
                                            If CStr(PI_row(.fieldNm)) <> "" Then    '2017.12.22　文字列の場合にトリムしてよいか？工事名が空の場合に全角スペースが入っていたためといってよいのか？
                                                ' Line breaks become spaces so the value stays on
                                                ' one line in the cell; non-empty text is also
                                                ' trimmed of surrounding whitespace.
                                                XlsxReport1.Cell("**項目", cellX, cellY).Value = Replace(CStr(PI_row(.fieldNm)), vbCrLf, " ").Trim
                                            Else
                                                XlsxReport1.Cell("**項目", cellX, cellY).Value = Replace(CStr(PI_row(.fieldNm)), vbCrLf, " ")
                                            End If
                                        Case Else
                                            ' Non-text types are written as the raw row value so
                                            ' the cell keeps its type and the number format set
                                            ' above applies.
                                            XlsxReport1.Cell("**項目", cellX, cellY).Value = PI_row(.fieldNm)
                                    End Select
                            End Select
                        End If
                    End With
                Next

                '集計処理
                For cnt As Integer = 0 To 3
                    ' Every detail row adds its JUR, SUR and KIN to all four slots 0 to 3, so each
                    ' slot holds everything added since it was last initialized; a DBNull value
                    ' makes CDec throw, which lands in the Catch with the result left at -255.
                    m_grpKei(cnt).Weight += CDec(PI_row("JUR"))
                    m_grpKei(cnt).Quantity += CDec(PI_row("SUR"))
                    m_grpKei(cnt).Amount += CDec(PI_row("KIN"))
                Next

                '罫線印字
                If PrintRowHyo_Keisen() < 0 Then Exit Try

            End With

            ' The offset is advanced only after the border draw succeeds, so a failed row does not
            ' move later rows.
            m_xlsOutRowCount += m_Joken.LineCount

            FC_RetInt = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with its
            ' class and method name.
            Dim FC_MyStack As New StackTrace

            FC_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.Name

        Finally
            ' The message is shown here, so callers only see the negative result.
            If FC_ErrMsg <> "" Then
                MessageBox.Show(FC_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return FC_RetInt

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     小計データ行印字</summary>
    ''' <param name="PI_KeyNo"></param>
    ''' <returns>実行結果 0:成功 0以下:失敗</returns>
    ''' <remarks>現在印字行用エクセル出力列を次の行に移し印字行数分加算</remarks>
    ''' --------------------------------------------------------------------
    Private Function PrintRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim cellY As Integer
        Dim cellX As Integer

        ' Stays -255 on an exception or a failed border draw; a skipped subtotal returns 0.
        Dim FC_RetInt As Integer = -255

        Try
            PO_ErrMsg = ""

            ' Level 0 needs only its GokeiOn switch, while deeper levels also need a key column
            ' name. A skipped subtotal jumps to the return with 0, counts as success and leaves
            ' the offset unchanged.
            If PI_KeyNo = 0 Then
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    FC_RetInt = 0
                    GoTo PendFC_RetInt
                End If

            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    FC_RetInt = 0
                    GoTo PendFC_RetInt
                End If

            End If

            With XlsxReport1

                '改ページ処理
                KaiPageHyo(False, False)

                ' Only definitions for SUR and KIN pass this filter, so the subtotal line shows
                ' quantity and amount in the same columns the detail rows use, taken from slot
                ' PI_KeyNo of m_grpKei.
                For cnt As Integer = 0 To m_cellList.Count - 1
                    With m_cellList(cnt)
                        'SUR・KIN以外は印字しないのでスキップ
                        If Not (.fieldNm <> "SUR" And .fieldNm <> "KIN") Then
                            cellX = .Location.X
                            cellY = .Location.Y + m_xlsOutRowCount

                            Select Case .fieldNm
                                Case "JUR"
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = gstrFmtJurSyosuDisp
                                    XlsxReport1.Cell("**項目", cellX, cellY).Value = m_grpKei(PI_KeyNo).Weight

                                Case "SUR"
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = gstrFmtSurSyosuDisp
                                    XlsxReport1.Cell("**項目", cellX, cellY).Value = m_grpKei(PI_KeyNo).Quantity

                                Case "KIN"
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                                    XlsxReport1.Cell("**項目", cellX, cellY).Attr.Format = "#,##0"
                                    XlsxReport1.Cell("**項目", cellX, cellY).Value = m_grpKei(PI_KeyNo).Amount

                            End Select
                        End If
                    End With
                Next

                ' Absolute sheet row of the block's last line, e.g. DataStartLine 6, offset 10 and
                ' LineCount 2 give 6 + 10 + 1 = 17.
                Dim PrintY As Integer = m_Joken.DataStartLine + m_xlsOutRowCount + (m_Joken.LineCount - 1)

                ' The label is PI_KeyNo copies of ChrW(12288) as an indent, then the level's name
                ' and " 計", so level 2 is indented two characters deeper than level 0; B to D are
                ' merged to hold it.
                XlsxReport1.Cell("B" & PrintY).Value = New String(ChrW(12288), PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"
                XlsxReport1.Cell("B" & PrintY & ":D" & PrintY).Attr.MergeCells = True
                ' Underlines the subtotal line from column 1 to Hyoji_1.Count + 1 in Pos
                ' coordinates, which are given with PrintY - 1.
                XlsxReport1.Pos(1, PrintY - 1, m_Joken.Hyoji_1.Count + 1, PrintY - 1).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.UnderLine

                '罫線印字
                If PrintRowHyo_Keisen() < 0 Then Exit Try

            End With

            ' Advances by the same block height as a detail row, so detail rows and subtotals
            ' share one running offset.
            m_xlsOutRowCount += m_Joken.LineCount

            FC_RetInt = 0

        Catch ex As Exception
            Dim FC_MyStack As New StackTrace

            ' Unlike the other row printers, the message is handed back and not shown; PO_ErrMsg
            ' is cleared on entry, so an empty value means no exception occurred.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.Name

        End Try

PendFC_RetInt:
        Return FC_RetInt

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     罫線印字</summary>
    ''' <returns>実行結果 0:成功 0以下:失敗</returns>
    ''' --------------------------------------------------------------------
    Private Function PrintRowHyo_Keisen() As Integer

        Dim FC_ErrMsg As String = ""
        ' Stays -255 if any border call throws.
        Dim FC_RetInt As Integer = -255

        Try
            With XlsxReport1

                ' Thin lines draw the outer box of the block and hairlines draw the inner vertical
                ' separators.
                Dim blnT As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim blnR As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Hair

                Dim AX As Integer = 1                                       'A列
                ' AY is the block's first line and DX spans Hyoji_1.Count columns from column 1,
                ' e.g. four items give columns 1 to 4.
                Dim AY As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1 '1行目
                Dim DX As Integer = AX + m_Joken.Hyoji_1.Count - 1                 'D列
                Dim DY As Integer

                ' Any LineCount other than 2 is drawn as a single-line block.
                If m_Joken.LineCount = 2 Then
                    DY = AY + 1              '2行目もある場合は２行目
                Else
                    DY = AY
                End If

                ' Hairlines go on every right edge inside the box first, and the thin outer edges
                ' follow; the last call replaces the hairline on the rightmost column with a thin
                ' line, so this order matters.
                .Pos(AX, AY, DX, DY).Attr.LineRight(blnR)     '選択範囲内罫線
                .Pos(AX, AY, DX, AY).Attr.LineTop(blnT)       '選択範囲内罫線
                .Pos(AX, DY, DX, DY).Attr.LineBottom(blnT)    '選択範囲内罫線
                .Pos(AX, AY, AX, DY).Attr.LineLeft(blnT)      '選択範囲内罫線
                .Pos(DX, AY, DX, DY).Attr.LineRight(blnT)     '選択範囲内罫線
            End With

            FC_RetInt = 0

        Catch ex As Exception
            Dim FC_MyStack As New StackTrace

            FC_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.Name

        Finally
            If FC_ErrMsg <> "" Then
                MessageBox.Show(FC_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        Return FC_RetInt

    End Function

#Region " グループ印字 "

#Region " 全体集計データ印字 "

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     データ印字(全体集計)</summary>
    ''' <returns>実行結果 0:成功 0以下:失敗</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------
    Private Function PrintDataGokei() As Integer
        ' Set by an exception or by a cancel click; the Finally block shows it.
        Dim FC_ErrMsg As String = ""
        Dim FC_Dt As DataTable       '印字データレコードセット
        Dim preData1 As String = ""
        Dim preData2 As String = ""
        Dim keyChg1 As Boolean
        Dim keyChg2 As Boolean
        Dim FC_RetInt As Integer = -255

        Try

            'ワーク初期化
            m_grpKei(0).Initialize()
            m_grpKei(0).Initialize()

            ' Only the first table of the dataset is printed, in its existing row order, so key
            ' changes are detected by comparing adjacent rows.
            FC_Dt = m_ds.Tables(0)

            With XlsxReport1

                ' Sizes the progress bar to the row count; CountUp below moves it one step per
                ' row.
                MDL_LZ62_Main.m_frmSyori.SetBarValue(FC_Dt.Rows.Count, 0, 0)

                'EXCEL出力時選択したテンプレート名
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                '見出し
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, "生産明細表")
                ' The report, then the page on the design sheet, must be started before any Cell
                ' write; the output sheet is named "1".
                .Report.File()
                'シート作成開始
                .Page.Start(m_Joken.DesignSheetNm, "1")
                .Page.Repeat(1, m_Joken.PageRowCount)
                'エクセル出力行ワークテーブル第二キー行加算（2行明細の場合１行加算される）

                m_xlsOutRowCount = 0


                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk  '会社略名(旧;資料作成者名)
                .Cell("**帳票タイトル").Value = m_Joken.JokenNm
                .Cell("**条件").Value = m_prtJoken.ToString
                .Cell("**並べ替え１タイトル").Value = m_Joken.Key(1)
                .Cell("**並べ替え２タイトル").Value = m_Joken.Key(2)
                .Cell("**並べ替え３タイトル").Value = m_Joken.Key(3)

                ' Kansei gets production and receipt headings and any other total type gets
                ' required and issue headings; KaiPageGoukei repeats this choice on later pages.
                If m_Joken.GokeiType = ProductionDetailReport.enmGokeiType.Kansei Then

                    .Cell("**数量タイトル").Value = "生産数量"
                    .Cell("**金額タイトル").Value = "受入金額"
                Else
                    .Cell("**数量タイトル").Value = "所要数量"
                    .Cell("**金額タイトル").Value = "払出金額"
                End If

                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' Seeding both previous keys with a text no real key should equal makes keyChg1
                ' and keyChg2 True on the first row, so its key codes and names print.
                preData1 = "変更感知のためありえないKEY名を設定しています"
                preData2 = "変更感知のためありえないKEY名を設定しています"

                For ii As Integer = 0 To FC_Dt.Rows.Count - 1
                    If preData1 <> CStr(FC_Dt.Rows(ii).Item("KEY1_CD")) Then
                        keyChg1 = True
                    Else
                        keyChg1 = False
                    End If

                    ' keyChg2 is also True whenever the first key changes, so a new first-level
                    ' key always reprints the second key. Example: rows (A, X) then (B, X) give
                    ' True for both flags on the second row.
                    If ((preData1 <> CStr(FC_Dt.Rows(ii).Item("KEY1_CD"))) Or (preData2 <> CStr(FC_Dt.Rows(ii).Item("KEY2_CD")))) Then
                        keyChg2 = True
                    Else
                        keyChg2 = False
                    End If

                    '明細行印字
                    If PrintRowGoukei(FC_Dt.Rows(ii), keyChg1, keyChg2) < 0 Then Exit Try

                    '保存
                    preData1 = CStr(FC_Dt.Rows(ii).Item("KEY1_CD"))
                    preData2 = CStr(FC_Dt.Rows(ii).Item("KEY2_CD"))

                    ' DoEvents lets the progress form repaint and register a cancel click between
                    ' rows; a cancel sets a message and leaves through Exit Try with the result
                    ' still -255.
                    MDL_LZ62_Main.m_frmSyori.CountUp(0)
                    System.Windows.Forms.Application.DoEvents()

                    If MDL_LZ62_Main.m_frmSyori.CancelClicked Then
                        FC_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' After the loop the offset points to the next unused line, so borders are cleared
                ' from there to PageRowCount in columns 1 to 11, below the last printed row.
                Dim PrintY As Integer = m_Joken.DataStartLine + m_xlsOutRowCount - 1

                .Pos(1, PrintY, 11, m_Joken.PageRowCount).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.None)
                .Pos(1, PrintY, 11, m_Joken.PageRowCount).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.None)
                .Pos(1, PrintY, 11, m_Joken.PageRowCount).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.None)
                .Pos(1, PrintY, 11, m_Joken.PageRowCount).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.None)

                .Page.End()
                .Report.End()

            End With

            FC_RetInt = 0


        Catch ex As Exception
            Dim FC_MyStack As New StackTrace

            FC_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.Name


        Finally

            ' Runs on every exit, including cancel and exceptions, so the report is closed each
            ' time; exceptions from closing are swallowed so they cannot replace the message built
            ' above.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try


            If FC_ErrMsg <> "" Then
                MessageBox.Show(FC_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


        Return FC_RetInt

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     改ページ処理（全体集計）</summary>
    ''' <returns>True:改ページした False:改ページしていない</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------
    Private Function KaiPageGoukei() As Boolean

        ' Stays False when the current page still has room for another row.
        Dim FC_RetBool As Boolean = False

        With XlsxReport1

            ' Grand-total rows always take one line, so the fit test adds 1 where the detail
            ' layout adds LineCount.
            If (m_xlsOutRowCount + m_Joken.DataStartLine >= m_Joken.PageRowCount) Or _
               (m_xlsOutRowCount + m_Joken.DataStartLine + 1 > m_Joken.PageRowCount) Then

                'エクセル出力列かつ改ページがまだは改ページ
                .Page.Next(True)
                .Page.Repeat(1, m_Joken.PageRowCount)

                XlsxReport1.Cell("**会社コード").Value = gstrKaiCd
                XlsxReport1.Cell("**会社略名").Value = gstrKaiRyk  '会社略名(旧;資料作成者名)
                XlsxReport1.Cell("**帳票タイトル").Value = m_Joken.JokenNm
                XlsxReport1.Cell("**条件").Value = m_prtJoken.ToString
                XlsxReport1.Cell("**並べ替え１タイトル").Value = m_Joken.Key(1)
                XlsxReport1.Cell("**並べ替え２タイトル").Value = m_Joken.Key(2)
                XlsxReport1.Cell("**並べ替え３タイトル").Value = m_Joken.Key(3)

                If m_Joken.GokeiType = ProductionDetailReport.enmGokeiType.Kansei Then
                    XlsxReport1.Cell("**数量タイトル").Value = "生産数量"
                    XlsxReport1.Cell("**金額タイトル").Value = "受入金額"
                Else
                    XlsxReport1.Cell("**数量タイトル").Value = "所要数量"
                    XlsxReport1.Cell("**金額タイトル").Value = "払出金額"
                End If

                XlsxReport1.Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                ' The row printer reads the offset right after this call, so the first row of the
                ' new page lands at the top of the data area.
                m_xlsOutRowCount = 0

                FC_RetBool = True

            End If
        End With

        Return FC_RetBool

    End Function

    ''' --------------------------------------------------------------------
    ''' <summary>
    '''     全体明細データ行印字</summary>
    ''' <param name="PI_row"></param>
    ''' <param name="PI_PrintKey1">キー１の値印字要求</param>
    ''' <param name="PI_PrintKey2">キー２の値印字要求</param>
    ''' <returns>実行結果 0:成功 0以下:失敗</returns>
    ''' <remarks>現在印字行用エクセル出力列を次の行に移し印字行数分加算</remarks>
    ''' --------------------------------------------------------------------
    Private Function PrintRowGoukei(ByRef PI_row As DataRow, ByVal PI_PrintKey1 As Boolean, ByVal PI_PrintKey2 As Boolean) As Integer

        Dim FC_ErrMsg As String = ""
        Dim cellY As Integer
        Dim FC_RetInt As Integer = -255


        Try
            With XlsxReport1

                '改ページ処理
                Dim KeyNmJoken As Boolean = KaiPageGoukei()

                ' A relative row offset from the tagged template cells, with column offset 0.
                cellY = m_xlsOutRowCount

                ' Codes and names print when the key changed or a new page just started, so each
                ' page opens with full keys; otherwise only a name equal to "計" prints and
                ' repeated codes stay blank.
                If KeyNmJoken Or PI_PrintKey1 Then
                    XlsxReport1.Cell("**並べ替え１コード", 0, cellY).Value = CStr(PI_row("KEY1_CD"))
                    XlsxReport1.Cell("**並べ替え１名称", 0, cellY).Value = CStr(PI_row("KEY1_NM"))
                ElseIf CStr(PI_row("KEY1_NM")) = "計" Then
                    XlsxReport1.Cell("**並べ替え１名称", 0, cellY).Value = CStr(PI_row("KEY1_NM"))
                End If

                If KeyNmJoken Or PI_PrintKey2 Then
                    XlsxReport1.Cell("**並べ替え２コード", 0, cellY).Value = CStr(PI_row("KEY2_CD"))
                    XlsxReport1.Cell("**並べ替え２名称", 0, cellY).Value = CStr(PI_row("KEY2_NM"))
                ElseIf CStr(PI_row("KEY2_NM")) = "計" Then
                    XlsxReport1.Cell("**並べ替え２名称", 0, cellY).Value = CStr(PI_row("KEY2_NM"))
                End If

                ' The third key is printed on every row, with no change check.
                XlsxReport1.Cell("**並べ替え３コード", 0, cellY).Value = CStr(PI_row("KEY3_CD"))
                XlsxReport1.Cell("**並べ替え３名称", 0, cellY).Value = CStr(PI_row("KEY3_NM"))

                XlsxReport1.Cell("**数量", 0, cellY).Attr.Format = gstrFmtSurSyosuDisp
                XlsxReport1.Cell("**数量", 0, cellY).Value = PI_row("SUR")
                XlsxReport1.Cell("**金額", 0, cellY).Attr.Format = "#,##0"
                ' The amount comes from TARGET_KIN, while the detail layout uses KIN.
                XlsxReport1.Cell("**金額", 0, cellY).Value = PI_row("TARGET_KIN")

                ' Total rows at level 1 or 2 get a double underline on quantity and a single
                ' underline on amount.
                If CStr(PI_row("KEY1_NM")) = "計" Or CStr(PI_row("KEY2_NM")) = "計" Then
                    XlsxReport1.Cell("**数量", 0, cellY).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.UnderLineDouble
                    XlsxReport1.Cell("**金額", 0, cellY).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.UnderLine
                End If

            End With

            ' Each grand-total row takes exactly one line.
            m_xlsOutRowCount += 1

            FC_RetInt = 0


        Catch ex As Exception
            Dim FC_MyStack As New StackTrace

            FC_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        FC_MyStack.GetFrame(0).GetMethod.Name

        Finally
            If FC_ErrMsg <> "" Then
                MessageBox.Show(FC_ErrMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try


        Return FC_RetInt

    End Function


#End Region

#End Region

#Region "イベントプロシージャ"

    ''' <summary>
    ''' Handles errors the report component raises through its Error event, which are apart from the
    ''' exceptions caught in the methods above; the component and event args are passed to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        'エラー時、エラー表示，ログ出力を行う
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
#End Region

End Class
