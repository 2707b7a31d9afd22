' Stand-in for the InputMan controls (vendor library not available here): GcComboBox, a multi-column list box
' on a text box. Items are ListItems of SubItems; an item's text is its first sub-item. The list drops down
' (drop-down button, F4, Alt+Down, SwitchDropDown) as a painted list with one column per sub-item, shown on
' the form below the box while the focus stays in the box; a click or Enter picks a row, Esc closes it.
' DropDownList style takes no free text: a typed character picks the next item starting with it. Up/Down step through the items when Spin allows it.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    ''' <summary>One cell of a list row.</summary>
    Public Class SubItem
        Public Sub New()
        End Sub

        ''' <summary>
        ''' This stub keeps only value, format and alignment; the readOnly and visible arguments are
        ''' dropped, unlike InputMan's SubItem, which keeps them as the cell's ReadOnly and Visible
        ''' settings.
        ''' </summary>
        Public Sub New(value As Object, format As String, alignment As ContentAlignment, [readOnly] As Boolean, visible As Boolean)
            Me.Value = value
            Me.Format = format
            Me.Alignment = alignment
        End Sub

        Public Property Value As Object
        Friend Property Format As String
        Friend Property Alignment As ContentAlignment = ContentAlignment.MiddleLeft

        Friend ReadOnly Property Text As String
            Get
                If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
                If Not String.IsNullOrEmpty(Format) AndAlso TypeOf Value Is IFormattable Then Return DirectCast(Value, IFormattable).ToString(Format, Nothing)
                Return Value.ToString()
            End Get
        End Property
    End Class

    Public Class SubItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of SubItem)

        Public Sub AddRange(items As SubItem())
            For Each s In items
                Add(s)
            Next
        End Sub
    End Class

    ''' <summary>One row of a GcComboBox list.</summary>
    Public Class ListItem
        Public Sub New()
        End Sub

        Public Sub New(ParamArray subItems As SubItem())
            Me.SubItems.AddRange(subItems)
        End Sub

        Public ReadOnly Property SubItems As New SubItemCollection()
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        ''' <summary>False: the row is listed greyed and the user can't pick it.</summary>
        Public Property Enabled As Boolean = True
        ''' <summary>The box whose list holds this row (set when added), told when the row's text changes.</summary>
        Friend Owner As GcComboBox

        ''' <summary>The text of the first sub-item (setting it sets that sub-item's value).</summary>
        Public Property Text As String
            Get
                Return If(SubItems.Count = 0, "", SubItems(0).Text)
            End Get
            Set(value As String)
                If SubItems.Count = 0 Then SubItems.Add(New SubItem())
                SubItems(0).Value = value
                If Owner IsNot Nothing Then Owner.OnItemsChanged(Owner.Items.IndexOf(Me), 0)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class ListItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of ListItem)

        Private ReadOnly _owner As GcComboBox

        Friend Sub New(owner As GcComboBox)
            _owner = owner
        End Sub

        ''' <summary>Adds a one-column row with this text.</summary>
        Public Overloads Function Add(text As String) As ListItem
            Dim item As New ListItem(New SubItem With {.Value = text})
            Add(item)
            Return item
        End Function

        Public Sub AddRange(items As ListItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ListItem)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            _owner.OnItemsChanged(index, 1)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.OnItemsChanged(index, -1)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As ListItem)
            MyBase.SetItem(index, item)
            _owner.OnItemsChanged(index, 0)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.OnItemsChanged(-1, 0)
        End Sub
    End Class

    ''' <summary>Header of a list column.</summary>
    Public Class ListHeader
        Public Property AllowResize As Boolean = True
        Public Property BackColor As Color = SystemColors.Control
        Public Property Text As String = ""
    End Class

    ''' <summary>Back colour of list rows (several templates alternate).</summary>
    Public Class ItemTemplate
        Public Property BackColor As Color = SystemColors.Window
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListHeaderPane
        Public Property Visible As Boolean = True
        Public Property Height As Integer = 20
        Public Property BackColor As Color = SystemColors.Control
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListItemStyle
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListGridLines
        Public Property HorizontalLines As Line
        Public Property VerticalLines As Line
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListColumn
        Public Property AutoWidth As Boolean
        Public Property Header As ListHeader
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class StatusBar
        Public Property Text As String = ""
    End Class

    <ToolboxItem(True)>
    Public Class GcComboBox
        Inherits EditBase

        Public Event SelectedIndexChanged As EventHandler
        Public Event DropDownClosed As EventHandler

        Private ReadOnly _items As ListItemCollection
        Private _selectedIndex As Integer = -1
        Private _style As ComboBoxStyle = ComboBoxStyle.DropDown
        Private _list As ListPanel
        Private _settingText As Boolean

        Public Sub New()
            MyBase.New()
            _items = New ListItemCollection(Me)
            SideButtons.Add(New DropDownButton() With {.Name = "DropDownButton"})
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region "settings"
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As ListItemCollection
            Get
                Return _items
            End Get
        End Property

        Public Property DropDownStyle As ComboBoxStyle
            Get
                Return _style
            End Get
            Set(value As ComboBoxStyle)
                _style = value
                ShowSelectedText()
            End Set
        End Property

        Public ReadOnly Property ListHeaderPane As New ListHeaderPane()
        Public ReadOnly Property ListDisabledItemStyle As New ListItemStyle()
        Public ReadOnly Property ListSelectedItemStyle As New ListItemStyle()
        ''' <summary>
        ''' ListGridLines and StatusBar are only kept here: the list this stub paints draws no grid
        ''' lines and no status bar, unlike InputMan's GcComboBox, which shows both in its
        ''' drop-down.
        ''' </summary>
        Public ReadOnly Property ListGridLines As New ListGridLines()
        Public ReadOnly Property ListDefaultColumn As New ListColumn()
        Public ReadOnly Property ListItemTemplates As New List(Of ItemTemplate)
        Public ReadOnly Property StatusBar As New StatusBar()
        ''' <summary>
        ''' DataSource is only stored in this stub and fills no Items, unlike InputMan's GcComboBox,
        ''' which builds its list rows from the bound source.
        ''' </summary>
        Public Property DataSource As Object
#End Region

#Region "selection"
        Public Property SelectedIndex As Integer
            Get
                Return _selectedIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= _items.Count Then Throw New ArgumentOutOfRangeException(NameOf(SelectedIndex))
                SetSelectedIndex(value, True)
            End Set
        End Property

        Public Property SelectedItem As ListItem
            Get
                Return If(_selectedIndex >= 0, _items(_selectedIndex), Nothing)
            End Get
            Set(value As ListItem)
                SetSelectedIndex(If(value Is Nothing, -1, _items.IndexOf(value)), True)
            End Set
        End Property

        Private Sub SetSelectedIndex(index As Integer, showText As Boolean)
            Dim changed = index <> _selectedIndex
            _selectedIndex = index
            If showText Then ShowSelectedText()
            If changed Then OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnSelectedIndexChanged(e As EventArgs)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        Private Sub ShowSelectedText()
            If _selectedIndex < 0 AndAlso _style <> ComboBoxStyle.DropDownList Then Return
            _settingText = True
            Try
                MyBase.Text = If(_selectedIndex >= 0, _items(_selectedIndex).Text, "")
                If Focused AndAlso HighlightText Then SelectAll()
            Finally
                _settingText = False
            End Try
        End Sub

        ''' <summary>Keeps the selection on the same item when rows are added or removed.</summary>
        Friend Sub OnItemsChanged(index As Integer, delta As Integer)
            If index < 0 Then
                SetSelectedIndex(-1, True)
            ElseIf delta < 0 AndAlso index = _selectedIndex Then
                SetSelectedIndex(-1, True)
            ElseIf delta <> 0 AndAlso index <= _selectedIndex Then
                _selectedIndex += delta
            ElseIf delta = 0 AndAlso index = _selectedIndex Then
                ShowSelectedText()
            End If
        End Sub

        ''' <summary>The text of the selected item (DropDownList) or what is typed; setting it selects the item with that text.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                Dim t = If(value, "")
                Dim i = IndexOfText(t)
                If i >= 0 OrElse _style = ComboBoxStyle.DropDownList Then
                    SetSelectedIndex(i, True)
                Else
                    MyBase.Text = t
                End If
            End Set
        End Property

        Private Function IndexOfText(t As String) As Integer
            For i = 0 To _items.Count - 1
                If _items(i).Text = t Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            ' free text in a DropDown-style box selects the item it names (or none)
            If Not _settingText AndAlso _style <> ComboBoxStyle.DropDownList Then
                Dim i = IndexOfText(MyBase.Text)
                If i <> _selectedIndex Then SetSelectedIndex(i, False)
            End If
            MyBase.OnTextChanged(e)
        End Sub
#End Region

#Region "keys"
        Protected Overrides Function IsCharAllowed(c As Char) As Boolean
            Return _style <> ComboBoxStyle.DropDownList AndAlso MyBase.IsCharAllowed(c)
        End Function

        ''' <summary>DropDownList: a typed character picks the next item starting with it; Backspace does nothing.</summary>
        Protected Overrides Function HandleChar(c As Char) As Boolean
            If _style <> ComboBoxStyle.DropDownList Then Return MyBase.HandleChar(c)
            If Not Char.IsControl(c) Then SelectByFirstChar(c)
            Return Not Char.IsControl(c) OrElse c = ChrW(8)
        End Function

        Private Sub SelectByFirstChar(c As Char)
            Dim n = _items.Count
            For k = 1 To n
                Dim i = (_selectedIndex + k + n) Mod n
                If _items(i).Visible AndAlso _items(i).Text.StartsWith(c.ToString(), StringComparison.OrdinalIgnoreCase) Then
                    SelectByUser(i)
                    Return
                End If
            Next
        End Sub

        Private Sub SelectByUser(i As Integer)
            If i = _selectedIndex OrElse Not _items(i).Enabled Then Return
            SetSelectedIndex(i, True)
            Modified = True
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If IsDropDownOpen Then
                Select Case e.KeyCode
                    Case Keys.Up, Keys.Down
                        MoveListCursor(If(e.KeyCode = Keys.Up, -1, 1))
                        e.Handled = True : e.SuppressKeyPress = True
                        Return
                    Case Keys.Enter
                        CommitList()
                        e.Handled = True : e.SuppressKeyPress = True
                        Return
                    Case Keys.Escape
                        HideDropDown()
                        e.Handled = True : e.SuppressKeyPress = True
                        Return
                End Select
            End If
            If _style = ComboBoxStyle.DropDownList AndAlso (e.KeyData = Keys.Delete OrElse e.KeyData = (Keys.Control Or Keys.X)) Then
                MyBase.OnKeyDown(e)
                e.Handled = True : e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
            If _style = ComboBoxStyle.DropDownList AndAlso (keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert)) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides ReadOnly Property CanSpin As Boolean
            Get
                Return _items.Count > 0
            End Get
        End Property

        ''' <summary>Up (+1) goes to the item above, Down (-1) to the one below.</summary>
        Protected Friend Overrides Sub DoSpin(direction As Integer)
            Dim i = _selectedIndex
            For k = 1 To _items.Count
                i -= direction
                If i < 0 OrElse i >= _items.Count Then
                    If Not Spin.Wrap Then Return
                    i = If(i < 0, _items.Count - 1, 0)
                End If
                If _items(i).Visible Then
                    SelectByUser(i)
                    Return
                End If
            Next
        End Sub
#End Region

#Region "drop-down list"
        Public Property DroppedDown As Boolean
            Get
                Return IsDropDownOpen
            End Get
            Set(value As Boolean)
                If value <> IsDropDownOpen Then ToggleDropDown()
            End Set
        End Property

        Protected Friend Overrides ReadOnly Property IsDropDownOpen As Boolean
            Get
                Return _list IsNot Nothing
            End Get
        End Property

        Protected Overrides Sub ShowDropDown()
            If [ReadOnly] OrElse _list IsNot Nothing Then Return
            _list = New ListPanel(Me)
            DropDownHost.Show(Me, _list)
        End Sub

        Protected Overrides Sub HideDropDown()
            If _list Is Nothing Then Return
            DropDownHost.Hide(_list)
            _list = Nothing
            OnDropDownClosed(EventArgs.Empty)
        End Sub

        Private Sub MoveListCursor(direction As Integer)
            _list?.MoveCursor(direction)
        End Sub

        Friend Sub CommitList()
            If _list IsNot Nothing AndAlso _list.CursorItem >= 0 Then SelectByUser(_list.CursorItem)
            HideDropDown()
            If Not Focused Then Focus()
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            HideDropDown()
            MyBase.OnLeave(e)
        End Sub

        Protected Overridable Sub OnDropDownClosed(e As EventArgs)
            RaiseEvent DropDownClosed(Me, e)
        End Sub

        ''' <summary>The dropped-down rows: painted columns, header when ListHeaderPane.Visible, never takes the focus.</summary>
        Private Class ListPanel
            Inherits Control

            Private Const MaxRows As Integer = 12
            Private ReadOnly _owner As GcComboBox
            Private ReadOnly _rows As New List(Of Integer)     ' item indexes of the visible items
            Private ReadOnly _widths As New List(Of Integer)
            Private ReadOnly _rowHeight As Integer
            Private ReadOnly _headerHeight As Integer
            Private _top As Integer
            Friend CursorItem As Integer = -1                    ' item index under the cursor

            Sub New(owner As GcComboBox)
                _owner = owner
                SetStyle(ControlStyles.Selectable, False)
                SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
                Font = owner.Font
                _rowHeight = Font.Height + 3
                _headerHeight = If(owner.ListHeaderPane.Visible, Math.Max(_rowHeight, owner.ListHeaderPane.Height), 0)
                Dim cols = 1
                For i = 0 To owner.Items.Count - 1
                    If owner.Items(i).Visible Then
                        _rows.Add(i)
                        cols = Math.Max(cols, owner.Items(i).SubItems.Count)
                    End If
                Next
                For c = 0 To cols - 1
                    Dim w = 20
                    For Each i In _rows
                        Dim it = owner.Items(i)
                        If c < it.SubItems.Count Then w = Math.Max(w, TextRenderer.MeasureText(it.SubItems(c).Text, Font).Width + 6)
                    Next
                    _widths.Add(w)
                Next
                Dim total = _widths.Sum() + If(_rows.Count > MaxRows, 12, 0) + 2
                If total < owner.Width Then
                    _widths(_widths.Count - 1) += owner.Width - total
                    total = owner.Width
                End If
                Size = New Size(total, _headerHeight + Math.Max(1, Math.Min(_rows.Count, MaxRows)) * _rowHeight + 2)
                CursorItem = owner.SelectedIndex
                EnsureVisible()
            End Sub

            Sub MoveCursor(direction As Integer)
                If _rows.Count = 0 Then Return
                Dim pos = _rows.IndexOf(CursorItem)
                pos = If(pos < 0, 0, Math.Max(0, Math.Min(_rows.Count - 1, pos + direction)))
                CursorItem = _rows(pos)
                EnsureVisible()
                Invalidate()
            End Sub

            Private Sub EnsureVisible()
                Dim pos = _rows.IndexOf(CursorItem)
                If pos < 0 Then Return
                If pos < _top Then _top = pos
                If pos >= _top + MaxRows Then _top = pos - MaxRows + 1
            End Sub

            Private Function RowAt(y As Integer) As Integer
                Dim pos = _top + (y - 1 - _headerHeight) \ _rowHeight
                If y - 1 < _headerHeight OrElse pos < 0 OrElse pos >= _rows.Count Then Return -1
                Return _rows(pos)
            End Function

            Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
                MyBase.OnMouseMove(e)
                Dim i = RowAt(e.Y)
                If i >= 0 AndAlso i <> CursorItem Then
                    CursorItem = i
                    Invalidate()
                End If
            End Sub

            Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
                MyBase.OnMouseClick(e)
                If _rows.Count > MaxRows AndAlso e.X >= Width - 13 Then
                    _top = Math.Max(0, Math.Min(_rows.Count - MaxRows, _top + If(e.Y < Height \ 2, -MaxRows, MaxRows)))
                    Invalidate()
                    Return
                End If
                Dim i = RowAt(e.Y)
                If i >= 0 Then
                    CursorItem = i
                    _owner.CommitList()
                End If
            End Sub

            Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
                MyBase.OnMouseWheel(e)
                _top = Math.Max(0, Math.Min(Math.Max(0, _rows.Count - MaxRows), _top - Math.Sign(e.Delta) * 3))
                Invalidate()
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                Dim g = e.Graphics
                g.Clear(SystemColors.Window)
                If _headerHeight > 0 Then
                    Dim header = _owner.ListDefaultColumn.Header
                    Using b As New SolidBrush(If(header IsNot Nothing, header.BackColor, _owner.ListHeaderPane.BackColor))
                        g.FillRectangle(b, 1, 1, Width - 2, _headerHeight)
                    End Using
                    If header IsNot Nothing Then TextRenderer.DrawText(g, header.Text, Font, New Rectangle(3, 1, _widths(0), _headerHeight), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
                End If
                Dim templates = _owner.ListItemTemplates
                For pos = _top To Math.Min(_rows.Count, _top + MaxRows) - 1
                    Dim i = _rows(pos)
                    Dim it = _owner.Items(i)
                    Dim y = 1 + _headerHeight + (pos - _top) * _rowHeight
                    Dim back = If(templates.Count > 0, templates(pos Mod templates.Count).BackColor, SystemColors.Window)
                    Dim fore = If(it.Enabled, _owner.ForeColor, SystemColors.GrayText)
                    If i = CursorItem Then
                        back = If(_owner.ListSelectedItemStyle.BackColor.IsEmpty, SystemColors.Highlight, _owner.ListSelectedItemStyle.BackColor)
                        fore = If(_owner.ListSelectedItemStyle.ForeColor.IsEmpty, SystemColors.HighlightText, _owner.ListSelectedItemStyle.ForeColor)
                    End If
                    Using b As New SolidBrush(back)
                        g.FillRectangle(b, 1, y, Width - 2, _rowHeight)
                    End Using
                    Dim x = 1
                    For c = 0 To _widths.Count - 1
                        If c < it.SubItems.Count Then
                            Dim si = it.SubItems(c)
                            TextRenderer.DrawText(g, si.Text, Font, New Rectangle(x + 2, y, _widths(c) - 4, _rowHeight), fore,
                                                  AlignFlags(si.Alignment) Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix)
                        End If
                        x += _widths(c)
                    Next
                Next
                If _rows.Count > MaxRows Then
                    g.FillRectangle(SystemBrushes.Control, Width - 13, 1 + _headerHeight, 12, Height - 2 - _headerHeight)
                    Dim track = Height - 2 - _headerHeight
                    Dim thumbH = Math.Max(8, track * MaxRows \ _rows.Count)
                    Dim thumbY = 1 + _headerHeight + (track - thumbH) * _top \ Math.Max(1, _rows.Count - MaxRows)
                    g.FillRectangle(SystemBrushes.ControlDark, Width - 11, thumbY, 8, thumbH)
                End If
                g.DrawRectangle(SystemPens.WindowFrame, 0, 0, Width - 1, Height - 1)
            End Sub

            Private Shared Function AlignFlags(a As ContentAlignment) As TextFormatFlags
                Select Case a
                    Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : Return TextFormatFlags.Right
                    Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : Return TextFormatFlags.HorizontalCenter
                    Case Else : Return TextFormatFlags.Left
                End Select
            End Function
        End Class
#End Region

    End Class

End Namespace
