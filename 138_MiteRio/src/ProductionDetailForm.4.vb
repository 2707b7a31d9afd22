' Fills and formats FarPoint Spread sheets for a production detail report, and moves search
' conditions between the form controls and m_Joken. AddRowHyo_Meisai appends one block of
' m_Joken.LineCount rows for each data row, placing fields by the m_cellList layout and adding
' JUR, SUR and KIN into the four m_grpKei accumulators. AddRowHyo_Kei later writes one of those
' accumulators as a total block. Both call SpdWriteKeisen for borders. Detail blocks carry DATA_NO
' in column 0, and the shading logic here and in the sort handler uses that to tell detail blocks
' from total blocks. ShowDataGokei binds the summary table to m_shtSum on its own, and
' SubChangeMode switches which function keys can be used and records m_mode.
Partial Public Class ProductionDetailForm
    Inherits FRM_COM01_001

#Region " Local Const "
    'スタイル定数

#End Region

#Region "メンバー変数"

#End Region


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Spreadデータ表示
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step finishes. On an exception the caller gets the
        ' text through PO_ErrMsg. A border failure exits with -255 and an empty PO_ErrMsg, because
        ' SpdWriteKeisen has already shown its own message box.
        AddRowHyo_Meisai = -255
        Dim celld As ProductionDetailReport.CellDef

        Try
            PO_ErrMsg = ""
            Dim rowIdx As Integer = 0
            Dim cellIdx As Integer
            Dim cellRow As Integer

            '行の追加
            rowIdx = (m_shtHyo.RowCount)
            ' Each record gets LineCount new rows at the bottom. With RowCount 10 and LineCount 2,
            ' rowIdx is 10 and rows 10 and 11 are added. Those rows are then styled as plain text
            ' before single cells override that style.
            m_shtHyo.RowCount = m_shtHyo.RowCount + m_Joken.LineCount
            m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For lngCnt As Integer = 0 To m_cellList.Count - 1
                celld = DirectCast(m_cellList.Item(lngCnt), ProductionDetailReport.CellDef)
                ' A layout entry without a field name leaves its cell empty but keeps the plain
                ' text style set above.
                If celld.fieldNm = "" Then
                    '空欄
                    Continue For
                Else
                    ' Column 0 is reserved for DATA_NO, so layout column X lands in sheet column
                    ' X+1. Location.Y picks the line inside the block, so Y=1 with rowIdx 10
                    ' writes row 11.
                    cellIdx = celld.Location.X + 1
                    cellRow = rowIdx + celld.Location.Y


                    ' The style follows the cell type; types not listed here keep the plain text
                    ' style.
                    Select Case celld.cellType
                        Case enmCellType.RightTxt '文字列　右
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_TEXT_RIGHT
                        Case enmCellType.CenterTxt '文字列　中央
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_TEXT_CNTER
                        Case enmCellType.Kin '金額
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_CURRENCY
                        Case enmCellType.Tnk '単価
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_TANKA
                        Case enmCellType.Jur
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_JUR
                        Case enmCellType.Sur
                            m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_SUR
                    End Select

                    Select Case celld.format
                        ' Date fields pass through Com06_99toDD and then Com06_DayFmt, and are
                        ' written as cell text rather than as a value.
                        Case enmOutFormat.day '日付
                            m_shtHyo.Cells(cellRow, cellIdx).Text _
                                = Com06_DayFmt(Com06_99toDD(PI_row(celld.fieldNm)))
                        Case Else
                            ' CRLF pairs are removed from MEMO before it is stored; every other
                            ' field is stored as its raw row value.
                            If celld.fieldNm = "MEMO" Then
                                m_shtHyo.Cells(cellRow, cellIdx).Value _
                                    = CStr(PI_row(celld.fieldNm)).Replace(vbCrLf, "")

                            Else
                                m_shtHyo.Cells(cellRow, cellIdx).Value = PI_row(celld.fieldNm)
                            End If

                    End Select

                End If
            Next

            '小計出力用フィールド加算
            For lngcnt As Integer = 0 To 3
                ' Every record adds its JUR, SUR and KIN to all four accumulators, indexes 0 to 3,
                ' which AddRowHyo_Kei reads by key number. A record with JUR 2.5 raises each
                ' Weight by 2.5. A DBNull in any of these fields makes CDec throw, and the method
                ' returns -255.
                m_grpKei(lngcnt).Weight += CDec(PI_row("JUR"))
                m_grpKei(lngcnt).Quantity += CDec(PI_row("SUR"))
                m_grpKei(lngcnt).Amount += CDec(PI_row("KIN"))
            Next


            ' The block gets a double top line and thin inside lines. PI_Kei False only matters
            ' for the bottom line, and that line is not requested here.
            If SpdWriteKeisen(False, rowIdx, 0,
                              m_Joken.LineCount, m_shtHyo.ColumnCount,
                              True, False, False, False) < 0 Then Exit Function


            ' This sets up alternating shading. The block turns light blue only when rows exist
            ' above it, the row just above is a detail row (its column 0 holds a DATA_NO), and
            ' that row is not light blue. A block at the top or right after a total block stays
            ' unshaded, so three detail blocks in a row come out unshaded, blue, unshaded. Column
            ' 0 is never painted.
            If m_shtHyo.RowCount > m_Joken.LineCount Then
                If m_shtHyo.Cells(rowIdx - 1, 0).Text <> "" Then
                    If m_shtHyo.Cells(rowIdx - 1, 1).BackColor <> gcolorLightBlue Then
                        '塗
                        m_shtHyo.Cells(rowIdx, 1, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorLightBlue
                    End If
                End If
            End If
            ' DATA_NO goes on every line of the block, not only the first, so the previous-row
            ' check above and the sort handler see a non-empty column 0 on any detail row.
            For lngcnt As Integer = 0 To m_Joken.LineCount - 1
                m_shtHyo.Cells(rowIdx + lngcnt, 0).Text = PI_row("DATA_NO")
            Next

            ' Success is reported only after borders, shading and DATA_NO are all written.
            AddRowHyo_Meisai = 0

        Catch ex As Exception

            ' GetFrame(0) of a new StackTrace is the current method, so the message ends with this
            ' class name and the method name.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Spreadデータ表示
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function AddRowHyo_Kei(PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 both when a total block is written and when totals are off for this key. A
        ' result of -255 means an exception, with the message in PO_ErrMsg, or a border failure,
        ' with the message already shown and PO_ErrMsg empty.
        AddRowHyo_Kei = -255

        Dim celld As ProductionDetailReport.CellDef

        Try
            PO_ErrMsg = ""

            ' Key 0 depends only on GokeiOn(0). Keys 1 to 3 also need a column name in ColNm_Key,
            ' so an unset key never produces a block.
            If PI_KeyNo = 0 Then
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    '小計させない
                    AddRowHyo_Kei = 0
                    Exit Try
                End If
            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False Or
                    m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    '小計させない
                    AddRowHyo_Kei = 0
                    Exit Try
                End If
            End If

            Dim rowIdx As Integer = 0
            Dim cellIdx As Integer
            Dim cellRow As Integer

            '行の追加
            rowIdx = (m_shtHyo.RowCount)
            ' The block is sized like a detail record, so totals line up with the m_cellList
            ' layout.
            m_shtHyo.RowCount = m_shtHyo.RowCount + m_Joken.LineCount
            m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For lngCnt As Integer = 0 To m_cellList.Count - 1
                celld = DirectCast(m_cellList.Item(lngCnt), ProductionDetailReport.CellDef)
                cellIdx = celld.Location.X + 1
                cellRow = rowIdx + celld.Location.Y

                ' Only the JUR, SUR and KIN positions are filled, from m_grpKei(PI_KeyNo); every
                ' other layout cell stays blank. Column 0 gets no DATA_NO, which is how the detail
                ' shading recognises this as a non-detail block. The accumulator printed here is
                ' not cleared by this method.
                Select Case celld.fieldNm
                    Case "JUR"
                        m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_JUR
                        m_shtHyo.Cells(cellRow, cellIdx).Value = m_grpKei(PI_KeyNo).Weight
                    Case "SUR"
                        m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_SUR
                        m_shtHyo.Cells(cellRow, cellIdx).Value = m_grpKei(PI_KeyNo).Quantity
                    Case "KIN"
                        m_shtHyo.Cells(cellRow, cellIdx).StyleName = C_STYLENAME_CURRENCY
                        m_shtHyo.Cells(cellRow, cellIdx).Value = m_grpKei(PI_KeyNo).Amount

                End Select

            Next

            '  計表示
            m_shtHyo.Cells(rowIdx + (m_Joken.LineCount - 1), 1).ColumnSpan = 3
            ' The label sits on the block's last line from column 1, spanning three columns. It is
            ' indented by one full-width space per key level: key 2 named X yields two spaces, X,
            ' then " 計". Key 0 has no indent.
            m_shtHyo.Cells(rowIdx + (m_Joken.LineCount - 1), 1).Value _
                        = New String("　"c, PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"

            '外罫線
            If SpdWriteKeisen(True, rowIdx, 0,
                              m_Joken.LineCount, m_shtHyo.ColumnCount,
                              True, False, False, False) < 0 Then Exit Try
            ' Colors cover the whole block, column 0 included. Key 1 gets blue text, key 2 green
            ' and key 3 firebrick, all on lavender. Key 0, or any other value, takes the Gokei
            ' background and foreground colors that ShowDataGokei also uses for its total row.
            Select Case PI_KeyNo
                Case 1
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = Color.Blue
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case 2
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = Color.Green
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case 3
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = Color.Firebrick
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorGokeiBack
                    m_shtHyo.Cells(rowIdx, 0, m_shtHyo.RowCount - 1, m_shtHyo.ColumnCount - 1).ForeColor = gcolorGokeiFore
            End Select


            AddRowHyo_Kei = 0

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 変更後検索処理１
    ''' 集計データを表示する
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function ShowDataGokei() As Integer

        Dim strMsg As String = ""
        Dim tbl As DataTable

        ' Returns 0 on success and -255 otherwise. Unlike the row-adding methods, it shows its own
        ' message box instead of returning the text.
        ShowDataGokei = -255

        Try

            ' Clears the summary sheet and resets the index-0 accumulator before the first dataset
            ' table is bound.
            m_shtSum.RowCount = 0

            m_grpKei(0).Initialize()


            tbl = m_ds.Tables(0)

            ' The code below treats the bound columns as fixed. Column 0 is a flag, columns 1–2,
            ' 3–4 and 5–6 are one pair per key, column 7 is a quantity and column 8 an amount.
            ' Headers are written only on the first column of each pair.
            m_shtSum.DataSource = m_ds.Tables(0)

            m_shtSum.ColumnHeader.Rows(0).Height = 21

            m_shtSum.ColumnHeader.Cells(0, 1).Text = m_Joken.Key(1)

            ' An empty key hides its pair of columns, so with only Key(1) set, columns 3 to 6 are
            ' hidden.
            If m_Joken.Key(2) = "" Then
                m_shtSum.Columns(3).Visible = False
                m_shtSum.Columns(4).Visible = False
            Else
                m_shtSum.Columns(3).Visible = True
                m_shtSum.Columns(4).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 3).Text = m_Joken.Key(2)
            End If

            If m_Joken.Key(3) = "" Then
                m_shtSum.Columns(5).Visible = False
                m_shtSum.Columns(6).Visible = False
            Else
                m_shtSum.Columns(5).Visible = True
                m_shtSum.Columns(6).Visible = True
                m_shtSum.ColumnHeader.Cells(0, 5).Text = m_Joken.Key(3)
            End If

            ' The numeric headers depend on GokeiType: Kansei uses 数量 and 受入金額, and every other
            ' type uses 所要数量 and 払出金額.
            If m_Joken.GokeiType = enmGokeiType.Kansei Then
                m_shtSum.ColumnHeader.Cells(0, 7).Text = "数量"
                m_shtSum.ColumnHeader.Cells(0, 8).Text = "受入金額"
            Else
                m_shtSum.ColumnHeader.Cells(0, 7).Text = "所要数量"
                m_shtSum.ColumnHeader.Cells(0, 8).Text = "払出金額"
            End If

            ' Key columns size to their content, while the two numeric columns get a fixed width
            ' of 110.
            For lngCnt As Integer = 1 To 6
                m_shtSum.Columns(lngCnt).Width = m_shtSum.Columns(lngCnt).GetPreferredWidth
            Next
            m_shtSum.Columns(7).Width = 110
            m_shtSum.Columns(8).Width = 110

            m_shtSum.Cells(0, 1, m_shtSum.RowCount - 1, 6).StyleName = C_STYLENAME_TEXT
            m_shtSum.Cells(0, 7, m_shtSum.RowCount - 1, 7).StyleName = C_STYLENAME_SUR
            m_shtSum.Cells(0, 8, m_shtSum.RowCount - 1, 8).StyleName = C_STYLENAME_CURRENCY

            For lngCnt As Integer = 0 To m_shtSum.RowCount - 1
                ' Rows whose column 0 value converts to 1 are painted light blue across all
                ' columns; rows with any other value are left as they are.
                If CInt(m_shtSum.Cells(lngCnt, 0).Value) = 1 Then
                    m_shtSum.Cells(lngCnt, 0, lngCnt, m_shtSum.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            Next

            ' The table's last row is treated as the grand total. It stays pinned at the bottom
            ' when scrolling and takes the Gokei colors.
            m_shtSum.FrozenTrailingRowCount = 1
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).BackColor = gcolorGokeiBack
            m_shtSum.Cells(m_shtSum.RowCount - 1, 0, m_shtSum.RowCount - 1, m_shtSum.ColumnCount - 1).ForeColor = gcolorGokeiFore

            ShowDataGokei = 0

        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' 罫線を描く
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Function SpdWriteKeisen(PI_Kei As Boolean, PI_TopRow As Integer, PI_LeftCol As Integer, PI_RowCount As Integer, PI_ColCoount As Integer,
                                  PI_LineTop As Boolean, PI_LineLeft As Boolean, PI_LineRight As Boolean, PI_LineBottom As Boolean) As Integer

        Dim strMsg As String = ""

        ' Returns 0 once both outline and inside borders are set, and -255 after showing a message
        ' box on an exception.
        SpdWriteKeisen = -255

        Try
            Dim sideT As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideL As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideR As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sideB As FarPoint.Win.ComplexBorderSide = Nothing

            ' Borders go on spdMain's active sheet, not on a sheet passed in. Calls from the
            ' row-adding methods therefore mark m_shtHyo only while it is the active sheet.
            Dim lsheetView As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            ' The range takes a start row and column plus a row count and a column count, not end
            ' coordinates. For example, (10, 0, 2, ColumnCount) covers rows 10 and 11 across the
            ' whole sheet.
            Dim crOut As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

            If PI_LineTop = True Then sideT = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            If PI_LineLeft = True Then sideL = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            If PI_LineRight = True Then sideR = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            ' The bottom double line is drawn only when it is requested and PI_Kei is False, so
            ' total blocks never get one; unrequested sides stay Nothing.
            If PI_LineBottom = True AndAlso PI_Kei = False Then sideB = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            lsheetView.SetOutlineBorder(crOut, New FarPoint.Win.ComplexBorder(sideL, sideT, sideR, sideB))

            ' Inside lines are thin. The side is passed only in ComplexBorder's first argument
            ' position, and the other three are Nothing.
            Dim sideM As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
            lsheetView.SetInsideBorder(crOut, New FarPoint.Win.ComplexBorder(sideM, Nothing, Nothing, Nothing))

            SpdWriteKeisen = 0


        Catch ex As Exception

            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Copies stored conditions back into the controls. Each key combo and the Jigyou combo is
    ''' selected by matching the stored value. Each code text box runs CdCheck right after its text
    ''' is set, and date ranges are not copied back here.
    ''' </summary>
    Private Sub SetCtrlFromJoken()
        Dim msg As String = ""
        Try
            With m_Joken

                FK04.FK04_GetComboSelectIndex(cboKey1, .Key(1), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey2, .Key(2), True, 0, 0)
                FK04.FK04_GetComboSelectIndex(cboKey3, .Key(3), True, 0, 0)

                txtKanseiHinCd.Text = .KanseiHinCd : txtKanseiHinCd.CdCheck()
                txtHinCd.Text = .HinCd : txtHinCd.CdCheck()
                FK04.FK04_GetComboSelectIndex(cboJigyou, .JigyouCd, True, 0, 0)
                txtTanCd.Text = .TanCd : txtTanCd.CdCheck()

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            msg = CStr(ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name)

        Finally
            If msg <> "" Then MessageBox.Show(msg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' -----------------------------------------------------------------
    ''' <summary>
    ''' Jokenセットフィールドに値をセットする
    ''' </summary>
    ''' -----------------------------------------------------------------
    Private Sub SetJokenFromCtrl()

        ' Works in the reverse direction of SetCtrlFromJoken. Keys take each combo's display text,
        ' while JigyouCd takes the selected item's Tag. Date bounds are trimmed, and codes are
        ' copied as typed. A combo with no selection throws; the exception is shown in a message
        ' box, leaving m_Joken partly updated, since fields are assigned in order.
        Dim msg As String = ""
        Try
            With m_Joken

                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .StartYmdFr = Trim(txtStartYmdFr.Text)
                .StartYmdTo = Trim(txtStartYmdTo.Text)
                .EndYmdFr = Trim(txtEndYmdFr.Text)
                .EndYmdTo = Trim(txtEndYmdTo.Text)
                .KanseiHinCd = txtKanseiHinCd.Text
                .HinCd = txtHinCd.Text
                .JigyouCd = cboJigyou.SelectedItem.Tag
                .TanCd = txtTanCd.Text

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            msg = CStr(ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name)

        Finally
            If msg <> "" Then MessageBox.Show(msg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Handles one mode per call. InitErr hides pnl1 and disables F5 to F11. Init shows pnl1,
    ''' allows only F9 and focuses cboJoken. Hyoji allows F9 to F11, then shows and focuses spdMain.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strMsg As String = ""
        Const C_FUNCTION_NAME As String = "SubChangeMode"

        Try
            Select Case PI_Mode
                Case MyMode.InitErr '初期処理エラーの場合
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init '初期処理
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = cboJoken

                Case MyMode.Hyoji '表示中
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                ' An unknown mode only produces a message; the assignment after the Select still
                ' records it in m_mode.
                Case Else
                    'ありえない
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & _
                                "  " & C_FUNCTION_NAME & "プロシージャ"

            End Select
            ' m_mode changes only after the buttons are switched, so an exception above leaves the
            ' previous mode recorded.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "生産明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' Re-applies alternating shading after a column sort, from column 1 onward. For each row with
    ''' a DATA_NO in column 0, LineCount rows starting there turn white if it is the first row,
    ''' follows a row with an empty column 0, or follows a light-blue row; otherwise they turn light
    ''' blue. With LineCount 1 and rows A, B, a total row, then C, the result is A white, B blue and
    ''' C white. Rows with an empty column 0 are left untouched.
    ''' </summary>
    Private Sub spdMain_AutoSortedColumn(sender As Object, e As FarPoint.Win.Spread.AutoSortedColumnEventArgs) Handles spdMain.AutoSortedColumn

        For lngcnt As Integer = 0 To m_shtHyo.RowCount - 1

            If m_shtHyo.Cells(lngcnt, 0).Text <> "" Then
                If lngcnt = 0 Then
                    m_shtHyo.Cells(lngcnt, 1, lngcnt + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                ElseIf m_shtHyo.Cells(lngcnt - 1, 0).Text = "" Then
                    m_shtHyo.Cells(lngcnt, 1, lngcnt + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                ElseIf m_shtHyo.Cells(lngcnt - 1, 1).BackColor = gcolorLightBlue Then
                    m_shtHyo.Cells(lngcnt, 1, lngcnt + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = Color.White
                Else
                    '塗
                    m_shtHyo.Cells(lngcnt, 1, lngcnt + m_Joken.LineCount - 1, m_shtHyo.ColumnCount - 1).BackColor = gcolorLightBlue
                End If
            End If
        Next

    End Sub
End Class
