' Stand-in for the WinForms chart control (Mono's implementation throws NotImplementedException):
' the chart's elements (areas, axes, series, points, legends, titles), their named collections,
' the enums and the tooltip event arguments. They keep what is set; Chart.vb draws from them.
Imports System.Collections.ObjectModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Only three of the library's chart types are declared here, and their numeric values match
    ''' the library's.
    ''' </summary>
    Public Enum SeriesChartType
        Line = 3
        Column = 10
        Pie = 17
    End Enum

    Public Enum AxisType
        Primary = 0
        Secondary = 1
    End Enum

    Public Enum MarkerStyle
        None = 0
    End Enum

    Public Enum BorderSkinStyle
        None = 0
        Emboss = 1
    End Enum

    Public Enum ChartDashStyle
        Dash = 1
        Solid = 5
    End Enum

    Public Enum ChartImageFormat
        Jpeg = 0
    End Enum

    Public Enum ChartElementType
        [Nothing] = 0
        DataPoint = 16
    End Enum

    ''' <summary>名前を持つ要素（コレクションで名前から引く）</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>名前で引けるコレクション。名前が空なら「接頭辞+番号」を付け、重複は拒む。</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Private ReadOnly m_owner As Chart
        Private ReadOnly m_prefix As String

        Friend Sub New(owner As Chart, prefix As String)
            m_owner = owner
            m_prefix = prefix
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim ix As Integer = IndexOf(name)
                If ix < 0 Then
                    Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the '" & Me.GetType().Name & "'.")
                End If
                Return Items(ix)
            End Get
        End Property

        Public Overloads Function IndexOf(name As String) As Integer
            For i As Integer = 0 To Count - 1
                If Items(i).Name = name Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            If String.IsNullOrEmpty(item.Name) Then
                Dim n As Integer = 1
                Do While IndexOf(m_prefix & n.ToString()) >= 0
                    n += 1
                Loop
                item.Name = m_prefix & n.ToString()
            ElseIf IndexOf(item.Name) >= 0 Then
                Throw New ArgumentException("A chart element with the name '" & item.Name & "' already exists in the '" & Me.GetType().Name & "'.")
            End If
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If m_owner IsNot Nothing Then m_owner.ElementsChanged()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "ChartArea")
        End Sub
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Legend")
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Series")
        End Sub

        ''' <summary>指定の名前で系列を作って加え、それを返す。</summary>
        Public Overloads Function Add(name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(owner As Chart)
            MyBase.New(owner, "Title")
        End Sub

        ''' <summary>指定の名前でタイトルを作って加え、それを返す。</summary>
        Public Overloads Function Add(name As String) As Title
            Dim t As New Title()
            t.Name = name
            Add(t)
            Return t
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
        Public ReadOnly Property AxisY2 As New Axis()
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle()
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
        Public Property Rotation As Integer = 30
    End Class

    Public Class Axis
        ''' <summary>ラベル・目盛の間隔（0 は自動）</summary>
        Public Property Interval As Double
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public ReadOnly Property LabelStyle As New LabelStyle()
        Public ReadOnly Property MajorGrid As New Grid()
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property ForeColor As Color = Color.Black
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Enabled As Boolean = True
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8.0!)
    End Class

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle = BorderSkinStyle.None
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Private ReadOnly m_custom As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        ''' <summary>データソースの X 値の列名</summary>
        Public Property XValueMember As String = ""
        ''' <summary>データソースの Y 値の列名（カンマ区切りで複数可、描画は先頭）</summary>
        Public Property YValueMembers As String = ""
        Public Property YAxisType As AxisType = AxisType.Primary
        Public Property MarkerStyle As MarkerStyle = MarkerStyle.None
        Public Property MarkerColor As Color = Color.Empty
        Public Property MarkerBorderColor As Color = Color.Empty
        Public Property Color As Color = Color.Empty
        ''' <summary>点のラベル書式（#VALX, #VALY を置き換える）</summary>
        Public Property Label As String = ""
        Public ReadOnly Property Points As New DataPointCollection()

        ''' <summary>系列の独自属性（DrawingStyle, PieLabelStyle など）</summary>
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                If m_custom.TryGetValue(name, v) Then Return v
                Return ""
            End Get
            Set(value As String)
                m_custom(name) = value
            End Set
        End Property
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = New Double() {0.0}
        Public Property AxisLabel As String = ""
        Public Property IsEmpty As Boolean
    End Class

    ''' <summary>
    ''' Only the members inherited from Collection exist here; the library's DataPointCollection
    ''' also offers AddXY and AddY for adding points.
    ''' </summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
    End Class

    ''' <summary>
    ''' This result carries only the element type, series and point index, while the library's
    ''' HitTestResult also reports the chart area, the axis and the object that was hit.
    ''' </summary>
    Public Class HitTestResult
        Friend Sub New(elementType As ChartElementType, series As Series, pointIndex As Integer)
            Me.ChartElementType = elementType
            Me.Series = series
            Me.PointIndex = pointIndex
        End Sub
        Public ReadOnly Property ChartElementType As ChartElementType
        Public ReadOnly Property Series As Series
        Public ReadOnly Property PointIndex As Integer
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs
        Friend Sub New(x As Integer, y As Integer, result As HitTestResult)
            Me.X = x
            Me.Y = y
            Me.HitTestResult = result
        End Sub
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property HitTestResult As HitTestResult
        Public Property Text As String = ""
    End Class

End Namespace
