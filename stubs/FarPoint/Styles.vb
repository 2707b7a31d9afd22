' Stand-in for the FarPoint Spread grid (vendor library not available here): styles and looks.
' BaseStyleInfo holds the properties a cell, row, column, named style or area default can set
' (an unset value is Color.Empty / Nothing / General); the grid resolves them cell -> row -> column ->
' named style -> area default. Also grid lines, skins, borders, tip and scroll-bar looks.
Imports System.Drawing
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Namespace GrapeCity.Spreadsheet.Win
    <Serializable>
    Public Class BaseStyleInfo
        Private mLocked As Boolean?
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property NoteIndicatorColor As Color = Color.Empty
        Public Property Font As Font
        Public Property HorizontalAlignment As CellHorizontalAlignment = CellHorizontalAlignment.General
        Public Property VerticalAlignment As CellVerticalAlignment = CellVerticalAlignment.General
        Public Property CellType As BaseCellType
        Public Property Renderer As Object
        Public Property Border As FarPoint.Win.IBorder
        Public Property VisualStyles As FarPoint.Win.VisualStyles = FarPoint.Win.VisualStyles.Auto
        ''' <summary>Name of the named style this one inherits from.</summary>
        Public Property Parent As String

        Public Property Locked As Boolean
            Get
                Return mLocked.GetValueOrDefault(False)
            End Get
            Set(value As Boolean)
                mLocked = value
            End Set
        End Property

        Friend ReadOnly Property LockedSet As Boolean?
            Get
                Return mLocked
            End Get
        End Property

        Friend Sub CopyFrom(src As BaseStyleInfo)
            mLocked = src.mLocked
            BackColor = src.BackColor : ForeColor = src.ForeColor : NoteIndicatorColor = src.NoteIndicatorColor
            Font = src.Font : HorizontalAlignment = src.HorizontalAlignment : VerticalAlignment = src.VerticalAlignment
            CellType = src.CellType : Renderer = src.Renderer : Border = src.Border : VisualStyles = src.VisualStyles
            Parent = src.Parent
        End Sub
    End Class
End Namespace

Namespace FarPoint.Win.Spread
    ''' <summary>A style with a name; cells, rows and columns point at it through StyleName.</summary>
    <Serializable>
    Public Class NamedStyle
        Inherits GrapeCity.Spreadsheet.Win.BaseStyleInfo

        Public Property Name As String

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    <Serializable>
    Public Class NamedStyleCollection
        Implements IEnumerable
        Private ReadOnly mItems As New List(Of NamedStyle)

        Public Sub Add(style As NamedStyle)
            Dim old = Find(style.Name)
            If old IsNot Nothing Then mItems.Remove(old)
            mItems.Add(style)
        End Sub

        Public Sub AddRange(styles As NamedStyle())
            For Each s In styles
                Add(s)
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As NamedStyle
            Get
                Return Find(name)
            End Get
        End Property

        Public Function Find(name As String) As NamedStyle
            If name Is Nothing Then Return Nothing
            For Each s In mItems
                If String.Equals(s.Name, name, StringComparison.Ordinal) Then Return s
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mItems.GetEnumerator()
        End Function
    End Class

    ''' <summary>How a grid line is drawn.</summary>
    <Serializable>
    Public Class GridLine
        Public ReadOnly Property Type As GridLineType
        Public ReadOnly Property Color As Color

        Public Sub New(type As GridLineType)
            Me.New(type, Color.FromArgb(208, 215, 229))
        End Sub

        Public Sub New(type As GridLineType, color As Color)
            Me.Type = type
            Me.Color = color
        End Sub

        Friend Function CreatePen() As Pen
            Dim p As New Pen(If(Color.IsEmpty, Drawing.Color.Gray, Color))
            Select Case Type
                Case GridLineType.Dotted, GridLineType.OrangeFlatDotted : p.DashStyle = Drawing2D.DashStyle.Dot
                Case GridLineType.Dashed : p.DashStyle = Drawing2D.DashStyle.Dash
                Case GridLineType.DashDotDot : p.DashStyle = Drawing2D.DashStyle.DashDotDot
            End Select
            Return p
        End Function
    End Class

    ''' <summary>A set of sheet colours and grid lines, applied to a sheet by ActiveSkin or Apply.</summary>
    <Serializable>
    Public Class SheetSkin
        Public Property Name As String
        Public Property BackColor As Color
        Public Property CellBackColor As Color
        Public Property CellForeColor As Color
        Public Property GridLineColor As Color
        Public Property GridLines As GridLines
        Public Property HeaderBackColor As Color
        Public Property HeaderGradientColor As Color
        Public Property HeaderForeColor As Color
        Public Property HeaderFontColor As Color
        Public Property SelectionBackColor As Color
        Public Property SelectionForeColor As Color
        Public Property FlatColumnHeaderBackColor As Color
        Public Property FlatRowHeaderBackColor As Color
        Public Property Flags As Boolean()
        Public Property HeaderStyleName As String
        Public Property RowHeaderStyleName As String
        Public Property CornerStyleName As String
        Public Property DataAreaStyleName As String
        Public Property FooterStyleName As String

        Public Sub New(name As String, backColor As Color, cellBackColor As Color, cellForeColor As Color, gridLineColor As Color,
                       gridLines As GridLines, headerBackColor As Color, headerGradientColor As Color, headerForeColor As Color,
                       headerFontColor As Color, selectionBackColor As Color, selectionForeColor As Color,
                       flatColumnHeaderBackColor As Color, flatRowHeaderBackColor As Color,
                       f1 As Boolean, f2 As Boolean, f3 As Boolean, f4 As Boolean, f5 As Boolean, f6 As Boolean, f7 As Boolean, f8 As Boolean,
                       headerStyleName As String, rowHeaderStyleName As String, cornerStyleName As String,
                       dataAreaStyleName As String, footerStyleName As String)
            Me.Name = name : Me.BackColor = backColor : Me.CellBackColor = cellBackColor : Me.CellForeColor = cellForeColor
            Me.GridLineColor = gridLineColor : Me.GridLines = gridLines : Me.HeaderBackColor = headerBackColor
            Me.HeaderGradientColor = headerGradientColor : Me.HeaderForeColor = headerForeColor : Me.HeaderFontColor = headerFontColor
            Me.SelectionBackColor = selectionBackColor : Me.SelectionForeColor = selectionForeColor
            Me.FlatColumnHeaderBackColor = flatColumnHeaderBackColor : Me.FlatRowHeaderBackColor = flatRowHeaderBackColor
            Flags = {f1, f2, f3, f4, f5, f6, f7, f8}
            Me.HeaderStyleName = headerStyleName : Me.RowHeaderStyleName = rowHeaderStyleName : Me.CornerStyleName = cornerStyleName
            Me.DataAreaStyleName = dataAreaStyleName : Me.FooterStyleName = footerStyleName
        End Sub

        ''' <summary>Sets the sheet's colours and grid lines from this skin.</summary>
        Public Sub Apply(sheet As SheetView)
            ' Only the gray area, the default cell colours, flat grid lines in the grid-line
            ' colour, the back and fore colours of the two headers and the corner, and the
            ' selection colours reach the sheet. The header gradient and font colours, the flat
            ' header colours, the flags and the five style names are stored but never applied
            ' here, whereas FarPoint's SheetSkin.Apply also uses the skin's style names for the
            ' header and data-area styles.
            If sheet Is Nothing Then Return
            sheet.GrayAreaBackColor = BackColor
            sheet.DefaultStyle.BackColor = CellBackColor
            sheet.DefaultStyle.ForeColor = CellForeColor
            Dim t = GridLineType.Flat
            sheet.HorizontalGridLine = New GridLine(If((GridLines And GridLines.Horizontal) <> 0, t, GridLineType.None), GridLineColor)
            sheet.VerticalGridLine = New GridLine(If((GridLines And GridLines.Vertical) <> 0, t, GridLineType.None), GridLineColor)
            For Each st In {sheet.ColumnHeader.DefaultStyle, sheet.RowHeader.DefaultStyle, sheet.SheetCornerStyle}
                If Not HeaderBackColor.IsEmpty Then st.BackColor = HeaderBackColor
                If Not HeaderForeColor.IsEmpty Then st.ForeColor = HeaderForeColor
            Next
            sheet.SelectionBackColor = SelectionBackColor
            sheet.SelectionForeColor = SelectionForeColor
        End Sub

        ''' <summary>Reads a skin file: XML whose root holds one element per constructor argument, named as the
        ''' properties (Name, BackColor, CellBackColor, CellForeColor, GridLineColor, GridLines, HeaderBackColor, ...,
        ''' Flags "0,0,0,0,0,1,0,1", HeaderStyleName, ...); colours as HTML colours (#RRGGBB or a colour name).</summary>
        Public Shared Function Load(path As String) As SheetSkin
            Dim x = XElement.Load(path)
            Dim c = Function(n As String) As Color
                        Dim v = CStr(x.Element(n))
                        If String.IsNullOrEmpty(v) Then Return Color.Empty
                        Return ColorTranslator.FromHtml(v)
                    End Function
            Dim s = Function(n As String) CStr(x.Element(n))
            Dim fl = If(CStr(x.Element("Flags")), "").Split(","c).Select(Function(v) v = "1").ToList()
            While fl.Count < 8 : fl.Add(False) : End While
            Return New SheetSkin(s("Name"), c("BackColor"), c("CellBackColor"), c("CellForeColor"), c("GridLineColor"),
                                 CType([Enum].Parse(GetType(GridLines), If(s("GridLines"), "Both")), GridLines),
                                 c("HeaderBackColor"), c("HeaderGradientColor"), c("HeaderForeColor"), c("HeaderFontColor"),
                                 c("SelectionBackColor"), c("SelectionForeColor"), c("FlatColumnHeaderBackColor"), c("FlatRowHeaderBackColor"),
                                 fl(0), fl(1), fl(2), fl(3), fl(4), fl(5), fl(6), fl(7),
                                 s("HeaderStyleName"), s("RowHeaderStyleName"), s("CornerStyleName"), s("DataAreaStyleName"), s("FooterStyleName"))
        End Function
    End Class

    ''' <summary>The skins every grid knows.</summary>
    Public NotInheritable Class DefaultSkins
        Public Shared ReadOnly Property [Default] As SheetSkin
            Get
                Return New SheetSkin("Default", SystemColors.Control, Color.White, Color.Black, Color.FromArgb(208, 215, 229),
                                     GridLines.Both, SystemColors.Control, Color.Empty, Color.Black, Color.Empty,
                                     SystemColors.Highlight, SystemColors.HighlightText, Color.Empty, Color.Empty,
                                     False, False, False, False, False, True, False, True,
                                     "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
            End Get
        End Property
    End Class

    ''' <summary>Looks of the text tip.</summary>
    Public Class TipAppearance
        Public Property BackColor As Color = SystemColors.Info
        Public Property ForeColor As Color = SystemColors.InfoText
        Public Property Font As Font
    End Class

    ''' <summary>Colours of a flat scroll bar (kept; the stand-in uses WinForms scroll bars).</summary>
    Public Class FlatScrollBarRenderer
        Public Property BackColor As Color
        Public Property TrackBarBackColor As Color
        Public Property BorderActiveColor As Color
        Public Property ArrowColor As Color
    End Class

    ''' <summary>The buttons shown on a scroll bar, as named in a comma-separated list.</summary>
    Public Class FpScrollBarButtonCollection
        Public ReadOnly Property Names As String()

        Public Sub New(buttons As String)
            Names = If(buttons, "").Split(","c)
        End Sub
    End Class

    ''' <summary>A scroll bar's settings as the designer sets them.</summary>
    Public Class ScrollBarInfo
        Public Property Name As String
        Public Property Buttons As FpScrollBarButtonCollection
        Public Property Renderer As FlatScrollBarRenderer
    End Class
End Namespace

Namespace FarPoint.Win
    ''' <summary>A border a cell can carry.</summary>
    Public Interface IBorder
        Sub Draw(g As Graphics, r As Rectangle)
    End Interface

    <Serializable>
    Public Class LineBorder
        Implements IBorder
        Public ReadOnly Property Color As Color
        Public ReadOnly Property Thickness As Integer
        Public ReadOnly Property Left As Boolean
        Public ReadOnly Property Top As Boolean
        Public ReadOnly Property Right As Boolean
        Public ReadOnly Property Bottom As Boolean

        Public Sub New(color As Color)
            Me.New(color, 1, True, True, True, True)
        End Sub

        Public Sub New(color As Color, thickness As Integer)
            Me.New(color, thickness, True, True, True, True)
        End Sub

        Public Sub New(color As Color, thickness As Integer, left As Boolean, top As Boolean, right As Boolean, bottom As Boolean)
            Me.Color = color : Me.Thickness = thickness
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub

        Public Sub Draw(g As Graphics, r As Rectangle) Implements IBorder.Draw
            Using p As New Pen(Color, Math.Max(1, Thickness))
                If Left Then g.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom - 1)
                If Top Then g.DrawLine(p, r.Left, r.Top, r.Right - 1, r.Top)
                If Right Then g.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
                If Bottom Then g.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            End Using
        End Sub
    End Class

    <Serializable>
    Public Class ComplexBorderSide
        Public ReadOnly Property Style As ComplexBorderSideStyle
        Public ReadOnly Property Color As Color
        Public ReadOnly Property Width As Integer

        Public Sub New(style As ComplexBorderSideStyle)
            Me.New(Drawing.Color.Black, style)
        End Sub

        Public Sub New(color As Color)
            Me.New(color, ComplexBorderSideStyle.ThinLine)
        End Sub

        Public Sub New(color As Color, width As Integer)
            Me.New(color, ComplexBorderSideStyle.ThinLine)
            Me.Width = width
        End Sub

        Public Sub New(style As ComplexBorderSideStyle, color As Color)
            Me.New(color, style)
        End Sub

        Public Sub New(color As Color, style As ComplexBorderSideStyle)
            Me.Style = style : Me.Color = color
            Width = If(style = ComplexBorderSideStyle.ThickSolid, 2, 1)
        End Sub

        Friend Sub DrawLine(g As Graphics, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            If Style = ComplexBorderSideStyle.None Then Return
            Using p As New Pen(If(Color.IsEmpty, Drawing.Color.Black, Color), Math.Max(1, Width))
                Select Case Style
                    Case ComplexBorderSideStyle.Dashed : p.DashStyle = Drawing2D.DashStyle.Dash
                    Case ComplexBorderSideStyle.SlantedDashDot : p.DashStyle = Drawing2D.DashStyle.DashDot
                    Case ComplexBorderSideStyle.DashDotDotLine : p.DashStyle = Drawing2D.DashStyle.DashDotDot
                    Case ComplexBorderSideStyle.SolidHair : p.DashStyle = Drawing2D.DashStyle.Dot
                End Select
                g.DrawLine(p, x1, y1, x2, y2)
                If Style = ComplexBorderSideStyle.DoubleLine Then
                    If x1 = x2 Then g.DrawLine(p, x1 + 2, y1, x2 + 2, y2) Else g.DrawLine(p, x1, y1 + 2, x2, y2 + 2)
                End If
            End Using
        End Sub
    End Class

    <Serializable>
    Public Class ComplexBorder
        Implements IBorder
        Public ReadOnly Property Left As ComplexBorderSide
        Public ReadOnly Property Top As ComplexBorderSide
        Public ReadOnly Property Right As ComplexBorderSide
        Public ReadOnly Property Bottom As ComplexBorderSide

        Public Sub New(side As ComplexBorderSide)
            Me.New(side, side, side, side)
        End Sub

        Public Sub New(left As ComplexBorderSide, top As ComplexBorderSide, right As ComplexBorderSide, bottom As ComplexBorderSide)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub

        ''' <summary>With a diagonal side and its two flags (up, down); the stand-in draws no diagonals.</summary>
        Public Sub New(left As ComplexBorderSide, top As ComplexBorderSide, right As ComplexBorderSide, bottom As ComplexBorderSide,
                       diagonal As ComplexBorderSide, diagonalUp As Boolean, diagonalDown As Boolean)
            Me.New(left, top, right, bottom)
        End Sub

        Public Sub Draw(g As Graphics, r As Rectangle) Implements IBorder.Draw
            If Left IsNot Nothing Then Left.DrawLine(g, r.Left, r.Top, r.Left, r.Bottom - 1)
            If Top IsNot Nothing Then Top.DrawLine(g, r.Left, r.Top, r.Right - 1, r.Top)
            If Right IsNot Nothing Then Right.DrawLine(g, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
            If Bottom IsNot Nothing Then Bottom.DrawLine(g, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
        End Sub
    End Class

    ''' <summary>A picture drawn in a cell's background.</summary>
    <Serializable>
    Public Class Picture
        Public ReadOnly Property Image As Image
        Public ReadOnly Property Style As RenderStyle
        Public ReadOnly Property TransparencyColor As Color
        Public ReadOnly Property TransparencyTolerance As Integer
        Public ReadOnly Property AlignHorz As HorizontalAlignment
        Public ReadOnly Property AlignVert As VerticalAlignment

        Public Sub New(image As Image, style As RenderStyle, transparencyColor As Color, transparencyTolerance As Integer,
                       alignHorz As HorizontalAlignment, alignVert As VerticalAlignment)
            Me.Image = image : Me.Style = style : Me.TransparencyColor = transparencyColor
            Me.TransparencyTolerance = transparencyTolerance : Me.AlignHorz = alignHorz : Me.AlignVert = alignVert
        End Sub
    End Class
End Namespace
