' Builds the payment detail listing. The search button checks the sort keys and the payment date
' range, copies the screen conditions into m_Joken, and loads rows into _dataSet through
' PaymentDetailModule. It then fills either the summary sheet or the table sheet of spdMain. On
' the table path, rows are walked in the order returned with up to three key levels; when a key
' changes, subtotal rows for the finished levels are written innermost first before the next
' detail block, and a grand total closes the list. Running amounts live in _subtotalGroups (0 is
' the grand total, 1 to 3 the key levels). The previous row's keys and labels live in m_preKey and
' m_keyNm. Helpers return 0 on success and -255 on failure, handing back a message that one caller
' shows.
Imports System.Data.OleDb
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class PaymentDetailForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Its text becomes m_Joken.SihskCd and also goes into the operation log line.
    ''' </summary>
    Friend WithEvents txtSihskCd As Ctl_GcCdBox
    ''' <summary>
    ''' The Tag of the selected item, not its text, is what becomes m_Joken.JigyouCd.
    ''' </summary>
    Friend WithEvents cboJigyou As Ctl_GcColorCombo


#Region "定数"
#End Region


#Region "ＳＣメンバー"

#End Region


#Region "スプレッドカラム"
#End Region


#Region "モジュール　メンバ"

#End Region

#Region "List"

