' Builds and styles the detail and summary views of the in/out report on FarPoint Spread sheets.
' AddRowHyo_Meisai appends one block of m_Joken.LineCount rows per data row and adds its figures
' to all four _subtotals slots. AddRowHyo_Kei appends a matching block that shows one slot's
' totals. Both call SpdWriteKeisen to draw borders. The alternating light-blue shading of detail
' blocks depends on column 0: detail blocks hold DATA_NO there and total blocks leave it blank,
' and spdMain_AutoSortedColumn reapplies the same shading rule after a sort.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class InOutDetailForm
    Inherits FRM_COM01_001

#Region "定数定義"
    '炭化水素独自定型

#End Region

#Region "変数宣言"
#End Region

#Region "ファンクション"
    '*******************************************************************************
    '処理概要   : シートに行を追加する（明細）
    '           : 
    '   備考   : 
    '*******************************************************************************
    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Appends one detail block for PI_row at the bottom of _reportSheet and fills it from the
        ' cell layout in m_cellList. It returns 0 on success. On an exception it returns -255 with
        ' the message in PO_ErrMsg, and if the border call fails it returns -255 with PO_ErrMsg
        ' left empty.
        Dim cdf As CellDef              'セル設定クラス
        Dim YY As Integer               'シートX座標
        Dim XX As Integer               'シートY座標

        Dim Rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The old row count is the index of the first new row, so every cell position below is
            ' taken relative to it.
            Dim st = _reportSheet.RowCount                   '追加列位置
            _reportSheet.RowCount += m_Joken.LineCount       '行追加
            ' The whole new block first gets the plain text style, so cells whose definition sets
            ' no style, or that have no field, still look like text.
            _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For i As Integer = 0 To m_cellList.Count - 1
                cdf = m_cellList(i)                 'セル定義クラス取得
                ' Definitions with no field name are only layout slots, so nothing is written for
                ' them.
                If cdf.fieldNm = "" Then Continue For

                ' Column 0 holds the DATA_NO key, so layout column X goes into sheet column X+1.
                ' Position.Y is the line inside the block, so for a block starting at row 10, a
                ' definition at (2,1) fills row 11, column 3.
                YY = cdf.Position.X + 1
                XX = st + cdf.Position.Y

                Select Case cdf.cellType
                    Case enmCellType.LeftTxt
                    ' LeftTxt keeps the text style that was already applied to the whole block.
                    Case enmCellType.RightTxt
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_TEXT_RIGHT
                    Case enmCellType.CenterTxt
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_TEXT_CNTER
                    Case enmCellType.Amount
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_CURRENCY
                    Case enmCellType.UnitPrice
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_TANKA
                    Case enmCellType.Quantity
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_JUR
                    Case enmCellType.Count
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_SUR
                End Select

                Select Case cdf.format
                    Case enmOutFormat.day
                        Select Case cdf.fieldNm
                            Case Is = "OUT_YMD"     '出庫日付
                                ' Only slips coded 712 or 710 show an out date, and only 711 or
                                ' 710 show an in date. For any other code the cell is blanked.
                                If PI_row("DENKU_CD").ToString.Trim = "712" Or
                                   PI_row("DENKU_CD").ToString.Trim = "710" Then
                                    _reportSheet.Cells(XX, YY).Text = Com06_DayFmt(Com06_99toDD(PI_row(cdf.fieldNm)))
                                Else
                                    _reportSheet.Cells(XX, YY).Value = ""
                                End If
                            Case Is = "IN_YMD"      '入庫日付
                                If PI_row("DENKU_CD").ToString.Trim = "711" Or
                                   PI_row("DENKU_CD").ToString.Trim = "710" Then
                                    _reportSheet.Cells(XX, YY).Text = Com06_DayFmt(Com06_99toDD(PI_row(cdf.fieldNm)))
                                Else
                                    _reportSheet.Cells(XX, YY).Value = ""
                                End If
                            Case Else
                                ' Every other date field is converted through Com06_99toDD and
                                ' then formatted with Com06_DayFmt.
                                _reportSheet.Cells(XX, YY).Text = Com06_DayFmt(Com06_99toDD(PI_row(cdf.fieldNm)))
                        End Select
                    Case Else
                        Select Case cdf.fieldNm
                            ' Out quantity and out amount follow the same code rule as the out
                            ' date: they are shown for 712 and 710 and blank otherwise.
                            Case Is = "SUR_SYU", "JUR_SYU"
                                If PI_row("DENKU_CD").ToString.Trim = "712" Or
                                   PI_row("DENKU_CD").ToString.Trim = "710" Then
                                    _reportSheet.Cells(XX, YY).Value = PI_row(cdf.fieldNm)
                                Else
                                    _reportSheet.Cells(XX, YY).Value = ""
                                End If
                            ' In quantity and in amount are shown for 711 and 710 and blank
                            ' otherwise.
                            Case Is = "SUR_NYU", "JUR_NYU"
                                If PI_row("DENKU_CD").ToString.Trim = "711" Or
                                   PI_row("DENKU_CD").ToString.Trim = "710" Then
                                    _reportSheet.Cells(XX, YY).Value = PI_row(cdf.fieldNm)
                                Else
                                    _reportSheet.Cells(XX, YY).Value = ""
                                End If
                            Case Else
                                _reportSheet.Cells(XX, YY).Value = PI_row(cdf.fieldNm)
                        End Select
                End Select
            Next

            '合計
            For index As Integer = 0 To 3
                ' The row's raw values go into all four accumulators (grand total and keys 1 to
                ' 3), whether or not the cells above were blanked. CDec fails on a DBNull value,
                ' which sends control to the Catch.
                _subtotals(index).QuantityIn += CDec(PI_row("SUR_NYU"))
                _subtotals(index).QuantityOut += CDec(PI_row("SUR_SYU"))
                _subtotals(index).AmountIn += CDec(PI_row("JUR_NYU"))
                _subtotals(index).AmountOut += CDec(PI_row("JUR_SYU"))
                _subtotals(index).Total += CDec(PI_row("KIN"))
            Next

            '罫線
            If SpdWriteKeisen(False, st, 0, m_Joken.LineCount, _reportSheet.ColumnCount, True, False, False, False) < 0 Then
                ' SpdWriteKeisen has already shown its own message box, so PO_ErrMsg stays empty
                ' here.
                Return Rtn
            End If

            '背景色
            If _reportSheet.RowCount > m_Joken.LineCount Then
                ' The shading test runs before DATA_NO is written, so row st-1 is the last row of
                ' the previous block. If that row has text in column 0, the previous block was a
                ' detail block, and the new block gets the opposite shading. With LineCount 2,
                ' block rows 0-1 stay plain, rows 2-3 turn light blue and rows 4-5 stay plain.
                If _reportSheet.Cells(st - 1, 0).Text <> "" Then
                    ' A previous block with a blank column 0 is a total block, so the next detail
                    ' block starts unshaded. Column 0 is never shaded.
                    If _reportSheet.Cells(st - 1, 1).BackColor <> gcolorLightBlue Then
                        _reportSheet.Cells(st, 1, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = gcolorLightBlue
                    End If
                End If
            End If

            'データID
            For jj As Integer = 0 To m_Joken.LineCount - 1
                ' Every line of the block carries DATA_NO in column 0. The shading rule and
                ' spdMain_AutoSortedColumn use this to tell detail blocks from total blocks.
                _reportSheet.Cells(st + jj, 0).Text = PI_row("DATA_NO")
            Next

            Return 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the current method, so the message names this
            ' class and method.
            Dim objTrace = New System.Diagnostics.StackTrace()
            Dim str As String = ex.Message & vbCrLf & vbCrLf _
                              & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                              & objTrace.GetFrame(0).GetMethod().Name
            PO_ErrMsg = str
        End Try

        Return Rtn
    End Function

    '*******************************************************************************
    '処理概要   : 表に小計を加える
    '           : 
    '   備考   : 
    '*******************************************************************************
    Private Function AddRowHyo_Kei(ByVal PI_KeyNo As Integer,
                                   ByRef PO_ErrMsg As String) As Integer


        ' Appends a total block for accumulator PI_KeyNo: 0 is the grand total and 1 to 3 are the
        ' key subtotals. It returns 0 both when the block is written and when the settings skip
        ' it, and -255 on failure.
        Dim cdf As CellDef         'セル設定クラス
        Dim YY As Integer
        Dim XX As Integer

        Dim Rtn As Integer = -255
        Try
            PO_ErrMsg = ""

            ' The grand total depends only on its GokeiOn flag. A key subtotal also needs a key
            ' column name, so an unused key level adds no rows.
            If PI_KeyNo = 0 Then                        '大合計指定
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    Return 0
                End If
            Else
                If Not m_Joken.GokeiOn(PI_KeyNo) Or
                   m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    Return 0
                End If
            End If

            ' Like the detail block, the total block starts at the current row count and is
            ' LineCount rows tall, so block boundaries stay on LineCount steps.
            Dim st As Integer = _reportSheet.RowCount    ''行追加

            _reportSheet.RowCount += m_Joken.LineCount      '行追加
            _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            ' Only the five summed fields get a value. Every other layout cell keeps the plain
            ' text style with no content.
            For i As Integer = 0 To m_cellList.Count - 1
                cdf = m_cellList(i)                         'セル定義クラス取得

                YY = cdf.Position.X + 1
                XX = st + cdf.Position.Y

                'セルデータ書き込み集計
                Select Case cdf.fieldNm
                    ' Total cells get their style from the field name and not from the
                    ' definition's cellType, as detail cells do.
                    Case Is = "JUR_NYU"
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_JUR
                        _reportSheet.Cells(XX, YY).Value = _subtotals(PI_KeyNo).AmountIn
                    Case Is = "JUR_SYU"
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_JUR
                        _reportSheet.Cells(XX, YY).Value = _subtotals(PI_KeyNo).AmountOut
                    Case Is = "SUR_NYU"
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_SUR
                        _reportSheet.Cells(XX, YY).Value = _subtotals(PI_KeyNo).QuantityIn
                    Case Is = "SUR_SYU"
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_SUR
                        _reportSheet.Cells(XX, YY).Value = _subtotals(PI_KeyNo).QuantityOut
                    Case Is = "KIN"
                        _reportSheet.Cells(XX, YY).StyleName = C_STYLENAME_CURRENCY
                        _reportSheet.Cells(XX, YY).Value = _subtotals(PI_KeyNo).Total
                End Select
            Next

            '合計行名称の書き込み
            _reportSheet.Cells(st + (m_Joken.LineCount - 1), 1).ColumnSpan = 3
            ' ChrW(12288) is the full-width ideographic space, so the label is indented by one per
            ' key level. For example, key 2 gives two spaces, the key name and " 計". The label
            ' goes on the block's last line and spans three columns.
            _reportSheet.Cells(st + (m_Joken.LineCount - 1), 1).Value = New String(ChrW(12288), PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"

            '罫線
            If SpdWriteKeisen(True, st, 0, m_Joken.LineCount, _reportSheet.ColumnCount, True, False, False, False) < 0 Then
                ' The first argument True only suppresses a dashed bottom edge, and this call
                ' requests no bottom edge in any case.
                Return Rtn
            End If

            '書式
            Select Case PI_KeyNo
                ' Each key level has its own text colour on lavender, and the grand total uses the
                ' shared gokei colours. The colour also covers column 0, which stays blank in
                ' total blocks.
                Case Is = 1
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Blue
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Is = 2
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Green
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Is = 3
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Firebrick
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = gcolorGokeiBack
                    _reportSheet.Cells(st, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End Select

            ' The accumulator is read here but not reset, so the caller controls when each level
            ' starts over.
            Return 0
        Catch ex As Exception
            Dim objTrace = New System.Diagnostics.StackTrace()
            Dim str As String = ex.Message & vbCrLf & vbCrLf _
                              & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                              & objTrace.GetFrame(0).GetMethod().Name
            PO_ErrMsg = str
        End Try

        Return Rtn
    End Function

    '*******************************************************************************
    '機能       : データグリッド表示
    '*******************************************************************************
    Private Function ShowDataGokei() As Integer

        ' Binds the first table of _dataSet to the summary sheet m_shtSum and formats it. It
        ' returns 0 on success, and on failure shows a message box and returns -255.
        Dim strMsg As String = ""
        Dim Rtn As Integer = -255

        Try
            Dim dt As DataTable

            ' Clearing the rows before binding means no formatting from an earlier result remains.
            m_shtSum.RowCount = 0
            ' The grand-total accumulator starts from zero on each summary display.
            _subtotals(0).Initialize()
            dt = _dataSet.Tables(0)
            m_shtSum.DataSource = _dataSet.Tables(0)

            '******************************************************************************
            '        列見出し処理
            '******************************************************************************
            m_shtSum.ColumnHeader.Rows(0).Height = 21
            'キー1名
            m_shtSum.ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)
            '--------------------------------------------------------------------------------
            'キー2
            If m_Joken.Key(2) = "" Then
                ' Each key uses a pair of columns: key 2 uses columns 3-4 and key 3 uses columns
                ' 5-6. Columns for an unused key are hidden, and they are shown again when a key
                ' is set.
                m_shtSum.Columns(3).Visible = False
                m_shtSum.Columns(4).Visible = False
            Else
                m_shtSum.Columns(3).Visible = True
                m_shtSum.Columns(4).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
            End If
            'キー3
            If m_Joken.Key(3) = "" Then
                m_shtSum.Columns(5).Visible = False
                m_shtSum.Columns(6).Visible = False
            Else
                m_shtSum.Columns(5).Visible = True
                m_shtSum.Columns(6).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
            End If
            ' Widths are fitted to content only after the header texts are set, so the header
            ' names count toward the width.
            For ii As Integer = 1 To 6
                m_shtSum.Columns(ii).Width = m_shtSum.Columns(ii).GetPreferredWidth
            Next

            '******************************************************************************
            '        スプレッドのセルスタイル設定・書式設定
            '******************************************************************************
            m_shtSum.Columns(7).Width = 110
            m_shtSum.Columns(9).Width = 110
            m_shtSum.Columns(8).Width = 110
            m_shtSum.Columns(10).Width = 110
            ' Columns 7 and 9 use the quantity style and columns 8 and 10 the currency style, with
            ' fixed widths set above. Columns 1 to 6 stay as text.
            m_shtSum.Cells(0, 1, m_shtSum.RowCount - 1, 6).StyleName = C_STYLENAME_TEXT
            m_shtSum.Cells(0, 7, m_shtSum.RowCount - 1, 7).StyleName = C_STYLENAME_SUR
            m_shtSum.Cells(0, 9, m_shtSum.RowCount - 1, 9).StyleName = C_STYLENAME_SUR
            m_shtSum.Cells(0, 8, m_shtSum.RowCount - 1, 8).StyleName = C_STYLENAME_CURRENCY
            m_shtSum.Cells(0, 10, m_shtSum.RowCount - 1, 10).StyleName = C_STYLENAME_CURRENCY

            '******************************************************************************
            '        スプレッド背景色
            '******************************************************************************
            For jj As Integer = 0 To m_shtSum.RowCount - 1
                ' A value of 1 in column 0 marks a row for light-blue shading. CInt fails on a
                ' non-numeric value, which ends in the error message.
                If CInt(m_shtSum.Cells(jj, 0).Value) = 1 Then
                    m_shtSum.Cells(jj, 0, jj, m_shtSum.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            Next

            '合計時固定
            m_shtSum.FrozenTrailingRowCount = 1

            '******************************************************************************
            '        合計行の色
            '******************************************************************************
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).BackColor = gcolorGokeiBack
            ' Together with the line above, this paints the last bound row in the grand-total
            ' colours also used by AddRowHyo_Kei for key 0. Freezing one trailing row keeps that
            ' row visible while scrolling.
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).ForeColor = gcolorGokeiFore

            Return 0
        Catch ex As Exception
            ' The message is built here and shown in Finally. A successful Return leaves strMsg
            ' empty, so no box appears.
            Dim objTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return Rtn
    End Function

    '*******************************************************************************
    '機能       : 罫線を設定します
    '引数       : 
    '戻り値     : 0 正常
    'その他     : 
    '*******************************************************************************
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean,
                                    ByVal PI_TopRow As Integer,
                                    ByVal PI_LeftCol As Integer,
                                    ByVal PI_RowCount As Integer,
                                    ByVal PI_ColCoount As Integer,
                                    ByVal PI_LineTop As Boolean,
                                    ByVal PI_LineLeft As Boolean,
                                    ByVal PI_LineRight As Boolean,
                                    ByVal PI_LineBottom As Boolean) As Integer
        ' Draws borders on the given block of spdMain.ActiveSheet. The range is the top row, the
        ' left column, and row and column counts, not end positions. It returns 0 on success, and
        ' -255 after showing a message box on failure.
        Dim strMsg As String = ""
        Dim Rtn As Integer = -255
        Try
            Dim lineTop As ComplexBorderSide = Nothing
            Dim lineLeft As ComplexBorderSide = Nothing
            Dim lineRight As ComplexBorderSide = Nothing
            Dim lineBottom As ComplexBorderSide = Nothing
            ' The borders go to the control's active sheet, not to a sheet passed in by the
            ' caller.
            Dim sheet As SheetView = spdMain.ActiveSheet

            '罫線は範囲指定をしておこなう
            Dim setRange As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
            '罫線範囲設定
            If PI_LineTop = True Then
                ' A side that is not requested stays Nothing, so that edge of the outline gets no
                ' line.
                lineTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.Dashed)
            End If
            If PI_LineLeft = True Then
                lineLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.Dashed)
            End If
            If PI_LineRight = True Then
                lineRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.Dashed)
            End If
            If PI_LineBottom = True Then
                ' A dashed bottom edge is drawn only when it is requested and PI_Kei is False.
                ' Total blocks can therefore never get one.
                If PI_Kei = False Then
                    lineBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.Dashed)
                End If
            End If

            '罫線セット
            sheet.SetOutlineBorder(setRange, New ComplexBorder(lineLeft, lineTop, lineRight, lineBottom))

            '細い罫線内側
            Dim lineInside As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
            ' Only the left side is set, so inner cells are separated by thin vertical lines and
            ' not by horizontal ones.
            sheet.SetInsideBorder(setRange, New ComplexBorder(lineInside, Nothing, Nothing, Nothing))

            Return 0
        Catch ex As Exception
            Dim objTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Reached only after the Catch, so it always gives -255.
        Return Rtn
    End Function
