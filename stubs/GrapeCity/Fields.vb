' Stand-in for the InputMan controls (vendor library not available here): the Fields of GcNumber and
' GcDateTime. Number fields give the digits, grouping and decimals of the input and display text; date
' fields are turned into a .NET date pattern (yyyy, MM, dd, HH, mm, ss and literals) for input and display.
Imports System.ComponentModel
Imports System.Text

Namespace GrapeCity.Win.Editors.Fields

#Region "number"
    ''' <summary>Integer part of a GcNumber: digit counts and grouping.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberIntegerPartField
        Public Property MaxDigits As Integer = 9
        Public Property MinDigits As Integer = 1
        Public Property GroupSizes As Integer() = {3}
        Public Property GroupSeparator As Char = ","c
    End Class

    ''' <summary>Decimal part of a GcNumber: the most decimals that may be typed.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberDecimalPartField
        Public Property MaxDigits As Integer
    End Class

    ''' <summary>The input fields of a GcNumber.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberFieldCollection
        Public ReadOnly Property IntegerPart As New NumberIntegerPartField()
        Public ReadOnly Property DecimalPart As New NumberDecimalPartField()
    End Class

    ''' <summary>A part of the text a GcNumber shows when it is not focused.</summary>
    Public MustInherit Class NumberDisplayField
        Friend MustOverride Function Render(value As Decimal, decimals As Integer) As String
    End Class

    ''' <summary>Shows "-" for a negative value.</summary>
    Public Class NumberSignDisplayField
        Inherits NumberDisplayField

        Friend Overrides Function Render(value As Decimal, decimals As Integer) As String
            Return If(value < 0, "-", "")
        End Function
    End Class

    ''' <summary>Shows the integer digits, grouped by GroupSizes.</summary>
    Public Class NumberIntegerPartDisplayField
        Inherits NumberDisplayField

        Public Property GroupSizes As Integer() = {3}

        Friend Overrides Function Render(value As Decimal, decimals As Integer) As String
            Return NumberText.Group(Math.Truncate(Math.Abs(value)).ToString("0"), GroupSizes, ","c)
        End Function
    End Class

    ''' <summary>The display fields of a GcNumber; empty = shown as its input fields.</summary>
    Public Class NumberDisplayFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of NumberDisplayField)

        Public Sub AddRange(fields As NumberDisplayField())
            For Each f In fields
                Add(f)
            Next
        End Sub
    End Class

    Friend Module NumberText
        ''' <summary>Groups a string of digits from the right by sizes (the last size repeats; 0 or none = no grouping).</summary>
        Function Group(digits As String, sizes As Integer(), separator As Char) As String
            If sizes Is Nothing OrElse sizes.Length = 0 OrElse sizes(0) <= 0 OrElse separator = ChrW(0) Then Return digits
            Dim parts As New List(Of String)
            Dim i = digits.Length, k = 0
            Do While i > 0
                Dim size = sizes(Math.Min(k, sizes.Length - 1))
                If size <= 0 Then parts.Insert(0, digits.Substring(0, i)) : Exit Do
                Dim st = Math.Max(0, i - size)
                parts.Insert(0, digits.Substring(st, i - st))
                i = st
                k += 1
            Loop
            Return String.Join(separator, parts)
        End Function
    End Module
#End Region

#Region "date"
    ''' <summary>A part of the text a GcDateTime takes (input fields).</summary>
    Public MustInherit Class DateField
        Friend MustOverride ReadOnly Property Pattern As String
    End Class

    Public Class DateYearField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "yyyy"
            End Get
        End Property
    End Class

    Public Class DateMonthField
        Inherits DateField
        Public Sub New()
        End Sub
        Public Sub New(pattern As GrapeCity.Win.Editors.MonthPattern)
        End Sub
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "MM"
            End Get
        End Property
    End Class

    Public Class DateDayField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "dd"
            End Get
        End Property
    End Class

    Public Class DateHourField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "HH"
            End Get
        End Property
    End Class

    Public Class DateMinuteField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "mm"
            End Get
        End Property
    End Class

    Public Class DateSecondField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "ss"
            End Get
        End Property
    End Class

    Public Class DateLiteralField
        Inherits DateField
        Public Property Text As String = ""
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return DatePattern.Literal(Text)
            End Get
        End Property
    End Class

    ''' <summary>A part of the text a GcDateTime shows when it is not focused.</summary>
    Public MustInherit Class DateDisplayField
        Friend MustOverride ReadOnly Property Pattern As String
    End Class

    Public Class DateYearDisplayField
        Inherits DateDisplayField
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return "yyyy"
            End Get
        End Property
    End Class

    Public Class DateMonthDisplayField
        Inherits DateDisplayField
        Public Property ShowLeadingZero As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(showLeadingZero As Boolean, Optional pattern As GrapeCity.Win.Editors.MonthPattern = GrapeCity.Win.Editors.MonthPattern.WholeDigit)
            Me.ShowLeadingZero = showLeadingZero
        End Sub
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return If(ShowLeadingZero, "MM", "M")
            End Get
        End Property
    End Class

    Public Class DateDayDisplayField
        Inherits DateDisplayField
        Public Property ShowLeadingZero As Boolean = True
        Public Sub New()
        End Sub
        Public Sub New(showLeadingZero As Boolean)
            Me.ShowLeadingZero = showLeadingZero
        End Sub
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return If(ShowLeadingZero, "dd", "d")
            End Get
        End Property
    End Class

    Public Class DateLiteralDisplayField
        Inherits DateDisplayField
        Public Property Text As String = ""
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Friend Overrides ReadOnly Property Pattern As String
            Get
                Return DatePattern.Literal(Text)
            End Get
        End Property
    End Class

    ''' <summary>The input fields of a GcDateTime, as field objects or pattern strings ("yyyy/MM/dd").</summary>
    Public Class DateFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of String)

        Public Sub AddRange(fields As DateField())
            For Each f In fields
                Add(f.Pattern)
            Next
        End Sub

        Public Sub AddRange(ParamArray patterns As String())
            For Each p In patterns
                Add(p)
            Next
        End Sub

        ''' <summary>The whole .NET pattern, or Nothing when empty.</summary>
        Friend ReadOnly Property Pattern As String
            Get
                Return If(Count = 0, Nothing, String.Concat(Me))
            End Get
        End Property
    End Class

    ''' <summary>The display fields of a GcDateTime; empty = shown as its input fields.</summary>
    Public Class DateDisplayFieldCollection
        Inherits System.Collections.ObjectModel.Collection(Of String)

        Public Sub AddRange(fields As DateDisplayField())
            For Each f In fields
                Add(f.Pattern)
            Next
        End Sub

        Public Sub AddRange(ParamArray patterns As String())
            For Each p In patterns
                Add(p)
            Next
        End Sub

        Friend ReadOnly Property Pattern As String
            Get
                Return If(Count = 0, Nothing, String.Concat(Me))
            End Get
        End Property
    End Class

    Friend Module DatePattern
        ''' <summary>A literal in a .NET date pattern.</summary>
        Function Literal(text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Return "'" & text.Replace("'", "''") & "'"
        End Function
    End Module
#End Region

End Namespace