#End Region


    ''' <summary>
    ''' Runs the whole search. It validates the input, fetches the data, builds m_cellList from both
    ''' layout lines, renders one of the two sheets and switches the screen to display mode. Every
    ''' early Exit Sub still passes through Finally, which closes the progress form, re-enables the
    ''' form and shows aymsg if it is set.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim aymsg As String = ""


        Try
            ' The form stays disabled until the end or until Finally. FncErrCheck re-enables it
            ' itself before showing its message.
            Me.Enabled = False
            Cursor = Windows.Forms.Cursors.WaitCursor

            '画面チェック処理
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message and left aymsg here empty, so
                ' Finally shows nothing more.
                Exit Sub
            End If

            'ログ出力
            FK01.FK01_WriteOpeLog("集計", cboJoken.Text _
                                           & ", 支払日:  " _
                                           & txtDenYmdFr.Text _
                                           & " ～ " _
                                           & txtDenYmdTo.Text _
                                           & ", 支払先コード: " _
                                           & txtSihskCd.Text)

            'フォーム作
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            ' The progress form starts with a single step for the fetch stage. It is resized to
            ' the row count once the data is known.
            m_frmSyori.SetBarValue(1, 0, 0)
            spdMain.Visible = False
            spdMain.ActiveSheet.RowCount = 0
            With m_Joken
                ' Every key is marked as non-date for this run, so SetPreKey always takes the
                ' plain-text branch for the subtotal labels.
                For i As Integer = 1 To 3
                    .ColNm_KeyIsDate(i) = False
                Next
                .Key(1) = cboKey1.SelectedItem.Text
                .Key(2) = cboKey2.SelectedItem.Text
                .Key(3) = cboKey3.SelectedItem.Text
                .DenYmdFr = Trim(txtDenYmdFr.Text)
                .DenYmdTo = Trim(txtDenYmdTo.Text)
                .SihskCd = txtSihskCd.Text
                .JigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            End With

            'データ取得処理
            If GetNknData() < 0 Then
                ' GetNknData shows its own error, so no second message is raised here.
                Exit Sub
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form process its Cancel click before the flag is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                aymsg = "処理を中止しました。"
                Exit Sub
            End If

            If _dataSet.Tables(0).Rows.Count = 0 Then
                aymsg = "集計結果は０件でした。"
                Exit Sub
            End If
            ' The display stage advances once per data row through CountUp(1) in ShowDataHyo.
            m_frmSyori.SetBarValue(_dataSet.Tables(0).Rows.Count, 0, 0)


            'セル用リストを作成する
            m_cellList.Clear()

            ' The cell list holds the first-line definitions followed by the second-line ones.
            ' Each definition carries its own row offset (pt.Y), so one loop in the row writers
            ' fills both lines of a record.
            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                m_cellList.Add(m_Joken.Hyoji_1(i))
            Next
            For i As Integer = 0 To m_Joken.Hyoji_2.Count - 1
                m_cellList.Add(m_Joken.Hyoji_2(i))
            Next


            ' The summary option chooses both the fetch (GetNknData) and the sheet. Only the
            ' chosen sheet is made visible.
            If m_Joken.SyukeiGokei = True Then
                'スプレッド表示処理
                spdMain.ActiveSheet = m_shtSum
                spdMain.Sheets(0).Visible = False
                spdMain.Sheets(1).Visible = True

                If ShowDataGokei() < 0 Then
                    Exit Sub
                End If
            Else
                'スプレッド表示処理
                spdMain.ActiveSheet = _tableSheet
                spdMain.Sheets(0).Visible = True
                spdMain.Sheets(1).Visible = False

                If ShowDataHyo() < 0 Then
                    Exit Sub
                End If
            End If

            ' Activating column 1 and scrolling to top-left moves the view to the sheet's top-left
            ' corner. Column 0 is then made the active cell without scrolling away.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            FK01.FK01_FncToTopGamen(Me.Handle, aymsg)
            m_frmSyori.Close()
            ' Clearing the reference here stops Finally from closing the progress form a second
            ' time on the normal path.
            m_frmSyori = Nothing

            Me.Enabled = True
            Cursor = Windows.Forms.Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names
            ' btnSearch_Click rather than the place where the exception was raised. The other
            ' catch blocks follow the same pattern.
            Dim st As New StackTrace()
            Dim sf As StackFrame

            aymsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            aymsg = aymsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            Try
                ' The progress form is still set only when an Exit Sub or an exception skipped the
                ' normal close. Errors while closing are swallowed so the form is still re-enabled
                ' below.
                If Not m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            Me.Enabled = True
            Cursor = Windows.Forms.Cursors.Default

            If aymsg <> "" Then
                MessageBox.Show(aymsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Discards any previous DataSet and fills a new one with detail rows or summary rows, chosen
    ''' by m_Joken.SyukeiGokei. Returns 0 on success; -255 stays if the module call fails or throws,
    ''' and its message is shown here.
    ''' </summary>
    Private Function GetNknData() As Integer
        Dim aymsg As String = ""

        GetNknData = -255

        Try
            If Not _dataSet Is Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If
            _dataSet = New DataSet

            If m_Joken.SyukeiGokei = False Then
                If PaymentDetailModule.GetData(_dataSet, aymsg) < 0 Then
                    Exit Function
                End If
            Else
                If PaymentDetailModule.GetGokeiData(_dataSet, aymsg) < 0 Then
                    Exit Function
                End If
            End If

            GetNknData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            aymsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            aymsg = aymsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            If aymsg <> "" Then
                MessageBox.Show(aymsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs when the From date loses focus. The comparison is on trimmed strings, so a blank To
    ''' date also sorts before any non-blank From and is filled with it.
    ''' </summary>
    Private Sub txtNoukiYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated
        If Trim(txtDenYmdTo.Text) < Trim(txtDenYmdFr.Text) Then
            txtDenYmdTo.Text = txtDenYmdFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when the input passes. Otherwise it focuses the offending control, restores the
    ''' form and cursor (the caller disabled them), shows the message, and returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim aymsg As String = ""

        FncErrCheck = -255

        Try
            ' The offset of one means index n in cboKey1 matches index n+1 in cboKey2 or cboKey3,
            ' where index 0 counts as "not chosen". For example, cboKey1 at 2 with cboKey2 at 3 is
            ' a duplicate.
            If cboKey1.SelectedIndex = cboKey2.SelectedIndex - 1 Then
                Me.ActiveControl = cboKey2
                aymsg = "並べ替えの選択が重複しています"
            ElseIf (cboKey1.SelectedIndex = cboKey3.SelectedIndex - 1 _
               Or (cboKey2.SelectedIndex <> 0 And cboKey2.SelectedIndex = cboKey3.SelectedIndex)) Then
                Me.ActiveControl = cboKey3
                aymsg = "並べ替えの選択が重複しています"
            ElseIf cboKey2.SelectedIndex = 0 And cboKey3.SelectedIndex <> 0 Then
                Me.ActiveControl = cboKey2
                aymsg = "並べ替え３を指定する場合は並べ替え２を指定してください"

            ElseIf Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" _
                AndAlso txtDenYmdFr.Text > txtDenYmdTo.Text Then
                Me.ActiveControl = txtDenYmdTo
                aymsg = "支払日の範囲指定が不正です"
            Else
                FncErrCheck = 0
                Exit Function
            End If

            Me.Enabled = True
            Cursor = Windows.Forms.Cursors.Default

            MessageBox.Show(aymsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Clearing the message keeps Finally from showing it a second time.
            aymsg = ""
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            aymsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            aymsg = aymsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            If aymsg <> "" Then
                MessageBox.Show(aymsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Refreshes the remembered key values and subtotal labels for levels PI_StartKeyNo down to
    ''' PI_EndKeyNo from the given row. Because of Step -1, the start must be at least the end or
    ''' nothing is updated. Levels with no key column get an empty value, and levels with no name
    ''' column get an empty label.
    ''' </summary>
    Private Function SetPreKey(ByRef PI_Row As DataRow, ByRef PO_ErrMsg As String, PI_StartKeyNo As Integer, PI_EndKeyNo As Integer) As Integer
        SetPreKey = -255

        Try
            PO_ErrMsg = ""

            ' Level 0 is never reached from ShowDataHyo, whose end level is always 1 to 3, so
            ' m_keyNm(0) is not set here.
            For i As Integer = PI_StartKeyNo To PI_EndKeyNo Step -1
                If m_Joken.ColNm_Key(i) = "" Then
                    m_preKey(i) = ""
                Else
                    m_preKey(i) = Trim(CStr(PI_Row(m_Joken.ColNm_Key(i))))
                End If

                If m_Joken.ColNm_KeyRm(i) = "" Then
                    m_keyNm(i) = ""
                ElseIf m_Joken.ColNm_KeyIsDate(i) = True Then
                    m_keyNm(i) = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_Row(m_Joken.ColNm_KeyRm(i)))))
                Else
                    m_keyNm(i) = CStr(PI_Row(m_Joken.ColNm_KeyRm(i)))
                End If
            Next
            SetPreKey = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            PO_ErrMsg = PO_ErrMsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the table sheet from _dataSet.Tables(0) with subtotal breaks and a grand total. It
    ''' expects at least one row, which the caller guarantees through its zero-count check. Returns
    ''' 0 on success; any failure message is shown in Finally.
    ''' </summary>
    Private Function ShowDataHyo() As Integer
        Dim aymsg As String = ""
        Dim CurDv As DataTable
        ' The start and end levels begin at 3 and 1 so the first SetPreKey fills every level.
        ' After that they keep the range of the most recent break.
        Dim st As Integer = 3
        Dim ed As Integer = 1


        ShowDataHyo = -255

        Try
            _tableSheet.RowCount = 0

            'ヘッダー設定
            '列数設定
            _tableSheet.Columns.Remove(1, _tableSheet.Columns.Count - 2)
            ' Remove keeps only the first and last columns, and Add then inserts Hyoji_1.Count - 1
            ' columns at index 1. With 5 items, for example, the sheet ends with 6 columns: column
            ' 0 for DATA_NO and columns 1 to 5 for the items. The sheet must already have at least
            ' two columns.
            _tableSheet.Columns.Add(1, m_Joken.Hyoji_1.Count - 1)

            _tableSheet.ColumnHeader.Rows.Count = m_Joken.LineCount
            For i As Integer = 0 To m_Joken.LineCount - 1

                _tableSheet.ColumnHeader.Rows(i).Height = 21
            Next


            'ヘッダー列幅設定
            For i As Integer = 0 To m_Joken.Hyoji_1.Count - 1
                _tableSheet.Columns(i + 1).Width = m_Joken.Hyoji_1(i).cellWidth
                _tableSheet.ColumnHeader.Cells(0, i + 1).Text = m_Joken.Hyoji_1(i).JpnNm
                ' With two lines, Hyoji_2 is read at the same index, so it needs at least as many
                ' entries as Hyoji_1. Each column takes the wider of its two widths.
                If m_Joken.LineCount = 2 Then
                    If _tableSheet.Columns(i + 1).Width < m_Joken.Hyoji_2(i).cellWidth Then
                        _tableSheet.Columns(i + 1).Width = m_Joken.Hyoji_2(i).cellWidth
                    End If
                    _tableSheet.ColumnHeader.Cells(1, i + 1).Text = m_Joken.Hyoji_2(i).JpnNm
                End If
            Next

            ' Sorting is allowed only for one-line records. With two lines, sorting single sheet
            ' rows would separate the lines of one record.
            If m_Joken.LineCount = 1 Then
                _tableSheet.Columns(0, _tableSheet.Columns.Count - 1).AllowAutoSort = True
            Else
                _tableSheet.Columns(0, _tableSheet.Columns.Count - 1).AllowAutoSort = False
            End If

            _subtotalGroups(0).Initialize()
            _subtotalGroups(1).Initialize()
            _subtotalGroups(2).Initialize()
            _subtotalGroups(3).Initialize()

            CurDv = _dataSet.Tables(0)

            If SetPreKey(CurDv.Rows(0), aymsg, st, ed) < 0 Then Exit Function

            For i As Integer = 0 To CurDv.Rows.Count - 1
                If i = 0 Then
                    If AddRowHyo_Meisai(CurDv.Rows(i), aymsg) < 0 Then Exit Function
                Else
                    For n As Integer = 1 To 3
                        If m_Joken.ColNm_Key(n) <> "" Then
                            m_curKey(n) = Trim(CStr(CurDv.Rows(i)(m_Joken.ColNm_Key(n))))
                        End If
                    Next

                    ' The Not(...) is true whenever any level differs. It is also true on every
                    ' row when key 2 or key 3 is unset; those levels are then only reset, because
                    ' AddRowHyo_Kei writes nothing for a level without a key column.
                    If Not (m_preKey(1) = m_curKey(1) _
                           And (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) _
                           And (m_Joken.ColNm_Key(3) <> "" And m_preKey(3) = m_curKey(3))) Then
                        ' Picks the outermost level that changed. For example, with the previous
                        ' keys (A,X,1) and the current (A,Y,5), level 1 is unchanged and level 2
                        ' differs, so st=3 and ed=2: the level 3 subtotal and then the level 2
                        ' subtotal are written, and both totals are reset.
                        If (m_preKey(1) = m_curKey(1)) And _
                            (m_Joken.ColNm_Key(2) <> "" And m_preKey(2) = m_curKey(2)) Then
                            st = 3
                            ed = 3
                        ElseIf m_preKey(1) = m_curKey(1) Then
                            st = 3
                            ed = 2
                        Else
                            st = 3
                            ed = 1
                        End If

                        ' Subtotals are written before SetPreKey runs for this row, so each label
                        ' still shows the key of the group just finished.
                        For n As Integer = st To ed Step -1
                            If AddRowHyo_Kei(n, aymsg) < 0 Then Exit Function
                            _subtotalGroups(n).Initialize()
                        Next
                    End If

                    If AddRowHyo_Meisai(CurDv.Rows(i), aymsg) < 0 Then Exit Function
                End If

                If SetPreKey(CurDv.Rows(i), aymsg, st, ed) < 0 Then Exit Function
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    aymsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            '最終合計行印字
            For i As Integer = 3 To 0 Step -1
                If AddRowHyo_Kei(i, aymsg) < 0 Then Exit Function
            Next

            ' When the grand total is shown, its LineCount rows are frozen at the bottom so they
            ' stay visible while scrolling.
            If m_Joken.GokeiOn(0) = True Then
                _tableSheet.FrozenTrailingRowCount = m_Joken.LineCount
            Else
                _tableSheet.FrozenTrailingRowCount = 0
            End If

            ShowDataHyo = 0

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim sf As StackFrame

            aymsg = ex.Message & vbCrLf & vbCrLf
            sf = stkTrace.GetFrame(0)
            aymsg = aymsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        Finally
            If aymsg <> "" Then
                MessageBox.Show(aymsg, "支払明細表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Appends one record as LineCount sheet rows. Each layout cell is placed at column pt.X + 1
    ''' (column 0 holds DATA_NO) and row lastRow + pt.Y. The row's KIN and MIHA_KIN are added to all
    ''' four running totals.
    ''' </summary>
    Private Function AddRowHyo_Meisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim lastRow As Integer
        Dim CellDef As PaymentDetailModule.CellDef
        Dim ColIdx As Integer
        Dim RowIdx As Integer

        AddRowHyo_Meisai = -255

        Try
            PO_ErrMsg = ""

            lastRow = _tableSheet.RowCount
            _tableSheet.RowCount += m_Joken.LineCount

            _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For i As Integer = 0 To m_cellList.Count - 1
                CellDef = m_cellList(i)
                If CellDef.fieldNm <> "" Then
                    ColIdx = CellDef.pt.X + 1
                    RowIdx = lastRow + CellDef.pt.Y
                    Select Case CellDef.cellType
                        Case PaymentDetailModule.enmCellType.RightTxt
                            _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_TEXT_RIGHT
                        Case PaymentDetailModule.enmCellType.CenterTxt
                            _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_TEXT_CNTER
                        Case PaymentDetailModule.enmCellType.Amount
                            _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_CURRENCY
                        Case PaymentDetailModule.enmCellType.ForeignUnitPrice
                            _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_GAI_TANKA
                    End Select
                    Select Case CellDef.format
                        Case PaymentDetailModule.enmOutFormat.day
                            ' Day-format fields go through the two Com06 date helpers and are
                            ' written as text. All other fields keep the raw value, so the cell
                            ' style set above formats them.
                            _tableSheet.Cells(RowIdx, ColIdx).Text = Com06.Com06_DayFmt(Com06.Com06_99toDD(CStr(PI_row(CellDef.fieldNm))))
                        Case Else
                            _tableSheet.Cells(RowIdx, ColIdx).Value = PI_row(CellDef.fieldNm)
                    End Select
                End If
            Next

            For i As Integer = 0 To 3
                With _subtotalGroups(i)
                    .Kin += CDec(PI_row("KIN"))
                    .MihaKin += CDec(PI_row("MIHA_KIN"))
                End With
            Next

            ' Lines are drawn on the new block with False as the first argument, while subtotal
            ' rows make the same call with True.
            If SpdWriteKeisen(False, lastRow, 0, m_Joken.LineCount, _tableSheet.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If

            ' Alternate records are banded. A new block turns light blue only when the row above
            ' has DATA_NO in column 0 (a detail row) and is not blue itself. Subtotal rows leave
            ' column 0 blank, so the first record after a subtotal starts unbanded. Column 0 is
            ' never colored.
            If (_tableSheet.RowCount > m_Joken.LineCount) _
                AndAlso (_tableSheet.Cells(lastRow - 1, 0).Text <> "") _
                AndAlso (_tableSheet.Cells(lastRow - 1, 1).BackColor <> FK01.gcolorLightBlue) Then
                _tableSheet.Cells(lastRow, 1, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).BackColor = FK01.gcolorLightBlue
            End If

            ' DATA_NO is written on every line of the record, so the banding check above, which
            ' looks at the last line of the previous block, finds it.
            For i As Integer = 0 To m_Joken.LineCount - 1
                _tableSheet.Cells(lastRow + i, 0).Text = CStr(PI_row("DATA_NO"))
            Next

            AddRowHyo_Meisai = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            PO_ErrMsg = PO_ErrMsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Appends a subtotal (levels 1 to 3) or grand total (level 0) block of LineCount rows. It
    ''' returns 0 without adding rows when the level is switched off or, for levels 1 to 3, has no
    ''' key column. Amounts go only where the layout places KIN or MIHA_KIN.
    ''' </summary>
    Private Function AddRowHyo_Kei(PI_KeyNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim lastRow As Integer
        Dim CellDef As PaymentDetailModule.CellDef
        Dim ColIdx As Integer
        Dim RowIdx As Integer
        AddRowHyo_Kei = -255

        Try
            PO_ErrMsg = ""

            If PI_KeyNo = 0 Then
                If m_Joken.GokeiOn(PI_KeyNo) = False Then
                    Return 0
                End If
            Else
                If m_Joken.GokeiOn(PI_KeyNo) = False _
                    Or m_Joken.ColNm_Key(PI_KeyNo) = "" Then
                    Return 0
                End If
            End If

            lastRow = _tableSheet.RowCount
            _tableSheet.RowCount += m_Joken.LineCount

            _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT

            For i As Integer = 0 To m_cellList.Count - 1
                CellDef = m_cellList(i)
                ColIdx = CellDef.pt.X + 1
                RowIdx = lastRow + CellDef.pt.Y

                Select Case CellDef.fieldNm
                    Case "KIN"
                        _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_CURRENCY
                        _tableSheet.Cells(RowIdx, ColIdx).Value = _subtotalGroups(PI_KeyNo).Kin
                    Case "MIHA_KIN"
                        _tableSheet.Cells(RowIdx, ColIdx).StyleName = C_STYLENAME_CURRENCY
                        _tableSheet.Cells(RowIdx, ColIdx).Value = _subtotalGroups(PI_KeyNo).MihaKin

                End Select

            Next

            _tableSheet.Cells(lastRow + m_Joken.LineCount - 1, 1).ColumnSpan = 3
            ' The label sits on the last line, spanning three columns. It is indented by one
            ' ideographic space (U+3000) per level, so level 2 with the name "N" becomes two
            ' full-width spaces followed by "N 計".
            _tableSheet.Cells(lastRow + m_Joken.LineCount - 1, 1).Value = New String(ChrW(&H3000), PI_KeyNo) & m_keyNm(PI_KeyNo) & " 計"

            If SpdWriteKeisen(True, lastRow, 0, m_Joken.LineCount, _tableSheet.ColumnCount, True, False, False, False) < 0 Then
                Exit Function
            End If

            ' Each key level gets its own text color on a lavender background. The grand total
            ' uses the shared FK01 total colors, which replace any banding in these rows.
            Select Case PI_KeyNo
                Case 1
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).ForeColor = Color.Blue
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 2
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).ForeColor = Color.Green
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case 3
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).ForeColor = Color.Firebrick
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).BackColor = Color.Lavender
                Case Else
                    'スタイル適用
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                    _tableSheet.Cells(lastRow, 0, _tableSheet.RowCount - 1, _tableSheet.ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
            End Select

            AddRowHyo_Kei = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf
            sf = st.GetFrame(0)
            PO_ErrMsg = PO_ErrMsg _
                & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                & sf.GetMethod.Name
        End Try
    End Function

End Class
