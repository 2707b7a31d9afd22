' 帳票エンジンの代替 (stand-in): Cell(...) / Pos(...) が返すセル範囲と、その Attr (書式・罫線) と
' Drawing (画像)。書込み先は出力シートの EPPlus の範囲。範囲がない (マークなしなどでエラー済み) ときは
' 書込みを捨てる。
Imports System.Drawing
Imports System.IO
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Namespace AdvanceSoftware.VBReport

    ''' <summary>セルまたはセル範囲。</summary>
    Public Class ReportCell
        Private ReadOnly m_owner As CellReport
        Friend ReadOnly Range As ExcelRange
        Private ReadOnly m_attr As CellAttr
        Private ReadOnly m_drawing As CellDrawing

        Friend Sub New(ByVal owner As CellReport, ByVal range As ExcelRange)
            m_owner = owner
            Me.Range = range
            m_attr = New CellAttr(range)
            m_drawing = New CellDrawing(range)
        End Sub

        ''' <summary>セルの値。DBNull / Nothing は空にする。</summary>
        Public Property Value As Object
            Get
                If Range Is Nothing Then Return Nothing
                Return Range.Value
            End Get
            Set(ByVal v As Object)
                If Range Is Nothing Then Exit Property
                If v Is Nothing OrElse TypeOf v Is DBNull Then
                    Range.Value = Nothing
                Else
                    Range.Value = v
                End If
            End Set
        End Property

        Public ReadOnly Property Attr As CellAttr
            Get
                Return m_attr
            End Get
        End Property

        Public ReadOnly Property Drawing As CellDrawing
            Get
                Return m_drawing
            End Get
        End Property
    End Class

    ''' <summary>セル範囲の書式と罫線。罫線は範囲内の各セルに引く。</summary>
    Public Class CellAttr
        Private ReadOnly m_range As ExcelRange

        Friend Sub New(ByVal range As ExcelRange)
            m_range = range
        End Sub

        ''' <summary>表示形式 ("#,##0" など)。</summary>
        Public Property Format As String
            Get
                If m_range Is Nothing Then Return ""
                Return m_range.Style.Numberformat.Format
            End Get
            Set(ByVal v As String)
                If m_range Is Nothing Then Exit Property
                m_range.Style.Numberformat.Format = v
            End Set
        End Property

        Public Property HorizontalAlignment As HorizontalAlignment
            Get
                If m_range Is Nothing Then Return HorizontalAlignment.Left
                Select Case m_range.Style.HorizontalAlignment
                    Case ExcelHorizontalAlignment.Center, ExcelHorizontalAlignment.CenterContinuous
                        Return HorizontalAlignment.Center
                    Case ExcelHorizontalAlignment.Right
                        Return HorizontalAlignment.Right
                    Case Else
                        Return HorizontalAlignment.Left
                End Select
            End Get
            Set(ByVal v As HorizontalAlignment)
                If m_range Is Nothing Then Exit Property
                Select Case v
                    Case HorizontalAlignment.Center
                        m_range.Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                    Case HorizontalAlignment.Right
                        m_range.Style.HorizontalAlignment = ExcelHorizontalAlignment.Right
                    Case Else
                        m_range.Style.HorizontalAlignment = ExcelHorizontalAlignment.Left
                End Select
            End Set
        End Property

        ''' <summary>文字飾り。指定した飾りを付け、指定のない飾りを外す。</summary>
        Public Property FontStyle As FontStyle
            Get
                If m_range Is Nothing Then Return 0
                Dim f As ExcelFont = m_range.Style.Font
                Dim fs As FontStyle = 0
                If f.Bold Then fs = fs Or FontStyle.Bold
                If f.Italic Then fs = fs Or FontStyle.Italic
                If f.UnderLine Then
                    If f.UnderLineType = ExcelUnderLineType.Double OrElse f.UnderLineType = ExcelUnderLineType.DoubleAccounting Then
                        fs = fs Or FontStyle.UnderLineDouble
                    Else
                        fs = fs Or FontStyle.UnderLine
                    End If
                End If
                Return fs
            End Get
            Set(ByVal v As FontStyle)
                If m_range Is Nothing Then Exit Property
                Dim f As ExcelFont = m_range.Style.Font
                f.Bold = (v And FontStyle.Bold) <> 0
                f.Italic = (v And FontStyle.Italic) <> 0
                If (v And FontStyle.UnderLineDouble) <> 0 Then
                    f.UnderLineType = ExcelUnderLineType.Double
                ElseIf (v And FontStyle.UnderLine) <> 0 Then
                    f.UnderLineType = ExcelUnderLineType.Single
                Else
                    f.UnderLine = False
                End If
            End Set
        End Property

        ''' <summary>背景色 (塗りつぶし)。</summary>
        Public Property BackColor As Color
            Get
                If m_range Is Nothing OrElse m_range.Style.Fill.PatternType <> ExcelFillStyle.Solid Then Return Color.Empty
                Return ColorFromArgb(m_range.Style.Fill.BackgroundColor.Rgb)
            End Get
            Set(ByVal v As Color)
                If m_range Is Nothing Then Exit Property
                m_range.Style.Fill.PatternType = ExcelFillStyle.Solid
                m_range.Style.Fill.BackgroundColor.SetColor(v)
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                If m_range Is Nothing Then Return False
                Return m_range.Style.WrapText
            End Get
            Set(ByVal v As Boolean)
                If m_range Is Nothing Then Exit Property
                m_range.Style.WrapText = v
            End Set
        End Property

        ''' <summary>範囲のセル結合。</summary>
        Public Property MergeCells As Boolean
            Get
                If m_range Is Nothing Then Return False
                Return m_range.Merge
            End Get
            Set(ByVal v As Boolean)
                If m_range Is Nothing Then Exit Property
                m_range.Merge = v
            End Set
        End Property

        Public Property FontName As String
            Get
                If m_range Is Nothing Then Return ""
                Return m_range.Style.Font.Name
            End Get
            Set(ByVal v As String)
                If m_range Is Nothing Then Exit Property
                m_range.Style.Font.Name = v
            End Set
        End Property

        Public Property FontPoint As Single
            Get
                If m_range Is Nothing Then Return 0
                Return m_range.Style.Font.Size
            End Get
            Set(ByVal v As Single)
                If m_range Is Nothing Then Exit Property
                m_range.Style.Font.Size = v
            End Set
        End Property

        Public Sub LineLeft(Optional ByVal style As BorderStyle = BorderStyle.Thin, Optional ByVal color As xlColor = xlColor.Automatic)
            If m_range Is Nothing Then Exit Sub
            SetBorder(m_range.Style.Border.Left, style, color)
        End Sub

        Public Sub LineTop(Optional ByVal style As BorderStyle = BorderStyle.Thin, Optional ByVal color As xlColor = xlColor.Automatic)
            If m_range Is Nothing Then Exit Sub
            SetBorder(m_range.Style.Border.Top, style, color)
        End Sub

        Public Sub LineRight(Optional ByVal style As BorderStyle = BorderStyle.Thin, Optional ByVal color As xlColor = xlColor.Automatic)
            If m_range Is Nothing Then Exit Sub
            SetBorder(m_range.Style.Border.Right, style, color)
        End Sub

        Public Sub LineBottom(Optional ByVal style As BorderStyle = BorderStyle.Thin, Optional ByVal color As xlColor = xlColor.Automatic)
            If m_range Is Nothing Then Exit Sub
            SetBorder(m_range.Style.Border.Bottom, style, color)
        End Sub

        Private Shared Sub SetBorder(ByVal b As ExcelBorderItem, ByVal style As BorderStyle, ByVal color As xlColor)
            Select Case style
                Case BorderStyle.None
                    b.Style = ExcelBorderStyle.None
                    Exit Sub
                Case BorderStyle.Medium
                    b.Style = ExcelBorderStyle.Medium
                Case BorderStyle.Thick
                    b.Style = ExcelBorderStyle.Thick
                Case BorderStyle.Hair
                    b.Style = ExcelBorderStyle.Hair
                Case Else
                    b.Style = ExcelBorderStyle.Thin
            End Select
            Select Case color
                Case xlColor.Gray15
                    b.Color.SetColor(System.Drawing.Color.FromArgb(217, 217, 217))
                Case xlColor.Gray50
                    b.Color.SetColor(System.Drawing.Color.FromArgb(128, 128, 128))
                Case Else
                    b.Color.SetColor(System.Drawing.Color.Black)
            End Select
        End Sub

        Friend Shared Function ColorFromArgb(ByVal argb As String) As Color
            If String.IsNullOrEmpty(argb) Then Return Color.Empty
            Dim n As Integer
            If Integer.TryParse(argb, Globalization.NumberStyles.HexNumber, Nothing, n) Then
                If argb.Length <= 6 Then n = n Or &HFF000000
                Return Color.FromArgb(n)
            End If
            Return Color.Empty
        End Function
    End Class

    ''' <summary>セルに置く画像。</summary>
    Public Class CellDrawing
        Private ReadOnly m_range As ExcelRange

        Friend Sub New(ByVal range As ExcelRange)
            m_range = range
        End Sub

        ''' <summary>画像ファイルをセルの左上に置く。幅・高さ (ピクセル) を指定すればその大きさにする。</summary>
        Public Sub AddImage(ByVal fileName As String, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0)
            If m_range Is Nothing Then Exit Sub
            Dim path As String = Files.Normalize(fileName)
            Dim img As Image
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read)
                img = Image.FromStream(New MemoryStream(ReadAll(fs)))
            End Using
            Dim pic = m_range.Worksheet.Drawings.AddPicture("img" & Guid.NewGuid().ToString("N"), img)
            pic.SetPosition(m_range.Start.Row - 1, 0, m_range.Start.Column - 1, 0)
            If width > 0 AndAlso height > 0 Then pic.SetSize(width, height)
        End Sub

        Private Shared Function ReadAll(ByVal s As Stream) As Byte()
            Using ms As New MemoryStream()
                s.CopyTo(ms)
                Return ms.ToArray()
            End Using
        End Function
    End Class

    ''' <summary>パスの区切り: コードの "\" を Mono (Linux) では "/" にする。</summary>
    Friend Module Files
        Friend Function Normalize(ByVal path As String) As String
            If path Is Nothing Then Return ""
            If IO.Path.DirectorySeparatorChar = "/"c Then Return path.Replace("\"c, "/"c)
            Return path
        End Function
    End Module

End Namespace
