' Stand-in for the FarPoint Spread grid (vendor library not available here): the cell types the code
' uses (Text, CheckBox, Currency, DateTime, Number, Button). Each turns a value into the text it shows
' (Format), turns typed text back into a value (Parse) and draws its cell; the grid edits text-like
' types in a TextBox, toggles a check box on click/space and raises ButtonClicked for a button.
Imports System.Drawing
Imports System.Globalization

Namespace FarPoint.Win.Spread.CellType
    <Serializable>
    Public MustInherit Class BaseCellType
        ''' <summary>The cell type's own name, e.g. "CurrencyCellType" (the Excel export tells number cells by it).</summary>
        Public Overrides Function ToString() As String
            Return Me.GetType().Name
        End Function

        ''' <summary>The text the cell shows for a value.</summary>
        Public Overridable Function Format(value As Object) As String
            Return If(value Is Nothing, "", Convert.ToString(value))
        End Function

        ''' <summary>The value typed text stands for (Nothing when empty).</summary>
        Public Overridable Function Parse(text As String) As Object
            Return If(String.IsNullOrEmpty(text), Nothing, text)
        End Function

        ''' <summary>Whether typed text is a value this type accepts.</summary>
        Friend Overridable Function IsValid(text As String) As Boolean
            Return True
        End Function

        Friend Overridable ReadOnly Property DefaultAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Left
            End Get
        End Property

        Friend Overridable ReadOnly Property EditsText As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overridable Function MaxInputLength() As Integer
            Return 32767
        End Function

        Friend Overridable Function ShownTextColor(value As Object, fore As Color) As Color
            Return fore
        End Function

        Friend Overridable Sub Paint(g As Graphics, r As Rectangle, value As Object, text As String, fore As Color, font As Font,
                                     h As CellHorizontalAlignment, v As CellVerticalAlignment)
            DrawText(g, r, text, ShownTextColor(value, fore), font, h, v)
        End Sub

        Friend Sub DrawText(g As Graphics, r As Rectangle, text As String, fore As Color, font As Font,
                            h As CellHorizontalAlignment, v As CellVerticalAlignment)
            If String.IsNullOrEmpty(text) Then Return
            ' Text is always drawn on one line, cut off with an ellipsis, whatever the cell type.
            ' So a TextCellType with Multiline set still shows one line here, whereas in FarPoint
            ' Spread a multiline text cell can show several lines.
            Dim flags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine
            If h = CellHorizontalAlignment.General Then h = DefaultAlignment
            Select Case h
                Case CellHorizontalAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                Case CellHorizontalAlignment.Right : flags = flags Or TextFormatFlags.Right
            End Select
            Select Case v
                Case CellVerticalAlignment.Top : flags = flags Or TextFormatFlags.Top
                Case CellVerticalAlignment.Bottom : flags = flags Or TextFormatFlags.Bottom
                Case Else : flags = flags Or TextFormatFlags.VerticalCenter
            End Select
            Dim box = Rectangle.Inflate(r, -2, -1)
            TextRenderer.DrawText(g, text, font, box, fore, flags)
        End Sub
    End Class

    <Serializable>
    Public Class TextCellType
        Inherits BaseCellType
        Public Property MaxLength As Integer = 255
        Public Property Multiline As Boolean
        Public Property PasswordChar As Char
        Public Property StringTrim As StringTrimming = StringTrimming.None
        Public Property CharacterCasing As CharacterCasing = CharacterCasing.Normal
        Public Property CharacterSet As CharacterSet = CharacterSet.AllIME
        Public Property BackgroundImage As Picture
        Public Property [ReadOnly] As Boolean
        Public Property AcceptsArrowKeys As FarPoint.Win.SuperEdit.AcceptsArrowKeys
        Public Property DropDownButton As Boolean

        Public Overrides Function Format(value As Object) As String
            Dim s = MyBase.Format(value)
            If PasswordChar <> ChrW(0) Then Return New String(PasswordChar, s.Length)
            Return s
        End Function

        Friend Overrides Function MaxInputLength() As Integer
            Return If(MaxLength > 0, MaxLength, 32767)
        End Function

        Friend Overrides Function IsValid(text As String) As Boolean
            If CharacterSet = CharacterSet.Ascii AndAlso text.Any(Function(ch) AscW(ch) > 126) Then Return False
            Return True
        End Function
    End Class

    ''' <summary>Numbers: decimals, separators, range, red negatives, leading zero.</summary>
    <Serializable>
    Public Class NumberCellType
        Inherits BaseCellType
        Public Property DecimalPlaces As Integer = -1
        Public Property ShowSeparator As Boolean
        Public Property Separator As String = ","
        Public Property DecimalSeparator As String = "."
        Public Property MinimumValue As Double = -99999999999999.0
        Public Property MaximumValue As Double = 99999999999999.0
        Public Property NegativeRed As Boolean
        Public Property FixedPoint As Boolean = True
        Public Property LeadingZero As LeadingZero = LeadingZero.UseRegional
        Public Property SpinButton As Boolean
        Public Property DropDownButton As Boolean
        Public Property AcceptsArrowKeys As FarPoint.Win.SuperEdit.AcceptsArrowKeys
        Public Property [ReadOnly] As Boolean

        Friend Overrides ReadOnly Property DefaultAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Right
            End Get
        End Property

        Protected Overridable ReadOnly Property RegionalDecimals As Integer
            Get
                Return NumberFormatInfo.CurrentInfo.NumberDecimalDigits
            End Get
        End Property

        Protected Overridable ReadOnly Property Prefix As String
            Get
                Return ""
            End Get
        End Property

        Protected Function ToDecimal(value As Object, ByRef d As Decimal) As Boolean
            If value Is Nothing OrElse value Is DBNull.Value Then Return False
            If TypeOf value Is String Then Return Decimal.TryParse(Clean(CStr(value)), NumberStyles.Any, CultureInfo.InvariantCulture, d)
            Try
                d = Convert.ToDecimal(value)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function Clean(text As String) As String
            Dim s = text.Trim()
            If Not String.IsNullOrEmpty(Separator) Then s = s.Replace(Separator, "")
            If Not String.IsNullOrEmpty(Prefix) Then s = s.Replace(Prefix, "")
            s = s.Replace("\", "").Replace("¥", "").Replace("￥", "")
            If Not String.IsNullOrEmpty(DecimalSeparator) AndAlso DecimalSeparator <> "." Then s = s.Replace(DecimalSeparator, ".")
            Return s
        End Function

        Public Overrides Function Format(value As Object) As String
            Dim d As Decimal
            If Not ToDecimal(value, d) Then Return If(value Is Nothing, "", Convert.ToString(value))
            Dim places = If(DecimalPlaces >= 0, DecimalPlaces, RegionalDecimals)
            Dim nf = CType(CultureInfo.InvariantCulture.NumberFormat.Clone(), NumberFormatInfo)
            nf.NumberGroupSeparator = If(Separator, ",")
            nf.NumberDecimalSeparator = If(String.IsNullOrEmpty(DecimalSeparator), ".", DecimalSeparator)
            Dim s As String
            If FixedPoint Then
                s = Math.Abs(d).ToString(If(ShowSeparator, "N", "F") & places, nf)
            Else
                s = Math.Round(Math.Abs(d), places).ToString(If(ShowSeparator, "#,##0.", "0.") & New String("#"c, places), nf).TrimEnd("."c)
            End If
            If LeadingZero = LeadingZero.No AndAlso s.StartsWith("0" & nf.NumberDecimalSeparator) Then s = s.Substring(1)
            s = Prefix & s
            Return If(d < 0, "-" & s, s)
        End Function

        Public Overrides Function Parse(text As String) As Object
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            Dim d As Decimal
            If Not Decimal.TryParse(Clean(text), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return Nothing
            Return Box(d)
        End Function

        Protected Overridable Function Box(d As Decimal) As Object
            Return CDbl(d)
        End Function

        Friend Function ToCellValue(value As Object) As Object
            Dim d As Decimal
            Return If(ToDecimal(value, d), Box(d), value)
        End Function

        Friend Overrides Function IsValid(text As String) As Boolean
            If String.IsNullOrWhiteSpace(text) Then Return True
            Dim d As Decimal
            If Not Decimal.TryParse(Clean(text), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return False
            Return CDbl(d) >= MinimumValue AndAlso CDbl(d) <= MaximumValue
        End Function

        Friend Overrides Function ShownTextColor(value As Object, fore As Color) As Color
            Dim d As Decimal
            If NegativeRed AndAlso ToDecimal(value, d) AndAlso d < 0 Then Return Color.Red
            Return fore
        End Function
    End Class

    ''' <summary>Money: a number with an optional currency symbol; its values are Decimal.</summary>
    <Serializable>
    Public Class CurrencyCellType
        Inherits NumberCellType
        Public Property ShowCurrencySymbol As Boolean = True

        Protected Overrides ReadOnly Property RegionalDecimals As Integer
            Get
                Return NumberFormatInfo.CurrentInfo.CurrencyDecimalDigits
            End Get
        End Property

        Protected Overrides ReadOnly Property Prefix As String
            Get
                If Not ShowCurrencySymbol Then Return ""
                Return NumberFormatInfo.CurrentInfo.CurrencySymbol
            End Get
        End Property

        Protected Overrides Function Box(d As Decimal) As Object
            Return d
        End Function
    End Class

    ''' <summary>Dates and times in the chosen format; its values are Date.</summary>
    <Serializable>
    Public Class DateTimeCellType
        Inherits BaseCellType
        Public Property DateTimeFormat As DateTimeFormat = DateTimeFormat.ShortDate
        Public Property UserDefinedFormat As String = ""
        Public Property Calendar As Calendar
        Public Property CalendarSurroundingDaysColor As Color
        Public Property DateDefault As Date = Date.Today
        Public Property TimeDefault As Date
        Public Property MaximumTime As TimeSpan = New TimeSpan(23, 59, 59)
        Public Property DropDownButton As Boolean

        Private ReadOnly Property Pattern As String
            Get
                Select Case DateTimeFormat
                    Case DateTimeFormat.LongDate : Return "D"
                    Case DateTimeFormat.ShortDateWithTime : Return "g"
                    Case DateTimeFormat.UserDefined : Return If(String.IsNullOrEmpty(UserDefinedFormat), "d", UserDefinedFormat)
                    Case DateTimeFormat.General : Return "G"
                    Case Else : Return "d"
                End Select
            End Get
        End Property

        Public Overrides Function Format(value As Object) As String
            If value Is Nothing Then Return ""
            Dim d As Date
            If TypeOf value Is Date Then
                d = CDate(value)
            ElseIf Not Date.TryParse(Convert.ToString(value), d) Then
                Return Convert.ToString(value)
            End If
            Return d.ToString(Pattern)
        End Function

        Public Overrides Function Parse(text As String) As Object
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            Dim d As Date
            If Date.TryParseExact(text.Trim(), Pattern, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParseExact(text.Trim(), {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd", "yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd HH:mm"},
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text, d) Then Return d
            Return Nothing
        End Function

        Friend Overrides Function IsValid(text As String) As Boolean
            Return String.IsNullOrWhiteSpace(text) OrElse Parse(text) IsNot Nothing
        End Function
    End Class

    ''' <summary>A check box; its values are Boolean, its text "True"/"False".</summary>
    <Serializable>
    Public Class CheckBoxCellType
        Inherits BaseCellType

        Friend Shared Function IsChecked(value As Object) As Boolean
            If value Is Nothing OrElse value Is DBNull.Value Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim s = Convert.ToString(value).Trim()
            If s = "" Then Return False
            Dim d As Double
            If Double.TryParse(s, d) Then Return d <> 0
            Dim b As Boolean
            Return Boolean.TryParse(s, b) AndAlso b
        End Function

        Public Overrides Function Format(value As Object) As String
            Return If(IsChecked(value), "True", "False")
        End Function

        Public Overrides Function Parse(text As String) As Object
            Return IsChecked(text)
        End Function

        Friend Overrides ReadOnly Property EditsText As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overrides ReadOnly Property DefaultAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Center
            End Get
        End Property

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, value As Object, text As String, fore As Color, font As Font,
                                   h As CellHorizontalAlignment, v As CellVerticalAlignment)
            Dim size = Math.Min(13, Math.Min(r.Width, r.Height) - 2)
            If size < 4 Then Return
            Dim x = r.Left + (r.Width - size) \ 2
            If h = CellHorizontalAlignment.Left Then x = r.Left + 2
            If h = CellHorizontalAlignment.Right Then x = r.Right - size - 2
            Dim y = r.Top + (r.Height - size) \ 2
            If v = CellVerticalAlignment.Top Then y = r.Top + 1
            If v = CellVerticalAlignment.Bottom Then y = r.Bottom - size - 1
            Dim box As New Rectangle(x, y, size, size)
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.DimGray, box)
            If IsChecked(value) Then
                Using p As New Pen(Color.Black, 2)
                    g.DrawLines(p, {New Point(box.Left + 2, box.Top + size \ 2), New Point(box.Left + size \ 2 - 1, box.Bottom - 3),
                                    New Point(box.Right - 2, box.Top + 2)})
                End Using
            End If
        End Sub
    End Class

    ''' <summary>A push button in a cell; clicking it raises the grid's ButtonClicked.</summary>
    <Serializable>
    Public Class ButtonCellType
        Inherits BaseCellType
        Public Property Text As String
        Public Property ButtonColor As Color = SystemColors.Control
        Public Property ButtonColor2 As Color = SystemColors.ButtonFace
        Public Property UseVisualStyleBackColor As Boolean = True
        Public Property TextColor As Color = Color.Empty

        Friend Overrides ReadOnly Property EditsText As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, value As Object, text As String, fore As Color, font As Font,
                                   h As CellHorizontalAlignment, v As CellVerticalAlignment)
            ' The button is filled with ButtonColor alone and given a raised 3D border, so
            ' ButtonColor2 and UseVisualStyleBackColor change nothing in how it is drawn. In
            ' FarPoint Spread, ButtonColor2 is the second colour of the button's gradient.
            Dim box = Rectangle.Inflate(r, -1, -1)
            Using b As New SolidBrush(ButtonColor)
                g.FillRectangle(b, box)
            End Using
            ControlPaint.DrawBorder3D(g, box, Border3DStyle.Raised)
            DrawText(g, box, If(Me.Text, text), If(TextColor.IsEmpty, fore, TextColor), font, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
        End Sub
    End Class

    ''' <summary>Draws a column header cell (kept as a renderer; headers draw as plain cells here).</summary>
    <Serializable>
    Public Class EnhancedColumnHeaderRenderer
        Inherits BaseCellType
        Public Property WordWrap As Boolean = True
    End Class
End Namespace
