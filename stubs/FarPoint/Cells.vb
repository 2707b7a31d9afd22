' Stand-in for the FarPoint Spread grid (vendor library not available here): cells, rows and columns.
' Cell, Row and Column are views on a sheet area's storage: over one item or a range (Cells(r1, c1, r2, c2),
' Columns(c1, c2)); a getter reads the first item (a cell's style as it shows, resolved through row,
' column, named style and area default), a setter writes every item of the range.
Imports System.Drawing
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Namespace FarPoint.Win.Spread
    Friend Enum AreaKind
        Data
        ColumnHeader
        RowHeader
        ColumnFooter
    End Enum

    ''' <summary>One area of a sheet as cells, rows and columns see it.</summary>
    Friend Class AreaRef
        Public ReadOnly Sheet As SheetView
        Public ReadOnly Kind As AreaKind

        Public Sub New(sheet As SheetView, kind As AreaKind)
            Me.Sheet = sheet : Me.Kind = kind
        End Sub

        Public ReadOnly Property Store As CellStore
            Get
                Return Sheet.StoreOf(Kind)
            End Get
        End Property

        Public Function NamedStyle(name As String) As NamedStyle
            Return Sheet.FindNamedStyle(name)
        End Function

        ''' <summary>The style a cell shows: cell, row, column, their named styles, then the area default.</summary>
        Public Function Resolve(r As Integer, c As Integer) As GrapeCity.Spreadsheet.Win.BaseStyleInfo
            Dim st = Store
            Dim layers As New List(Of GrapeCity.Spreadsheet.Win.BaseStyleInfo)
            Dim cd = st.Peek(r, c)
            If cd IsNot Nothing Then layers.Add(cd) : layers.Add(NamedStyle(cd.StyleName))
            ' a header takes no style from the sheet's rows/columns it shares (only its own)
            Dim useRows = Kind <> AreaKind.RowHeader, useCols = Kind = AreaKind.Data OrElse Kind = AreaKind.RowHeader
            Dim rd = If(useRows, st.Rows.Peek(r), Nothing)
            If rd IsNot Nothing Then layers.Add(rd) : layers.Add(NamedStyle(rd.StyleName))
            Dim kd = If(useCols, st.Cols.Peek(c), Nothing)
            If kd IsNot Nothing Then layers.Add(kd) : layers.Add(NamedStyle(kd.StyleName))
            If useRows Then layers.Add(st.Rows.DefaultData) : layers.Add(NamedStyle(st.Rows.DefaultData.StyleName))
            If useCols Then layers.Add(st.Cols.DefaultData) : layers.Add(NamedStyle(st.Cols.DefaultData.StyleName))
            layers.Add(st.DefaultStyle) : layers.Add(NamedStyle(st.DefaultStyle.Parent))
            Dim res As New GrapeCity.Spreadsheet.Win.BaseStyleInfo
            Dim lockedSet = False
            For Each l In layers
                If l Is Nothing Then Continue For
                If res.BackColor.IsEmpty Then res.BackColor = l.BackColor
                If res.ForeColor.IsEmpty Then res.ForeColor = l.ForeColor
                If res.Font Is Nothing Then res.Font = l.Font
                If res.HorizontalAlignment = CellHorizontalAlignment.General Then res.HorizontalAlignment = l.HorizontalAlignment
                If res.VerticalAlignment = CellVerticalAlignment.General Then res.VerticalAlignment = l.VerticalAlignment
                If res.CellType Is Nothing Then res.CellType = l.CellType
                If res.CellType Is Nothing AndAlso TypeOf l.Renderer Is BaseCellType Then res.CellType = DirectCast(l.Renderer, BaseCellType)
                If res.Border Is Nothing Then res.Border = l.Border
                If Not lockedSet AndAlso l.LockedSet.HasValue Then res.Locked = l.LockedSet.Value : lockedSet = True
            Next
            Return res
        End Function

        Public Function GetValue(r As Integer, c As Integer) As Object
            Dim cd = Store.Peek(r, c)
            Return If(cd Is Nothing, Nothing, cd.Value)
        End Function

        Public Sub SetValue(r As Integer, c As Integer, v As Object)
            If v Is DBNull.Value Then v = Nothing
            ' a number cell holds a number set in code as its own kind (Double, or Decimal for currency)
            Dim nt = If(Kind = AreaKind.Data AndAlso v IsNot Nothing AndAlso Not TypeOf v Is String, TryCast(Resolve(r, c).CellType, NumberCellType), Nothing)
            If nt IsNot Nothing Then v = nt.ToCellValue(v)
            Store.Get(r, c).Value = v
            If Kind = AreaKind.Data Then Sheet.WriteBack(r, c, v)
        End Sub

        Public Function GetText(r As Integer, c As Integer) As String
            Dim v = GetValue(r, c)
            If Kind <> AreaKind.Data Then Return Sheet.HeaderText(Kind, r, c)
            Dim ct = Resolve(r, c).CellType
            If ct Is Nothing Then Return If(v Is Nothing, "", Convert.ToString(v))
            Return ct.Format(v)
        End Function

        Public Sub SetText(r As Integer, c As Integer, text As String)
            Dim ct = If(Kind = AreaKind.Data, Resolve(r, c).CellType, Nothing)
            SetValue(r, c, If(ct Is Nothing, If(String.IsNullOrEmpty(text), Nothing, CObj(text)), ct.Parse(text)))
        End Sub
    End Class

    ''' <summary>One cell, or every cell of a range.</summary>
    Public Class Cell
        Private ReadOnly A As AreaRef
        Private ReadOnly R1, C1, R2, C2 As Integer

        Friend Sub New(area As AreaRef, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            A = area : Me.R1 = r1 : Me.C1 = c1 : Me.R2 = Math.Max(r1, r2) : Me.C2 = Math.Max(c1, c2)
        End Sub

        Private Sub ForEach(act As Action(Of CellData))
            For r = R1 To R2
                For c = C1 To C2
                    act(A.Store.Get(r, c))
                Next
            Next
            A.Sheet.OnChanged()
        End Sub

        Private ReadOnly Property First As CellData
            Get
                Return A.Store.Peek(R1, C1)
            End Get
        End Property

        Public ReadOnly Property Row As Row
            Get
                Return New Row(A, R1, R2)
            End Get
        End Property

        Public ReadOnly Property Column As Column
            Get
                Return New Column(A, C1, C2)
            End Get
        End Property

        Public Property Value As Object
            Get
                Return A.GetValue(R1, C1)
            End Get
            Set(v As Object)
                For r = R1 To R2
                    For c = C1 To C2
                        A.SetValue(r, c, v)
                    Next
                Next
                A.Sheet.OnChanged()
            End Set
        End Property

        Public Property Text As String
            Get
                Return A.GetText(R1, C1)
            End Get
            Set(v As String)
                For r = R1 To R2
                    For c = C1 To C2
                        A.SetText(r, c, v)
                    Next
                Next
                A.Sheet.OnChanged()
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return A.Resolve(R1, C1).Locked
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.Locked = v)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return A.Resolve(R1, C1).BackColor
            End Get
            Set(v As Color)
                ForEach(Sub(d) d.BackColor = v)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return A.Resolve(R1, C1).ForeColor
            End Get
            Set(v As Color)
                ForEach(Sub(d) d.ForeColor = v)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return A.Resolve(R1, C1).Font
            End Get
            Set(v As Font)
                ForEach(Sub(d) d.Font = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return A.Resolve(R1, C1).HorizontalAlignment
            End Get
            Set(v As CellHorizontalAlignment)
                ForEach(Sub(d) d.HorizontalAlignment = v)
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return A.Resolve(R1, C1).VerticalAlignment
            End Get
            Set(v As CellVerticalAlignment)
                ForEach(Sub(d) d.VerticalAlignment = v)
            End Set
        End Property

        Public Property CellType As BaseCellType
            Get
                Return A.Resolve(R1, C1).CellType
            End Get
            Set(v As BaseCellType)
                ForEach(Sub(d) d.CellType = v)
            End Set
        End Property

        Public Property Border As IBorder
            Get
                Return A.Resolve(R1, C1).Border
            End Get
            Set(v As IBorder)
                ForEach(Sub(d) d.Border = v)
            End Set
        End Property

        Public Property StyleName As String
            Get
                Return First?.StyleName
            End Get
            Set(v As String)
                ForEach(Sub(d) d.StyleName = v)
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return First?.Tag
            End Get
            Set(v As Object)
                ForEach(Sub(d) d.Tag = v)
            End Set
        End Property

        Public Property NoteStyle As NoteStyle
            Get
                Return If(First Is Nothing, NoteStyle.Hidden, First.NoteStyle)
            End Get
            Set(v As NoteStyle)
                ForEach(Sub(d) d.NoteStyle = v)
            End Set
        End Property

        Public Property ParseFormatString As String
            Get
                Return First?.ParseFormatString
            End Get
            Set(v As String)
                ForEach(Sub(d) d.ParseFormatString = v)
            End Set
        End Property

        Public Property ParseFormatInfo As IFormatProvider
            Get
                Return First?.ParseFormatInfo
            End Get
            Set(v As IFormatProvider)
                ForEach(Sub(d) d.ParseFormatInfo = v)
            End Set
        End Property

        Public Property TabStop As Boolean
            Get
                Dim d = First
                If d IsNot Nothing AndAlso d.TabStop.HasValue Then Return d.TabStop.Value
                Return A.Store.Cols.Peek(C1) Is Nothing OrElse A.Store.Cols.Peek(C1).TabStop
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.TabStop = v)
            End Set
        End Property

        Public Property VisualStyles As VisualStyles
            Get
                Return If(First Is Nothing, VisualStyles.Auto, First.VisualStyles)
            End Get
            Set(v As VisualStyles)
                ForEach(Sub(d) d.VisualStyles = v)
            End Set
        End Property

        Public Property ColumnSpan As Integer
            Get
                Dim s = A.Store.Spans.FirstOrDefault(Function(x) x.Row = R1 AndAlso x.Column = C1)
                Return If(s Is Nothing, 1, s.ColumnCount)
            End Get
            Set(v As Integer)
                A.Store.SetSpan(R1, C1, RowSpan, v)
                A.Sheet.OnChanged()
            End Set
        End Property

        Public Property RowSpan As Integer
            Get
                Dim s = A.Store.Spans.FirstOrDefault(Function(x) x.Row = R1 AndAlso x.Column = C1)
                Return If(s Is Nothing, 1, s.RowCount)
            End Get
            Set(v As Integer)
                A.Store.SetSpan(R1, C1, v, ColumnSpan)
                A.Sheet.OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>The cells of an area: Cells(r, c), Cells(r1, c1, r2, c2), Cells.Get(...).</summary>
    Public Class Cells
        Private ReadOnly A As AreaRef

        Friend Sub New(area As AreaRef)
            A = area
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(A, row, column, row, column)
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(A, row, column, row2, column2)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return Item(row, column)
        End Function

        Public Function [Get](row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Return Item(row, column, row2, column2)
        End Function
    End Class

    ''' <summary>What a row and a column share: one item, a range of them, or the default (index -1).</summary>
    Public MustInherit Class AxisItem
        Friend ReadOnly A As AreaRef
        Friend ReadOnly First, Last As Integer

        Friend Sub New(area As AreaRef, first As Integer, last As Integer)
            A = area : Me.First = first : Me.Last = Math.Max(first, last)
        End Sub

        Friend MustOverride ReadOnly Property Axis As AxisStore

        Friend Sub ForEach(act As Action(Of AxisData))
            For i = First To Last
                act(Axis.Get(i))
            Next
            A.Sheet.OnChanged()
        End Sub

        Friend ReadOnly Property Data As AxisData
            Get
                Return If(First < 0, Axis.DefaultData, Axis.Peek(First))
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return First
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return If(Data Is Nothing, Axis.DefaultData.Visible, Data.Visible)
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.Visible = v)
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                Dim d = Data
                If d IsNot Nothing AndAlso d.Resizable.HasValue Then Return d.Resizable.Value
                Return Axis.DefaultData.Resizable.GetValueOrDefault(True)
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.Resizable = v)
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return If(Data Is Nothing, Axis.DefaultData.Locked, Data.Locked)
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.Locked = v)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return If(Data Is Nothing, Color.Empty, Data.BackColor)
            End Get
            Set(v As Color)
                ForEach(Sub(d) d.BackColor = v)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return If(Data Is Nothing, Color.Empty, Data.ForeColor)
            End Get
            Set(v As Color)
                ForEach(Sub(d) d.ForeColor = v)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return Data?.Font
            End Get
            Set(v As Font)
                ForEach(Sub(d) d.Font = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return If(Data Is Nothing, CellHorizontalAlignment.General, Data.HorizontalAlignment)
            End Get
            Set(v As CellHorizontalAlignment)
                ForEach(Sub(d) d.HorizontalAlignment = v)
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return If(Data Is Nothing, CellVerticalAlignment.General, Data.VerticalAlignment)
            End Get
            Set(v As CellVerticalAlignment)
                ForEach(Sub(d) d.VerticalAlignment = v)
            End Set
        End Property

        Public Property CellType As BaseCellType
            Get
                Return Data?.CellType
            End Get
            Set(v As BaseCellType)
                ForEach(Sub(d) d.CellType = v)
            End Set
        End Property

        Public Property StyleName As String
            Get
                Return Data?.StyleName
            End Get
            Set(v As String)
                ForEach(Sub(d) d.StyleName = v)
            End Set
        End Property

        Public Property VisualStyles As VisualStyles
            Get
                Return If(Data Is Nothing, VisualStyles.Auto, Data.VisualStyles)
            End Get
            Set(v As VisualStyles)
                ForEach(Sub(d) d.VisualStyles = v)
            End Set
        End Property

        Public Property Tag As Object
            Get
                Return Data?.Tag
            End Get
            Set(v As Object)
                ForEach(Sub(d) d.Tag = v)
            End Set
        End Property

        Friend Property SizeValue As Single
            Get
                Return If(First < 0, If(Axis.DefaultData.Size >= 0, Axis.DefaultData.Size, Axis.DefaultSize), Axis.Size(First))
            End Get
            Set(v As Single)
                ForEach(Sub(d) d.Size = v)
            End Set
        End Property
    End Class

    Public Class Column
        Inherits AxisItem

        Friend Sub New(area As AreaRef, first As Integer, last As Integer)
            MyBase.New(area, first, last)
        End Sub

        Friend Overrides ReadOnly Property Axis As AxisStore
            Get
                Return A.Store.Cols
            End Get
        End Property

        Public Property Width As Single
            Get
                Return SizeValue
            End Get
            Set(v As Single)
                SizeValue = v
            End Set
        End Property

        ''' <summary>The column's header text: the header cell of the last column-header row.</summary>
        Public Property Label As String
            Get
                Return A.Sheet.HeaderLabel(AreaKind.ColumnHeader, First)
            End Get
            Set(v As String)
                For i = First To Last
                    A.Sheet.HeaderLabel(AreaKind.ColumnHeader, i) = v
                Next
            End Set
        End Property

        Public Property DataField As String
            Get
                Return Data?.DataField
            End Get
            Set(v As String)
                ForEach(Sub(d) d.DataField = v)
                ' a bound sheet's column shows its field at once (a child sheet is bound before the form names its fields)
                If A.Kind = AreaKind.Data AndAlso First >= 0 Then
                    For i = First To Last
                        A.Sheet.BindDataColumn(i, v)
                    Next
                End If
            End Set
        End Property

        Public Property AllowAutoSort As Boolean
            Get
                Return Data IsNot Nothing AndAlso Data.AllowAutoSort
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.AllowAutoSort = v)
            End Set
        End Property

        Public Property TabStop As Boolean
            Get
                Return Data Is Nothing OrElse Data.TabStop
            End Get
            Set(v As Boolean)
                ForEach(Sub(d) d.TabStop = v)
            End Set
        End Property

        Public Property MergePolicy As MergePolicy
            Get
                Return If(Data Is Nothing, MergePolicy.None, Data.MergePolicy)
            End Get
            Set(v As MergePolicy)
                ForEach(Sub(d) d.MergePolicy = v)
            End Set
        End Property

        ''' <summary>The width that shows the widest text of the column.</summary>
        Public Function GetPreferredWidth() As Single
            Return A.Sheet.PreferredWidth(A, First)
        End Function

        Public Sub Remove()
            A.Sheet.RemoveColumns(First, Last - First + 1)
        End Sub
    End Class

    Public Class Row
        Inherits AxisItem

        Friend Sub New(area As AreaRef, first As Integer, last As Integer)
            MyBase.New(area, first, last)
        End Sub

        Friend Overrides ReadOnly Property Axis As AxisStore
            Get
                Return A.Store.Rows
            End Get
        End Property

        Public Property Height As Single
            Get
                Return SizeValue
            End Get
            Set(v As Single)
                SizeValue = v
            End Set
        End Property

        ''' <summary>The row's header text: the header cell of the last row-header column.</summary>
        Public Property Label As String
            Get
                Return A.Sheet.HeaderLabel(AreaKind.RowHeader, First)
            End Get
            Set(v As String)
                For i = First To Last
                    A.Sheet.HeaderLabel(AreaKind.RowHeader, i) = v
                Next
            End Set
        End Property

        Public Sub Remove()
            A.Sheet.RemoveRows(First, Last - First + 1)
        End Sub
    End Class

    Public Class Columns
        Private ReadOnly A As AreaRef

        Friend Sub New(area As AreaRef)
            A = area
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return New Column(A, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(first As Integer, last As Integer) As Column
            Get
                Return New Column(A, first, last)
            End Get
        End Property

        Public Function [Get](index As Integer) As Column
            Return Item(index)
        End Function

        Public Function [Get](first As Integer, last As Integer) As Column
            Return Item(first, last)
        End Function

        Public ReadOnly Property [Default] As Column
            Get
                Return New Column(A, -1, -1)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return A.Store.Cols.Count
            End Get
            Set(v As Integer)
                A.Sheet.SetAxisCount(A, False, v)
            End Set
        End Property

        Public Sub Add(index As Integer, count As Integer)
            A.Sheet.InsertAxis(A, False, index, count)
        End Sub

        Public Sub Remove(index As Integer, count As Integer)
            A.Sheet.RemoveAxis(A, False, index, count)
        End Sub

        Public Sub Clear()
            A.Sheet.SetAxisCount(A, False, 0)
        End Sub
    End Class

    Public Class Rows
        Private ReadOnly A As AreaRef

        Friend Sub New(area As AreaRef)
            A = area
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return New Row(A, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(first As Integer, last As Integer) As Row
            Get
                Return New Row(A, first, last)
            End Get
        End Property

        Public Function [Get](index As Integer) As Row
            Return Item(index)
        End Function

        Public Function [Get](first As Integer, last As Integer) As Row
            Return Item(first, last)
        End Function

        Public ReadOnly Property [Default] As Row
            Get
                Return New Row(A, -1, -1)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return A.Store.Rows.Count
            End Get
            Set(v As Integer)
                A.Sheet.SetAxisCount(A, True, v)
            End Set
        End Property

        Public Sub Add(index As Integer, count As Integer)
            A.Sheet.InsertAxis(A, True, index, count)
        End Sub

        Public Sub Remove(index As Integer, count As Integer)
            A.Sheet.RemoveAxis(A, True, index, count)
        End Sub

        Public Sub Clear()
            A.Sheet.SetAxisCount(A, True, 0)
        End Sub
    End Class
End Namespace
