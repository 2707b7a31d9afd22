' Stand-in for the FarPoint Spread grid (vendor library not available here): the storage behind a sheet.
' A CellStore is one area (data, column header, row header, column footer): cells by (row, column),
' spans, and its row and column axes (sizes, visibility, labels, row/column styles). Axes are shared
' where the grid shares them (the column header uses the sheet's columns, the row header its rows).
Imports System.Drawing
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread.Model
    ''' <summary>A block of cells: top row, left column, row count, column count (-1 = all rows/columns).</summary>
    <Serializable>
    Public Class CellRange
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property RowCount As Integer
        Public ReadOnly Property ColumnCount As Integer

        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        End Sub

        Friend Function Contains(r As Integer, c As Integer) As Boolean
            Dim rowIn = Row = -1 OrElse (r >= Row AndAlso r < Row + RowCount)
            Dim colIn = Column = -1 OrElse (c >= Column AndAlso c < Column + ColumnCount)
            Return rowIn AndAlso colIn
        End Function

        Public Overrides Function ToString() As String
            Return String.Format("R{0}C{1}:{2}x{3}", Row, Column, RowCount, ColumnCount)
        End Function
    End Class

    ''' <summary>The sheet's selection.</summary>
    Public Interface ISheetSelectionModel
        Sub ClearSelection()
        Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
        Property SelectionPolicy As SelectionPolicy
        Property SelectionUnit As SelectionUnit
    End Interface

    <Serializable>
    Friend Class SelectionModel
        Implements ISheetSelectionModel
        Friend ReadOnly Ranges As New List(Of CellRange)
        Public Property SelectionPolicy As SelectionPolicy = SelectionPolicy.MultiRange Implements ISheetSelectionModel.SelectionPolicy
        Public Property SelectionUnit As SelectionUnit = SelectionUnit.Cell Implements ISheetSelectionModel.SelectionUnit
        <NonSerialized> Friend Changed As Action

        Public Sub ClearSelection() Implements ISheetSelectionModel.ClearSelection
            Ranges.Clear()
            If Changed IsNot Nothing Then Changed()
        End Sub

        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer) Implements ISheetSelectionModel.AddSelection
            ' A range added over earlier ranges takes their place, so each cell is held once.
            Dim added As New CellRange(row, column, rowCount, columnCount)
            Ranges.RemoveAll(Function(x) added.Contains(x.Row, x.Column) AndAlso added.Contains(x.Row + x.RowCount - 1, x.Column + x.ColumnCount - 1))
            Ranges.Add(added)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Friend Sub SetSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Ranges.Clear()
            AddSelection(row, column, rowCount, columnCount)
        End Sub

        ''' <summary>Takes a row out of the row ranges that hold it; a range over it is split in two, in its place.</summary>
        Friend Sub RemoveRow(row As Integer)
            For i = Ranges.Count - 1 To 0 Step -1
                Dim x = Ranges(i)
                If x.Row < 0 OrElse row < x.Row OrElse row >= x.Row + x.RowCount Then Continue For
                Ranges.RemoveAt(i)
                If row < x.Row + x.RowCount - 1 Then Ranges.Insert(i, New CellRange(row + 1, x.Column, x.Row + x.RowCount - 1 - row, x.ColumnCount))
                If x.Row < row Then Ranges.Insert(i, New CellRange(x.Row, x.Column, row - x.Row, x.ColumnCount))
            Next
            If Changed IsNot Nothing Then Changed()
        End Sub

        Friend Function IsSelected(row As Integer, column As Integer) As Boolean
            Return Ranges.Any(Function(x) x.Contains(row, column))
        End Function
    End Class

    ''' <summary>The models of a sheet the code reaches (the selection).</summary>
    <Serializable>
    Public Class SheetModels
        Friend Sub New(sel As ISheetSelectionModel)
            Selection = sel
        End Sub

        ''' <summary>
        ''' Only the selection model is offered here; Spread's SheetModels also gives the sheet's
        ''' data, style, span and axis models.
        ''' </summary>
        Public ReadOnly Property Selection As ISheetSelectionModel
    End Class

    ''' <summary>What one row or column carries.</summary>
    <Serializable>
    Friend Class AxisData
        Inherits GrapeCity.Spreadsheet.Win.BaseStyleInfo
        Public Size As Single = -1
        Public Visible As Boolean = True
        Public Resizable As Boolean? = Nothing
        Public DataField As String
        Public AllowAutoSort As Boolean
        Public StyleName As String
        Public Tag As Object
        Public MergePolicy As MergePolicy = MergePolicy.None
        Public TabStop As Boolean = True
    End Class

    ''' <summary>The rows or the columns of an area.</summary>
    <Serializable>
    Friend Class AxisStore
        Public Count As Integer
        Public DefaultSize As Single
        Public ReadOnly DefaultData As New AxisData
        Private ReadOnly mItems As New List(Of AxisData)

        Public Sub New(count As Integer, defaultSize As Single)
            Me.Count = count : Me.DefaultSize = defaultSize
        End Sub

        Public Function Peek(i As Integer) As AxisData
            If i < 0 OrElse i >= mItems.Count Then Return Nothing
            Return mItems(i)
        End Function

        Public Function [Get](i As Integer) As AxisData
            If i < 0 Then Return DefaultData
            While mItems.Count <= i : mItems.Add(Nothing) : End While
            If mItems(i) Is Nothing Then mItems(i) = New AxisData
            Return mItems(i)
        End Function

        Public Function Size(i As Integer) As Single
            Dim d = Peek(i)
            If d IsNot Nothing AndAlso d.Size >= 0 Then Return d.Size
            If DefaultData.Size >= 0 Then Return DefaultData.Size
            Return DefaultSize
        End Function

        Public Function Visible(i As Integer) As Boolean
            Dim d = Peek(i)
            If d IsNot Nothing Then Return d.Visible AndAlso Size(i) > 0
            Return DefaultData.Visible AndAlso Size(i) > 0
        End Function

        Public Sub Insert(at As Integer, n As Integer)
            If at < mItems.Count Then mItems.InsertRange(Math.Max(0, at), Enumerable.Repeat(Of AxisData)(Nothing, n))
            Count += n
        End Sub

        Public Sub Remove(at As Integer, n As Integer)
            If at < mItems.Count Then mItems.RemoveRange(at, Math.Min(n, mItems.Count - at))
            Count = Math.Max(0, Count - n)
        End Sub

        ''' <summary>Reorders: new position i takes the item that stood at order(i).</summary>
        Public Sub Permute(start As Integer, order As IList(Of Integer))
            Dim old = order.Select(Function(o) Peek(o)).ToList()
            For i = 0 To order.Count - 1
                While mItems.Count <= start + i : mItems.Add(Nothing) : End While
                mItems(start + i) = old(i)
            Next
        End Sub

        Public Sub Clear()
            mItems.Clear()
        End Sub
    End Class

    ''' <summary>What one cell carries besides its style.</summary>
    <Serializable>
    Friend Class CellData
        Inherits GrapeCity.Spreadsheet.Win.BaseStyleInfo
        Public Value As Object
        Public StyleName As String
        Public Tag As Object
        Public NoteStyle As NoteStyle
        Public ParseFormatString As String
        Public ParseFormatInfo As IFormatProvider
        Public TabStop As Boolean? = Nothing
    End Class

    ''' <summary>One area of a sheet: cells, spans and the two axes.</summary>
    <Serializable>
    Friend Class CellStore
        Public ReadOnly Rows As AxisStore
        Public ReadOnly Cols As AxisStore
        Public ReadOnly DefaultStyle As New NamedStyle()
        ' cells by row, then by column (a row without cells is Nothing)
        Private mCells As New List(Of Dictionary(Of Integer, CellData))
        Public ReadOnly Spans As New List(Of CellRange)
        Public HorizontalGridLine As New GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229))
        Public VerticalGridLine As New GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229))

        Public Sub New(rows As AxisStore, cols As AxisStore)
            Me.Rows = rows : Me.Cols = cols
        End Sub

        Public Function Peek(r As Integer, c As Integer) As CellData
            If r < 0 OrElse r >= mCells.Count OrElse mCells(r) Is Nothing Then Return Nothing
            Dim d As CellData = Nothing
            mCells(r).TryGetValue(c, d)
            Return d
        End Function

        Public Function [Get](r As Integer, c As Integer) As CellData
            While mCells.Count <= r : mCells.Add(Nothing) : End While
            If mCells(r) Is Nothing Then mCells(r) = New Dictionary(Of Integer, CellData)
            Dim d As CellData = Nothing
            If Not mCells(r).TryGetValue(c, d) Then
                d = New CellData
                mCells(r)(c) = d
            End If
            Return d
        End Function

        Public Sub ClearCells()
            mCells.Clear()
            Spans.Clear()
        End Sub

        Private Sub MoveSpans(map As Func(Of Integer, Integer, Tuple(Of Integer, Integer)))
            Dim sp = Spans.ToList()
            Spans.Clear()
            For Each s In sp
                Dim t = map(s.Row, s.Column)
                If t IsNot Nothing Then Spans.Add(New CellRange(t.Item1, t.Item2, s.RowCount, s.ColumnCount))
            Next
        End Sub

        Public Sub ShiftRows(at As Integer, n As Integer)
            ' n > 0 inserts n rows at "at"; n < 0 removes -n rows from "at"
            If at < mCells.Count Then
                If n > 0 Then mCells.InsertRange(at, Enumerable.Repeat(Of Dictionary(Of Integer, CellData))(Nothing, n))
                If n < 0 Then mCells.RemoveRange(at, Math.Min(-n, mCells.Count - at))
            End If
            MoveSpans(Function(r, c)
                          If r < at Then Return Tuple.Create(r, c)
                          If n < 0 AndAlso r < at - n Then Return Nothing
                          Return Tuple.Create(r + n, c)
                      End Function)
        End Sub

        Public Sub ShiftCols(at As Integer, n As Integer)
            For i = 0 To mCells.Count - 1
                Dim row = mCells(i)
                If row Is Nothing OrElse Not row.Keys.Any(Function(k) k >= at) Then Continue For
                Dim nw As New Dictionary(Of Integer, CellData)
                For Each kv In row
                    If kv.Key < at Then
                        nw(kv.Key) = kv.Value
                    ElseIf n > 0 OrElse kv.Key >= at - n Then
                        nw(kv.Key + n) = kv.Value
                    End If
                Next
                mCells(i) = nw
            Next
            MoveSpans(Function(r, c)
                          If c < at Then Return Tuple.Create(r, c)
                          If n < 0 AndAlso c < at - n Then Return Nothing
                          Return Tuple.Create(r, c + n)
                      End Function)
        End Sub

        ''' <summary>Rows start..start+order.Count-1: new row start+i takes old row order(i).</summary>
        Public Sub PermuteRows(start As Integer, order As IList(Of Integer))
            Dim old = order.Select(Function(o) If(o < mCells.Count, mCells(o), Nothing)).ToList()
            While mCells.Count < start + order.Count : mCells.Add(Nothing) : End While
            For i = 0 To order.Count - 1
                mCells(start + i) = old(i)
            Next
            Dim inv As New Dictionary(Of Integer, Integer)
            For i = 0 To order.Count - 1 : inv(order(i)) = start + i : Next
            MoveSpans(Function(r, c) If(inv.ContainsKey(r), Tuple.Create(inv(r), c), Tuple.Create(r, c)))
        End Sub

        Public Sub PermuteCols(start As Integer, order As IList(Of Integer))
            Dim inv As New Dictionary(Of Integer, Integer)
            For i = 0 To order.Count - 1 : inv(order(i)) = start + i : Next
            For i = 0 To mCells.Count - 1
                Dim row = mCells(i)
                If row Is Nothing Then Continue For
                Dim nw As New Dictionary(Of Integer, CellData)
                For Each kv In row
                    nw(If(inv.ContainsKey(kv.Key), inv(kv.Key), kv.Key)) = kv.Value
                Next
                mCells(i) = nw
            Next
            MoveSpans(Function(r, c) If(inv.ContainsKey(c), Tuple.Create(r, inv(c)), Tuple.Create(r, c)))
        End Sub

        ''' <summary>The span whose anchor is (r, c), or that covers it.</summary>
        Public Function SpanAt(r As Integer, c As Integer) As CellRange
            For Each s In Spans
                If s.Contains(r, c) Then Return s
            Next
            Return Nothing
        End Function

        Public Sub SetSpan(r As Integer, c As Integer, rowCount As Integer, colCount As Integer)
            Spans.RemoveAll(Function(s) s.Row = r AndAlso s.Column = c)
            If rowCount > 1 OrElse colCount > 1 Then Spans.Add(New CellRange(r, c, Math.Max(1, rowCount), Math.Max(1, colCount)))
        End Sub
    End Class
End Namespace
