' Stand-in for the FarPoint Spread grid (vendor library not available here): the grid control.
' FpSpread is a WinForms Control holding sheets. It draws the active sheet (column/row headers, cells
' through their cell types, grid lines, borders, spans, selection, active cell, sheet tabs) with a
' row's open child sheet under the row (opened by its +/- box), scrolls
' with scroll bars and the wheel, moves the active cell by mouse and keys, edits text-like cells in a
' TextBox over the cell, toggles check boxes, presses buttons, resizes columns by dragging a header
' edge, and raises the events the forms handle (CellClick, CellDoubleClick, EnterCell, LeaveCell,
' ButtonClicked, TopChange, LeftChange, ColumnWidthChanged, Expand, ChildViewCreated, ...).
Imports System.ComponentModel
Imports System.Drawing
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Private Const TabHeight As Integer = 20
        Private ReadOnly mSheets As SheetViewCollection
        Private mActiveSheetIndex As Integer
        Private mTopRow As Integer
        Private mLeftCol As Integer
        Private ReadOnly mVScroll As New VScrollBar()
        Private ReadOnly mHScroll As New HScrollBar()
        Private ReadOnly mEditor As New TextBox()
        Private mEditRow As Integer = -1
        Private mEditCol As Integer = -1
        Private mEditSheet As SheetView
        Private mInitializing As Boolean
        Private mLayoutPending As Boolean
        Private mSyncing As Boolean
        Private mResizeCol As Integer = -1
        Private mDragAnchorRow As Integer = -1
        Private mResizeIsRow As Boolean
        Private mResizeStartX As Integer
        Private mResizeStartW As Single
        Private mActiveView As SpreadView
        Private mSortAscending As New Dictionary(Of Integer, Boolean)
        Private ReadOnly mInputMaps As New Dictionary(Of InputMapMode, InputMap)
        Private mBorderStyle As BorderStyle = BorderStyle.Fixed3D

        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event EnterCell As EventHandler(Of EnterCellEventArgs)
        Public Event LeaveCell As EventHandler(Of LeaveCellEventArgs)
        Public Event TopChange As EventHandler(Of TopChangeEventArgs)
        Public Event LeftChange As EventHandler(Of LeftChangeEventArgs)
        Public Event ColumnWidthChanged As EventHandler(Of ColumnWidthChangedEventArgs)
        Public Event RowHeightChanged As EventHandler(Of RowHeightChangedEventArgs)
        Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
        Public Event AutoSortedColumn As EventHandler(Of AutoSortedColumnEventArgs)
        Public Event SelectionChanged As EventHandler(Of SelectionChangedEventArgs)
        Public Event Expand As EventHandler(Of ExpandEventArgs)
        Public Event ChildViewCreated As EventHandler(Of ChildViewCreatedEventArgs)
        Public Event ChildWorkbookCreated As EventHandler(Of ChildWorkbookCreatedEventArgs)
        Public Event ActiveSpreadViewChanged As EventHandler
        Public Event ActiveSheetChanged As EventHandler

        Public Sub New()
            mSheets = New SheetViewCollection(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.Selectable Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = SystemColors.Control
            mVScroll.Dock = DockStyle.Right
            mHScroll.Dock = DockStyle.Bottom
            mVScroll.Visible = False : mHScroll.Visible = False
            AddHandler mVScroll.ValueChanged, Sub() If Not mSyncing Then SetTop(mVScroll.Value, True)
            AddHandler mHScroll.ValueChanged, Sub() If Not mSyncing Then SetLeft(mHScroll.Value, True)
            mEditor.Visible = False
            mEditor.BorderStyle = Windows.Forms.BorderStyle.None
            AddHandler mEditor.KeyDown, AddressOf Editor_KeyDown
            AddHandler mEditor.LostFocus, Sub() If Not ContainsFocus Then StopCellEditing()
            Controls.Add(mEditor)
            Controls.Add(mVScroll)
            Controls.Add(mHScroll)
        End Sub

#Region "properties"
        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return mSheets
            End Get
        End Property

        Public ReadOnly Property NamedStyles As New NamedStyleCollection()

        Public Property ActiveSheetIndex As Integer
            Get
                Return If(mSheets.Count = 0, -1, Math.Min(mActiveSheetIndex, mSheets.Count - 1))
            End Get
            Set(v As Integer)
                ' As in Spread, a hidden sheet is not made active: the next visible sheet after it is.
                If Not mInitializing Then
                    Dim vis = v
                    While vis >= 0 AndAlso vis < mSheets.Count AndAlso Not mSheets(vis).Visible
                        vis += 1
                    End While
                    If vis < mSheets.Count Then v = vis
                End If
                If v = mActiveSheetIndex Then Return
                StopCellEditing()
                mActiveSheetIndex = v
                mTopRow = 0 : mLeftCol = 0
                mActiveView = Nothing
                If Not mInitializing Then RaiseEvent ActiveSheetChanged(Me, EventArgs.Empty)
                UpdateScrollBars()
                Invalidate()
            End Set
        End Property

        Public Property ActiveSheet As SheetView
            Get
                Dim i = ActiveSheetIndex
                Return If(i < 0, Nothing, mSheets(i))
            End Get
            Set(v As SheetView)
                Dim i = mSheets.IndexOf(v)
                If i >= 0 Then ActiveSheetIndex = i
            End Set
        End Property

        Public Property SelectionBlockOptions As SelectionBlockOptions = SelectionBlockOptions.Cells Or SelectionBlockOptions.Rows Or SelectionBlockOptions.Columns
        ''' <summary>
        ''' AutoClipboard is only stored here, and no key copies, cuts or pastes. Spread, with
        ''' AutoClipboard on, handles the clipboard shortcut keys itself.
        ''' </summary>
        Public Property AutoClipboard As Boolean = True
        ''' <summary>
        ''' AllowUserZoom is only stored here, and the wheel always scrolls (see OnMouseWheel).
        ''' Spread, with AllowUserZoom on, zooms the sheet when Ctrl is held while turning the
        ''' wheel.
        ''' </summary>
        Public Property AllowUserZoom As Boolean = True
        Public Property RetainSelectionBlock As Boolean = True
        Public Property VisualStyles As VisualStyles = VisualStyles.Auto
        Public Property TextTipAppearance As New TipAppearance()
        ''' <summary>
        ''' TextTipPolicy is only stored here, and no text tip is ever shown. Spread shows text tips
        ''' when the policy is Floating or Fixed.
        ''' </summary>
        Public Property TextTipPolicy As TextTipPolicy = TextTipPolicy.Off
        ''' <summary>
        ''' Both split box policies are only stored here: no split box is drawn and the grid keeps a
        ''' single viewport. Spread draws split boxes that let the user divide the view into
        ''' viewports.
        ''' </summary>
        Public Property RowSplitBoxPolicy As SplitBoxPolicy = SplitBoxPolicy.AsNeeded
        Public Property ColumnSplitBoxPolicy As SplitBoxPolicy = SplitBoxPolicy.AsNeeded
        Public ReadOnly Property HorizontalScrollBar As New ScrollBarInfo()
        Public ReadOnly Property VerticalScrollBar As New ScrollBarInfo()
        Public ReadOnly Property TabStrip As New TabStrip()
        ''' <summary>
        ''' TabStripRatio is only stored here. The tabs get a strip of their own, TabHeight pixels
        ''' high, above or below the grid. In Spread the ratio sets how much of the horizontal
        ''' scroll bar's width the tab strip takes.
        ''' </summary>
        Public Property TabStripRatio As Double = 0.5
        Public Property TabStripPlacement As TabStripPlacement = TabStripPlacement.Bottom

        Private mTabStripPolicy As TabStripPolicy = TabStripPolicy.AsNeeded
        Public Property TabStripPolicy As TabStripPolicy
            Get
                Return mTabStripPolicy
            End Get
            Set(v As TabStripPolicy)
                mTabStripPolicy = v
                LayoutChanged()
            End Set
        End Property

        Private mHPolicy As ScrollBarPolicy = ScrollBarPolicy.AsNeeded
        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mHPolicy
            End Get
            Set(v As ScrollBarPolicy)
                mHPolicy = v
                LayoutChanged()
            End Set
        End Property

        Private mVPolicy As ScrollBarPolicy = ScrollBarPolicy.AsNeeded
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
            Get
                Return mVPolicy
            End Get
            Set(v As ScrollBarPolicy)
                mVPolicy = v
                LayoutChanged()
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return mBorderStyle
            End Get
            Set(v As BorderStyle)
                mBorderStyle = v
                Invalidate()
            End Set
        End Property

        ''' <summary>Binds the active sheet.</summary>
        Public Property DataSource As Object
            Get
                Return ActiveSheet?.DataSource
            End Get
            Set(v As Object)
                If ActiveSheet IsNot Nothing Then ActiveSheet.DataSource = v
            End Set
        End Property

        Public Function GetInputMap(mode As InputMapMode) As InputMap
            Dim m As InputMap = Nothing
            If Not mInputMaps.TryGetValue(mode, m) Then
                m = New InputMap()
                mInputMaps(mode) = m
            End If
            Return m
        End Function

        Public Function GetRootWorkbook() As SpreadView
            Return New SpreadView(Me, Nothing)
        End Function

        Friend Property ActiveView As SpreadView
            Get
                Return If(mActiveView, GetRootWorkbook())
            End Get
            Set(v As SpreadView)
                mActiveView = v
                RaiseEvent ActiveSpreadViewChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Private ReadOnly Property View As SpreadView
            Get
                Return GetRootWorkbook()
            End Get
        End Property
#End Region

#Region "viewports"
        ' Scrolling from code raises no TopChange/LeftChange; the user's scrolling (bars, wheel, keys) does.
        Public Sub SetViewportLeftColumn(columnViewportIndex As Integer, column As Integer)
            ' The viewport index is ignored here, and the single view scrolls. Spread scrolls the
            ' column viewport that the index names.
            SetLeft(column, False)
        End Sub

        ''' <summary>The designer's form: the left column of a sheet's view (the first argument is the sheet).</summary>
        Public Sub SetViewportLeftColumn(sheetIndex As Integer, columnViewportIndex As Integer, column As Integer)
            If sheetIndex = ActiveSheetIndex Then SetLeft(column, False)
        End Sub

        ''' <summary>
        ''' The viewport index is ignored here, and the single view scrolls. Spread scrolls the row
        ''' viewport that the index names.
        ''' </summary>
        Public Sub SetViewportTopRow(rowViewportIndex As Integer, row As Integer)
            SetTop(row, False)
        End Sub

        Public Sub SetViewportTopRow(rowViewportIndex As Integer, columnViewportIndex As Integer, row As Integer)
            SetTop(row, False)
        End Sub

        ''' <summary>The grid has one viewport; this keeps the designer's call.</summary>
        Public Sub SetActiveViewport(rowViewportIndex As Integer, columnViewportIndex As Integer)
        End Sub

        ''' <summary>
        ''' The body is empty, like the two-index form above, so nothing changes. Spread makes the
        ''' named viewport of the named sheet the active one.
        ''' </summary>
        Public Sub SetActiveViewport(sheetIndex As Integer, rowViewportIndex As Integer, columnViewportIndex As Integer)
        End Sub

        Private Sub SetTop(row As Integer, raise As Boolean)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            Dim lastRow = sh.RowCount - 1 - sh.FrozenTrailingRowCount
            Dim maxTop = If(lastRow < sh.FrozenRowCount, sh.FrozenRowCount, FirstForLast(sh, lastRow, Math.Max(1, DataRect().Height - FrozenRowsHeight(sh)), True))
            row = Math.Max(sh.FrozenRowCount, Math.Min(row, maxTop))
            If row = mTopRow Then Return
            Dim old = mTopRow
            mTopRow = row
            PlaceEditor()
            SyncScrollBars()
            Invalidate()
            If raise Then RaiseEvent TopChange(Me, New TopChangeEventArgs(0, old, row))
        End Sub

        Private Sub SetLeft(col As Integer, raise As Boolean)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            Dim maxLeft = If(sh.ColumnCount - 1 < sh.FrozenColumnCount, sh.FrozenColumnCount,
                             FirstForLast(sh, sh.ColumnCount - 1, Math.Max(1, DataRect().Width - FrozenColsWidth(sh)), False))
            col = Math.Max(sh.FrozenColumnCount, Math.Min(col, maxLeft))
            If col = mLeftCol Then Return
            Dim old = mLeftCol
            mLeftCol = col
            PlaceEditor()
            SyncScrollBars()
            Invalidate()
            If raise Then RaiseEvent LeftChange(Me, New LeftChangeEventArgs(0, old, col))
        End Sub

        ''' <summary>Scrolls so that the active cell shows, placed as asked.</summary>
        Public Sub ShowActiveCell(vertical As VerticalPosition, horizontal As HorizontalPosition)
            ShowActive(vertical, horizontal, False)
        End Sub

        Private Sub ShowActive(vertical As VerticalPosition, horizontal As HorizontalPosition, raise As Boolean)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            ShowRow(sh.ActiveRowIndex, vertical, raise)
            ShowColumn(sh.ActiveColumnIndex, horizontal, raise)
        End Sub

        Private Sub ShowRow(row As Integer, pos As VerticalPosition, raise As Boolean)
            Dim sh = ActiveSheet
            If row < sh.FrozenRowCount OrElse row >= sh.RowCount Then Return
            Dim avail = DataRect().Height - FrozenRowsHeight(sh)
            Select Case pos
                Case VerticalPosition.Top : SetTop(row, raise)
                Case VerticalPosition.Bottom : SetTop(FirstForLast(sh, row, avail, True), raise)
                Case VerticalPosition.Center : SetTop(FirstForLast(sh, row, avail \ 2, True), raise)
                Case Else
                    If row < mTopRow Then
                        SetTop(row, raise)
                    ElseIf Not RowsFit(sh, mTopRow, row, avail) Then
                        SetTop(FirstForLast(sh, row, avail, True), raise)
                    End If
            End Select
        End Sub

        Private Sub ShowColumn(col As Integer, pos As HorizontalPosition, raise As Boolean)
            Dim sh = ActiveSheet
            If col < sh.FrozenColumnCount OrElse col >= sh.ColumnCount Then Return
            Dim avail = DataRect().Width - FrozenColsWidth(sh)
            Select Case pos
                Case HorizontalPosition.Left : SetLeft(col, raise)
                Case HorizontalPosition.Right : SetLeft(FirstForLast(sh, col, avail, False), raise)
                Case HorizontalPosition.Center : SetLeft(FirstForLast(sh, col, avail \ 2, False), raise)
                Case Else
                    If col < mLeftCol Then
                        SetLeft(col, raise)
                    ElseIf Not ColsFit(sh, mLeftCol, col, avail) Then
                        SetLeft(FirstForLast(sh, col, avail, False), raise)
                    End If
            End Select
        End Sub

        Private Function RowsFit(sh As SheetView, first As Integer, last As Integer, avail As Integer) As Boolean
            Dim h = 0
            For r = first To last
                If sh.RowAxis.Visible(r) Then h += RowExtent(sh, r)
            Next
            Return h <= avail
        End Function

        Private Function ColsFit(sh As SheetView, first As Integer, last As Integer, avail As Integer) As Boolean
            Dim w = 0
            For c = first To last
                If sh.ColAxis.Visible(c) Then w += CInt(sh.ColAxis.Size(c))
            Next
            Return w <= avail
        End Function

        ''' <summary>The first row (column) that still shows item "last" within "avail" pixels.</summary>
        Private Function FirstForLast(sh As SheetView, last As Integer, avail As Integer, rows As Boolean) As Integer
            Dim ax = If(rows, sh.RowAxis, sh.ColAxis)
            Dim minI = If(rows, sh.FrozenRowCount, sh.FrozenColumnCount)
            Dim total = 0, first = last
            For i = last To minI Step -1
                If ax.Visible(i) Then total += If(rows, RowExtent(sh, i), CInt(ax.Size(i)))
                If total > avail AndAlso i <> last Then Exit For
                first = i
            Next
            Return first
        End Function
#End Region

#Region "layout"
        Private ReadOnly Property ShowTabs As Boolean
            Get
                Return mTabStripPolicy = TabStripPolicy.Always OrElse (mTabStripPolicy = TabStripPolicy.AsNeeded AndAlso mSheets.Count > 1)
            End Get
        End Property

        Private Function ColHeaderHeight(sh As SheetView) As Integer
            If Not sh.AreaVisible(AreaKind.ColumnHeader) Then Return 0
            Dim ax = sh.StoreOf(AreaKind.ColumnHeader).Rows
            Dim h = 0
            For r = 0 To ax.Count - 1
                If ax.Visible(r) Then h += CInt(ax.Size(r))
            Next
            Return h
        End Function

        Private Function RowHeaderWidth(sh As SheetView) As Integer
            If Not sh.AreaVisible(AreaKind.RowHeader) Then Return 0
            Dim ax = sh.StoreOf(AreaKind.RowHeader).Cols
            Dim w = 0
            For c = 0 To ax.Count - 1
                If ax.Visible(c) Then w += CInt(ax.Size(c))
            Next
            Return w
        End Function

        Private Function FrozenRowsHeight(sh As SheetView) As Integer
            Dim h = 0
            For r = 0 To Math.Min(sh.FrozenRowCount, sh.RowCount) - 1
                If sh.RowAxis.Visible(r) Then h += CInt(sh.RowAxis.Size(r))
            Next
            For r = Math.Max(0, sh.RowCount - sh.FrozenTrailingRowCount) To sh.RowCount - 1
                If sh.RowAxis.Visible(r) Then h += CInt(sh.RowAxis.Size(r))
            Next
            Return h
        End Function

        Private Function FrozenColsWidth(sh As SheetView) As Integer
            Dim w = 0
            For c = 0 To Math.Min(sh.FrozenColumnCount, sh.ColumnCount) - 1
                If sh.ColAxis.Visible(c) Then w += CInt(sh.ColAxis.Size(c))
            Next
            Return w
        End Function

        ''' <summary>The client area left for headers and cells (without scroll bars and tabs).</summary>
        Private Function GridRect() As Rectangle
            Dim r = ClientRectangle
            If mVScroll.Visible Then r.Width -= mVScroll.Width
            If mHScroll.Visible Then r.Height -= mHScroll.Height
            If ShowTabs Then
                If TabStripPlacement = TabStripPlacement.Top Then
                    r.Y += TabHeight : r.Height -= TabHeight
                Else
                    r.Height -= TabHeight
                End If
            End If
            Return r
        End Function

        ''' <summary>Where the cells go.</summary>
        Private Function DataRect() As Rectangle
            Dim g = GridRect()
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return g
            Dim rhw = RowHeaderWidth(sh), chh = ColHeaderHeight(sh)
            Return New Rectangle(g.X + rhw, g.Y + chh, Math.Max(0, g.Width - rhw), Math.Max(0, g.Height - chh))
        End Function

        ''' <summary>Visible rows: index, top, height (frozen rows first, trailing frozen rows at the bottom).</summary>
        Private Function VisibleRows(sh As SheetView) As List(Of Tuple(Of Integer, Integer, Integer))
            Dim res As New List(Of Tuple(Of Integer, Integer, Integer))
            Dim d = DataRect()
            Dim y = d.Top
            Dim trailingStart = Math.Max(0, sh.RowCount - sh.FrozenTrailingRowCount)
            Dim trailH = 0
            For r = trailingStart To sh.RowCount - 1
                If sh.RowAxis.Visible(r) Then trailH += CInt(sh.RowAxis.Size(r))
            Next
            For r = 0 To Math.Min(sh.FrozenRowCount, trailingStart) - 1
                If Not sh.RowAxis.Visible(r) Then Continue For
                Dim h = CInt(sh.RowAxis.Size(r))
                res.Add(Tuple.Create(r, y, h)) : y += h
            Next
            Dim limit = d.Bottom - trailH
            Dim r2 = Math.Max(mTopRow, sh.FrozenRowCount)
            While r2 < trailingStart AndAlso y < limit
                If sh.RowAxis.Visible(r2) Then
                    Dim h = CInt(sh.RowAxis.Size(r2))
                    res.Add(Tuple.Create(r2, y, h)) : y += RowExtent(sh, r2)
                End If
                r2 += 1
            End While
            If trailH > 0 Then
                y = Math.Min(y, limit)
                For r = trailingStart To sh.RowCount - 1
                    If Not sh.RowAxis.Visible(r) Then Continue For
                    Dim h = CInt(sh.RowAxis.Size(r))
                    res.Add(Tuple.Create(r, y, h)) : y += h
                Next
            End If
            Return res
        End Function

        ''' <summary>Visible columns: index, left, width (frozen columns first).</summary>
        Private Function VisibleCols(sh As SheetView) As List(Of Tuple(Of Integer, Integer, Integer))
            Dim res As New List(Of Tuple(Of Integer, Integer, Integer))
            Dim d = DataRect()
            Dim x = d.Left
            For c = 0 To Math.Min(sh.FrozenColumnCount, sh.ColumnCount) - 1
                If Not sh.ColAxis.Visible(c) Then Continue For
                Dim w = CInt(sh.ColAxis.Size(c))
                res.Add(Tuple.Create(c, x, w)) : x += w
            Next
            Dim c2 = Math.Max(mLeftCol, sh.FrozenColumnCount)
            While c2 < sh.ColumnCount AndAlso x < d.Right
                If sh.ColAxis.Visible(c2) Then
                    Dim w = CInt(sh.ColAxis.Size(c2))
                    res.Add(Tuple.Create(c2, x, w)) : x += w
                End If
                c2 += 1
            End While
            Return res
        End Function

        Private Sub UpdateScrollBars()
            If mInitializing Then Return
            Dim sh = ActiveSheet
            If sh Is Nothing Then
                mVScroll.Visible = False : mHScroll.Visible = False
                Return
            End If
            Dim totalH = 0
            For r = 0 To sh.RowCount - 1
                If sh.RowAxis.Visible(r) Then totalH += RowExtent(sh, r)
                If totalH > 100000 Then Exit For
            Next
            Dim totalW = 0
            For c = 0 To sh.ColumnCount - 1
                If sh.ColAxis.Visible(c) Then totalW += CInt(sh.ColAxis.Size(c))
                If totalW > 100000 Then Exit For
            Next
            Dim availH = ClientSize.Height - ColHeaderHeight(sh) - If(ShowTabs, TabHeight, 0)
            Dim availW = ClientSize.Width - RowHeaderWidth(sh)
            Dim needV = totalH > availH, needH = totalW > availW
            mVScroll.Visible = mVPolicy = ScrollBarPolicy.Always OrElse (mVPolicy = ScrollBarPolicy.AsNeeded AndAlso needV)
            mHScroll.Visible = mHPolicy = ScrollBarPolicy.Always OrElse (mHPolicy = ScrollBarPolicy.AsNeeded AndAlso needH)
            SyncScrollBars()
        End Sub

        Private Sub SyncScrollBars()
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            mSyncing = True
            Try
                mVScroll.Minimum = sh.FrozenRowCount
                mVScroll.Maximum = Math.Max(sh.FrozenRowCount, sh.RowCount - 1)
                mVScroll.LargeChange = 10 : mVScroll.SmallChange = 1
                mVScroll.Value = Math.Max(mVScroll.Minimum, Math.Min(mTopRow, mVScroll.Maximum))
                mHScroll.Minimum = sh.FrozenColumnCount
                mHScroll.Maximum = Math.Max(sh.FrozenColumnCount, sh.ColumnCount - 1)
                mHScroll.LargeChange = 3 : mHScroll.SmallChange = 1
                mHScroll.Value = Math.Max(mHScroll.Minimum, Math.Min(mLeftCol, mHScroll.Maximum))
            Finally
                mSyncing = False
            End Try
        End Sub

        Friend Sub SheetChanged(sheet As SheetView)
            If sheet Is ActiveSheet OrElse (sheet.Parent IsNot Nothing AndAlso sheet.Parent Is ActiveSheet) Then LayoutChanged()
        End Sub

        Friend Sub SheetsChanged()
            LayoutChanged()
        End Sub

        ''' <summary>Scroll bars are recomputed once, after a run of changes (or at the next paint).</summary>
        Private Sub LayoutChanged()
            If mInitializing OrElse mLayoutPending Then Return
            Invalidate()
            If Not IsHandleCreated Then Return
            mLayoutPending = True
            BeginInvoke(New MethodInvoker(AddressOf LayoutNow))
        End Sub

        Private Sub LayoutNow()
            If Not mLayoutPending Then Return
            mLayoutPending = False
            UpdateScrollBars()
            SetTop(mTopRow, False)   'rows removed or the view grown: the top row comes back within the rows
            PlaceEditor()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            mLayoutPending = True
            LayoutNow()
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            LayoutChanged()
        End Sub
#End Region

#Region "painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            LayoutNow()
            Dim g = e.Graphics
            Dim sh = ActiveSheet
            Dim gr = GridRect()
            g.Clear(If(sh Is Nothing OrElse sh.GrayAreaBackColor.IsEmpty, SystemColors.ControlDark, sh.GrayAreaBackColor))
            If sh Is Nothing Then Return
            Dim font = Me.Font
            Dim rows = VisibleRows(sh), cols = VisibleCols(sh)
            Dim d = DataRect()
            Dim data = sh.Area(AreaKind.Data)
            g.SetClip(d)
            For Each rr In rows
                For Each cc In cols
                    PaintCell(g, sh, data, rr.Item1, cc.Item1, New Rectangle(cc.Item2, rr.Item2, cc.Item3, rr.Item3), rows, cols, font)
                Next
            Next
            g.ResetClip()
            PaintChildSheets(g, sh, font)
            ' column header rows
            Dim chh = ColHeaderHeight(sh)
            If chh > 0 Then
                Dim ch = sh.Area(AreaKind.ColumnHeader)
                Dim hrows As New List(Of Tuple(Of Integer, Integer, Integer))
                Dim y = gr.Top
                For r = 0 To ch.Store.Rows.Count - 1
                    If Not ch.Store.Rows.Visible(r) Then Continue For
                    Dim h = CInt(ch.Store.Rows.Size(r))
                    hrows.Add(Tuple.Create(r, y, h)) : y += h
                Next
                g.SetClip(New Rectangle(d.Left, gr.Top, d.Width, chh))
                For Each rr In hrows
                    For Each cc In cols
                        PaintCell(g, sh, ch, rr.Item1, cc.Item1, New Rectangle(cc.Item2, rr.Item2, cc.Item3, rr.Item3), hrows, cols, font)
                    Next
                Next
                g.ResetClip()
            End If
            ' row header columns
            Dim rhw = RowHeaderWidth(sh)
            If rhw > 0 Then
                Dim rh = sh.Area(AreaKind.RowHeader)
                Dim hcols As New List(Of Tuple(Of Integer, Integer, Integer))
                Dim x = gr.Left
                For c = 0 To rh.Store.Cols.Count - 1
                    If Not rh.Store.Cols.Visible(c) Then Continue For
                    Dim w = CInt(rh.Store.Cols.Size(c))
                    hcols.Add(Tuple.Create(c, x, w)) : x += w
                Next
                g.SetClip(New Rectangle(gr.Left, d.Top, rhw, d.Height))
                For Each rr In rows
                    For Each cc In hcols
                        PaintCell(g, sh, rh, rr.Item1, cc.Item1, New Rectangle(cc.Item2, rr.Item2, cc.Item3, rr.Item3), rows, hcols, font)
                    Next
                Next
                PaintToggles(g, sh, rows)
                g.ResetClip()
            End If
            If rhw > 0 AndAlso chh > 0 Then
                Dim corner As New Rectangle(gr.Left, gr.Top, rhw, chh)
                Using b As New SolidBrush(If(sh.SheetCornerStyle.BackColor.IsEmpty, SystemColors.Control, sh.SheetCornerStyle.BackColor))
                    g.FillRectangle(b, corner)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, corner.X, corner.Y, corner.Width - 1, corner.Height - 1)
            End If
            PaintTabs(g, gr)
            If mBorderStyle <> BorderStyle.None Then ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
        End Sub

        Private Sub PaintCell(g As Graphics, sh As SheetView, a As AreaRef, r As Integer, c As Integer, rect As Rectangle,
                              rows As List(Of Tuple(Of Integer, Integer, Integer)), cols As List(Of Tuple(Of Integer, Integer, Integer)), font As Font)
            Dim st = a.Store
            Dim span = st.SpanAt(r, c)
            If span IsNot Nothing Then
                If span.Row <> r OrElse span.Column <> c Then
                    ' drawn by its anchor unless the anchor is scrolled away: then the first visible cell draws it
                    Dim anchorShown = rows.Any(Function(x) x.Item1 = span.Row) AndAlso cols.Any(Function(x) x.Item1 = span.Column)
                    If anchorShown Then Return
                    Dim firstRow = rows.FirstOrDefault(Function(x) span.Contains(x.Item1, c))
                    Dim firstCol = cols.FirstOrDefault(Function(x) span.Contains(r, x.Item1))
                    If firstRow Is Nothing OrElse firstCol Is Nothing OrElse firstRow.Item1 <> r OrElse firstCol.Item1 <> c Then Return
                End If
                Dim w = cols.Where(Function(x) x.Item1 >= c AndAlso x.Item1 < span.Column + span.ColumnCount).Sum(Function(x) x.Item3)
                Dim h = rows.Where(Function(x) x.Item1 >= r AndAlso x.Item1 < span.Row + span.RowCount).Sum(Function(x) x.Item3)
                rect = New Rectangle(rect.X, rect.Y, Math.Max(w, rect.Width), Math.Max(h, rect.Height))
                r = span.Row : c = span.Column
            End If
            Dim style = a.Resolve(r, c)
            Dim isData = a.Kind = AreaKind.Data
            Dim back = style.BackColor, fore = If(style.ForeColor.IsEmpty, Color.Black, style.ForeColor)
            If back.IsEmpty Then back = If(isData, Color.White, SystemColors.Control)
            If isData AndAlso IsHighlighted(sh, r, c) Then
                back = If(sh.SelectionBackColor.IsEmpty, SystemColors.Highlight, sh.SelectionBackColor)
                fore = If(sh.SelectionForeColor.IsEmpty, SystemColors.HighlightText, sh.SelectionForeColor)
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rect)
            End Using
            Dim f = If(style.Font, font)
            Dim value = a.GetValue(r, c)
            If isData Then
                Dim merged = False
                If st.Cols.Peek(c)?.MergePolicy = MergePolicy.Always AndAlso r > 0 AndAlso value IsNot Nothing Then
                    merged = Equals(value, a.GetValue(r - 1, c)) AndAlso rows.Any(Function(x) x.Item1 = r - 1)
                End If
                If Not (isData AndAlso r = mEditRow AndAlso c = mEditCol AndAlso sh Is mEditSheet) AndAlso Not merged Then
                    Dim ct = If(style.CellType, DefaultText)
                    ct.Paint(g, rect, value, a.GetText(r, c), fore, f, style.HorizontalAlignment, style.VerticalAlignment)
                End If
            Else
                DefaultText.DrawText(g, rect, a.GetText(r, c), fore, f,
                                     If(style.HorizontalAlignment = CellHorizontalAlignment.General, CellHorizontalAlignment.Center, style.HorizontalAlignment),
                                     If(style.VerticalAlignment = CellVerticalAlignment.General, CellVerticalAlignment.Center, style.VerticalAlignment))
            End If
            ' grid lines: right and bottom edges
            Dim hl = st.HorizontalGridLine, vl = st.VerticalGridLine
            If Not isData Then
                g.DrawLine(SystemPens.ControlDark, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(SystemPens.ControlDark, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            Else
                If vl IsNot Nothing AndAlso vl.Type <> GridLineType.None Then
                    Using p = vl.CreatePen() : g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1) : End Using
                End If
                If hl IsNot Nothing AndAlso hl.Type <> GridLineType.None Then
                    Using p = hl.CreatePen() : g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1) : End Using
                End If
            End If
            If style.Border IsNot Nothing Then style.Border.Draw(g, rect)
            If isData AndAlso r = sh.ActiveRowIndex AndAlso c = sh.ActiveColumnIndex AndAlso (sh.Parent Is Nothing OrElse sh Is ActiveView.GetSheetView()) AndAlso
               sh.OperationMode <> OperationMode.RowMode AndAlso
               sh.OperationMode <> OperationMode.SingleSelect AndAlso sh.OperationMode <> OperationMode.MultiSelect Then
                Using p As New Pen(Color.Black, 2)
                    g.DrawRectangle(p, rect.X + 1, rect.Y + 1, rect.Width - 2, rect.Height - 2)
                End Using
            End If
        End Sub

        Private Shared ReadOnly DefaultText As New TextCellType()

        Private Function IsHighlighted(sh As SheetView, r As Integer, c As Integer) As Boolean
            Select Case sh.OperationMode
                Case OperationMode.RowMode, OperationMode.SingleSelect
                    Return r = sh.ActiveRowIndex
                Case Else
                    If r = sh.ActiveRowIndex AndAlso c = sh.ActiveColumnIndex Then Return False
                    Return sh.IsSelected(r, c)
            End Select
        End Function

        Private Sub PaintTabs(g As Graphics, gr As Rectangle)
            If Not ShowTabs Then Return
            Dim y = If(TabStripPlacement = TabStripPlacement.Top, 0, gr.Bottom)
            Dim x = 2
            For i = 0 To mSheets.Count - 1
                If Not mSheets(i).Visible Then Continue For ' a hidden sheet has no tab
                Dim name = mSheets(i).SheetName
                Dim w = TextRenderer.MeasureText(name, Font).Width + 12
                Dim rect As New Rectangle(x, y, w, TabHeight - 1)
                Dim tab = If(i = ActiveSheetIndex, TabStrip.ActiveSheetTab, TabStrip.DefaultSheetTab)
                Using b As New SolidBrush(tab.BackColor)
                    g.FillRectangle(b, rect)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, rect)
                TextRenderer.DrawText(g, name, Font, rect, tab.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
                x += w
            Next
        End Sub

        Private Function TabAt(pt As Point) As Integer
            If Not ShowTabs Then Return -1
            Dim gr = GridRect()
            Dim y = If(TabStripPlacement = TabStripPlacement.Top, 0, gr.Bottom)
            If pt.Y < y OrElse pt.Y >= y + TabHeight Then Return -1
            Dim x = 2
            For i = 0 To mSheets.Count - 1
                If Not mSheets(i).Visible Then Continue For
                Dim w = TextRenderer.MeasureText(mSheets(i).SheetName, Font).Width + 12
                If pt.X >= x AndAlso pt.X < x + w Then Return i
                x += w
            Next
            Return -1
        End Function
#End Region

#Region "hit testing"
        ''' <summary>Area, row and column at a point (row/column -1 where none).</summary>
        Private Function HitTest(pt As Point, ByRef kind As AreaKind, ByRef row As Integer, ByRef col As Integer) As Boolean
            Dim sh = ActiveSheet
            row = -1 : col = -1 : kind = AreaKind.Data
            If sh Is Nothing Then Return False
            Dim gr = GridRect(), d = DataRect()
            If Not gr.Contains(pt) Then Return False
            If pt.X >= d.Left Then
                Dim hit = VisibleCols(sh).FirstOrDefault(Function(x) pt.X >= x.Item2 AndAlso pt.X < x.Item2 + x.Item3)
                If hit IsNot Nothing Then col = hit.Item1
            Else
                Dim x = gr.Left
                Dim ax = sh.StoreOf(AreaKind.RowHeader).Cols
                For c = 0 To ax.Count - 1
                    If Not ax.Visible(c) Then Continue For
                    If pt.X < x + CInt(ax.Size(c)) Then col = c : Exit For
                    x += CInt(ax.Size(c))
                Next
                kind = AreaKind.RowHeader
            End If
            If pt.Y >= d.Top Then
                Dim hit = VisibleRows(sh).FirstOrDefault(Function(x) pt.Y >= x.Item2 AndAlso pt.Y < x.Item2 + x.Item3)
                If hit IsNot Nothing Then row = hit.Item1
            Else
                Dim y = gr.Top
                Dim ax = sh.StoreOf(AreaKind.ColumnHeader).Rows
                For r = 0 To ax.Count - 1
                    If Not ax.Visible(r) Then Continue For
                    If pt.Y < y + CInt(ax.Size(r)) Then row = r : Exit For
                    y += CInt(ax.Size(r))
                Next
                If kind = AreaKind.RowHeader Then Return False ' the corner
                kind = AreaKind.ColumnHeader
            End If
            Return row >= 0 AndAlso col >= 0
        End Function

        ''' <summary>Where a cell of the active sheet shows, in the grid's client coordinates (empty when scrolled away).</summary>
        Public Function GetCellRectangle(rowViewportIndex As Integer, columnViewportIndex As Integer, row As Integer, column As Integer) As Rectangle
            ' Both viewport indexes are ignored here, and the cell is looked up in the single
            ' view. Spread measures the cell within the viewport the indexes name.
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return Rectangle.Empty
            LayoutNow()
            Return CellRect(sh, row, column)
        End Function

        Private Function CellRect(sh As SheetView, r As Integer, c As Integer) As Rectangle
            Dim rr = VisibleRows(sh).FirstOrDefault(Function(x) x.Item1 = r)
            Dim cc = VisibleCols(sh).FirstOrDefault(Function(x) x.Item1 = c)
            If rr Is Nothing OrElse cc Is Nothing Then Return Rectangle.Empty
            Return New Rectangle(cc.Item2, rr.Item2, cc.Item3, rr.Item3)
        End Function

        ''' <summary>The column whose right edge in the column header (or the row whose bottom edge in the
        ''' row header) is at the point, for resizing; else -1.</summary>
        Private Function ResizeEdgeAt(pt As Point, ByRef isRow As Boolean) As Integer
            Dim sh = ActiveSheet
            isRow = False
            If sh Is Nothing Then Return -1
            Dim d = DataRect(), g = GridRect()
            If pt.Y >= g.Top AndAlso pt.Y < d.Top AndAlso pt.X >= d.Left Then
                For Each cc In VisibleCols(sh)
                    If Math.Abs(pt.X - (cc.Item2 + cc.Item3)) <= 2 AndAlso sh.Columns(cc.Item1).Resizable Then Return cc.Item1
                Next
            ElseIf pt.X >= g.Left AndAlso pt.X < d.Left AndAlso pt.Y >= d.Top Then
                For Each rr In VisibleRows(sh)
                    If Math.Abs(pt.Y - (rr.Item2 + rr.Item3)) <= 2 AndAlso sh.Rows(rr.Item1).Resizable Then isRow = True : Return rr.Item1
                Next
            End If
            Return -1
        End Function
#End Region

#Region "mouse"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            If CanFocus AndAlso Not ContainsFocus Then Focus()
            MyBase.OnMouseDown(e)
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            Dim tabIdx = TabAt(e.Location)
            If tabIdx >= 0 Then
                ActiveSheetIndex = tabIdx
                Return
            End If
            ' a row's +/- box opens or closes its child sheet
            Dim toggleRow = If(e.Button = MouseButtons.Left, ToggleAt(e.Location), -1)
            If toggleRow >= 0 Then
                StopCellEditing()
                Dim expand = Not sh.IsRowExpanded(toggleRow)
                sh.ExpandRow(toggleRow, expand)
                RaiseEvent Expand(Me, New ExpandEventArgs(View, toggleRow, expand))
                Return
            End If
            Dim child As SheetView = Nothing, childKind As AreaKind, childRow, childCol As Integer
            If ChildHitTest(e.Location, child, childKind, childRow, childCol) Then
                ChildClick(child, childKind, childRow, childCol, e)
                Return
            End If
            If e.Button = MouseButtons.Left Then
                Dim isRow As Boolean
                Dim edge = ResizeEdgeAt(e.Location, isRow)
                If edge >= 0 Then
                    mResizeCol = edge : mResizeIsRow = isRow
                    mResizeStartX = If(isRow, e.Y, e.X)
                    mResizeStartW = If(isRow, sh.RowAxis.Size(edge), sh.ColAxis.Size(edge))
                    Capture = True
                    Return
                End If
            End If
            Dim kind As AreaKind, row, col As Integer
            If Not HitTest(e.Location, kind, row, col) Then Return
            Dim args As New CellClickEventArgs(View, row, col, e.X, e.Y, e.Button, kind = AreaKind.ColumnHeader, kind = AreaKind.RowHeader)
            RaiseEvent CellClick(Me, args)
            If args.Cancel Then Return
            ' a click on the sheet's own cells takes the focus back from a child sheet
            If kind = AreaKind.Data AndAlso mActiveView IsNot Nothing AndAlso mActiveView.GetSheetView() IsNot sh Then ActiveView = Nothing
            Select Case kind
                Case AreaKind.Data
                    Dim wasActive = row = sh.ActiveRowIndex AndAlso col = sh.ActiveColumnIndex
                    If Not MoveActiveCell(row, col) Then Return
                    UpdateSelectionOnClick(sh, row, col, ModifierKeys)
                    If e.Button = MouseButtons.Left Then ClickCellType(sh, row, col, wasActive)
                Case AreaKind.RowHeader
                    If sh.OperationMode = OperationMode.MultiSelect OrElse sh.OperationMode = OperationMode.ExtendedSelect Then
                        ' Rows are what these modes select, whatever the block options say.
                        If MoveActiveCell(row, sh.ActiveColumnIndex) Then UpdateSelectionOnClick(sh, row, sh.ActiveColumnIndex, ModifierKeys)
                    ElseIf MoveActiveCell(row, sh.ActiveColumnIndex) AndAlso (SelectionBlockOptions And SelectionBlockOptions.Rows) <> 0 Then
                        sh.Sel.SetSelection(row, -1, 1, -1)
                        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, New CellRange(row, -1, 1, -1)))
                    End If
                Case AreaKind.ColumnHeader
                    If sh.Columns(col).AllowAutoSort AndAlso e.Button = MouseButtons.Left Then
                        StopCellEditing()
                        Dim asc = Not (mSortAscending.ContainsKey(col) AndAlso mSortAscending(col))
                        mSortAscending(col) = asc
                        sh.SortRows(col, asc, True)
                        RaiseEvent AutoSortedColumn(Me, New AutoSortedColumnEventArgs(col, asc))
                    ElseIf (SelectionBlockOptions And SelectionBlockOptions.Columns) <> 0 AndAlso sh.OperationMode <> OperationMode.RowMode AndAlso
                           sh.OperationMode <> OperationMode.ReadOnly Then
                        sh.Sel.SetSelection(-1, col, -1, 1)
                        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, New CellRange(-1, col, -1, 1)))
                    End If
            End Select
            Invalidate()
        End Sub

        Private Sub UpdateSelectionOnClick(sh As SheetView, row As Integer, col As Integer, mods As Keys)
            Dim range As CellRange
            Select Case sh.OperationMode
                Case OperationMode.ReadOnly, OperationMode.Normal
                    If (mods And Keys.Shift) <> 0 AndAlso sh.SelectionCount > 0 AndAlso (SelectionBlockOptions And SelectionBlockOptions.Cells) <> 0 Then
                        Dim s = sh.GetSelection(0)
                        range = New CellRange(Math.Min(s.Row, row), Math.Min(s.Column, col), Math.Abs(row - s.Row) + 1, Math.Abs(col - s.Column) + 1)
                        sh.Sel.SetSelection(range.Row, range.Column, range.RowCount, range.ColumnCount)
                    Else
                        sh.Sel.ClearSelection()
                        Return
                    End If
                Case OperationMode.MultiSelect, OperationMode.ExtendedSelect
                    If (mods And Keys.Control) = 0 Then sh.Sel.ClearSelection()
                    range = New CellRange(row, -1, 1, -1)
                    sh.Sel.AddSelection(row, -1, 1, -1)
                    If sh.OperationMode = OperationMode.ExtendedSelect Then mDragAnchorRow = row
                Case Else
                    range = New CellRange(row, -1, 1, -1)
                    sh.Sel.SetSelection(row, -1, 1, -1)
            End Select
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, range))
        End Sub

        ''' <summary>A click on a check box toggles it; on a button raises ButtonClicked.</summary>
        Private Sub ClickCellType(sh As SheetView, row As Integer, col As Integer, wasActive As Boolean)
            Dim a = sh.Area(AreaKind.Data)
            Dim ct = a.Resolve(row, col).CellType
            If TypeOf ct Is ButtonCellType Then
                If CanEdit(sh, row, col, False) Then RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(View, Nothing, row, col))
            ElseIf TypeOf ct Is CheckBoxCellType Then
                ToggleCheck(sh, row, col)
            End If
        End Sub

        Private Sub ToggleCheck(sh As SheetView, row As Integer, col As Integer)
            If Not CanEdit(sh, row, col, False) Then Return
            Dim a = sh.Area(AreaKind.Data)
            a.SetValue(row, col, Not CheckBoxCellType.IsChecked(a.GetValue(row, col)))
            Invalidate()
            RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(View, Nothing, row, col))
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mResizeCol >= 0 Then
                Dim ax = If(mResizeIsRow, ActiveSheet.RowAxis, ActiveSheet.ColAxis)
                ax.Get(mResizeCol).Size = Math.Max(0, mResizeStartW + If(mResizeIsRow, e.Y, e.X) - mResizeStartX)
                LayoutChanged()
                Return
            End If
            Dim isRow As Boolean
            Dim edge = ResizeEdgeAt(e.Location, isRow)
            Cursor = If(edge < 0, Cursors.Default, If(isRow, Cursors.HSplit, Cursors.VSplit))
            ' Dragging in an ExtendedSelect sheet stretches the last selected block of rows to the row under the mouse.
            Dim kind As AreaKind, row, col As Integer
            Dim sh = ActiveSheet
            If mDragAnchorRow < 0 OrElse e.Button <> MouseButtons.Left OrElse sh Is Nothing OrElse sh.SelectionCount = 0 OrElse
               Not HitTest(e.Location, kind, row, col) OrElse kind = AreaKind.ColumnHeader Then Return
            Dim range As New CellRange(Math.Min(mDragAnchorRow, row), -1, Math.Abs(row - mDragAnchorRow) + 1, -1)
            sh.Sel.Ranges(sh.SelectionCount - 1) = range
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, range))
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            mDragAnchorRow = -1
            If mResizeCol >= 0 Then
                Dim c = mResizeCol
                mResizeCol = -1
                Capture = False
                PlaceEditor()
                If mResizeIsRow Then
                    RaiseEvent RowHeightChanged(Me, New RowHeightChangedEventArgs({New RowHeightChangeExtents(c, c)}))
                Else
                    RaiseEvent ColumnWidthChanged(Me, New ColumnWidthChangedEventArgs(View, {New ColumnWidthChangeExtents(c, c)}))
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim kind As AreaKind, row, col As Integer
            Dim child As SheetView = Nothing
            If ChildHitTest(e.Location, child, kind, row, col) Then
                RaiseEvent CellDoubleClick(Me, New CellClickEventArgs(New SpreadView(Me, child), row, col, e.X, e.Y, e.Button, kind = AreaKind.ColumnHeader, False))
                Return
            End If
            If Not HitTest(e.Location, kind, row, col) Then Return
            Dim args As New CellClickEventArgs(View, row, col, e.X, e.Y, e.Button, kind = AreaKind.ColumnHeader, kind = AreaKind.RowHeader)
            RaiseEvent CellDoubleClick(Me, args)
            If args.Cancel OrElse kind <> AreaKind.Data Then Return
            Dim sh = ActiveSheet
            If sh IsNot Nothing AndAlso row = sh.ActiveRowIndex AndAlso col = sh.ActiveColumnIndex Then StartEdit(Nothing)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            SetTop(mTopRow - Math.Sign(e.Delta) * 3, True)
        End Sub
