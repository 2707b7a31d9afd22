' Stand-in for the FarPoint Spread grid (vendor library not available here): the event data the
' grid hands to the forms' handlers (clicks, entering/leaving cells, scrolling, resizing, buttons).
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    Public Class CellClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property ColumnHeader As Boolean
        Public ReadOnly Property RowHeader As Boolean
        Public Property Cancel As Boolean

        Public Sub New(view As SpreadView, row As Integer, column As Integer, x As Integer, y As Integer, button As MouseButtons,
                       columnHeader As Boolean, rowHeader As Boolean)
            Me.View = view : Me.Row = row : Me.Column = column : Me.X = x : Me.Y = y : Me.Button = button
            Me.ColumnHeader = columnHeader : Me.RowHeader = rowHeader
        End Sub
    End Class

    Public Class EnterCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(view As SpreadView, row As Integer, column As Integer)
            Me.View = view : Me.Row = row : Me.Column = column
        End Sub
    End Class

    Public Class LeaveCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property NewRow As Integer
        Public ReadOnly Property NewColumn As Integer
        Public Property Cancel As Boolean

        Public Sub New(view As SpreadView, row As Integer, column As Integer, newRow As Integer, newColumn As Integer)
            Me.View = view : Me.Row = row : Me.Column = column : Me.NewRow = newRow : Me.NewColumn = newColumn
        End Sub
    End Class

    Public Class TopChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowViewportIndex As Integer
        Public ReadOnly Property OldTop As Integer
        Public ReadOnly Property NewTop As Integer

        Public Sub New(rowViewportIndex As Integer, oldTop As Integer, newTop As Integer)
            Me.RowViewportIndex = rowViewportIndex : Me.OldTop = oldTop : Me.NewTop = newTop
        End Sub
    End Class

    Public Class LeftChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property ColumnViewportIndex As Integer
        Public ReadOnly Property OldLeft As Integer
        Public ReadOnly Property NewLeft As Integer

        Public Sub New(columnViewportIndex As Integer, oldLeft As Integer, newLeft As Integer)
            Me.ColumnViewportIndex = columnViewportIndex : Me.OldLeft = oldLeft : Me.NewLeft = newLeft
        End Sub
    End Class

    ''' <summary>The columns whose width the user changed.</summary>
    Public Class ColumnWidthChangeExtents
        Public ReadOnly Property FirstColumn As Integer
        Public ReadOnly Property LastColumn As Integer

        Public Sub New(firstColumn As Integer, lastColumn As Integer)
            Me.FirstColumn = firstColumn : Me.LastColumn = lastColumn
        End Sub
    End Class

    Public Class RowHeightChangeExtents
        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property LastRow As Integer

        Public Sub New(firstRow As Integer, lastRow As Integer)
            Me.FirstRow = firstRow : Me.LastRow = lastRow
        End Sub
    End Class

    Public Class ColumnWidthChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property ColumnList As ColumnWidthChangeExtents()

        Public Sub New(view As SpreadView, columnList As ColumnWidthChangeExtents())
            Me.View = view : Me.ColumnList = columnList
        End Sub
    End Class

    Public Class RowHeightChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property RowList As RowHeightChangeExtents()

        Public Sub New(rowList As RowHeightChangeExtents())
            Me.RowList = rowList
        End Sub
    End Class

    ''' <summary>A cell's editor (here: a button or check box cell) reported a click.</summary>
    Public Class EditorNotifyEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property EditingControl As Control
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Public Sub New(view As SpreadView, editingControl As Control, row As Integer, column As Integer)
            Me.View = view : Me.EditingControl = editingControl : Me.Row = row : Me.Column = column
        End Sub
    End Class

    Public Class AutoSortedColumnEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property Ascending As Boolean

        Public Sub New(column As Integer, ascending As Boolean)
            Me.Column = column : Me.Ascending = ascending
        End Sub
    End Class

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property Range As CellRange

        Public Sub New(view As SpreadView, range As CellRange)
            Me.View = view : Me.Range = range
        End Sub
    End Class

    Public Class ExpandEventArgs
        Inherits EventArgs
        Public ReadOnly Property View As SpreadView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Expand As Boolean

        Public Sub New(view As SpreadView, row As Integer, expand As Boolean)
            Me.View = view : Me.Row = row : Me.Expand = expand
        End Sub
    End Class

    Public Class ChildViewCreatedEventArgs
        Inherits EventArgs
        Public ReadOnly Property SheetView As SheetView

        Public Sub New(sheetView As SheetView)
            Me.SheetView = sheetView
        End Sub
    End Class

    Public Class ChildWorkbookCreatedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Workbook As SpreadView

        Public Sub New(workbook As SpreadView)
            Me.Workbook = workbook
        End Sub
    End Class
End Namespace
