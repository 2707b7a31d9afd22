' Lays out the purchase detail report on Spread sheets and manages the screen state around it.
' AddRowHyo_Meisai appends one block of m_Joken.LineCount rows per data row, fills it from the
' cell layout in m_cellList, and adds the row's amounts into the four _subtotalGroups levels.
' AddRowHyo_Kei appends a total block for one level from those running sums. Both draw their
' borders through SpdWriteKeisen. ShowDataGokei and ShowDataGokei_Nuki bind the summary sheets to
' the first table of _dataSet and size, style and colour them. SetCtrlFromJoken copies the saved
' conditions into the input controls, and SubChangeMode switches the visible pane and function
' keys and records m_mode.
#Region "Imports句"

Imports GrapeCity.Win.Editors
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

#End Region

Partial Public Class PurchaseDetailForm
    Inherits FRM_COM01_001


#Region "定数宣言"

    '****************************************
    'スタイルシート名称
    '****************************************

#End Region

#Region "変数定義 "

#End Region

#Region "コントロール"

#End Region

#Region "メソッド"
    ''' <summary>
    ''' Returns 0 on success and -255 on failure; the exception text plus this method's type and
    ''' name come back in PO_ErrMsg. When SpdWriteKeisen fails, it returns -255 with PO_ErrMsg
    ''' empty, because SpdWriteKeisen has already shown its own message box.
    ''' </summary>
    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim WW_Col As Integer
        Dim WW_Row As Integer

        Dim WW_TopRow As Integer

        Dim WW_cellDef As CellDef

        AddRowHyo_Meisai = -255

        Try
            PO_ErrMsg = ""

            ' 追加位置
            WW_TopRow = _reportSheet.RowCount

            ' Each data row takes a block of LineCount rows appended below the current end. The
            ' whole block gets the plain text style first, so cells with no definition still have
            ' a style.
            _reportSheet.RowCount = _reportSheet.RowCount + m_Joken.LineCount
            _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For i = 0 To m_cellList.Count - 1
                WW_cellDef = m_cellList(i)

                ' Layout entries without a field name get no value here, so their cells keep only
                ' the block's text style.
                If WW_cellDef.fieldNm = "" Then
                    Continue For
                Else
                    ' Column 0 is reserved for the hidden key written at the end of this method,
                    ' so layout X is shifted one column right. For example, Position (2,1) with
                    ' WW_TopRow 10 lands in row 11, column 3.
                    WW_Col = WW_cellDef.Position.X + 1
                    WW_Row = WW_TopRow + WW_cellDef.Position.Y

                    'SpreadのStyleName設定
                    Select Case WW_cellDef.cellType
                        Case enmCellType.RightTxt           '右詰文字列
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_TEXT_RIGHT

                        Case enmCellType.CenterTxt          '中央詰め文字列
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_TEXT_CNTER

                        Case enmCellType.Kin                '金額
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_CURRENCY

                        Case enmCellType.Tnk                '単価
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_TANKA

                        Case enmCellType.Jur                '受入数
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_JUR

                        Case enmCellType.Sur                '出荷数
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_SUR

                        Case enmCellType.GaiTnk             '外貨単価
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_GAI_TANKA

                        Case enmCellType.GaiKin             '外貨金額
                            _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_GAI_KIN

                    End Select

                    '項目フォーマット
                    Select Case WW_cellDef.format
                        Case enmOutFormat.day
                            ' Day-format fields are read as strings and passed through
                            ' Com06_99toDD and then Com06_DayFmt before being shown as text. Every
                            ' other format stores the raw value and leaves its display to the cell
                            ' style chosen above.
                            _reportSheet.Cells(WW_Row, WW_Col).Text = Com06_DayFmt(Com06_99toDD(CType(PI_row.Item(WW_cellDef.fieldNm), String)))

                        Case Else
                            _reportSheet.Cells(WW_Row, WW_Col).Value = PI_row.Item(WW_cellDef.fieldNm)

                    End Select

                End If
            Next

            ' The same amounts go into all four levels: 0 is the outermost total and 1 to 3 are
            ' the key subtotals. A row with JUR = 5 adds 5 to Jur in each of the four groups. A
            ' value that CDec cannot convert throws, which is caught below, so the method returns
            ' -255.
            For WW_Col = 0 To 3
                _subtotalGroups(WW_Col).Jur += CDec(PI_row.Item("JUR"))         '数量
                _subtotalGroups(WW_Col).Sur += CDec(PI_row.Item("SUR"))         '数量
                _subtotalGroups(WW_Col).Kin += CDec(PI_row.Item("KIN"))         '入荷額
                _subtotalGroups(WW_Col).GaiKin += CDec(PI_row.Item("GAI_KIN"))         '外貨額
                _subtotalGroups(WW_Col).HaifuKin += CDec(PI_row.Item("HAIFU_KIN"))     '配賦額

                ' MIKESI_KIN is read only when NeedKesiSyukei is set, so the source row needs that
                ' column only in that case.
                If m_Joken.NeedKesiSyukei Then
                    _subtotalGroups(WW_Col).MikesiKin += CDec(PI_row.Item("MIKESI_KIN"))     '未消滅額
                End If
            Next

            ' 罫線
            If SpdWriteKeisen(False, WW_TopRow, 0, m_Joken.LineCount, _reportSheet.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If

            ' Alternate banding. If a block sits above this one, its first cell is non-empty
            ' (detail blocks carry the key there, total blocks do not), and its column 1 is not
            ' light blue, then this block is painted light blue from column 1 onward. The result
            ' is that detail blocks alternate colours, and the first detail block after a total
            ' block is never painted.
            With _reportSheet
                ' 先頭明細でなく 且つ 上行の伝票番号が空白でない 且つ 上行が水色でない場合
                If .RowCount > m_Joken.LineCount AndAlso _
                   .Cells(WW_TopRow - 1, 0).Text <> "" AndAlso _
                   .Cells(WW_TopRow - 1, 1).BackColor <> gcolorLightBlue _
                Then
                    .Cells(WW_TopRow, 1, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            End With

            '****************************************
            '伝票№,SIR_DEN_TYPE_FLを仮フィールドにセット
            '****************************************
            For i = 0 To m_Joken.LineCount - 1
                ' Writes "DATA_NO,SIR_DEN_TYPE_FL" into column 0 of every row of the block. The
                ' banding test above relies on this value, since the next detail block checks it
                ' to tell detail blocks from total blocks.
                _reportSheet.Cells(WW_TopRow + i, 0).Text = CStr(PI_row.Item("DATA_NO")) & "," & _
                                                                        CStr(PI_row.Item("SIR_DEN_TYPE_FL"))      '伝票№,SIR_DEN_TYPE_FL
            Next

            AddRowHyo_Meisai = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names this class
            ' and function.
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Appends one total block for level PI_KeyNo from the running sums in _subtotalGroups. It
    ''' returns 0 both when it writes a block and when it is configured to skip, and -255 on an
    ''' error, with the text in PO_ErrMsg.
    ''' </summary>
    Private Function AddRowHyo_Kei(ByVal PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim WW_Col As Integer
        Dim WW_Row As Integer

        Dim WW_TopRow As Integer

        Dim WW_cellDef As CellDef

        AddRowHyo_Kei = -255

        Try
            PO_ErrMsg = ""

            '最外集計の時
            If PI_KeyNo = 0 Then
                ' Level 0 (the grand total) depends only on its GokeiOn flag. Levels 1 to 3 also
                ' need a key column name; a skipped level adds no rows and still counts as
                ' success.
                If Not m_Joken.GokeiOn(PI_KeyNo) Then
                    ' 合計出力なしの場合は、合計なし
                    AddRowHyo_Kei = 0
                    Exit Function
                End If
            Else
                If Not m_Joken.GokeiOn(PI_KeyNo) Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    ' キー出力なし、またはキー名なしの場合は、キー計なし
                    AddRowHyo_Kei = 0
                    Exit Function
                End If
            End If

            ' 追加位置
            WW_TopRow = _reportSheet.RowCount

            ' Appended exactly like a detail block: LineCount rows, all first styled as text.
            _reportSheet.RowCount = _reportSheet.RowCount + m_Joken.LineCount
            _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For i = 0 To m_cellList.Count - 1
                WW_cellDef = m_cellList(i)

                WW_Col = WW_cellDef.Position.X + 1
                WW_Row = WW_TopRow + WW_cellDef.Position.Y

                ' Only these six field names get totals, each with the same style the detail cells
                ' use. Other layout positions stay blank in a total block, and column 0 is left
                ' empty.
                Select Case WW_cellDef.fieldNm
                    '項目が数量の時
                    Case "JUR"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_JUR
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).Jur

                    Case "SUR"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_SUR
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).Sur

                    Case "KIN"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_CURRENCY
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).Kin

                    Case "MIKESI_KIN"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_CURRENCY
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).MikesiKin

                    Case "GAI_KIN"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_GAI_KIN
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).GaiKin

                    Case "HAIFU_KIN"
                        _reportSheet.Cells(WW_Row, WW_Col).StyleName = C_STYLENAME_CURRENCY
                        _reportSheet.Cells(WW_Row, WW_Col).Value = _subtotalGroups(PI_KeyNo).HaifuKin

                End Select
            Next

            ' 計ラベル出力
            _reportSheet.Cells(WW_TopRow + (m_Joken.LineCount - 1), 1).ColumnSpan = 3
            ' The label goes on the last row of the block, spans columns 1 to 3, and is indented
            ' by one full-width space per level. For example, level 2 gives two full-width spaces,
            ' then m_keyNm(2), then " 計". Because it is written after the loop, it replaces any
            ' total placed in columns 1 to 3 of that row.
            _reportSheet.Cells(WW_TopRow + (m_Joken.LineCount - 1), 1).Value = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"

            ' 罫線
            If SpdWriteKeisen(True, WW_TopRow, 0, m_Joken.LineCount, _reportSheet.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If

            ' Colours cover the whole block, column 0 included. Levels 1, 2 and 3 get blue, green
            ' and firebrick text on lavender. Level 0, and any other value, uses the grand-total
            ' colours.
            Select Case PI_KeyNo
                Case 1
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Blue
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 2
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Green
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 3
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = Color.Firebrick
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).BackColor = gcolorGokeiBack
                    _reportSheet.Cells(WW_TopRow, 0, _reportSheet.RowCount - 1, _reportSheet.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End Select

            AddRowHyo_Kei = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With
        End Try

    End Function

    ''' <summary>
    ''' Fills the summary sheet m_shtSum from the first table of _dataSet. It returns 0 on success
    ''' or -255 on an error, and shows its own error message, so callers need only check the return
    ''' value.
    ''' </summary>
    Private Function ShowDataGokei() As Integer
        Dim WW_ERR_Msg As String = ""

        ShowDataGokei = -255

        Try
            With m_shtSum

                ' Clears the existing rows before rebinding, so nothing from a previous display
                ' remains.
                .RowCount = 0

                ' Only the level-0 accumulator is reset here; levels 1 to 3 keep whatever they
                ' last held.
                _subtotalGroups(0).Initialize()             'キー集計結果をクリア

                '--------------------------------------------------------------
                With m_shtSum
                    ' The bound layout is fixed by position: column 0 is a flag, columns 1 to 2
                    ' belong to key 1, columns 3 to 4 to key 2, columns 5 to 6 to key 3, column 7
                    ' is a quantity and column 8 an amount.
                    .DataSource = _dataSet.Tables(0)

                    .ColumnHeader.Rows(0).Height = 21.0F

                    ' Each key's header goes on the first column of its pair. Keys 2 and 3 hide
                    ' both of their columns when their name is blank, so an unused key takes no
                    ' space.
                    .ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)

                    If m_Joken.Key(2) = "" Then
                        .Columns(3).Visible = False
                        .Columns(4).Visible = False
                    Else
                        .Columns(3).Visible = True
                        .Columns(4).Visible = True
                        .ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
                    End If

                    If m_Joken.Key(3) = "" Then
                        .Columns(5).Visible = False
                        .Columns(6).Visible = False
                    Else
                        .Columns(5).Visible = True
                        .Columns(6).Visible = True
                        .ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
                    End If

                    ' Preferred widths are measured after binding and after the header text is
                    ' set, so both the data and the new headings count toward each width.
                    For i = 1 To 6
                        .Columns(i).Width = .Columns(i).GetPreferredWidth
                    Next

                    .Columns(7).Width = 110
                    .Columns(8).Width = 110
                    .Cells(0, 1, .RowCount - 1, 6).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_SUR
                    .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_CURRENCY
                End With

                ' Rows whose column 0 value converts to 1 are painted light blue across every
                ' column.
                For i = 0 To m_shtSum.RowCount - 1
                    If CInt(.Cells(i, 0).Value) = CInt(1) Then
                        .Cells(i, 0, i, .ColumnCount - 1).BackColor = gcolorLightBlue
                    End If
                Next i
                ' The last bound row is treated as the grand total: it is frozen at the bottom of
                ' the view and given the grand-total colours.
                m_shtSum.FrozenTrailingRowCount = 1
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            ShowDataGokei = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                WW_ERR_Msg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With

        Finally

            If WW_ERR_Msg <> "" Then
                MessageBox.Show(WW_ERR_Msg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Same steps as ShowDataGokei, but for m_shtSum_Nuki, whose layout has one more amount column
    ''' (9).
    ''' </summary>
    Private Function ShowDataGokei_Nuki() As Integer
        Dim WW_ERR_Msg As String = ""

        ShowDataGokei_Nuki = -255

        Try
            With m_shtSum_Nuki

                .RowCount = 0

                _subtotalGroups(0).Initialize()             'キー集計結果をクリア

                '--------------------------------------------------------------
                With m_shtSum_Nuki
                    .DataSource = _dataSet.Tables(0)

                    .ColumnHeader.Rows(0).Height = 21.0F

                    .ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)

                    If m_Joken.Key(2) = "" Then
                        .Columns(3).Visible = False
                        .Columns(4).Visible = False
                    Else
                        .Columns(3).Visible = True
                        .Columns(4).Visible = True
                        .ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
                    End If

                    If m_Joken.Key(3) = "" Then
                        .Columns(5).Visible = False
                        .Columns(6).Visible = False
                    Else
                        .Columns(5).Visible = True
                        .Columns(6).Visible = True
                        .ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
                    End If

                    For i = 1 To 6
                        .Columns(i).Width = .Columns(i).GetPreferredWidth
                    Next

                    ' Column 9 is the extra amount column in this layout. It gets the same fixed
                    ' width as 7 and 8.
                    .Columns(7).Width = 110
                    .Columns(8).Width = 110
                    .Columns(9).Width = 110
                    .Cells(0, 1, .RowCount - 1, 6).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_SUR
                    ' Columns 8 and 9 both get the currency style here, compared with column 8
                    ' alone in ShowDataGokei.
                    .Cells(0, 8, .RowCount - 1, 9).StyleName = C_STYLENAME_CURRENCY
                End With

                For i = 0 To m_shtSum_Nuki.RowCount - 1
                    If CInt(.Cells(i, 0).Value) = CInt(1) Then
                        .Cells(i, 0, i, .ColumnCount - 1).BackColor = gcolorLightBlue
                    End If
                Next i
                m_shtSum_Nuki.FrozenTrailingRowCount = 1
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            ShowDataGokei_Nuki = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                WW_ERR_Msg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With

        Finally

            If WW_ERR_Msg <> "" Then
                MessageBox.Show(WW_ERR_Msg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Spread罫線引き
    ''' </summary>
    ''' <param name="PI_Kei">  (INP)True:計行(下線なし) False:計行以外</param>
    ''' <param name="PI_TopRow">    (INP)開始行</param>
    ''' <param name="PI_LeftCol">   (INP)開始列(0～)</param>
    ''' <param name="PI_RowCount">  (INP)行数</param>
    ''' <param name="PI_ColCoount"> (INP)列数</param>
    ''' <param name="PI_LineTop">   (INP)True:上線あり</param>
    ''' <param name="PI_LineLeft">  (INP)True:左線あり</param>
    ''' <param name="PI_LineRight"> (INP)True:右線あり</param>
    ''' <param name="PI_LineBottom"> (INP)True:下線あり</param>
    ''' <returns>正常終了:0, 異常終了:-255</returns>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean,
                                    ByVal PI_TopRow As Integer,
                                    ByVal PI_LeftCol As Integer,
                                    ByVal PI_RowCount As Integer,
                                    ByVal PI_ColCoount As Integer,
                                    ByVal PI_LineTop As Boolean,
                                    ByVal PI_LineLeft As Boolean,
                                    ByVal PI_LineRight As Boolean,
                                    ByVal PI_LineBottom As Boolean) As Integer

        Dim WW_ERR_Msg As String = ""

        ' Returns 0 after both borders are set and -255 on an error, showing the error in a
        ' message box itself.
        SpdWriteKeisen = -255

        Try

            '-----------------------------------
            '罫線引き
            '-----------------------------------
            Dim sv1 As SheetView = Me.spdMain.ActiveSheet
            ' Borders are drawn on spdMain's active sheet, not on a named sheet. Callers that pass
            ' _reportSheet rows depend on it being the active sheet. CellRange takes a start row,
            ' a start column, a row count and a column count.
            Dim rng1 As New CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
            ' A side left as Nothing is given no line in the outline border. The four flags
            ' therefore choose which sides of the range get a double line.
            Dim bsTop As ComplexBorderSide = Nothing, bsLeft As ComplexBorderSide = Nothing, bsRight As ComplexBorderSide = Nothing, bsBottom As ComplexBorderSide = Nothing

            If PI_LineTop = True Then
                bsTop = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            If PI_LineLeft = True Then
                bsLeft = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            If PI_LineRight = True Then
                bsRight = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            ' The bottom double line is drawn only when asked for and the range is not a total
            ' block. With PI_Kei True, no bottom line appears whatever PI_LineBottom says.
            If PI_LineBottom = True AndAlso PI_Kei = False Then
                bsBottom = New ComplexBorderSide(ComplexBorderSideStyle.DoubleLine)
            End If

            '全体を罫線(二重線)で囲う
            sv1.SetOutlineBorder(rng1, New ComplexBorder(bsLeft, bsTop, bsRight, bsBottom))

            '内側を罫線(細線)で区切る
            Dim bsThin As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
            ' Only the first (left) side of the inside border is given, so the interior of the
            ' range gets thin dividers from that side alone.
            sv1.SetInsideBorder(rng1, New ComplexBorder(bsThin, Nothing, Nothing, Nothing))

            SpdWriteKeisen = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                WW_ERR_Msg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With

        Finally

            If WW_ERR_Msg <> "" Then
                MessageBox.Show(WW_ERR_Msg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Puts the saved conditions in m_Joken back into the screen controls: the three key combos,
    ''' the business combo, and the supplier, item-range and staff code boxes. Any error is shown in
    ''' a message box.
    ''' </summary>
    Private Sub SetCtrlFromJoken()
        Dim WW_ERR_Msg As String = ""

        Try
            With m_Joken

                FK04.FK04_GetComboSelectIndex(CObj(cboKey1), .Key(1), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(CObj(cboKey2), .Key(2), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(CObj(cboKey3), .Key(3), True, 0, 0)

                txtSirskCd.Text = .SirskCd
                ' CdCheck runs right after each code is assigned, so every code box is checked
                ' against its newly set value.
                txtSirskCd.CdCheck()

                txtHinCdFr.Text = .HinCdFr
                txtHinCdFr.CdCheck()

                txtHinCdTo.Text = .HinCdTo
                txtHinCdTo.CdCheck()

                FK04.FK04_GetComboSelectIndex(CObj(_businessCombo2), .JigyouCd, True, 0, 0)

                txtTanCd.Text = .TanCd
                txtTanCd.CdCheck()

            End With


        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                WW_ERR_Msg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With

        Finally

            If WW_ERR_Msg <> "" Then
                MessageBox.Show(WW_ERR_Msg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Switches the screen among three modes by setting pane and Spread visibility, the F5 to F11
    ''' function-key states and the focused control.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim WW_ERR_Msg As String = ""

        Try
            Select Case PI_Mode
                ' After a failed initial display, the condition pane is hidden and F5 to F11 are
                ' all disabled.
                Case MyMode.InitErr                     '初期表示失敗で終了（伝票番号読替未発生）
                    pnl1.Visible = False                       '条件入力ペイン

                    '画面下のファンクションキー設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' After a normal start, only F9 is usable and focus goes to the condition combo.
                Case MyMode.Init                        '初期表示完了（伝票番号読替未発生）
                    pnl1.Visible = True                        '条件入力ペイン

                    '画面下のファンクションキー設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                    ActiveControl = cboJoken

                ' While details are shown, F9 to F11 are usable and the Spread becomes visible and
                ' takes focus.
                Case MyMode.Hyoji                       '明細データ表示中
                    '画面下のファンクションキー設定

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdMain.Visible = True                 'Spreadを表示
                    ActiveControl = spdMain

                Case Else
                    ' Any other mode changes no controls. It builds an error message instead,
                    ' which the Finally block shows.
                    WW_ERR_Msg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            ' This line is reached by every Select branch, including the one that rejects an
            ' unknown mode. m_mode is therefore set to PI_Mode unless an exception was thrown
            ' first.
            m_mode = PI_Mode                        'モードセット

        Catch ex As Exception
            With New System.Diagnostics.StackTrace
                WW_ERR_Msg = ex.Message & vbCrLf & vbCrLf & .GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & .GetFrame(0).GetMethod().Name
            End With

        Finally

            If WW_ERR_Msg <> "" Then
                MessageBox.Show(WW_ERR_Msg, "仕入明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
