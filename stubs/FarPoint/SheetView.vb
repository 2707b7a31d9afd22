' Stand-in for the FarPoint Spread grid (vendor library not available here): one sheet of a grid.
' A SheetView holds its data area and header areas (CellStore), sheet-level looks (skin, grid lines,
' colours, frozen rows/columns), the active cell, the selection, row/column insertion, moving, sorting,
' borders and data binding (a snapshot of a DataTable's rows, by DataField or by position), and the
' rows' child sheets (each bound to its row's child rows of the bound DataSet's relation).
Imports System.ComponentModel
Imports System.Drawing
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    ''' <summary>Header and footer areas: their own cells, rows/columns and looks.</summary>
    Public Class SheetArea
        Friend ReadOnly A As AreaRef

        Friend Sub New(area As AreaRef)
            A = area
        End Sub

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(A)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(A)
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(A)
            End Get
        End Property

        Public Property RowCount As Integer
            Get
                Return A.Store.Rows.Count
            End Get
            Set(v As Integer)
                A.Sheet.SetAxisCount(A, True, v)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return A.Store.Cols.Count
            End Get
            Set(v As Integer)
                A.Sheet.SetAxisCount(A, False, v)
            End Set
        End Property

        Public ReadOnly Property DefaultStyle As NamedStyle
            Get
                Return A.Store.DefaultStyle
            End Get
        End Property

        Public Property HorizontalGridLine As GridLine
            Get
                Return A.Store.HorizontalGridLine
            End Get
            Set(v As GridLine)
                A.Store.HorizontalGridLine = v
                A.Sheet.OnChanged()
            End Set
        End Property

        Public Property VerticalGridLine As GridLine
            Get
                Return A.Store.VerticalGridLine
            End Get
            Set(v As GridLine)
                A.Store.VerticalGridLine = v
                A.Sheet.OnChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return A.Sheet.AreaVisible(A.Kind)
            End Get
            Set(v As Boolean)
                A.Sheet.AreaVisible(A.Kind) = v
                A.Sheet.OnChanged()
            End Set
        End Property

        ''' <summary>What a header shows where its cell holds no value.</summary>
        Public Property AutoText As HeaderAutoText
            Get
                Return A.Sheet.AutoTextOf(A.Kind)
            End Get
            Set(v As HeaderAutoText)
                A.Sheet.AutoTextOf(A.Kind) = v
                A.Sheet.OnChanged()
            End Set
        End Property
    End Class

    Public Class ColumnHeader
        Inherits SheetArea
        Friend Sub New(area As AreaRef)
            MyBase.New(area)
        End Sub
    End Class

    Public Class RowHeader
        Inherits SheetArea
        Friend Sub New(area As AreaRef)
            MyBase.New(area)
        End Sub
    End Class

    Public Class ColumnFooter
        Inherits SheetArea
        Friend Sub New(area As AreaRef)
            MyBase.New(area)
        End Sub
    End Class

    Public Class SheetCorner
        Friend Sub New(style As NamedStyle)
            DefaultStyle = style
        End Sub

        Public ReadOnly Property DefaultStyle As NamedStyle
    End Class

    ''' <summary>The filter bar row (kept; not shown by the stand-in).</summary>
    <Serializable>
    Public Class FilterBar
        Public ReadOnly Property DefaultStyle As New NamedStyle()
        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
    End Class

    <Serializable>
    Public Class SheetView
        Implements ISupportInitialize, ISerializeSupport

        <NonSerialized> Private mOwner As FpSpread
        <NonSerialized> Private mAreas As Dictionary(Of AreaKind, AreaRef)
        Private ReadOnly mRowAxis As AxisStore
        Private ReadOnly mColAxis As AxisStore
        Private ReadOnly mData As CellStore
        Private ReadOnly mColHeader As CellStore
        Private ReadOnly mRowHeader As CellStore
        Private ReadOnly mFooter As CellStore
        Private ReadOnly mVisible As New Dictionary(Of AreaKind, Boolean)
        Private ReadOnly mAutoText As New Dictionary(Of AreaKind, HeaderAutoText)
        Private ReadOnly mSelection As New SelectionModel
        Private mSkin As SheetSkin
        Private mActiveRow As Integer
        Private mActiveCol As Integer
        Private mDataSource As Object

        Public Sub New()
            mRowAxis = New AxisStore(500, 20)
            mColAxis = New AxisStore(500, 60)
            mData = New CellStore(mRowAxis, mColAxis)
            mColHeader = New CellStore(New AxisStore(1, 20), mColAxis)
            mRowHeader = New CellStore(mRowAxis, New AxisStore(1, 40))
            mFooter = New CellStore(New AxisStore(1, 20), mColAxis)
            mVisible(AreaKind.ColumnHeader) = True
            mVisible(AreaKind.RowHeader) = True
            mVisible(AreaKind.ColumnFooter) = False
            mAutoText(AreaKind.ColumnHeader) = HeaderAutoText.Letters
            mAutoText(AreaKind.RowHeader) = HeaderAutoText.Numbers
            mAutoText(AreaKind.ColumnFooter) = HeaderAutoText.Blank
            mColHeader.DefaultStyle.BackColor = SystemColors.Control
            mRowHeader.DefaultStyle.BackColor = SystemColors.Control
            mColHeader.DefaultStyle.HorizontalAlignment = CellHorizontalAlignment.Center
            mColHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.Center
            mRowHeader.DefaultStyle.HorizontalAlignment = CellHorizontalAlignment.Center
            mRowHeader.DefaultStyle.VerticalAlignment = CellVerticalAlignment.Center
            mData.DefaultStyle.BackColor = Color.White
            mData.DefaultStyle.ForeColor = Color.Black
            SheetCornerStyle.BackColor = SystemColors.Control
        End Sub

#Region "storage"
        Friend ReadOnly Property RowAxis As AxisStore
            Get
                Return mRowAxis
            End Get
        End Property

        Friend ReadOnly Property ColAxis As AxisStore
            Get
                Return mColAxis
            End Get
        End Property

        Friend Function StoreOf(kind As AreaKind) As CellStore
            Select Case kind
                Case AreaKind.ColumnHeader : Return mColHeader
                Case AreaKind.RowHeader : Return mRowHeader
                Case AreaKind.ColumnFooter : Return mFooter
                Case Else : Return mData
            End Select
        End Function

        Friend Function Area(kind As AreaKind) As AreaRef
            If mAreas Is Nothing Then mAreas = New Dictionary(Of AreaKind, AreaRef)
            Dim a As AreaRef = Nothing
            If Not mAreas.TryGetValue(kind, a) Then
                a = New AreaRef(Me, kind)
                mAreas(kind) = a
            End If
            Return a
        End Function

        Friend Property AreaVisible(kind As AreaKind) As Boolean
            Get
                Return mVisible(kind)
            End Get
            Set(v As Boolean)
                mVisible(kind) = v
            End Set
        End Property

        Friend Property AutoTextOf(kind As AreaKind) As HeaderAutoText
            Get
                Return mAutoText(kind)
            End Get
            Set(v As HeaderAutoText)
                mAutoText(kind) = v
            End Set
        End Property

        Friend Function FindNamedStyle(name As String) As NamedStyle
            If String.IsNullOrEmpty(name) Then Return Nothing
            Dim s = mNamedStyles.Find(name)
            If s Is Nothing AndAlso mOwner IsNot Nothing Then s = mOwner.NamedStyles.Find(name)
            Return s
        End Function

        ''' <summary>The owner grid repaints after a change.</summary>
        Friend Sub OnChanged()
            If mOwner IsNot Nothing Then mOwner.SheetChanged(Me)
        End Sub

        Friend Property Owner As FpSpread
            Get
                Return mOwner
            End Get
            Set(v As FpSpread)
                mOwner = v
                mSelection.Changed = AddressOf OnChanged   ' a change through Models.Selection repaints the grid
            End Set
        End Property

        ''' <summary>Text a header cell shows: its value, else the row/column label, else the auto text.</summary>
        Friend Property HeaderLabel(kind As AreaKind, index As Integer) As String
            Get
                If index < 0 Then Return Nothing
                Dim st = StoreOf(kind)
                ' A label never set reads as the header's own text (its letter or number), as the grid shows it.
                Return If(kind = AreaKind.ColumnHeader, HeaderText(kind, Math.Max(0, st.Rows.Count - 1), index), HeaderText(kind, index, Math.Max(0, st.Cols.Count - 1)))
            End Get
            Set(v As String)
                If index < 0 Then Return
                Dim st = StoreOf(kind)
                Dim d = If(kind = AreaKind.ColumnHeader, st.Get(Math.Max(0, st.Rows.Count - 1), index), st.Get(index, Math.Max(0, st.Cols.Count - 1)))
                d.Value = v
                OnChanged()
            End Set
        End Property

        Friend Function HeaderText(kind As AreaKind, r As Integer, c As Integer) As String
            Dim st = StoreOf(kind)
            Dim v = st.Peek(r, c)?.Value
            If v IsNot Nothing Then Return Convert.ToString(v)
            If kind = AreaKind.ColumnHeader AndAlso r = st.Rows.Count - 1 Then
                Select Case mAutoText(kind)
                    Case HeaderAutoText.Numbers : Return (c + 1).ToString()
                    Case HeaderAutoText.Letters : Return If(ReferenceStyle = ReferenceStyle.R1C1, (c + 1).ToString(), ColumnLetters(c))
                End Select
            ElseIf kind = AreaKind.RowHeader AndAlso c = st.Cols.Count - 1 Then
                If mAutoText(kind) <> HeaderAutoText.Blank Then Return (r + 1).ToString()
            End If
            Return ""
        End Function

        Private Shared Function ColumnLetters(c As Integer) As String
            Dim s = ""
            c += 1
            While c > 0
                Dim m = (c - 1) Mod 26
                s = ChrW(65 + m) & s
                c = (c - m - 1) \ 26
            End While
            Return s
        End Function
#End Region

#Region "areas and counts"
        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Area(AreaKind.Data))
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(Area(AreaKind.Data))
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(Area(AreaKind.Data))
            End Get
        End Property

        Public ReadOnly Property ColumnHeader As ColumnHeader
            Get
                Return New ColumnHeader(Area(AreaKind.ColumnHeader))
            End Get
        End Property

        Public ReadOnly Property RowHeader As RowHeader
            Get
                Return New RowHeader(Area(AreaKind.RowHeader))
            End Get
        End Property

        Public ReadOnly Property ColumnFooter As ColumnFooter
            Get
                Return New ColumnFooter(Area(AreaKind.ColumnFooter))
            End Get
        End Property

        Public ReadOnly Property FilterBar As New FilterBar()
        Public ReadOnly Property DefaultStyle As NamedStyle
            Get
                Return mData.DefaultStyle
            End Get
        End Property
        Public ReadOnly Property SheetCornerStyle As New NamedStyle()
        Public ReadOnly Property FilterBarHeaderStyle As New NamedStyle()
        Public ReadOnly Property ColumnFooterSheetCornerStyle As New NamedStyle()
        Private mNamedStyles As New NamedStyleCollection()
        ''' <summary>A sheet in a grid finds the named styles of its grid, as Spread does.</summary>
        Public Property NamedStyles As NamedStyleCollection
            Get
                Return If(mOwner IsNot Nothing, mOwner.NamedStyles, mNamedStyles)
            End Get
            Set(v As NamedStyleCollection)
                mNamedStyles = v
            End Set
        End Property

        Public Property RowCount As Integer
            Get
                Return mRowAxis.Count
            End Get
            Set(v As Integer)
                SetAxisCount(Area(AreaKind.Data), True, v)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return mColAxis.Count
            End Get
            Set(v As Integer)
                SetAxisCount(Area(AreaKind.Data), False, v)
            End Set
        End Property

        ''' <summary>Sets the row or column count of an area; cells beyond it are dropped.</summary>
        Friend Sub SetAxisCount(a As AreaRef, isRows As Boolean, n As Integer)
            Dim st = a.Store
            Dim ax = If(isRows, st.Rows, st.Cols)
            n = Math.Max(0, n)
            If n < ax.Count Then RemoveAxis(a, isRows, n, ax.Count - n) Else If n > ax.Count Then ax.Count = n
            OnChanged()
        End Sub

        ''' <summary>Inserts rows or columns; on the sheet's own axes every area that shares them shifts too.</summary>
        Friend Sub InsertAxis(a As AreaRef, isRows As Boolean, at As Integer, n As Integer)
            If n <= 0 Then Return
            Dim st = a.Store
            Dim ax = If(isRows, st.Rows, st.Cols)
            ax.Insert(at, n)
            For Each s In {mData, mColHeader, mRowHeader, mFooter}
                If isRows AndAlso s.Rows Is ax Then s.ShiftRows(at, n)
                If Not isRows AndAlso s.Cols Is ax Then s.ShiftCols(at, n)
            Next
            If ax Is mRowAxis AndAlso mActiveRow >= at AndAlso mActiveRow < RowCount - n Then mActiveRow += n
            If ax Is mRowAxis AndAlso mBoundRows IsNot Nothing AndAlso at <= mBoundRows.Count Then mBoundRows.InsertRange(at, Enumerable.Repeat(Of DataRow)(Nothing, n))
            OnChanged()
        End Sub

        Friend Sub RemoveAxis(a As AreaRef, isRows As Boolean, at As Integer, n As Integer)
            Dim st = a.Store
            Dim ax = If(isRows, st.Rows, st.Cols)
            n = Math.Min(n, ax.Count - at)
            If n <= 0 OrElse at < 0 Then Return
            For Each s In {mData, mColHeader, mRowHeader, mFooter}
                If isRows AndAlso s.Rows Is ax Then s.ShiftRows(at, -n)
                If Not isRows AndAlso s.Cols Is ax Then s.ShiftCols(at, -n)
            Next
            ax.Remove(at, n)
            If ax Is mRowAxis AndAlso mBoundRows IsNot Nothing AndAlso at < mBoundRows.Count Then mBoundRows.RemoveRange(at, Math.Min(n, mBoundRows.Count - at))
            If ax Is mRowAxis Then mActiveRow = Math.Max(0, Math.Min(mActiveRow, RowCount - 1))
            If ax Is mColAxis Then mActiveCol = Math.Max(0, Math.Min(mActiveCol, ColumnCount - 1))
            OnChanged()
        End Sub

        Public Sub AddRows(row As Integer, count As Integer)
            InsertAxis(Area(AreaKind.Data), True, row, count)
        End Sub

        Public Sub RemoveRows(row As Integer, count As Integer)
            RemoveAxis(Area(AreaKind.Data), True, row, count)
        End Sub

        Public Sub AddColumns(column As Integer, count As Integer)
            InsertAxis(Area(AreaKind.Data), False, column, count)
        End Sub

        Public Sub RemoveColumns(column As Integer, count As Integer)
            RemoveAxis(Area(AreaKind.Data), False, column, count)
        End Sub

        ''' <summary>Moves a row to another position (with its header, styles and cells).</summary>
        Public Sub MoveRow(fromRow As Integer, toRow As Integer, moveActiveCell As Boolean)
            If fromRow = toRow OrElse fromRow < 0 OrElse toRow < 0 OrElse fromRow >= RowCount OrElse toRow >= RowCount Then Return
            Dim lo = Math.Min(fromRow, toRow), hi = Math.Max(fromRow, toRow)
            Dim order = Enumerable.Range(lo, hi - lo + 1).ToList()
            order.Remove(fromRow)
            order.Insert(toRow - lo, fromRow)
            PermuteSheetRows(lo, order)
            If moveActiveCell AndAlso mActiveRow = fromRow Then mActiveRow = toRow
            OnChanged()
        End Sub

        Public Sub MoveColumn(fromColumn As Integer, toColumn As Integer, moveActiveCell As Boolean)
            If fromColumn = toColumn OrElse fromColumn < 0 OrElse toColumn < 0 OrElse fromColumn >= ColumnCount OrElse toColumn >= ColumnCount Then Return
            Dim lo = Math.Min(fromColumn, toColumn), hi = Math.Max(fromColumn, toColumn)
            Dim order = Enumerable.Range(lo, hi - lo + 1).ToList()
            order.Remove(fromColumn)
            order.Insert(toColumn - lo, fromColumn)
            mData.PermuteCols(lo, order) : mColHeader.PermuteCols(lo, order) : mFooter.PermuteCols(lo, order) : mColAxis.Permute(lo, order)
            If moveActiveCell AndAlso mActiveCol = fromColumn Then mActiveCol = toColumn
            OnChanged()
        End Sub

        Private Sub PermuteSheetRows(start As Integer, order As IList(Of Integer))
            mData.PermuteRows(start, order) : mRowHeader.PermuteRows(start, order) : mRowAxis.Permute(start, order)
            If mBoundRows IsNot Nothing Then
                Dim old = order.Select(Function(o) If(o < mBoundRows.Count, mBoundRows(o), Nothing)).ToList()
                For i = 0 To order.Count - 1
                    If start + i < mBoundRows.Count Then mBoundRows(start + i) = old(i)
                Next
            End If
        End Sub

        ''' <summary>Exchanges the cells of two blocks of the same size (column -1: whole rows, as Spread takes it).</summary>
        Public Sub SwapRange(fromRow As Integer, fromColumn As Integer, toRow As Integer, toColumn As Integer, rowCount As Integer, columnCount As Integer, swapActiveCell As Boolean)
            If fromColumn = -1 Then fromColumn = 0 : toColumn = 0 : columnCount = Me.ColumnCount
            For r = 0 To rowCount - 1
                For c = 0 To columnCount - 1
                    Dim a = mData.Get(fromRow + r, fromColumn + c)
                    Dim b = mData.Get(toRow + r, toColumn + c)
                    Dim t As New CellData
                    CopyCell(a, t) : CopyCell(b, a) : CopyCell(t, b)
                Next
            Next
            If swapActiveCell AndAlso mActiveRow >= fromRow AndAlso mActiveRow < fromRow + rowCount AndAlso mActiveCol >= fromColumn AndAlso mActiveCol < fromColumn + columnCount Then
                mActiveRow += toRow - fromRow : mActiveCol += toColumn - fromColumn
            End If
            OnChanged()
        End Sub

        Private Shared Sub CopyCell(src As CellData, dst As CellData)
            dst.CopyFrom(src)
            dst.Value = src.Value : dst.StyleName = src.StyleName : dst.Tag = src.Tag
            dst.NoteStyle = src.NoteStyle : dst.ParseFormatString = src.ParseFormatString : dst.ParseFormatInfo = src.ParseFormatInfo
        End Sub

        ''' <summary>Sorts whole rows by one column.</summary>
        Public Sub SortRows(column As Integer, ascending As Boolean, showIndicator As Boolean)
            ' The showIndicator argument is ignored in this stub, which draws no sort indicator;
            ' in Spread it shows the sort indicator in the sorted column's header.
            SortRows(0, RowCount, {New SortInfo(column, ascending)})
        End Sub

        Public Sub SortRows(row As Integer, count As Integer, sortInfo As SortInfo())
            Dim order = Enumerable.Range(row, Math.Max(0, Math.Min(count, RowCount - row))).ToList()
            order.Sort(Function(x, y)
                           For Each si In sortInfo
                               Dim d = CompareValues(mData.Peek(x, si.Index)?.Value, mData.Peek(y, si.Index)?.Value)
                               If d <> 0 Then Return If(si.Ascending, d, -d)
                           Next
                           Return x.CompareTo(y)
                       End Function)
            PermuteSheetRows(row, order)
            OnChanged()
        End Sub

        Public Sub SortRange(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer, byRows As Boolean, sortInfo As SortInfo())
            ' With byRows False this stub leaves the range as it is, unlike Spread, which then
            ' sorts the range's columns instead of its rows.
            If Not byRows Then Return
            Dim order = Enumerable.Range(row, rowCount).ToList()
            order.Sort(Function(x, y)
                           For Each si In sortInfo
                               Dim d = CompareValues(mData.Peek(x, si.Index)?.Value, mData.Peek(y, si.Index)?.Value)
                               If d <> 0 Then Return If(si.Ascending, d, -d)
                           Next
                           Return x.CompareTo(y)
                       End Function)
            Dim snap = order.Select(Function(r) Enumerable.Range(column, columnCount).Select(Function(c) mData.Peek(r, c)).ToList()).ToList()
            For i = 0 To order.Count - 1
                For j = 0 To columnCount - 1
                    Dim d As New CellData
                    If snap(i)(j) IsNot Nothing Then CopyCell(snap(i)(j), d)
                    CopyCell(d, mData.Get(row + i, column + j))
                Next
            Next
            OnChanged()
        End Sub

        Friend Shared Function CompareValues(a As Object, b As Object) As Integer
            If a Is Nothing AndAlso b Is Nothing Then Return 0
            If a Is Nothing Then Return -1
            If b Is Nothing Then Return 1
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return CDec(a).CompareTo(CDec(b))
            If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return CDate(a).CompareTo(CDate(b))
            Return String.CompareOrdinal(Convert.ToString(a), Convert.ToString(b))
        End Function
#End Region

#Region "looks"
        Public Property SheetName As String = "Sheet1"
        Public Property ReferenceStyle As ReferenceStyle = ReferenceStyle.A1
        Public Property Protect As Boolean = True
        Public Property Visible As Boolean = True
        Public Property VisualStyles As VisualStyles = VisualStyles.Auto
        Public Property GrayAreaBackColor As Color = SystemColors.ControlDark
        Public Property SelectionBackColor As Color = Color.Empty
        Public Property SelectionForeColor As Color = Color.Empty
        Public Property AllowNoteEdit As Boolean
        Public Property FrozenRowCount As Integer
        Public Property FrozenTrailingRowCount As Integer
        Public Property FrozenColumnCount As Integer
        Public Property OperationMode As OperationMode = OperationMode.Normal
        Public Property RestrictRows As Boolean
        Public Property RestrictColumns As Boolean

        Public Property SelectionPolicy As SelectionPolicy
            Get
                Return mSelection.SelectionPolicy
            End Get
            Set(v As SelectionPolicy)
                mSelection.SelectionPolicy = v
            End Set
        End Property

        Public Property SelectionUnit As SelectionUnit
            Get
                Return mSelection.SelectionUnit
            End Get
            Set(v As SelectionUnit)
                mSelection.SelectionUnit = v
            End Set
        End Property

        ''' <summary>The sheet corner (top left of the headers).</summary>
        Public ReadOnly Property SheetCorner As SheetCorner
            Get
                Return New SheetCorner(SheetCornerStyle)
            End Get
        End Property

        Public Property ColumnHeaderRowCount As Integer
            Get
                Return ColumnHeader.RowCount
            End Get
            Set(v As Integer)
                ColumnHeader.RowCount = v
            End Set
        End Property
        Public Property SheetCornerHorizontalGridLine As GridLine
        Public Property SheetCornerVerticalGridLine As GridLine
        Public Property FilterBarHeaderHorizontalGridLine As GridLine
        Public Property FilterBarHeaderVerticalGridLine As GridLine
        Public Property ColumnFooterSheetCornerHorizontalGridLine As GridLine
        Public Property ColumnFooterSheetCornerVerticalGridLine As GridLine

        Public Property HorizontalGridLine As GridLine
            Get
                Return mData.HorizontalGridLine
            End Get
            Set(v As GridLine)
                mData.HorizontalGridLine = v
                OnChanged()
            End Set
        End Property

        Public Property VerticalGridLine As GridLine
            Get
                Return mData.VerticalGridLine
            End Get
            Set(v As GridLine)
                mData.VerticalGridLine = v
                OnChanged()
            End Set
        End Property

        Public Property ActiveSkin As SheetSkin
            Get
                Return mSkin
            End Get
            Set(v As SheetSkin)
                mSkin = v
                If v IsNot Nothing Then v.Apply(Me)
                OnChanged()
            End Set
        End Property

        ''' <summary>Back to a new sheet's state, as the designer does before setting the sheet up.</summary>
        Public Sub Reset()
            ' This stub clears only the cells and spans of the data area and the column and row
            ' headers, the selection and the active cell. Row and column counts, axis settings,
            ' footer cells, looks and bindings all stay. Spread's Reset returns the sheet's
            ' properties to their defaults.
            mData.ClearCells()
            mColHeader.ClearCells()
            mRowHeader.ClearCells()
            mSelection.Ranges.Clear()
            mActiveRow = 0 : mActiveCol = 0
        End Sub

        Public Sub SetColumnMerge(column As Integer, policy As MergePolicy)
            Columns(column).MergePolicy = policy
        End Sub

        ''' <summary>Draws a border round the outside of a block of cells.</summary>
        Public Sub SetOutlineBorder(range As CellRange, border As IBorder)
            Dim cb = AsComplex(border)
            Dim r2 = range.Row + range.RowCount - 1, c2 = range.Column + range.ColumnCount - 1
            For r = range.Row To r2
                For c = range.Column To c2
                    If r <> range.Row AndAlso r <> r2 AndAlso c <> range.Column AndAlso c <> c2 Then Continue For
                    Dim d = mData.Get(r, c)
                    Dim cur = AsComplex(d.Border)
                    d.Border = New ComplexBorder(If(c = range.Column, cb.Left, cur.Left), If(r = range.Row, cb.Top, cur.Top),
                                                 If(c = c2, cb.Right, cur.Right), If(r = r2, cb.Bottom, cur.Bottom))
                Next
            Next
            OnChanged()
        End Sub

        ''' <summary>Draws the lines inside a block: the border's left side between columns, its bottom (or top) side between rows.</summary>
        Public Sub SetInsideBorder(range As CellRange, border As ComplexBorder)
            Dim vSide = border.Left
            Dim hSide = If(border.Bottom, border.Top)
            Dim r2 = range.Row + range.RowCount - 1, c2 = range.Column + range.ColumnCount - 1
            For r = range.Row To r2
                For c = range.Column To c2
                    Dim d = mData.Get(r, c)
                    Dim cur = AsComplex(d.Border)
                    d.Border = New ComplexBorder(cur.Left, cur.Top, If(c < c2 AndAlso vSide IsNot Nothing, vSide, cur.Right),
                                                 If(r < r2 AndAlso hSide IsNot Nothing, hSide, cur.Bottom))
                Next
            Next
            OnChanged()
        End Sub

        Private Shared Function AsComplex(b As IBorder) As ComplexBorder
            If TypeOf b Is ComplexBorder Then Return DirectCast(b, ComplexBorder)
            Dim lb = TryCast(b, LineBorder)
            If lb Is Nothing Then Return New ComplexBorder(Nothing, Nothing, Nothing, Nothing)
            Dim s As New ComplexBorderSide(lb.Color, lb.Thickness)
            Return New ComplexBorder(If(lb.Left, s, Nothing), If(lb.Top, s, Nothing), If(lb.Right, s, Nothing), If(lb.Bottom, s, Nothing))
        End Function

        ''' <summary>The width that shows a column's widest text (header included).</summary>
        Public Function GetPreferredColumnWidth(column As Integer) As Single
            Return PreferredWidth(Area(AreaKind.Data), column)
        End Function

        Public Function GetPreferredColumnWidth(column As Integer, ignoreHeaders As Boolean) As Single
            Return PreferredWidth(Area(AreaKind.Data), column, ignoreHeaders)
        End Function

        Friend Function PreferredWidth(a As AreaRef, column As Integer, Optional ignoreHeaders As Boolean = False) As Single
            Dim font = If(mOwner?.Font, SystemFonts.DefaultFont)
            Dim w = 0
            For r = 0 To If(ignoreHeaders, -1, mColHeader.Rows.Count - 1)
                w = Math.Max(w, TextRenderer.MeasureText(HeaderText(AreaKind.ColumnHeader, r, column), font).Width)
            Next
            Dim st = a.Store
            For r = 0 To st.Rows.Count - 1
                If st.Peek(r, column) Is Nothing Then Continue For
                w = Math.Max(w, TextRenderer.MeasureText(a.GetText(r, column), If(a.Resolve(r, column).Font, font)).Width)
            Next
            Return w + 6
        End Function