#End Region

#Region "keyboard"
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down
                    ' a grid with child sheets leaves Up/Down to the form's ProcessDialogKey (the line lookups move between orders and lines there)
                    Return ActiveSheet Is Nothing OrElse Not ActiveSheet.IsHierarchical
                Case Keys.Left, Keys.Right, Keys.Tab, Keys.Enter, Keys.Escape, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return
            If GetInputMap(InputMapMode.WhenFocused).IsDisabled(e.KeyCode, e.Modifiers) OrElse
               GetInputMap(InputMapMode.WhenAncestorOfFocused).IsDisabled(e.KeyCode, e.Modifiers) Then
                e.Handled = True
                Return
            End If
            ' while a child sheet is active, and for Ctrl+Enter (which opens or closes a row), the grid moves nowhere
            If ActiveView.GetSheetView() IsNot sh OrElse (e.KeyCode = Keys.Enter AndAlso e.Control AndAlso sh.IsHierarchical) Then Return
            Dim r = sh.ActiveRowIndex, c = sh.ActiveColumnIndex
            Dim editing = mEditRow >= 0
            Select Case e.KeyCode
                Case Keys.Up : MoveBy(sh, -1, 0)
                Case Keys.Down : MoveBy(sh, 1, 0)
                Case Keys.Left : If Not editing Then MoveBy(sh, 0, -1) Else Return
                Case Keys.Right : If Not editing Then MoveBy(sh, 0, 1) Else Return
                Case Keys.Enter : If e.Shift Then MoveBy(sh, -1, 0) Else MoveBy(sh, 1, 0)
                Case Keys.Tab : MoveTab(sh, Not e.Shift)
                Case Keys.PageDown : MoveBy(sh, 10, 0)
                Case Keys.PageUp : MoveBy(sh, -10, 0)
                Case Keys.Home : If Not editing Then MoveTo(sh, r, FirstVisible(sh, False)) Else Return
                Case Keys.End : If Not editing Then MoveTo(sh, r, LastVisible(sh, False)) Else Return
                Case Keys.Escape
                    If editing Then CancelEdit() Else Return
                Case Keys.F2 : StartEdit(Nothing)
                Case Keys.Space
                    If editing Then Return
                    If sh.OperationMode = OperationMode.MultiSelect Then
                        If sh.Sel.IsSelected(r, c) Then sh.Sel.RemoveRow(r) Else sh.Sel.AddSelection(r, -1, 1, -1)
                        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, New CellRange(r, -1, 1, -1)))
                    End If
                    If TypeOf sh.Area(AreaKind.Data).Resolve(r, c).CellType Is CheckBoxCellType Then ToggleCheck(sh, r, c)
                    If TypeOf sh.Area(AreaKind.Data).Resolve(r, c).CellType Is ButtonCellType AndAlso CanEdit(sh, r, c, False) Then
                        RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(View, Nothing, r, c))
                    End If
                Case Else
                    Return
            End Select
            e.Handled = True
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse mEditRow >= 0 OrElse Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c AndAlso IsCheckOrButton() Then Return
            If StartEdit(e.KeyChar.ToString()) Then e.Handled = True
        End Sub

        Private Function IsCheckOrButton() As Boolean
            Dim sh = ActiveSheet
            If sh Is Nothing Then Return False
            Dim ct = sh.Area(AreaKind.Data).Resolve(sh.ActiveRowIndex, sh.ActiveColumnIndex).CellType
            Return ct IsNot Nothing AndAlso Not ct.EditsText
        End Function

        Private Function FirstVisible(sh As SheetView, rows As Boolean) As Integer
            Dim ax = If(rows, sh.RowAxis, sh.ColAxis)
            For i = 0 To ax.Count - 1
                If ax.Visible(i) Then Return i
            Next
            Return 0
        End Function

        Private Function LastVisible(sh As SheetView, rows As Boolean) As Integer
            Dim ax = If(rows, sh.RowAxis, sh.ColAxis)
            For i = ax.Count - 1 To 0 Step -1
                If ax.Visible(i) Then Return i
            Next
            Return 0
        End Function

        ''' <summary>Moves by rows/columns, skipping hidden ones.</summary>
        Private Sub MoveBy(sh As SheetView, dr As Integer, dc As Integer)
            Dim r = sh.ActiveRowIndex, c = sh.ActiveColumnIndex
            If dr <> 0 Then
                Dim stepR = Math.Sign(dr), n = Math.Abs(dr), nr = r
                While n > 0
                    Dim t = nr + stepR
                    While t >= 0 AndAlso t < sh.RowCount AndAlso Not sh.RowAxis.Visible(t) : t += stepR : End While
                    If t < 0 OrElse t >= sh.RowCount Then Exit While
                    nr = t : n -= 1
                End While
                r = nr
            End If
            If dc <> 0 Then
                Dim t = c + dc
                While t >= 0 AndAlso t < sh.ColumnCount AndAlso Not sh.ColAxis.Visible(t) : t += dc : End While
                If t >= 0 AndAlso t < sh.ColumnCount Then c = t
            End If
            MoveTo(sh, r, c)
        End Sub

        Private Sub MoveTab(sh As SheetView, forward As Boolean)
            Dim r = sh.ActiveRowIndex, c = sh.ActiveColumnIndex
            Dim dc = If(forward, 1, -1)
            Do
                c += dc
                If c >= sh.ColumnCount Then c = 0 : r += 1
                If c < 0 Then c = sh.ColumnCount - 1 : r -= 1
                If r < 0 OrElse r >= sh.RowCount Then Return
            Loop Until sh.ColAxis.Visible(c) AndAlso sh.Cells(r, c).TabStop
            MoveTo(sh, r, c)
        End Sub

        Private Sub MoveTo(sh As SheetView, r As Integer, c As Integer)
            If MoveActiveCell(r, c) Then
                Select Case sh.OperationMode
                    Case OperationMode.RowMode, OperationMode.SingleSelect
                        sh.Sel.SetSelection(r, -1, 1, -1)
                    Case OperationMode.ExtendedSelect
                        ' the keys select the row moved to, as a click does
                        sh.Sel.SetSelection(r, -1, 1, -1)
                        RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(View, New CellRange(r, -1, 1, -1)))
                    Case OperationMode.MultiSelect
                        ' the keys move without changing the chosen rows; Space chooses or lets go the active row
                    Case Else
                        sh.Sel.ClearSelection()
                End Select
                ShowActive(VerticalPosition.Nearest, HorizontalPosition.Nearest, True)
                Invalidate()
            End If
        End Sub

        ''' <summary>Ends an edit, raises LeaveCell (which may cancel) and EnterCell.</summary>
        Private Function MoveActiveCell(row As Integer, col As Integer) As Boolean
            Dim sh = ActiveSheet
            If sh Is Nothing OrElse row < 0 OrElse col < 0 OrElse row >= sh.RowCount OrElse col >= sh.ColumnCount Then Return False
            StopCellEditing()
            Dim oldR = sh.ActiveRowIndex, oldC = sh.ActiveColumnIndex
            If oldR = row AndAlso oldC = col Then Return True
            Dim leave As New LeaveCellEventArgs(View, oldR, oldC, row, col)
            RaiseEvent LeaveCell(Me, leave)
            If leave.Cancel Then Return False
            sh.SetActiveCell(row, col, False)
            RaiseEvent EnterCell(Me, New EnterCellEventArgs(View, row, col))
            Return True
        End Function
