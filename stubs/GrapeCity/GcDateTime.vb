' Stand-in for the InputMan controls (vendor library not available here): GcDateTime, a date box holding a
' nullable Date Value. What is typed is read at every change: the Fields pattern ("yyyy/MM/dd" unless set),
' separators optional ("20240105", "240105", "0105" = this year), and shown in DisplayFields when not focused.
' F4/the drop-down button open a calendar; Up/Down step a day (a month when the pattern has no day).
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors.Fields

Namespace GrapeCity.Win.Editors

    ''' <summary>Settings of the drop-down calendar.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class DropDownCalendar
        ''' <summary>
        ''' The stub only stores CalendarType. ShowDropDown never reads it and always sizes the
        ''' MonthCalendar to a single month. In InputMan, this setting chooses the calendar's
        ''' layout.
        ''' </summary>
        Public Property CalendarType As CalendarType = CalendarType.SingleMonth
    End Class

    <ToolboxItem(True)>
    Public Class GcDateTime
        Inherits FieldsEditorControl

        Public Event ValueChanged As EventHandler

        Private Const DefaultPattern As String = "yyyy/MM/dd"
        Private Shared ReadOnly Culture As DateTimeFormatInfo = MakeCulture()
        Private _value As Date?
        Private ReadOnly _fields As New DateFieldCollection()
        Private ReadOnly _displayFields As New DateDisplayFieldCollection()
        Private ReadOnly _calendar As New DropDownCalendar()
        Private _calendarPart As MonthCalendar

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

        Private Shared Function MakeCulture() As DateTimeFormatInfo
            Dim f As DateTimeFormatInfo
            Try
                f = CType(New CultureInfo("ja-JP").DateTimeFormat.Clone(), DateTimeFormatInfo)
            Catch ex As CultureNotFoundException
                f = CType(CultureInfo.InvariantCulture.DateTimeFormat.Clone(), DateTimeFormatInfo)
            End Try
            f.DateSeparator = "/"
            f.TimeSeparator = ":"
            Return f
        End Function

        Public Property Value As Date?
            Get
                Return _value
            End Get
            Set(v As Date?)
                SetValue(v)
                RefreshText()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Fields As DateFieldCollection
            Get
                Return _fields
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFields As DateDisplayFieldCollection
            Get
                Return _displayFields
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DropDownCalendar As DropDownCalendar
            Get
                Return _calendar
            End Get
        End Property

        Private Sub SetValue(v As Date?)
            If Nullable.Equals(v, _value) Then Return
            _value = v
            OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Private ReadOnly Property InputPattern As String
            Get
                Return If(_fields.Pattern, DefaultPattern)
            End Get
        End Property

        Private ReadOnly Property HasDay As Boolean
            Get
                Return InputPattern.Replace("ddd", "").Contains("d")
            End Get
        End Property

        Protected Overrides Function FormatEdit() As String
            Return If(_value.HasValue, _value.Value.ToString(InputPattern, Culture), "")
        End Function

        Protected Overrides Function FormatDisplay() As String
            Return If(_value.HasValue, _value.Value.ToString(If(_displayFields.Pattern, InputPattern), Culture), "")
        End Function

        ''' <summary>While typing, a complete date reads as the input fields write it ("20240105" -> "2024/01/05").</summary>
        Protected Overrides Function EditingText(typed As String) As String
            Dim d As Date
            Return If(TryRead(typed.Trim(), d), d.ToString(InputPattern, Culture), typed)
        End Function

        Protected Overrides Sub ParseText(s As String, final As Boolean)
            Dim d As Date
            If TryRead(s.Trim(), d) Then
                SetValue(d)
            ElseIf final OrElse s.Trim() = "" Then
                SetValue(Nothing)
            End If
        End Sub

        ''' <summary>Reads the input pattern, or digits alone laid out as the pattern's year/month/day.</summary>
        Private Function TryRead(s As String, ByRef d As Date) As Boolean
            If s = "" Then Return False
            s = New String(s.Select(Function(c) If(c >= "０"c AndAlso c <= "９"c, ChrW(AscW(c) - &HFF10 + AscW("0"c)), c)).ToArray())   ' full-width digits
            Dim pattern = InputPattern
            If Date.TryParseExact(s, pattern, Culture, DateTimeStyles.None, d) Then Return True
            Dim digits = New String(s.Where(Function(c) c >= "0"c AndAlso c <= "9"c).ToArray())
            Dim hasYear = pattern.Contains("y"), hasMonth = pattern.Contains("M")
            Dim today = Date.Today
            Dim parts = s.Split(New Char() {"/"c, "-"c, "."c, " "c, "年"c, "月"c, "日"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim y As Integer, m As Integer = 1, dd As Integer = 1
            If parts.Length >= 2 AndAlso parts.All(Function(p) p.Length <= 4 AndAlso p.All(Function(c) c >= "0"c AndAlso c <= "9"c)) Then
                ' separated: y/m/d, y/m (no day in the pattern) or m/d (this year)
                If parts.Length >= 3 Then
                    y = CInt(parts(0)) : m = CInt(parts(1)) : dd = CInt(parts(2))
                ElseIf HasDay Then
                    y = today.Year : m = CInt(parts(0)) : dd = CInt(parts(1))
                Else
                    y = CInt(parts(0)) : m = CInt(parts(1))
                End If
                If parts(0).Length <= 2 AndAlso parts.Length >= 3 OrElse (Not HasDay AndAlso parts(0).Length <= 2) Then y += 2000
            ElseIf digits.Length = s.Length Then
                Select Case If(HasDay, digits.Length, digits.Length + 10)
                    Case 8 : y = CInt(digits.Substring(0, 4)) : m = CInt(digits.Substring(4, 2)) : dd = CInt(digits.Substring(6, 2))
                    Case 6 : y = 2000 + CInt(digits.Substring(0, 2)) : m = CInt(digits.Substring(2, 2)) : dd = CInt(digits.Substring(4, 2))
                    Case 4 : y = today.Year : m = CInt(digits.Substring(0, 2)) : dd = CInt(digits.Substring(2, 2))
                    Case 16 : y = CInt(digits.Substring(0, 4)) : m = CInt(digits.Substring(4, 2))
                    Case 14 : y = 2000 + CInt(digits.Substring(0, 2)) : m = CInt(digits.Substring(2, 2))
                    Case Else : Return False
                End Select
            Else
                Return False
            End If
            If Not hasYear Then y = today.Year
            If Not hasMonth Then m = 1
            If y < 1 OrElse y > 9999 OrElse m < 1 OrElse m > 12 OrElse dd < 1 OrElse dd > Date.DaysInMonth(y, m) Then Return False
            d = New Date(y, m, dd)
            Return True
        End Function

        Protected Overrides Function IsCharAllowed(c As Char) As Boolean
            If Char.IsDigit(c) Then Return True
            Return InputPattern.IndexOf(c) >= 0 AndAlso Not Char.IsLetter(c) OrElse c = "/"c
        End Function

        Protected Overrides ReadOnly Property CanSpin As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Friend Overrides Sub DoSpin(direction As Integer)
            Dim d = If(_value, Date.Today)
            Value = If(HasDay, d.AddDays(direction), d.AddMonths(direction))
            Modified = True
        End Sub

#Region "calendar drop-down"
        Protected Friend Overrides ReadOnly Property IsDropDownOpen As Boolean
            Get
                Return _calendarPart IsNot Nothing
            End Get
        End Property

        Protected Overrides Sub ShowDropDown()
            If [ReadOnly] OrElse _calendarPart IsNot Nothing Then Return
            Dim cal As New MonthCalendar With {.MaxSelectionCount = 1, .Font = Font}
            cal.Size = cal.SingleMonthSize
            If _value.HasValue Then cal.SetDate(_value.Value)
            AddHandler cal.DateSelected, Sub(s, e)
                                             Value = e.Start
                                             Modified = True
                                             HideDropDown()
                                             Focus()
                                         End Sub
            AddHandler cal.Leave, Sub(s, e) HideDropDown()
            _calendarPart = cal
            DropDownHost.Show(Me, cal)
        End Sub

        Protected Overrides Sub HideDropDown()
            If _calendarPart Is Nothing Then Return
            Dim cal = _calendarPart
            _calendarPart = Nothing
            DropDownHost.Hide(cal)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If IsDropDownOpen AndAlso (e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.Enter) Then
                HideDropDown()
                e.Handled = True
                e.SuppressKeyPress = True
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub
#End Region

        Protected Friend Overrides Function PerformShortcutAction(action As String) As Boolean
            If Not [ReadOnly] Then
                Select Case action
                    Case "SetNow"
                        Value = Date.Today
                        Modified = True
                        Return True
                    Case "ShortcutClear"
                        Value = Nothing
                        Modified = True
                        Return True
                End Select
            End If
            Return MyBase.PerformShortcutAction(action)
        End Function

    End Class

    ''' <summary>The date-only box (the code only tests for it with TypeOf).</summary>
    <ToolboxItem(False)>
    Public Class GcDate
        Inherits GcDateTime
    End Class

End Namespace