#End Region

#Region "active cell and selection"
        Public Property ActiveRowIndex As Integer
            Get
                Return mActiveRow
            End Get
            Set(v As Integer)
                SetActiveCell(v, mActiveCol)
            End Set
        End Property

        Public Property ActiveColumnIndex As Integer
            Get
                Return mActiveCol
            End Get
            Set(v As Integer)
                SetActiveCell(mActiveRow, v)
            End Set
        End Property

        Public ReadOnly Property ActiveCell As Cell
            Get
                If RowCount = 0 OrElse ColumnCount = 0 Then Return Nothing
                Return Cells(mActiveRow, mActiveCol)
            End Get
        End Property

        Public Sub SetActiveCell(row As Integer, column As Integer)
            SetActiveCell(row, column, True)
        End Sub

        ''' <summary>Moves the active cell (ending an edit first); the grid does not raise EnterCell/LeaveCell for it.</summary>
        Public Sub SetActiveCell(row As Integer, column As Integer, clearSelection As Boolean)
            If mOwner IsNot Nothing Then mOwner.StopCellEditing()
            ' Setting the cell that is already active keeps the selection (the grid sets it before EnterCell).
            If clearSelection AndAlso Not (Math.Max(0, row) = mActiveRow AndAlso Math.Max(0, column) = mActiveCol) Then mSelection.Ranges.Clear()
            mActiveRow = Math.Max(0, row)
            mActiveCol = Math.Max(0, column)
            OnChanged()
        End Sub

        Public ReadOnly Property Models As New SheetModels(mSelection)

        Friend ReadOnly Property Sel As SelectionModel
            Get
                Return mSelection
            End Get
        End Property

        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            mSelection.AddSelection(row, column, rowCount, columnCount)
            OnChanged()
        End Sub

        Public Sub ClearSelection()
            mSelection.ClearSelection()
            OnChanged()
        End Sub

        Public ReadOnly Property SelectionCount As Integer
            Get
                Return mSelection.Ranges.Count
            End Get
        End Property

        Public Function GetSelection(index As Integer) As CellRange
            If index < 0 OrElse index >= mSelection.Ranges.Count Then Return Nothing
            Return mSelection.Ranges(index)
        End Function

        Public Function GetSelections() As CellRange()
            Return mSelection.Ranges.ToArray()
        End Function

        Friend Function IsSelected(r As Integer, c As Integer) As Boolean
            Return mSelection.IsSelected(r, c)
        End Function
#End Region

#Region "data binding"
        Public Sub SetValue(row As Integer, column As Integer, value As Object)
            Cells(row, column).Value = value
        End Sub

        ''' <summary>Names the data field a column shows; on a bound sheet the column shows it at once.</summary>
        Public Sub BindDataColumn(column As Integer, dataField As String)
            mColAxis.Get(column).DataField = dataField
            Dim idx = If(mBoundTable Is Nothing, -1, mBoundTable.Columns.IndexOf(dataField))
            If idx < 0 Then Return
            For r = 0 To mBoundRows.Count - 1
                If mBoundRows(r) Is Nothing OrElse mBoundRows(r).RowState = DataRowState.Deleted Then Continue For
                Dim o = mBoundRows(r)(idx)
                mData.Get(r, column).Value = If(o Is DBNull.Value, Nothing, o)
            Next
            OnChanged()
        End Sub

        ''' <summary>
        ''' DataAutoSizeColumns and DataAutoCellTypes are only stored here, and binding never reads
        ''' them. In Spread, binding uses them to size columns to their data and to choose cell
        ''' types from the data's column types.
        ''' </summary>
        Public Property DataAutoSizeColumns As Boolean = True
        Public Property DataAutoCellTypes As Boolean = True
        Public Property AutoGenerateColumns As Boolean = True

        ''' <summary>A DataTable, DataView or DataSet (its first table): its rows are copied into the sheet.</summary>
        Public Property DataSource As Object
            Get
                Return mDataSource
            End Get
            Set(v As Object)
                ' This stub copies the rows once, when the source is set, so later changes to the
                ' table or view do not show in the sheet. Spread's binding follows the source's
                ' change notifications.
                mDataSource = v
                Dim tbl As DataTable = Nothing
                Dim rowsSrc As IEnumerable(Of DataRow) = Nothing
                If TypeOf v Is DataSet AndAlso DirectCast(v, DataSet).Tables.Count > 0 Then tbl = DirectCast(v, DataSet).Tables(0)
                If TypeOf v Is DataTable Then tbl = DirectCast(v, DataTable)
                If TypeOf v Is DataView Then
                    tbl = DirectCast(v, DataView).Table
                    rowsSrc = DirectCast(v, DataView).Cast(Of DataRowView).Select(Function(x) x.Row).ToList()
                End If
                If tbl Is Nothing Then Return ' unbinding keeps the rows shown
                If rowsSrc Is Nothing Then rowsSrc = tbl.Rows.Cast(Of DataRow).Where(Function(x) x.RowState <> DataRowState.Deleted).ToList()
                ' new rows: the child sheets of the old ones go
                mChildren = Nothing
                mExpanded.Clear()
                BindRows(tbl, rowsSrc.ToList())
            End Set
        End Property

        ''' <summary>Shows the rows of a table, each column its DataField (generated from the table where AutoGenerateColumns).</summary>
        Private Sub BindRows(tbl As DataTable, list As List(Of DataRow))
            If AutoGenerateColumns Then
                ColumnCount = tbl.Columns.Count
                For i = 0 To tbl.Columns.Count - 1
                    mColAxis.Get(i).DataField = tbl.Columns(i).ColumnName
                    HeaderLabel(AreaKind.ColumnHeader, i) = tbl.Columns(i).ColumnName
                Next
            End If
            mBoundRows = Nothing
            RowCount = 0
            RowCount = list.Count
            For c = 0 To ColumnCount - 1
                Dim field = mColAxis.Peek(c)?.DataField
                Dim idx = If(String.IsNullOrEmpty(field), If(AutoGenerateColumns, c, -1), tbl.Columns.IndexOf(field))
                If idx < 0 OrElse idx >= tbl.Columns.Count Then Continue For
                For r = 0 To list.Count - 1
                    Dim o = list(r)(idx)
                    mData.Get(r, c).Value = If(o Is DBNull.Value, Nothing, o)
                Next
            Next
            mBoundTable = tbl
            mBoundRows = list
            OnChanged()
        End Sub

        <NonSerialized> Private mBoundTable As DataTable
        <NonSerialized> Private mBoundRows As List(Of DataRow)

        ''' <summary>A bound sheet writes a cell's new value into its data row (by DataField, or by position).</summary>
        Friend Sub WriteBack(r As Integer, c As Integer, v As Object)
            If mBoundRows Is Nothing OrElse r < 0 OrElse r >= mBoundRows.Count OrElse mBoundRows(r) Is Nothing Then Return
            Dim field = mColAxis.Peek(c)?.DataField
            Dim idx = If(String.IsNullOrEmpty(field), If(AutoGenerateColumns, c, -1), mBoundTable.Columns.IndexOf(field))
            If idx < 0 OrElse idx >= mBoundTable.Columns.Count OrElse mBoundRows(r).RowState = DataRowState.Deleted Then Return
            Try
                Dim col = mBoundTable.Columns(idx)
                mBoundRows(r)(idx) = If(v Is Nothing, DBNull.Value, If(col.DataType.IsInstanceOfType(v), v, Convert.ChangeType(v, col.DataType)))
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentException
                ' a value the column cannot hold stays in the grid only
            End Try
        End Sub