#End Region

#Region "editing"
        Private Function CanEdit(sh As SheetView, r As Integer, c As Integer, needText As Boolean) As Boolean
            If Not Enabled Then Return False
            Select Case sh.OperationMode
                Case OperationMode.ReadOnly, OperationMode.SingleSelect, OperationMode.MultiSelect, OperationMode.ExtendedSelect
                    Return False
            End Select
            Dim style = sh.Area(AreaKind.Data).Resolve(r, c)
            If sh.Protect AndAlso style.Locked Then Return False
            Dim ct = style.CellType
            If needText AndAlso ct IsNot Nothing AndAlso Not ct.EditsText Then Return False
            If TypeOf ct Is TextCellType AndAlso DirectCast(ct, TextCellType).ReadOnly Then Return False
            If TypeOf ct Is NumberCellType AndAlso DirectCast(ct, NumberCellType).ReadOnly Then Return False
            Return True
        End Function

        ''' <summary>Opens the TextBox over the active cell (with typed text, or the cell's text).</summary>
        Private Function StartEdit(typed As String) As Boolean
            Dim sh = ActiveSheet
            If sh Is Nothing OrElse mEditRow >= 0 Then Return False
            Dim r = sh.ActiveRowIndex, c = sh.ActiveColumnIndex
            If r >= sh.RowCount OrElse c >= sh.ColumnCount OrElse Not CanEdit(sh, r, c, True) Then Return False
            Dim a = sh.Area(AreaKind.Data)
            Dim style = a.Resolve(r, c)
            Dim ct = style.CellType
            mEditRow = r : mEditCol = c : mEditSheet = sh
            mEditor.Font = If(style.Font, Font)
            mEditor.BackColor = If(style.BackColor.IsEmpty, Color.White, style.BackColor)
            mEditor.ForeColor = If(style.ForeColor.IsEmpty, Color.Black, style.ForeColor)
            mEditor.MaxLength = If(ct Is Nothing, 32767, ct.MaxInputLength())
            Dim tc = TryCast(ct, TextCellType)
            mEditor.CharacterCasing = If(tc Is Nothing, CharacterCasing.Normal, tc.CharacterCasing)
            mEditor.PasswordChar = If(tc Is Nothing, ChrW(0), tc.PasswordChar)
            Dim h = If(style.HorizontalAlignment = CellHorizontalAlignment.General, If(ct Is Nothing, CellHorizontalAlignment.Left, ct.DefaultAlignment), style.HorizontalAlignment)
            mEditor.TextAlign = If(h = CellHorizontalAlignment.Right, Windows.Forms.HorizontalAlignment.Right,
                                   If(h = CellHorizontalAlignment.Center, Windows.Forms.HorizontalAlignment.Center, Windows.Forms.HorizontalAlignment.Left))
            Dim v = a.GetValue(r, c)
            mEditor.Text = If(typed, EditText(ct, v, a.GetText(r, c)))
            ShowActive(VerticalPosition.Nearest, HorizontalPosition.Nearest, True)
            PlaceEditor()
            mEditor.Visible = True
            mEditor.Focus()
            mEditor.SelectionStart = mEditor.Text.Length
            Invalidate()
            Return True
        End Function

        ''' <summary>A number is edited without separators or symbol.</summary>
        Private Shared Function EditText(ct As BaseCellType, value As Object, shown As String) As String
            If TypeOf ct Is NumberCellType AndAlso value IsNot Nothing AndAlso IsNumeric(value) Then
                Return CDec(value).ToString(Globalization.CultureInfo.InvariantCulture)
            End If
            Return shown
        End Function

        Private Sub PlaceEditor()
            If mEditRow < 0 Then Return
            Dim sh = ActiveSheet
            If sh IsNot mEditSheet Then Return
            Dim rect = CellRect(sh, mEditRow, mEditCol)
            If rect.IsEmpty Then
                mEditor.Visible = False
                Return
            End If
            rect.Inflate(-2, -2)
            mEditor.Bounds = rect
            mEditor.Visible = True
        End Sub

        ''' <summary>Ends an edit, keeping what was typed when the cell type accepts it.</summary>
        Public Sub StopCellEditing()
            If mEditRow < 0 Then Return
            Dim sh = mEditSheet, r = mEditRow, c = mEditCol
            mEditRow = -1 : mEditCol = -1 : mEditSheet = Nothing
            Dim hadFocus = mEditor.Focused
            mEditor.Visible = False
            If sh IsNot Nothing AndAlso r < sh.RowCount AndAlso c < sh.ColumnCount Then
                Dim a = sh.Area(AreaKind.Data)
                Dim ct = a.Resolve(r, c).CellType
                Dim txt = mEditor.Text
                If ct Is Nothing OrElse ct.IsValid(txt) Then a.SetText(r, c, txt)
            End If
            If hadFocus Then Focus()
            Invalidate()
        End Sub

        Private Sub CancelEdit()
            mEditRow = -1 : mEditCol = -1 : mEditSheet = Nothing
            mEditor.Visible = False
            Focus()
            Invalidate()
        End Sub

        ''' <summary>Keys in the editor reach the grid's KeyDown (the forms' handlers) and move the cell.</summary>
        Private Sub Editor_KeyDown(sender As Object, e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Up, Keys.Down, Keys.Escape, Keys.PageUp, Keys.PageDown, Keys.F1 To Keys.F12
                    OnKeyDown(e)
                    If e.Handled Then e.SuppressKeyPress = True
            End Select
        End Sub

        Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
            ' Tab and Enter stay in the grid (also while the editor has the focus)
            Dim k = keyData And Keys.KeyCode
            If mEditRow >= 0 AndAlso (k = Keys.Tab OrElse k = Keys.Enter OrElse k = Keys.Escape) Then
                Dim e As New KeyEventArgs(keyData)
                OnKeyDown(e)
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function
#End Region

#Region "hierarchy"
        ' An open row's child sheet is drawn under the row, indented, with its column header and all its rows.
        Private Const ChildIndent As Integer = 16
        Private Const ToggleSize As Integer = 9

        Friend Sub RaiseChildViewCreated(child As SheetView)
            RaiseEvent ChildViewCreated(Me, New ChildViewCreatedEventArgs(child))
        End Sub

        Friend Sub RaiseChildWorkbookCreated(child As SheetView)
            RaiseEvent ChildWorkbookCreated(Me, New ChildWorkbookCreatedEventArgs(New SpreadView(Me, child)))
        End Sub

        ''' <summary>A row's height with its open child sheet under it.</summary>
        Private Function RowExtent(sh As SheetView, r As Integer) As Integer
            Dim h = CInt(sh.RowAxis.Size(r))
            Dim child = sh.ExpandedChild(r)
            If child Is Nothing Then Return h
            h += ColHeaderHeight(child)
            For i = 0 To child.RowCount - 1
                If child.RowAxis.Visible(i) Then h += CInt(child.RowAxis.Size(i))
            Next
            Return h
        End Function

        ''' <summary>The open child sheets shown, each with its place under its row.</summary>
        Private Function ChildBlocks(sh As SheetView) As List(Of Tuple(Of SheetView, Rectangle))
            Dim res As New List(Of Tuple(Of SheetView, Rectangle))
            Dim d = DataRect()
            For Each rr In VisibleRows(sh)
                Dim child = sh.ExpandedChild(rr.Item1)
                If child Is Nothing Then Continue For
                res.Add(Tuple.Create(child, New Rectangle(d.Left + ChildIndent, rr.Item2 + rr.Item3, Math.Max(0, d.Width - ChildIndent),
                                                          RowExtent(sh, rr.Item1) - rr.Item3)))
            Next
            Return res
        End Function

        ''' <summary>Where a child sheet's header rows, rows and columns go in its place (index, position, size).</summary>
        Private Sub ChildLayout(child As SheetView, place As Rectangle, hdrRows As List(Of Tuple(Of Integer, Integer, Integer)),
                                rows As List(Of Tuple(Of Integer, Integer, Integer)), cols As List(Of Tuple(Of Integer, Integer, Integer)))
            Dim y = place.Top
            Dim hax = child.StoreOf(AreaKind.ColumnHeader).Rows
            For r = 0 To If(child.AreaVisible(AreaKind.ColumnHeader), hax.Count, 0) - 1
                If hax.Visible(r) Then hdrRows.Add(Tuple.Create(r, y, CInt(hax.Size(r)))) : y += CInt(hax.Size(r))
            Next
            For r = 0 To child.RowCount - 1
                If child.RowAxis.Visible(r) Then rows.Add(Tuple.Create(r, y, CInt(child.RowAxis.Size(r)))) : y += CInt(child.RowAxis.Size(r))
            Next
            Dim x = place.Left
            For c = 0 To child.ColumnCount - 1
                If child.ColAxis.Visible(c) Then cols.Add(Tuple.Create(c, x, CInt(child.ColAxis.Size(c)))) : x += CInt(child.ColAxis.Size(c))
            Next
        End Sub

        Private Sub PaintChildSheets(g As Graphics, sh As SheetView, font As Font)
            Dim d = DataRect()
            For Each blk In ChildBlocks(sh)
                Dim child = blk.Item1
                Dim hdr As New List(Of Tuple(Of Integer, Integer, Integer)), rows As New List(Of Tuple(Of Integer, Integer, Integer))
                Dim cols As New List(Of Tuple(Of Integer, Integer, Integer))
                ChildLayout(child, blk.Item2, hdr, rows, cols)
                g.SetClip(Rectangle.Intersect(blk.Item2, d))
                For Each part In {Tuple.Create(child.Area(AreaKind.ColumnHeader), hdr), Tuple.Create(child.Area(AreaKind.Data), rows)}
                    For Each rr In part.Item2
                        For Each cc In cols
                            PaintCell(g, child, part.Item1, rr.Item1, cc.Item1, New Rectangle(cc.Item2, rr.Item2, cc.Item3, rr.Item3), part.Item2, cols, font)
                        Next
                    Next
                Next
                g.ResetClip()
            Next
        End Sub

        ''' <summary>The child sheet cell (or column header cell) at a point.</summary>
        Private Function ChildHitTest(pt As Point, ByRef child As SheetView, ByRef kind As AreaKind, ByRef row As Integer, ByRef col As Integer) As Boolean
            Dim sh = ActiveSheet
            If sh Is Nothing OrElse Not sh.IsHierarchical OrElse Not DataRect().Contains(pt) Then Return False
            For Each blk In ChildBlocks(sh)
                If Not blk.Item2.Contains(pt) Then Continue For
                Dim hdr As New List(Of Tuple(Of Integer, Integer, Integer)), rows As New List(Of Tuple(Of Integer, Integer, Integer))
                Dim cols As New List(Of Tuple(Of Integer, Integer, Integer))
                ChildLayout(blk.Item1, blk.Item2, hdr, rows, cols)
                Dim cc = cols.FirstOrDefault(Function(x) pt.X >= x.Item2 AndAlso pt.X < x.Item2 + x.Item3)
                Dim rr = rows.FirstOrDefault(Function(x) pt.Y >= x.Item2 AndAlso pt.Y < x.Item2 + x.Item3)
                Dim hr = hdr.FirstOrDefault(Function(x) pt.Y >= x.Item2 AndAlso pt.Y < x.Item2 + x.Item3)
                If cc Is Nothing OrElse (rr Is Nothing AndAlso hr Is Nothing) Then Return False
                child = blk.Item1 : col = cc.Item1
                kind = If(rr Is Nothing, AreaKind.ColumnHeader, AreaKind.Data)
                row = If(rr Is Nothing, hr.Item1, rr.Item1)
                Return True
            Next
            Return False
        End Function

        ''' <summary>A click in a child sheet: CellClick, then a data cell makes the child sheet's view the active one and its
        ''' cell the active cell (EnterCell).</summary>
        Private Sub ChildClick(child As SheetView, kind As AreaKind, row As Integer, col As Integer, e As MouseEventArgs)
            Dim cv As New SpreadView(Me, child)
            Dim args As New CellClickEventArgs(cv, row, col, e.X, e.Y, e.Button, kind = AreaKind.ColumnHeader, False)
            RaiseEvent CellClick(Me, args)
            If args.Cancel OrElse kind <> AreaKind.Data Then Return
            StopCellEditing()
            If ActiveView.GetSheetView() IsNot child Then ActiveView = cv
            If row <> child.ActiveRowIndex OrElse col <> child.ActiveColumnIndex Then
                child.SetActiveCell(row, col)
                RaiseEvent EnterCell(Me, New EnterCellEventArgs(cv, row, col))
            End If
            Invalidate()
        End Sub

        ''' <summary>The +/- box at the left of the row header of a row with child rows.</summary>
        Private Function ToggleRect(rowTop As Integer, rowHeight As Integer) As Rectangle
            Return New Rectangle(GridRect().Left + 4, rowTop + (rowHeight - ToggleSize) \ 2, ToggleSize, ToggleSize)
        End Function

        Private Sub PaintToggles(g As Graphics, sh As SheetView, rows As List(Of Tuple(Of Integer, Integer, Integer)))
            If Not sh.IsHierarchical OrElse RowHeaderWidth(sh) <= ToggleSize + 4 Then Return
            For Each rr In rows
                If Not sh.HasChildRows(rr.Item1) Then Continue For
                Dim b = ToggleRect(rr.Item2, rr.Item3)
                g.FillRectangle(Brushes.White, b)
                g.DrawRectangle(Pens.DimGray, b)
                g.DrawLine(Pens.Black, b.Left + 2, b.Top + 4, b.Right - 2, b.Top + 4)
                If Not sh.IsRowExpanded(rr.Item1) Then g.DrawLine(Pens.Black, b.Left + 4, b.Top + 2, b.Left + 4, b.Bottom - 2)
            Next
        End Sub

        ''' <summary>The row whose +/- box is at a point, else -1.</summary>
        Private Function ToggleAt(pt As Point) As Integer
            Dim sh = ActiveSheet
            If sh Is Nothing OrElse Not sh.IsHierarchical OrElse RowHeaderWidth(sh) <= ToggleSize + 4 Then Return -1
            For Each rr In VisibleRows(sh)
                Dim b = ToggleRect(rr.Item2, rr.Item3)
                b.Inflate(2, 2)
                If b.Contains(pt) AndAlso sh.HasChildRows(rr.Item1) Then Return rr.Item1
            Next
            Return -1
        End Function
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mInitializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            mInitializing = False
            LayoutChanged()
        End Sub
    End Class
End Namespace
