' Base for list screens that fill a spread with extracted rows and export it. A derived form calls
' InitListScreen after InitializeComponent to supply its message title and spread. It then fills
' the sheet with ShowDetailList or ShowGokeiList and sets button states with SubChangeMode. F1
' goes to the derived SubF1Syori. F11 runs SubF11Syori, which asks the derived class for the log
' text, the condition text and the sheet title before exporting. ShowDetailList keeps running
' totals per key level and emits total rows through AddRowKei when a sort key changes; SetRowHyo
' and SetCellValue format each cell.
Imports FarPoint.Win.Spread

''' <summary>
''' 明細表・一覧表のメイン画面（受注明細表 LU06、見積明細表 LU03、入金明細表 LU02、売上明細表 LU01、
''' 未払残高一覧表 LS33、回収状況一覧表 LU21）に共通の部分：F5～F10 を使わないファンクションキー、F1 集計、
''' 一覧表示中だけ使える F11 エクセル（Com08.SetExceDirectOut）、終了ログ、明細表の並べ替えキーの計・総合計の行と
''' 合計表の一覧。画面ごとの条件・抽出・列・見出しは各画面が渡す（MustOverride と引数）。
''' </summary>
Public MustInherit Class DetailListFormBase
    Inherits FRM_COM01_001

    ''' <summary>一覧のセルの型（値は受注・見積明細表の enmCellType と同じ）。数値の型は通貨型のセルで出す</summary>
    Public Enum ListCellKind As Integer
        ''' <summary>
        ''' Kinds 0 to 2 only set alignment. Kinds 3 to 8 also choose the decimal places used in
        ''' SetCellValue.
        ''' </summary>
        LeftTxt = 0
        RightTxt = 1
        CenterTxt = 2
        Sur = 3
        Jur = 4
        Tnk = 5
        Kin = 6
        GaiTnk = 7
        GaiKin = 8
    End Enum

    ''' <summary>明細表の１セル（列見出し・データ列名・幅・型・日付か）</summary>
    Public Structure ListCol
        Public Header As String
        ''' <summary>
        ''' An empty FieldNm leaves the cell blank in data rows. In total rows, a cell is filled
        ''' only when its field has a sum or is listed as always totalled.
        ''' </summary>
        Public FieldNm As String
        Public Width As Integer
        Public Kind As ListCellKind
        ''' <summary>
        ''' When IsDay is set, SetRowHyo writes the value as formatted date text instead of passing
        ''' it through SetCellValue.
        ''' </summary>
        Public IsDay As Boolean

        Public Sub New(ByVal PI_Header As String, ByVal PI_FieldNm As String, ByVal PI_Width As Integer, ByVal PI_Kind As ListCellKind, ByVal PI_IsDay As Boolean)
            Header = PI_Header
            FieldNm = PI_FieldNm
            Width = PI_Width
            Kind = PI_Kind
            IsDay = PI_IsDay
        End Sub
    End Structure

    ''' <summary>抽出結果（閉じるときに捨てる）</summary>
    Protected m_ds As DataSet

    ''' <summary>エクセル出力時の条件表示</summary>
    Protected m_prtJoken As New Text.StringBuilder

    ''' <summary>メッセージの見出し（各画面の C_MSGBOX_TITLE。InitListScreen で受け取る）</summary>
    Protected ReadOnly Property MsgTitle As String
        Get
            Return m_msgTitle
        End Get
    End Property
    Private m_msgTitle As String

    ''' <summary>一覧（spdMain。InitListScreen で受け取る）</summary>
    Protected ReadOnly Property ListSpread As FpSpread
        Get
            Return m_listSpread
        End Get
    End Property
    Private m_listSpread As FpSpread

    ''' <summary>F1 集計（画面の 集計 ボタンと同じ）</summary>
    Protected MustOverride Sub SubF1Syori()

    ''' <summary>F11 の操作ログに書く条件</summary>
    Protected MustOverride Function ExcelOpeLog() As String

    ''' <summary>F11 の条件表示を PO_Joken に書き、シート名（エクセルの題）を返す</summary>
    Protected MustOverride Function MakeExcelJoken(ByVal PO_Joken As Text.StringBuilder) As String

    ''' <summary>True ならエクセル出力中は画面を使えなくし、待ちカーソルにする</summary>
    Protected Overridable ReadOnly Property ExcelWaitCursor As Boolean
        Get
            ' The default of False leaves the form usable during export. A derived form overrides
            ' this to lock the form and show the wait cursor.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' コンストラクタの InitializeComponent の後で：メッセージの見出しと一覧を受け取り、題・パネル、
    ''' F5～F10 を使わない、F11 はエクセルにする
    ''' </summary>
    Protected Sub InitListScreen(ByVal PI_MsgTitle As String, ByVal PI_ListSpread As FpSpread)
        ' This must run before any list or export call, because MsgTitle and ListSpread are
        ' Nothing until it does.
        m_msgTitle = PI_MsgTitle
        m_listSpread = PI_ListSpread
        Me.Text = lblFrmTitle.Text
        ' pnl1 is docked to fill and brought to the front, so it takes the space left by the other
        ' docked controls.
        pnl1.Dock = DockStyle.Fill
        pnl1.BringToFront()

        ' この画面では F5～F10 を使わない
        For Each b As Button In New Button() {btnF5, btnF6, btnF7, btnF8, btnF9}
            ' This only blanks the F5 to F9 captions; their enabled state is set by SubChangeMode.
            b.Text = ""
        Next
        btnF10.Visible = False
        lblF10.Visible = False
        btnF11.Text = "エクセル"
        lblF11.Text = "F11"
    End Sub

    Private Sub DetailListFormBase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' The extracted data is kept while the form is open and released here.
        If m_ds IsNot Nothing Then
            m_ds.Dispose()
            m_ds = Nothing
        End If
        FK01_WriteOpeLog("終了", "")
    End Sub

    Private Sub DetailListFormBase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While the form is disabled, for example during an export with ExcelWaitCursor, F1 is
        ' ignored.
        If Not Me.Enabled Then Return
        If e.KeyCode = Keys.F1 Then
            ' Handled is set before the summary runs, so the key is consumed even if SubF1Syori
            ' fails.
            e.Handled = True
            SubF1Syori()
        End If
    End Sub

    ''' <summary>一覧表示中だけ F11 を使える</summary>
    Protected Sub SubChangeMode(ByVal PI_Hyoji As Boolean)
        ' F5 to F10 are out of use in every mode and F12 always stays usable; only F11 depends on
        ' whether the list is showing.
        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, If(PI_Hyoji, SyoriBtnState.CanUse, SyoriBtnState.OutOfUse))
        SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse)
    End Sub

    ''' <summary>F11 エクセル：一覧をそのまま .xlsx に書き出す</summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""
        Try
            ' An empty sheet only sets the message. Exit Try still runs Finally, which shows the
            ' message.
            If ListSpread.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Try
            End If
            ' The form is disabled before logging and export, and Finally re-enables it on every
            ' path, including exceptions.
            If ExcelWaitCursor Then
                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor
            End If
            FK01_WriteOpeLog("エクセル", ExcelOpeLog())

            ' The shared builder is emptied because it is reused across exports; otherwise the
            ' previous conditions would be repeated.
            m_prtJoken.Length = 0
            Dim title As String = MakeExcelJoken(m_prtJoken)

            SetExceDirectOut(Me, title, ListSpread, m_prtJoken, strErrMsg)

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message names SubF11Syori and its
            ' class after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            If ExcelWaitCursor Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
            End If
            ' Errors and the empty-data case share one message box, shown after the form is
            ' re-enabled.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#Region "明細表・合計表の一覧"
    ''' <summary>
    ''' 明細表：PI_Line1（１行目）と PI_Line2（２行目、１行形式は Nothing）のセルをデータ１行ごとに出し、
    ''' 並べ替えキー（PI_KeyCol(1～3)、空はキーなし）が変わるところに合計表示（PI_GokeiOn(1～3)）のキーの計、
    ''' 最後に総合計（PI_GokeiOn(0)）を入れる。計を取るのは PI_KeiFields の列（値のある行だけ足す）。
    ''' PI_KeiAlways なら、PI_KeiFields のセルには足す行が無くても計（0）を出す。
    ''' </summary>
    Protected Sub ShowDetailList(ByVal PI_Table As DataTable, ByVal PI_Line1 As List(Of ListCol), ByVal PI_Line2 As List(Of ListCol),
                                 ByVal PI_KeyCol() As String, ByVal PI_KeyRmCol() As String, ByVal PI_KeyIsDate() As Boolean,
                                 ByVal PI_GokeiOn() As Boolean, ByVal PI_KeiFields() As String, Optional ByVal PI_KeiAlways As Boolean = False)
        Dim sht As SheetView = ListSpread.ActiveSheet
        Dim lines As New List(Of List(Of ListCol)) From {PI_Line1}
        If PI_Line2 IsNot Nothing Then lines.Add(PI_Line2)

        sht.RowCount = 0
        sht.ColumnCount = PI_Line1.Count
        sht.ColumnHeader.RowCount = lines.Count
        For j As Integer = 0 To PI_Line1.Count - 1
            sht.Columns(j).Width = PI_Line1(j).Width
            sht.ColumnHeader.Cells(0, j).Text = PI_Line1(j).Header
            If PI_Line2 IsNot Nothing Then
                If sht.Columns(j).Width < PI_Line2(j).Width Then sht.Columns(j).Width = PI_Line2(j).Width
                sht.ColumnHeader.Cells(1, j).Text = PI_Line2(j).Header
            End If
        Next

        ' 0 = 総合計、1～3 = キー１～３の計
        Dim sums(3) As Dictionary(Of String, Decimal)
        ' sums holds four dictionaries, indexes 0 to 3, each mapping a field name to its running
        ' total.
        For lvl As Integer = 0 To 3
            sums(lvl) = New Dictionary(Of String, Decimal)
        Next
        ' KeiFields is passed on empty unless PI_KeiAlways is set, so by default a total cell
        ' appears only for fields that had a value in the group.
        Dim kei As New KeiRows With {.Lines = lines, .KeyRmCol = PI_KeyRmCol, .KeyIsDate = PI_KeyIsDate, .GokeiOn = PI_GokeiOn,
                                     .KeiFields = If(PI_KeiAlways, PI_KeiFields, New String() {})}
        Dim prev As DataRow = Nothing
        For Each row As DataRow In PI_Table.Rows
            ' The first row has nothing to compare with, so no total can be due before it.
            If prev IsNot Nothing Then
                ' 上位のキーが変わったら、そのキー以下の計を下位から出す
                Dim brk As Integer = 0
                ' Only the highest changed level is found. With keys A and B, going from A1/B2 to
                ' A2/B1 gives brk = 1, and going from A1/B1 to A1/B2 gives brk = 2.
                For lvl As Integer = 1 To 3
                    If PI_KeyCol(lvl) <> "" AndAlso KeyText(prev, PI_KeyCol(lvl)) <> KeyText(row, PI_KeyCol(lvl)) Then
                        brk = lvl
                        Exit For
                    End If
                Next
                If brk > 0 Then
                    ' Totals close from level 3 up to brk, so a level-2 total row comes before the
                    ' level-1 total that contains it. prev is passed because the group that just
                    ' ended belongs to the previous row.
                    For lvl As Integer = 3 To brk Step -1
                        If PI_KeyCol(lvl) <> "" Then AddRowKei(sht, kei, lvl, prev, sums(lvl))
                    Next
                End If
            End If

            ' Each data row takes one sheet row per line, so a two-line layout adds two sheet rows
            ' per data row.
            Dim top As Integer = sht.RowCount
            sht.RowCount = top + lines.Count
            For line As Integer = 0 To lines.Count - 1
                SetRowHyo(sht, top + line, row, lines(line))
            Next

            ' Each non-null value is added to all four levels at once. AddRowKei clears a level
            ' when it emits it, so each level holds only its current group. Fields missing from
            ' the table are skipped.
            For Each fld As String In PI_KeiFields
                If Not row.Table.Columns.Contains(fld) OrElse IsDBNull(row(fld)) Then Continue For
                For lvl As Integer = 0 To 3
                    Dim v As Decimal = 0
                    sums(lvl).TryGetValue(fld, v)
                    ' TryGetValue leaves v at 0 for a field's first value. CDec needs the field
                    ' value to be numeric.
                    sums(lvl)(fld) = v + CDec(row(fld))
                Next
            Next
            prev = row
        Next
        ' After the last row, the groups still open are closed from the lowest level up, using the
        ' last row for their labels.
        For lvl As Integer = 3 To 1 Step -1
            If PI_KeyCol(lvl) <> "" Then AddRowKei(sht, kei, lvl, prev, sums(lvl))
        Next
        ' The grand total passes no row because its title does not come from a key.
        AddRowKei(sht, kei, 0, Nothing, sums(0))
    End Sub

    ''' <summary>計の行の作り方（ShowDetailList の引数）</summary>
    Private Class KeiRows
        ''' <summary>
        ''' Bundles the layout arguments so AddRowKei takes one object; the running sums for each
        ''' level are passed separately.
        ''' </summary>
        Public Lines As List(Of List(Of ListCol))
        Public KeyRmCol() As String
        Public KeyIsDate() As Boolean
        Public GokeiOn() As Boolean
        ''' <summary>足す行が無くても計（0）を出す列</summary>
        Public KeiFields() As String
    End Class

    Private Shared Function KeyText(ByVal PI_Row As DataRow, ByVal PI_Col As String) As String
        Dim v As Object = PI_Row(PI_Col)
        ' Null becomes an empty string and other values are trimmed, so values that differ only in
        ' surrounding spaces count as the same key.
        Return If(IsDBNull(v), "", Trim(CStr(v)))
    End Function

    ''' <summary>キー PI_Lvl の計（0 = 総合計）の行を足し、その計を 0 に戻す。合計表示が外れたキーは行を出さない。</summary>
    Private Sub AddRowKei(ByVal sht As SheetView, ByVal PI_Kei As KeiRows, ByVal PI_Lvl As Integer, ByVal PI_Row As DataRow, ByVal PI_Sums As Dictionary(Of String, Decimal))
        ' If this level's total row is switched off, no row is added, but the sums are still
        ' cleared below so they do not carry into the next group.
        If PI_Kei.GokeiOn(PI_Lvl) Then
            Dim top As Integer = sht.RowCount
            sht.RowCount = top + PI_Kei.Lines.Count
            Dim title As String
            If PI_Lvl = 0 Then
                title = "＊" & gstrKaiRyk & "計＊"
            Else
                ' The label is read from the KeyRmCol column of the group's last row. For date
                ' keys, it is formatted the same way as IsDay cells.
                title = KeyText(PI_Row, PI_Kei.KeyRmCol(PI_Lvl))
                If PI_Kei.KeyIsDate(PI_Lvl) Then title = Com06_DayFmt(Com06_99toDD(title))
                title &= " 計"
            End If
            ' The title goes in the first column of the first line of the total block.
            sht.Cells(top, 0).Text = title
            For line As Integer = 0 To PI_Kei.Lines.Count - 1
                Dim cells As List(Of ListCol) = PI_Kei.Lines(line)
                For j As Integer = 0 To cells.Count - 1
                    Dim fld As String = cells(j).FieldNm
                    ' A cell gets a total if its field was summed in this group or is listed in
                    ' KeiFields; a listed field with no values shows 0.
                    If PI_Sums.ContainsKey(fld) OrElse Array.IndexOf(PI_Kei.KeiFields, fld) >= 0 Then
                        SetCellValue(sht, top + line, j, cells(j).Kind, If(PI_Sums.ContainsKey(fld), PI_Sums(fld), 0D))
                        sht.Cells(top + line, j).HorizontalAlignment = CellHorizontalAlignment.Right
                    End If
                Next
            Next
            ' The whole block, across every line and column, is tinted to set totals apart from
            ' data rows.
            sht.Cells(top, 0, top + PI_Kei.Lines.Count - 1, sht.ColumnCount - 1).BackColor = Color.LightYellow
        End If
        PI_Sums.Clear()
    End Sub

    Private Sub SetRowHyo(ByVal sht As SheetView, ByVal PI_Row As Integer, ByVal PI_DataRow As DataRow, ByVal PI_Cells As List(Of ListCol))
        For j As Integer = 0 To PI_Cells.Count - 1
            Dim cel As ListCol = PI_Cells(j)
            ' A cell with no field name is left empty, which lets a two-line layout leave gaps.
            If cel.FieldNm = "" Then Continue For
            Dim v As Object = PI_DataRow(cel.FieldNm)
            If cel.IsDay Then
                sht.Cells(PI_Row, j).Text = If(IsDBNull(v), "", Com06_DayFmt(Com06_99toDD(CStr(v))))
            Else
                SetCellValue(sht, PI_Row, j, cel.Kind, If(IsDBNull(v), Nothing, v))
            End If
            ' LeftTxt keeps the default alignment, CenterTxt is centred, and every other kind,
            ' including RightTxt and the numeric kinds, is right-aligned.
            Select Case cel.Kind
                Case ListCellKind.LeftTxt
                Case ListCellKind.CenterTxt
                    sht.Cells(PI_Row, j).HorizontalAlignment = CellHorizontalAlignment.Center
                Case Else
                    sht.Cells(PI_Row, j).HorizontalAlignment = CellHorizontalAlignment.Right
            End Select
        Next
    End Sub

    ''' <summary>数量・重量・単価・金額の列は通貨型のセルで、桁区切りと表示用小数桁（gKeta*_SYOSU_DISP、外貨は４桁）で出す</summary>
    Private Shared Sub SetCellValue(ByVal sht As SheetView, ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Kind As ListCellKind, ByVal PI_Value As Object)
        ' keta stays -1 for the text kinds, which stores the value unchanged.
        Dim keta As Integer = -1
        Select Case PI_Kind
            Case ListCellKind.Sur : keta = gKetaSUR_SYOSU_DISP
            Case ListCellKind.Jur : keta = gKetaJUR_SYOSU_DISP
            Case ListCellKind.Tnk : keta = gKetaTANKA_SYOSU_DISP
            ' Amounts in the home currency show no decimals; foreign-currency unit prices and
            ' amounts both use four places.
            Case ListCellKind.Kin : keta = 0
            Case ListCellKind.GaiTnk, ListCellKind.GaiKin : keta = 4
        End Select
        ' Nothing and non-numeric values in a numeric column are stored as they are, so blank
        ' cells stay blank instead of showing 0.
        If keta >= 0 AndAlso PI_Value IsNot Nothing AndAlso IsNumeric(PI_Value) Then
            ' 通貨型のセルは F11 エクセルで数値のまま書き出される
            sht.Cells(PI_Row, PI_Col).CellType = New FarPoint.Win.Spread.CellType.CurrencyCellType With {
                .DecimalPlaces = keta, .ShowSeparator = True, .ShowCurrencySymbol = False}
            sht.Cells(PI_Row, PI_Col).Value = CDec(PI_Value)
        Else
            sht.Cells(PI_Row, PI_Col).Value = PI_Value
        End If
    End Sub

    ''' <summary>
    ''' 合計表：キー１～３（PI_Key(1～3) が見出し、空のキーの列は隠す）のコード・名前と PI_ValCols の値の列を、
    ''' 計の行を含めて抽出結果のまま出す。値の列は幅 PI_ValWidth、右寄せ。
    ''' </summary>
    Protected Sub ShowGokeiList(ByVal PI_Table As DataTable, ByVal PI_Key() As String, ByVal PI_ValCols() As String,
                                ByVal PI_ValHeads() As String, ByVal PI_ValKinds() As ListCellKind, ByVal PI_ValWidth As Integer)
        ' The table must have the six key columns KEY1_CD to KEY3_NM plus every PI_ValCols column.
        ' PI_ValHeads and PI_ValKinds match PI_ValCols by position.
        Dim sht As SheetView = ListSpread.ActiveSheet
        Dim cols() As String = New String() {"KEY1_CD", "KEY1_NM", "KEY2_CD", "KEY2_NM", "KEY3_CD", "KEY3_NM"}.Concat(PI_ValCols).ToArray()
        ' PI_Key is read at indexes 1 to 3 only, like PI_KeyCol in ShowDetailList.
        Dim heads() As String = New String() {PI_Key(1), PI_Key(1) & "名", PI_Key(2), PI_Key(2) & "名", PI_Key(3), PI_Key(3) & "名"}.Concat(PI_ValHeads).ToArray()
        sht.RowCount = 0
        sht.ColumnCount = cols.Length
        sht.ColumnHeader.RowCount = 1
        ' j \ 2 + 1 maps columns 0 and 1 to key 1, 2 and 3 to key 2, and 4 and 5 to key 3. A
        ' column is hidden when its key heading is empty.
        For j As Integer = 0 To cols.Length - 1
            sht.ColumnHeader.Cells(0, j).Text = heads(j)
            sht.Columns(j).Width = If(j < 6, 110, PI_ValWidth)
            ' 使わないキーの列は隠す
            If j < 6 Then sht.Columns(j).Visible = (PI_Key(j \ 2 + 1) <> "")
        Next
        ' Rows are copied in extracted order, total rows included, so grouping and totals come
        ' entirely from the query.
        sht.RowCount = PI_Table.Rows.Count
        For i As Integer = 0 To PI_Table.Rows.Count - 1
            For j As Integer = 0 To cols.Length - 1
                Dim v As Object = PI_Table.Rows(i)(cols(j))
                ' Key columns pass as LeftTxt, so their values are stored as extracted and are
                ' never turned into currency cells.
                SetCellValue(sht, i, j, If(j < 6, ListCellKind.LeftTxt, PI_ValKinds(j - 6)), If(IsDBNull(v), Nothing, v))
                If j >= 6 Then sht.Cells(i, j).HorizontalAlignment = CellHorizontalAlignment.Right
            Next
        Next
    End Sub
#End Region

End Class
