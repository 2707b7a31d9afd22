' Fills the FarPoint Spread grid with sales analysis results, either as a ranking table or as a
' month-by-month trend table, and exports the loaded results to an Excel workbook on F10. Both
' display methods read `_dataSet`, which must already be filled. Ranking uses only the first table
' and sheet 0. Trend treats sheet 1 as a template and copies it once per table, adding each copy
' from index 2 on. Column headings change with the aggregation target and item held in
' `MDL_LU41_Main.m_Joken`. After a successful fill, each display method calls
' `SubChangeMode(Hyoji)`, which leaves F10 as the only usable function key; F10 checks the design
' workbook, asks for a save path, stores it in the ini, deletes any existing file and hands off to
' `MakeExcelDirect_Juni` or `MakeExcelDirect_Suii`.
Imports System.IO
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlClient

Imports FncKyo = MiteRio.FK01

Partial Public Class SalesAnalysisForm
    Inherits FRM_COM01_001

    '画面モード

    '取得データ保持用

    '得意先別 使用帳票名

    ''' <summary>
    '''  順位表表示
    ''' </summary>
    Private Function ShowData_Juni() As Integer
        ' strMsg doubles as the error flag: the Finally block shows a message box only when it is
        ' non-empty, so whatever path sets it gets reported exactly once.
        Dim strMsg As String = ""
        ' -255 stays the result unless the whole fill completes and reaches intRtn = 0, so a
        ' negative return tells the caller the grid may be half built.
        Dim intRtn As Integer = -255

        Try
            '画面クリア
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            spdMain.Sheets(1).Visible = False
            ' Sheets from index 2 up are copies left by an earlier trend display; removing from
            ' the end backwards keeps the lower indices stable during RemoveAt. With 5 sheets it
            ' removes 4, 3 and 2; with 2 sheets the loop does not run.
            For intCnt As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCnt)
            Next intCnt

            With spdMain.ActiveSheet
                ' Rows from a previous display are dropped because the loop below only appends.
                .RowCount = 0

                '規格表示切り替え
                .Columns(3).Visible = False

                '集計対象
                Select Case MDL_LU41_Main.m_Joken.Aggregation
                    ' Column 3 (規格) was just hidden and only the Product target turns it back on,
                    ' with its title taken from FncKyo.gstrKIKAKU_TITLE; other targets only
                    ' relabel columns 1 and 2, and a value not listed keeps whatever headings the
                    ' sheet already had.
                    Case SyukeiTaisyo.Toksk
                        .ColumnHeader.Cells(0, 1).Text = "得意先コード"
                        .ColumnHeader.Cells(0, 2).Text = "得意先略名"
                    Case SyukeiTaisyo.Sequence
                        .ColumnHeader.Cells(0, 1).Text = "請求先コード"
                        .ColumnHeader.Cells(0, 2).Text = "請求先略名"
                    Case SyukeiTaisyo.Product
                        .ColumnHeader.Cells(0, 1).Text = "商品コード"
                        .ColumnHeader.Cells(0, 2).Text = "商品略名"
                        .ColumnHeader.Cells(0, 3).Text = FncKyo.gstrKIKAKU_TITLE
                        .Columns(3).Visible = True
                    Case SyukeiTaisyo.ProductCode
                        .ColumnHeader.Cells(0, 1).Text = "商品分類ｺｰﾄﾞ１"
                        .ColumnHeader.Cells(0, 2).Text = "商品分類名１"
                    Case SyukeiTaisyo.Tanto
                        .ColumnHeader.Cells(0, 1).Text = "担当者コード"
                        .ColumnHeader.Cells(0, 2).Text = "担当者略名"
                    Case SyukeiTaisyo.Buka
                        .ColumnHeader.Cells(0, 1).Text = "部課コード"
                        .ColumnHeader.Cells(0, 2).Text = "部課略名"
                    Case SyukeiTaisyo.Business
                        .ColumnHeader.Cells(0, 1).Text = "事業所コード"
                        .ColumnHeader.Cells(0, 2).Text = "事業所略名"
                End Select

                '項目
                Select Case MDL_LU41_Main.m_Joken.SubJokenJuni.Koumoku
                    ' Column 4 shows the ranking item (KOUMOKU_SEL) and column 9 the auxiliary
                    ' value (KOUMOKU_HOJO). Ranking by sales shows gross profit as the auxiliary,
                    ' while ranking by gross profit or by volume shows sales amount instead.
                    Case JuniKoumoku.Uri
                        .ColumnHeader.Cells(0, 4).Text = "売上金額"
                        .ColumnHeader.Cells(0, 9).Text = "粗利金額"
                    Case JuniKoumoku.GrossProfit
                        .ColumnHeader.Cells(0, 4).Text = "粗利金額"
                        .ColumnHeader.Cells(0, 9).Text = "売上金額"
                    Case JuniKoumoku.Volume
                        .ColumnHeader.Cells(0, 4).Text = "売上数量"
                        .ColumnHeader.Cells(0, 9).Text = "売上金額"
                End Select

                '--- データ既存の場合 ---'
                Dim dt As DataTable = _dataSet.Tables(0)
                Dim intRowIdx As Integer = 0

                ' Each DataTable row becomes one grid row appended at the end, so the grid keeps
                ' the query's row order; the formatting after the loop relies on the total row
                ' coming last.
                For intRow As Integer = 0 To dt.Rows.Count - 1
                    '明細行追加
                    .AddRows(.RowCount, 1)
                    intRowIdx = .RowCount - 1

                    ' Columns 5 to 7 are filled through ToString, so their displayed format is
                    ' whatever the query produced; the styles here only set alignment and number
                    ' formatting for the other columns.
                    .Cells(intRowIdx, 0).StyleName = C_STYLENAME_CURRENCY           '通貨
                    .Cells(intRowIdx, 1, intRowIdx, 3).StyleName = C_STYLENAME_TEXT  'テキスト
                    .Cells(intRowIdx, 5, intRowIdx, 7).StyleName = C_STYLENAME_TEXT_RIGHT  'テキスト_右寄
                    ' Column 4 gets the quantity style only when ranking by volume, because only
                    ' then does it hold a count instead of money.
                    If MDL_LU41_Main.m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Volume Then
                        .Cells(intRowIdx, 4).StyleName = C_STYLENAME_SUR            '数量
                    Else
                        .Cells(intRowIdx, 4).StyleName = C_STYLENAME_CURRENCY       '通貨
                    End If
                    .Cells(intRowIdx, 8, intRowIdx, 9).StyleName = C_STYLENAME_CURRENCY '通貨

                    ' Columns 0, 4, 8 and 9 take Value rather than Text so the cell style's
                    ' numeric formatting applies to them.
                    .Cells(intRowIdx, 0).Value = dt.Rows(intRow).Item("JUNI")
                    .Cells(intRowIdx, 1).Text = dt.Rows(intRow).Item("GRP_CD").ToString()
                    .Cells(intRowIdx, 2).Text = dt.Rows(intRow).Item("GRP_RM").ToString()
                    .Cells(intRowIdx, 3).Text = dt.Rows(intRow).Item("KIKAKU").ToString()
                    .Cells(intRowIdx, 4).Value = dt.Rows(intRow).Item("KOUMOKU_SEL")
                    .Cells(intRowIdx, 5).Text = dt.Rows(intRow).Item("KOUSEIHI").ToString()
                    .Cells(intRowIdx, 6).Text = dt.Rows(intRow).Item("RUIKEIHI").ToString()
                    .Cells(intRowIdx, 7).Text = dt.Rows(intRow).Item("NOBIRITU").ToString()
                    .Cells(intRowIdx, 8).Value = dt.Rows(intRow).Item("KOUMOKU_ZEN")
                    .Cells(intRowIdx, 9).Value = dt.Rows(intRow).Item("KOUMOKU_HOJO")
                Next     'データ設定

                '合計行書式設定
                .FrozenTrailingRowCount = 1
                ' The last appended row is treated as the total: it is frozen at the bottom by
                ' FrozenTrailingRowCount = 1 and given the total colours across every column.
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FncKyo.gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FncKyo.gcolorGokeiFore
            End With

            '画面モード
            SubChangeMode(MyMode.Hyoji)

            ' Reached only when every row was written without an exception.
            intRtn = 0

        Catch ex As Exception
            ' Frame 0 is this method's own frame, so the message names this class and this method,
            ' not the caller.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objStackFrame.GetMethod().Name
        Finally
            ' The exception is not rethrown; the caller learns of the failure only through the
            ' -255 result.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 on success, -255 on any failure.
        Return intRtn
    End Function

    ''' <summary>
    '''  推移表示
    ''' </summary>
    Private Function ShowData_Suii() As Integer
        ' Same error pattern as ShowData_Juni: a non-empty strMsg is shown in Finally, and -255 is
        ' returned unless the end is reached.
        Dim strMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            '画面クリア
            If _dataSet.Tables.Count = 1 Then
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            End If
            ' Sheet 1 is the template and sheet 0 the ranking layout; both stay in the workbook,
            ' but sheet 0 is hidden for a trend display.
            spdMain.ActiveSheetIndex = 1
            spdMain.Sheets(0).Visible = False
            For intCnt As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCnt)
            Next intCnt

            ' colW carries the column index forward from the month columns to the total and
            ' average columns, both in the headings and in the data rows.
            Dim colW As Integer = 0

            'シート毎にデータをセット
            For tablecnt As Integer = 0 To _dataSet.Tables.Count - 1

                '雛形シートをコピー
                Dim SheetView As FarPoint.Win.Spread.SheetView = Nothing
                ' The template sheet is serialised to XML and loaded back, producing an
                ' independent copy with the template's layout and styles, so changes to the copy
                ' never touch sheet 1.
                SheetView = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                                                        FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(1), "CopySheet"), "CopySheet"), _
                                                                        FarPoint.Win.Spread.SheetView)
                ' On a failed copy the method returns -255 with a message; sheets already added
                ' for earlier tables stay in place.
                If SheetView Is Nothing Then
                    strMsg = "シートのコピーに失敗しました"
                    Return intRtn
                End If

                'コピーシートに名前設定
                SheetView.SheetName = SpdComm.CheckSameSheetNm(spdMain, _dataSet.Tables(tablecnt).TableName, False, 0)

                '新しく作成したシートを表示
                SheetView.Visible = True
                ' The copy is appended and made active so that the With block below edits the copy
                ' and not the template.
                spdMain.Sheets.Add(SheetView)
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                With spdMain.ActiveSheet
                    ' Any rows carried over from the template are cleared before data is appended.
                    .RowCount = 0
                    .RowHeader.Visible = False

                    ' Columns 0, 1, 4 and 6 are hidden, leaving code (2), name (3), the CD/RM
                    ' label (5), the item label (7) and, from index 8, the month columns.
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(4).Visible = False
                    .Columns(6).Visible = False
                    '集計対象
                    Select Case MDL_LU41_Main.m_Joken.Aggregation
                        Case SyukeiTaisyo.Toksk
                            .ColumnHeader.Cells(0, 2).Text = "得意先コード"
                            .ColumnHeader.Cells(0, 3).Text = "得意先略名"
                        Case SyukeiTaisyo.Sequence
                            .ColumnHeader.Cells(0, 2).Text = "請求先コード"
                            .ColumnHeader.Cells(0, 3).Text = "請求先略名"
                        Case SyukeiTaisyo.Product
                            .ColumnHeader.Cells(0, 2).Text = "商品コード"
                            .ColumnHeader.Cells(0, 3).Text = "商品略名"
                        Case SyukeiTaisyo.ProductCode
                            .ColumnHeader.Cells(0, 2).Text = "商品分類コード１"
                            .ColumnHeader.Cells(0, 3).Text = "商品分類名１"
                        Case SyukeiTaisyo.Tanto
                            .ColumnHeader.Cells(0, 2).Text = "担当者コード"
                            .ColumnHeader.Cells(0, 3).Text = "担当者略名"
                        Case SyukeiTaisyo.Buka
                            .ColumnHeader.Cells(0, 2).Text = "部課コード"
                            .ColumnHeader.Cells(0, 3).Text = "部課略名"
                        Case SyukeiTaisyo.Business
                            .ColumnHeader.Cells(0, 2).Text = "事業所コード"
                            .ColumnHeader.Cells(0, 3).Text = "事業所略名"
                    End Select
                    ' Inserts monthly count + 1 columns at index 8. For 12 months it inserts 13
                    ' columns (8–20); months fill 8–19, the total goes to 20 and the average to
                    ' 21, so the template must already have a column at index 8 that is pushed to
                    ' 21.
                    .Columns.Add(8, MDL_LU41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1 + 2)
                    For intCnt As Integer = 0 To MDL_LU41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        ' Headings are built from the first six characters of each monSimYmd
                        ' entry: an entry beginning 202404 becomes 2024年04月度.
                        colW = 8 + intCnt
                        .Columns(colW).Width = 117
                        .ColumnHeader.Cells(0, colW).Text = Microsoft.VisualBasic.Left(MDL_LU41_Main.m_Joken.SubJokenSuii.monSimYmd(intCnt), 4) & "年" & _
                                                                     Mid(MDL_LU41_Main.m_Joken.SubJokenSuii.monSimYmd(intCnt), 5, 2) & "月度"
                    Next
                    ' After the loop colW is the last month column, so +1 is the total column and
                    ' +2 the average.
                    colW = colW + 1
                    .Columns(colW).Width = 117
                    .ColumnHeader.Cells(0, colW).Text = "合計"
                    colW = colW + 1
                    .Columns(colW).Width = 117
                    .ColumnHeader.Cells(0, colW).Text = "月平均"

                    '--- データ既存の場合 ---'
                    Dim dt As DataTable = _dataSet.Tables(tablecnt)
                    Dim intRowIdx As Integer = 0

                    ' Month values are read by position: monSimYmd index 0 maps to column TUKI_1,
                    ' index 1 to TUKI_2 and so on, so the query must supply one TUKI_n column per
                    ' month.
                    For intRow As Integer = 0 To dt.Rows.Count - 1
                        '明細行追加
                        .AddRows(.RowCount, 1)
                        intRowIdx = .RowCount - 1

                        ' Every data cell, numeric ones included, is written as text, so number
                        ' formats come from the query strings; numeric columns are only
                        ' right-aligned.
                        .Cells(intRowIdx, 2, intRowIdx, 7).StyleName = C_STYLENAME_TEXT  'テキスト
                        .Cells(intRowIdx, 8, intRowIdx, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT_RIGHT  'テキスト_右寄

                        .Cells(intRowIdx, 2).Text = dt.Rows(intRow).Item("CD").ToString()
                        .Cells(intRowIdx, 3).Text = dt.Rows(intRow).Item("RM").ToString()
                        .Cells(intRowIdx, 5).Text = dt.Rows(intRow).Item("URI_ARA_NM").ToString()
                        .Cells(intRowIdx, 7).Text = dt.Rows(intRow).Item("KOUMOKU_NM").ToString()
                        For intCnt As Integer = 0 To MDL_LU41_Main.m_Joken.SubJokenSuii.monSimYmd.Count - 1
                            colW = 8 + intCnt
                            .Cells(intRowIdx, colW).Text = dt.Rows(intRow).Item("TUKI_" & CStr(intCnt + 1)).ToString()
                        Next intCnt
                        colW = colW + 1
                        .Cells(intRowIdx, colW).Text = dt.Rows(intRow).Item("GOUKEI").ToString()
                        colW = colW + 1
                        .Cells(intRowIdx, colW).Text = dt.Rows(intRow).Item("HEIKIN").ToString()
                    Next '明細データ設定

                    ' Colouring and spans are skipped for an empty table.
                    If .RowCount <> 0 Then
                        '背景色
                        For intRow As Integer = 0 To .RowCount - 1 Step 5
                            If intRow = 0 Then
                                .Cells(intRow, 0, intRow + 5 - 1, .ColumnCount - 1).BackColor = Color.White
                            Else
                                If .Cells(intRow - 1, 1).BackColor = FncKyo.gcolorLightBlue Then
                                    .Cells(intRow, 0, intRow + 5 - 1, .ColumnCount - 1).BackColor = Color.White
                                Else
                                    .Cells(intRow, 0, intRow + 5 - 1, .ColumnCount - 1).BackColor = FncKyo.gcolorLightBlue
                                End If
                            End If
                            .Cells(intRow, 5).RowSpan = 5
                        Next
                        ' When sales and gross profit are both selected, each code/name covers two
                        ' five-row blocks, so the span is 10; otherwise 5. For example, 3 entities
                        ' with both selected give 30 rows and spans starting at rows 0, 10 and 20.
                        Dim IncreaseRow As Integer = 0
                        If MDL_LU41_Main.m_Joken.SubJokenSuii.KoumokuUri = True And MDL_LU41_Main.m_Joken.SubJokenSuii.KoumokuAra = True Then
                            IncreaseRow = 10
                        Else
                            IncreaseRow = 5
                        End If
                        For intRow As Integer = 0 To .RowCount - 1 Step IncreaseRow
                            .Cells(intRow, 2).RowSpan = IncreaseRow
                            .Cells(intRow, 3).RowSpan = IncreaseRow
                        Next

                        '合計行書式設定
                        If MDL_LU41_Main.m_Joken.SubJokenSuii.KoumokuUri = True And MDL_LU41_Main.m_Joken.SubJokenSuii.KoumokuAra = True Then
                            ' The last group of rows (10 or 5, matching the span above) is taken
                            ' as the total, frozen at the bottom and coloured; this needs the
                            ' query to put the total group last.
                            .FrozenTrailingRowCount = 10
                            .Cells(.RowCount - 10, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FncKyo.gcolorGokeiBack
                            .Cells(.RowCount - 10, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FncKyo.gcolorGokeiFore
                        Else
                            .FrozenTrailingRowCount = 5
                            .Cells(.RowCount - 5, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FncKyo.gcolorGokeiBack
                            .Cells(.RowCount - 5, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FncKyo.gcolorGokeiFore
                        End If
                    End If
                End With
            Next tablecnt

            '先頭のデータシートをアクティブに
            spdMain.ActiveSheetIndex = 2

            '画面モード
            SubChangeMode(MyMode.Hyoji)

            ' Reached only after every table has its own sheet.
            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

    ''' <summary>
    '''  画面モード変更
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' A non-empty strMsg at the end is shown in a message box.
        Dim strMsg As String = ""

        Try
            ' InitErr hides pnl1 and disables F5–F11. Init shows pnl1 and keeps F5–F11 disabled.
            ' Hyoji leaves only F10 (Excel output) usable, shows the tab and grid, and moves focus
            ' to the grid.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    tabMain.Visible = True
                    spdMain.Visible = True

                    Me.ActiveControl = spdMain

                ' An unknown mode only sets a message; execution still continues to the assignment
                ' of m_mode below.
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' m_mode records the mode just applied, for code elsewhere in the form that checks it.
            m_mode = PI_Mode
            Return

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter in either period box moves focus to the next control, but not while the box's dropdown
    ''' is open, so Enter can still be used inside the dropdown.
    ''' </summary>
    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKikanFr.KeyDown, txtKikanTo.KeyDown

        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If e.KeyCode = Keys.Enter Then
                Select Case Me.ActiveControl.Name
                    Case "txtKikanTo", "txtKikanFr"
                        e.Handled = True
                        ' Arguments: move forward, tab stops only, include nested controls, and
                        ' wrap around at the end.
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                    Case Else
                        e.Handled = True
                        Me.SelectNextControl(sender, True, True, True, True)
                End Select

            End If
        End If
    End Sub

    '==========================================================================
    '　処理名：F5キー押下時処理
    '==========================================================================
    Protected Overrides Sub SubF5Syori()
    End Sub
    '==========================================================================
    '　処理名：F6キー押下時処理
    '==========================================================================
    Protected Overrides Sub SubF6Syori()
    End Sub
    '==========================================================================
    '　処理名：F8キー押下時処理
    '==========================================================================
    Protected Overrides Sub SubF8Syori()
    End Sub
    '==========================================================================
    '　処理名：F9キー押下時処理
    '==========================================================================
    Protected Overrides Sub SubF9Syori()
    End Sub
    '==========================================================================
    '　処理名：F10キー押下時処理
    '==========================================================================
    Protected Overrides Sub SubF10Syori()

        ' Any text left here is shown in Finally; every Exit Sub below still passes through
        ' Finally.
        Dim strMsg As String = ""            'システム制御メッセージ

        Try
            ' The form is disabled with a wait cursor during output; Finally restores both on
            ' every exit path, including cancel and error.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '===========================================================================
            'デザインファイル存在チェック
            '===========================================================================
            Dim strXlsFullPath As String = FncKyo.gstrXlsDirNm & "\" & m_ExcelTemplateNm

            ' The design workbook is looked for at gstrXlsDirNm\m_ExcelTemplateNm; a non-zero
            ' result from the check stops the export with the path in the message.
            If Com05.Com05_CheckFileExist(strXlsFullPath, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & _
                         "(" & strXlsFullPath & ")"
                Exit Sub
            End If

            '名前を付けて保存ダイアログ
            Dim strExcelFullPath As String
            ' The default file name depends on the report kind (ranking or trend) and the
            ' aggregation target. The operation log written below records that default name and
            ' the period before the dialog opens, so it is logged even if the user cancels.
            Using sfd As New SaveFileDialog()
                If MDL_LU41_Main.m_Joken.ReportKind = ReportKindType.Juni Then
                    Select Case MDL_LU41_Main.m_Joken.Aggregation
                        Case CriteriaModule.SyukeiTaisyo.Toksk
                            sfd.FileName = "得意先別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.Sequence
                            sfd.FileName = "得意先(集計)別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.Product
                            sfd.FileName = "商品別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.ProductCode
                            sfd.FileName = "商品分類１別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.Tanto
                            sfd.FileName = "担当者別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.Buka
                            sfd.FileName = "部課別売上順位表"
                        Case CriteriaModule.SyukeiTaisyo.Business
                            sfd.FileName = "事業所別売上順位表"
                    End Select
                Else
                    Select Case MDL_LU41_Main.m_Joken.Aggregation
                        Case CriteriaModule.SyukeiTaisyo.Toksk
                            sfd.FileName = "得意先別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.Sequence
                            sfd.FileName = "得意先(集計)別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.Product
                            sfd.FileName = "商品別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.ProductCode
                            sfd.FileName = "商品分類１別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.Tanto
                            sfd.FileName = "担当者別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.Buka
                            sfd.FileName = "部課別売上推移表"
                        Case CriteriaModule.SyukeiTaisyo.Business
                            sfd.FileName = "事業所別売上推移表"
                    End Select
                End If
                'ログ
                FncKyo.FK01_WriteOpeLog("エクセル", _
                                        sfd.FileName & _
                                        ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)

                Dim strIniPath As String = ""
                Dim strIniDir As String = ""
                Dim strIniFile As String = ""

                ' The dialog starts in the folder of the last saved path, stored under the form's
                ' name with the key XlsPath in the program ini. It falls back to the temp folder
                ' when the key is missing or empty, or when the path cannot be split.
                If Com05.Com05_IniGet(FncKyo.gstrMyPgIniFullPath, Me.Name, "XlsPath", _
                                strIniPath) = 0 And strIniPath <> "" Then

                    If Com05.Com05_PathSeparate(strIniPath, strIniDir, strIniFile) < 0 Then
                        strIniDir = FncKyo.gstrMyTmpDirNm
                    End If
                Else
                    strIniDir = FncKyo.gstrMyTmpDirNm
                End If

                sfd.InitialDirectory = strIniDir
                sfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
                sfd.FilterIndex = 1
                sfd.Title = "保存先のファイルを指定してください"
                ' Cancelling ends the export silently, since strMsg is still empty.
                If sfd.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If

                'ダイアログで指定されたファイルパス
                strExcelFullPath = sfd.FileName
            End Using
            ' The full chosen path is stored, so the next export starts in the same folder.
            Com05.Com05_IniSet(FncKyo.gstrMyPgIniFullPath, Me.Name, "XlsPath", strExcelFullPath)

            '既存ファイル削除
            Try
                ' File.Delete does not raise an error for a missing file; a file that exists but
                ' cannot be deleted stops the export with the reason.
                File.Delete(strExcelFullPath)
            Catch ex As Exception
                strMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                Exit Sub
            End Try

            ' For a ranking, both charts are saved as JPEGs with fixed names in the temp folder,
            ' overwriting earlier ones, before the workbook is built.
            If MDL_LU41_Main.m_Joken.ReportKind = ReportKindType.Juni Then
                'グラフ用jpeg
                chrtMain.SaveImage(FncKyo.gstrMyTmpDirNm & "\chartMain.JPG", System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)
                chrtShare.SaveImage(FncKyo.gstrMyTmpDirNm & "\chrtShare.JPG", System.Windows.Forms.DataVisualization.Charting.ChartImageFormat.Jpeg)

                ' A negative result ends the export here.
                If MakeExcelDirect_Juni(_dataSet, strExcelFullPath, strMsg) < 0 Then
                    Exit Sub
                End If
            Else
                ' The trend result is not checked because nothing follows it.
                MakeExcelDirect_Suii(_dataSet, strExcelFullPath, strMsg)
            End If

        Catch ex As Exception
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf & _
                      objStackFrame.GetMethod().Name
        Finally
            ' If a processing window is held in m_frmSyori, this form is brought to the top, the
            ' window is closed and the reference cleared. Errors here are swallowed so that
            ' re-enabling the form below always runs.
            Try
                If MDL_LU41_Main.m_frmSyori IsNot Nothing Then
                    FncKyo.FK01_FncToTopGamen(Me.Handle, "")

                    MDL_LU41_Main.m_frmSyori.Close()
                    MDL_LU41_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Undoes the disabling and wait cursor set at the start, whatever path led here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "売上分析表", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