#End Region

#Region "プロシージャ"
    '*******************************************************************************
    '機能       : 検索条件を元にコントロールをセットします
    '戻り値     : なし
    '*******************************************************************************
    Private Sub SetCtrlFromJoken()

        ' Copies the saved search conditions in m_Joken back into the screen controls. Errors are
        ' shown in a message box instead of being returned.
        Dim strMsg As String = ""

        Try
            With m_Joken
                '検索条件項目のセット
                FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
                FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
                FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)
                '処理区分のセット
                FK04_GetComboSelectIndex(cboSyoriKbn, .SyoriKbn, True, 0, 0)
                '商品開始コードのセット
                txtHinCdFr.Text = .HinCdFr
                ' CdCheck runs after the code is set, so whatever the control does to check or
                ' display the code takes effect for the restored value.
                txtHinCdFr.CdCheck()


            End With
        Catch ex As Exception
            Dim objTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '*******************************************************************************
    '概   要 : モードに応じて表示を変更します。
    '備   考 : 
    '*******************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Switches the panel, the function-key buttons and the focus for the given screen mode,
        ' then stores the mode in m_mode.
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    ' An initialisation error hides the condition panel and turns off F5 to F11,
                    ' leaving no processing key in use.
                    pnl1.Visible = False
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    ' In the initial state only F9 is enabled, and focus goes to the condition
                    ' combo box.
                    pnl1.Visible = True
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    '画面初期位置
                    ActiveControl = cboJoken
                ' In display mode F9, F10 and F11 are enabled, and the result grid is shown and
                ' given focus.
                Case MyMode.Display
                    '処理ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    ActiveControl = spdMain
                Case Else
                    ' An unknown mode only sets a message. m_mode is still set to PI_Mode
                    ' afterwards, and the message box appears in Finally.
                    strMsg = "入力パラメータが不正です。" & vbCrLf &
                             "PI_Mode = " & CStr(PI_Mode) & "  " & _
                             "SubChangeModeプロシージャ"
            End Select

            '画面モード設定
            m_mode = PI_Mode
        Catch ex As Exception
            Dim objTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
                   & objTrace.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出庫明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' After a user sort the blocks are in a new order, so detail shading is worked out again block
    ''' by block with the same rule as AddRowHyo_Meisai. Here unshaded blocks are set to White
    ''' explicitly.
    ''' </summary>
    Private Sub spdMain_AutoSortedColumn(sender As Object, e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn
        ' The loop steps by LineCount, so each index is the first row of a block. Blocks with a
        ' blank column 0 are total blocks and are left unchanged.
        For index = 0 To _reportSheet.RowCount - 1 Step m_Joken.LineCount
            If _reportSheet.Cells(index, 0).Text <> "" Then
                ' The first block always starts white.
                If index = 0 Then
                    _reportSheet.Cells(index, 1, index + m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
                    Continue For
                End If
                ' A detail block right after a total block starts the alternation again with
                ' white.
                If _reportSheet.Cells(index - 1, 0).Text = "" Then
                    _reportSheet.Cells(index, 1, index + m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
                    Continue For
                End If
                ' Otherwise the block takes the opposite of the previous block's column-1 colour.
                ' For example, detail, detail, total, detail gives white, light blue, unchanged,
                ' white.
                If _reportSheet.Cells(index - 1, 1).BackColor = gcolorLightBlue Then
                    _reportSheet.Cells(index, 1, index + m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.White
                    Continue For
                Else
                    _reportSheet.Cells(index, 1, index + m_Joken.LineCount - 1, _reportSheet.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            End If
        Next
    End Sub
#End Region

End Class
