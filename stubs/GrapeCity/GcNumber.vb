' Stand-in for the InputMan controls (vendor library not available here): GcNumber, a number box holding a
' nullable Decimal Value. Typing takes digits, one decimal point (DecimalPart.MaxDigits > 0) and "-", which
' switches the sign where ValueSign and MinValue allow a negative value (a negative-only box makes what is typed
' negative); digit counts follow Fields. An emptied box holds Nothing with AllowDeleteToNull, else 0. On
' leaving, the value is kept within MinValue..MaxValue and shown through DisplayFields (or the input fields
' with grouping). Up/Down and the spin button step by one.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms
Imports GrapeCity.Win.Editors.Fields

Namespace GrapeCity.Win.Editors

    ''' <summary>Alternative texts for a null or zero value (input and display).</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class AlternateText
        Public ReadOnly Property Null As New AlternateTextItem()
        Public ReadOnly Property Zero As New AlternateTextItem()
        Public ReadOnly Property DisplayNull As New AlternateTextItem()
        Public ReadOnly Property DisplayZero As New AlternateTextItem()
    End Class

    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class AlternateTextItem
        Public Property Text As String = ""
    End Class

    <ToolboxItem(True)>
    Public Class GcNumber
        Inherits FieldsEditorControl

        Public Event ValueChanged As EventHandler

        Private _value As Decimal? = 0D
        Private ReadOnly _fields As New NumberFieldCollection()
        Private ReadOnly _displayFields As New NumberDisplayFieldCollection()
        Private ReadOnly _alternateText As New AlternateText()

        Public Sub New()
            MyBase.New()
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
            TextAlign = HorizontalAlignment.Right
        End Sub

        Public Property Value As Decimal?
            Get
                Return _value
            End Get
            Set(v As Decimal?)
                SetValue(v)
                RefreshText()
            End Set
        End Property

        Public Property MaxValue As Decimal = 999999999D
        Public Property MinValue As Decimal = -999999999D
        Public Property ValueSign As ValueSignControl = ValueSignControl.Both
        ''' <summary>Deleting everything leaves Value Nothing (else 0).</summary>
        Public Property AllowDeleteToNull As Boolean
        ''' <summary>
        ''' The stub stores MaxMinBehavior but never reads it. On a final parse, ParseText always
        ''' clamps the value into MinValue..MaxValue, whatever this is set to. In InputMan, this
        ''' setting chooses what happens to a value outside that range.
        ''' </summary>
        Public Property MaxMinBehavior As MaxMinBehavior

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Fields As NumberFieldCollection
            Get
                Return _fields
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFields As NumberDisplayFieldCollection
            Get
                Return _displayFields
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property AlternateText As AlternateText
            Get
                Return _alternateText
            End Get
        End Property

        Private Sub SetValue(v As Decimal?)
            If Nullable.Equals(v, _value) Then Return
            _value = v
            OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Private ReadOnly Property Decimals As Integer
            Get
                Return Math.Max(0, _fields.DecimalPart.MaxDigits)
            End Get
        End Property

        Private ReadOnly Property AllowsNegative As Boolean
            Get
                Return ValueSign <> ValueSignControl.Positive AndAlso ValueSign <> ValueSignControl.Unsigned AndAlso MinValue < 0
            End Get
        End Property

        ''' <summary>Plain text of a value: sign, digits (MinDigits), decimals as held (at most MaxDigits).</summary>
        Private Function Plain(v As Decimal) As String
            Dim r = Math.Round(v, Decimals, MidpointRounding.AwayFromZero)
            Dim intDigits = Math.Truncate(Math.Abs(r)).ToString("0", CultureInfo.InvariantCulture).PadLeft(Math.Max(1, _fields.IntegerPart.MinDigits), "0"c)
            Dim frac = (Math.Abs(r) - Math.Truncate(Math.Abs(r))).ToString("0.#############################", CultureInfo.InvariantCulture)
            Return If(r < 0, "-", "") & intDigits & If(frac.Length > 1, frac.Substring(1), "")
        End Function

        Protected Overrides Function FormatEdit() As String
            If Not _value.HasValue Then Return _alternateText.Null.Text
            If _value.Value = 0 AndAlso _alternateText.Zero.Text <> "" Then Return _alternateText.Zero.Text
            Return Plain(_value.Value)
        End Function

        Protected Overrides Function FormatDisplay() As String
            If Not _value.HasValue Then Return _alternateText.DisplayNull.Text
            Dim v = _value.Value
            If v = 0 AndAlso _alternateText.DisplayZero.Text <> "" Then Return _alternateText.DisplayZero.Text
            If _displayFields.Count > 0 Then
                Dim sb As New System.Text.StringBuilder()
                For Each f In _displayFields
                    sb.Append(f.Render(v, Decimals))
                Next
                Return sb.ToString()
            End If
            Dim p = Plain(v)
            Dim neg = p.StartsWith("-")
            If neg Then p = p.Substring(1)
            Dim dot = p.IndexOf("."c)
            Dim intPart = If(dot >= 0, p.Substring(0, dot), p)
            Dim rest = If(dot >= 0, p.Substring(dot), "")
            Return If(neg, "-", "") & NumberText.Group(intPart, _fields.IntegerPart.GroupSizes, _fields.IntegerPart.GroupSeparator) & rest
        End Function

        Protected Overrides Sub ParseText(s As String, final As Boolean)
            Dim t = s.Replace(_fields.IntegerPart.GroupSeparator.ToString(), "").Replace(",", "").Trim()
            If Not _value.HasValue AndAlso _alternateText.Null.Text <> "" AndAlso t = _alternateText.Null.Text.Trim() Then Return
            If t = "" OrElse t = "-" OrElse t = "." OrElse t = "-." Then
                SetValue(If(AllowDeleteToNull, CType(Nothing, Decimal?), 0D))
                Return
            End If
            Dim d As Decimal
            If Not Decimal.TryParse(t, NumberStyles.AllowLeadingSign Or NumberStyles.AllowDecimalPoint, CultureInfo.InvariantCulture, d) Then
                If final Then SetValue(Nothing)
                Return
            End If
            If final Then
                If ValueSign = ValueSignControl.Negative OrElse ValueSign = ValueSignControl.NegativeOnly Then d = -Math.Abs(d)
                If d > MaxValue Then d = MaxValue
                If d < MinValue Then d = MinValue
            End If
            SetValue(d)
        End Sub

        Protected Overrides Function IsCharAllowed(c As Char) As Boolean
            If c >= "0"c AndAlso c <= "9"c Then Return True
            If c = "."c Then Return Decimals > 0
            Return False
        End Function

        Protected Overrides Function FitsLength(result As String) As Boolean
            Dim t = result.Replace(",", "")
            If t.IndexOf("-"c) > 0 OrElse t.Split("-"c).Length > 2 OrElse t.Split("."c).Length > 2 Then Return False
            t = t.TrimStart("-"c)
            Dim dot = t.IndexOf("."c)
            Dim intPart = If(dot >= 0, t.Substring(0, dot), t).TrimStart("0"c)
            Dim decPart = If(dot >= 0, t.Substring(dot + 1), "")
            Return intPart.Length <= _fields.IntegerPart.MaxDigits AndAlso decPart.Length <= Decimals
        End Function

        ''' <summary>"-" anywhere switches the sign, as the number fields do.</summary>
        Protected Overrides Function HandleChar(c As Char) As Boolean
            If c <> "-"c Then Return False
            If AllowsNegative Then SwitchSign()
            Return True
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyData = Keys.Delete AndAlso Not [ReadOnly] AndAlso SelectionLength >= MyBase.Text.Length Then
                MyBase.OnKeyDown(e)
                If Not e.Handled Then
                    Value = If(AllowDeleteToNull, CType(Nothing, Decimal?), 0D)
                    Modified = True
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
                Return
            End If
            MyBase.OnKeyDown(e)
        End Sub

        ''' <summary>Negates the value; on a zero being typed, puts a "-" in front of what follows.</summary>
        Private Sub SwitchSign()
            Dim v = _value.GetValueOrDefault()
            If v <> 0 Then
                Value = -v
            ElseIf Focused Then
                MyBase.Text = If(MyBase.Text.StartsWith("-"), MyBase.Text.Substring(1), "-" & MyBase.Text)
                SelectionStart = MyBase.Text.Length
            End If
        End Sub

        Protected Overrides ReadOnly Property CanSpin As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Friend Overrides Sub DoSpin(direction As Integer)
            Dim v = _value.GetValueOrDefault() + direction
            If v > MaxValue Then v = If(Spin.Wrap, MinValue, MaxValue)
            If v < MinValue Then v = If(Spin.Wrap, MaxValue, MinValue)
            Value = v
            Modified = True
        End Sub

        Protected Friend Overrides Function PerformShortcutAction(action As String) As Boolean
            If [ReadOnly] Then Return MyBase.PerformShortcutAction(action)
            Select Case action
                Case "SetZero"
                    Value = 0D
                    Modified = True
                    Return True
                Case "SwitchSign"
                    If AllowsNegative Then SwitchSign() : Modified = True
                    Return True
                Case "ShortcutClear"
                    Value = If(AllowDeleteToNull, CType(Nothing, Decimal?), 0D)
                    Modified = True
                    Return True
            End Select
            Return MyBase.PerformShortcutAction(action)
        End Function

    End Class

End Namespace