#End Region

#Region "hierarchy"
        <NonSerialized> Private mChildren As Dictionary(Of Integer, SheetView)
        <NonSerialized> Private mParentSheet As SheetView
        Private mParentRow As Integer = -1
        Private ReadOnly mExpanded As New HashSet(Of Integer)

        ''' <summary>The sheet this child sheet belongs to (Nothing on a top sheet).</summary>
        Public ReadOnly Property Parent As SheetView
            Get
                Return mParentSheet
            End Get
        End Property

        Public ReadOnly Property ParentRowIndex As Integer
            Get
                Return mParentRow
            End Get
        End Property

        Public Function IsRowExpanded(row As Integer) As Boolean
            Return mExpanded.Contains(row)
        End Function

        ''' <summary>Opens or closes a row's child sheet (row -1: every row with one); the grid shows an open one under its row.</summary>
        Public Sub ExpandRow(row As Integer, expand As Boolean)
            Dim rowsTo = If(row < 0, Enumerable.Range(0, RowCount), {row})
            For Each r In rowsTo
                If expand Then
                    Dim child = GetChildView(r, 0)
                    If child Is Nothing Then Continue For
                    mExpanded.Add(r)
                    ' the first time it is shown, the grid makes the child sheet's view
                    If Not child.mViewCreated AndAlso mOwner IsNot Nothing Then
                        child.mViewCreated = True
                        mOwner.RaiseChildWorkbookCreated(child)
                    End If
                Else
                    mExpanded.Remove(r)
                End If
            Next
            OnChanged()
        End Sub

        <NonSerialized> Private mViewCreated As Boolean

        ''' <summary>The child sheet of a row, bound to the child rows of the bound DataSet's first relation; a new one raises
        ''' the grid's ChildViewCreated, where the form sets its columns.</summary>
        Public Function GetChildView(row As Integer, relationIndex As Integer) As SheetView
            If mChildren Is Nothing Then mChildren = New Dictionary(Of Integer, SheetView)
            Dim child As SheetView = Nothing
            If mChildren.TryGetValue(row, child) Then Return child
            Dim ds = TryCast(mDataSource, DataSet)
            If ds Is Nothing OrElse ds.Relations.Count <= relationIndex OrElse ds.Tables.Count = 0 Then Return Nothing
            Dim rel = ds.Relations(relationIndex)
            Dim parentRows = ds.Tables(0).Rows.Cast(Of DataRow).Where(Function(x) x.RowState <> DataRowState.Deleted).ToList()
            If row < 0 OrElse row >= parentRows.Count Then Return Nothing
            child = New SheetView With {.mParentSheet = Me, .mParentRow = row, .mOwner = mOwner}
            child.BindRows(rel.ChildTable, parentRows(row).GetChildRows(rel).ToList())
            mChildren(row) = child
            If mOwner IsNot Nothing Then mOwner.RaiseChildViewCreated(child)
            Return child
        End Function

        ''' <summary>A row's open child sheet (Nothing when the row is closed).</summary>
        Friend Function ExpandedChild(row As Integer) As SheetView
            Dim child As SheetView = Nothing
            If mExpanded.Contains(row) AndAlso mChildren IsNot Nothing Then mChildren.TryGetValue(row, child)
            Return child
        End Function

        ''' <summary>Whether a row has child rows to open (the grid shows it a +/- box).</summary>
        Friend Function HasChildRows(row As Integer) As Boolean
            Dim ds = TryCast(mDataSource, DataSet)
            If ds Is Nothing OrElse ds.Relations.Count = 0 OrElse mBoundRows Is Nothing OrElse row < 0 OrElse row >= mBoundRows.Count Then Return False
            Return mBoundRows(row) IsNot Nothing AndAlso mBoundRows(row).GetChildRows(ds.Relations(0)).Length > 0
        End Function

        ''' <summary>Whether the sheet's rows have child sheets (a DataSet with a relation is bound).</summary>
        Friend ReadOnly Property IsHierarchical As Boolean
            Get
                Dim ds = TryCast(mDataSource, DataSet)
                Return ds IsNot Nothing AndAlso ds.Relations.Count > 0
            End Get
        End Property

        Public Function GetChildSheets() As ArrayList
            If mChildren Is Nothing Then Return New ArrayList()
            Return New ArrayList(mChildren.Values.ToArray())
        End Function
#End Region

        ''' <summary>
        ''' BeginInit is empty in this stub, so changes made between BeginInit and EndInit still
        ''' repaint the grid as each one is made.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            OnChanged()
        End Sub
    End Class

    ''' <summary>A sort key: column index and direction.</summary>
    <Serializable>
    Public Class SortInfo
        Public Property Index As Integer
        Public Property Ascending As Boolean

        Public Sub New(index As Integer, ascending As Boolean)
            Me.Index = index : Me.Ascending = ascending
        End Sub
    End Class
End Namespace
