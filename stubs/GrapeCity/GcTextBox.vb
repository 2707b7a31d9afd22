' Stand-in for the InputMan controls (vendor library not available here): GcTextBox, a text box that limits
' what is typed or pasted: the character kinds of Format, MaxLength counted in characters or in Shift-JIS
' bytes (MaxLengthUnit), MaxLineCount for multi-line boxes, and the space/CR-LF/tab settings of EditBase.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace GrapeCity.Win.Editors

    <ToolboxItem(True)>
    Public Class GcTextBox
        Inherits EditBase

        Private _format As String = ""
        Private _maxLength As Integer

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        ''' <summary>The character kinds that may be typed (A a K N 9 # @ B X S H, their full-width forms, ^ negates, \ escapes).</summary>
        Public Property Format As String
            Get
                Return _format
            End Get
            Set(value As String)
                _format = If(value, "")
            End Set
        End Property

        Public Property MaxLengthUnit As LengthUnit = LengthUnit.Char

        ''' <summary>Maximum length in MaxLengthUnit; 0 = no limit. Checked on typing and paste.</summary>
        Public Overrides Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = Math.Max(0, value)
            End Set
        End Property

        ''' <summary>A multi-line box takes Enter as a new line.</summary>
        Public Overrides Property Multiline As Boolean
            Get
                Return MyBase.Multiline
            End Get
            Set(value As Boolean)
                MyBase.Multiline = value
                AcceptsReturn = value
            End Set
        End Property

        ''' <summary>Maximum number of lines of a multi-line box; 0 = no limit.</summary>
        Public Property MaxLineCount As Integer
        Public Property GridLine As Line
        Public Property ShowOverflowTip As Boolean
        Public Property ScrollBarMode As ScrollBarMode

        Protected Overrides Function FitsLength(result As String) As Boolean
            If MaxLineCount > 0 AndAlso Multiline AndAlso result.Split(ChrW(10)).Length > MaxLineCount Then Return False
            If _maxLength <= 0 Then Return True
            Select Case MaxLengthUnit
                Case LengthUnit.Byte, LengthUnit.DisplayWidth, LengthUnit.FullEastAsian
                    Return CharKinds.ByteCount(result) <= _maxLength     ' half-width 1, full-width 2
                Case Else
                    Return result.Length <= _maxLength
            End Select
        End Function

        Protected Overrides Function IsCharAllowed(c As Char) As Boolean
            If Not MyBase.IsCharAllowed(c) Then Return False
            If c = " "c OrElse c = ChrW(&H3000) OrElse Char.IsControl(c) Then Return True
            Return CharKinds.Matches(_format, c)
        End Function

    End Class

    ''' <summary>The character kinds of a Format string and the Shift-JIS byte count.</summary>
    Friend Module CharKinds

        ''' <summary>Bytes of s in Shift-JIS: ASCII and half-width katakana 1, everything else 2.</summary>
        Function ByteCount(s As String) As Integer
            Dim n = 0
            For Each c In s
                n += If(IsHalfWidth(c), 1, 2)
            Next
            Return n
        End Function

        Function IsHalfWidth(c As Char) As Boolean
            Return AscW(c) < &H80 OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F)
        End Function

        ''' <summary>Whether c is one of the kinds format names (an empty format allows everything).</summary>
        Function Matches(format As String, c As Char) As Boolean
            If String.IsNullOrEmpty(format) Then Return True
            Dim negate = False, hit = False, i = 0
            Do While i < format.Length
                Dim k = format(i)
                If k = "^"c Then
                    negate = True
                ElseIf k = "\"c AndAlso i + 1 < format.Length Then
                    i += 1
                    If format(i) = c Then hit = True
                ElseIf IsKind(k, c) Then
                    hit = True
                End If
                i += 1
            Loop
            Return hit Xor negate
        End Function

        Private Function IsKind(k As Char, c As Char) As Boolean
            Dim u = AscW(c)
            Select Case k
                Case "A"c : Return c >= "A"c AndAlso c <= "Z"c
                Case "a"c : Return c >= "a"c AndAlso c <= "z"c
                Case "9"c : Return c >= "0"c AndAlso c <= "9"c
                Case "#"c : Return (c >= "0"c AndAlso c <= "9"c) OrElse "+-$%\,.".IndexOf(c) >= 0
                Case "@"c : Return u < &H80 AndAlso Char.IsPunctuation(c) OrElse u < &H80 AndAlso Char.IsSymbol(c)
                Case "B"c : Return c = "0"c OrElse c = "1"c
                Case "X"c : Return Uri.IsHexDigit(c)
                Case "K"c : Return u >= &HFF66 AndAlso u <= &HFF9F
                Case "N"c : Return u >= &HFF66 AndAlso u <= &HFF9F AndAlso Not (u >= &HFF67 AndAlso u <= &HFF6F)
                Case "H"c : Return IsHalfWidth(c)
                Case "S"c : Return c = " "c
                Case "Ａ"c : Return u >= &HFF21 AndAlso u <= &HFF3A
                Case "ａ"c : Return u >= &HFF41 AndAlso u <= &HFF5A
                Case "９"c : Return u >= &HFF10 AndAlso u <= &HFF19
                Case "＃"c : Return (u >= &HFF10 AndAlso u <= &HFF19) OrElse "＋－＄％￥，．".IndexOf(c) >= 0
                Case "＠"c : Return Not IsHalfWidth(c) AndAlso (Char.IsPunctuation(c) OrElse Char.IsSymbol(c))
                Case "Ｋ"c : Return u >= &H30A1 AndAlso u <= &H30FC
                Case "Ｎ"c : Return u >= &H30A1 AndAlso u <= &H30FC AndAlso "ァィゥェォッャュョヮヵヶ".IndexOf(c) < 0
                Case "Ｊ"c : Return u >= &H3041 AndAlso u <= &H309F
                Case "Ｓ"c : Return u = &H3000
                Case "Ｚ"c, "Ｍ"c, "Ｉ"c : Return Not IsHalfWidth(c) AndAlso Not Char.IsSurrogate(c)
            End Select
            Return False
        End Function

    End Module

End Namespace
